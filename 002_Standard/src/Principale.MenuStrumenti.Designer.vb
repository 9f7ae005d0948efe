Partial Class Principale
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBoxStep08 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStep07 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStep06 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStep05 As System.Windows.Forms.TextBox

    Friend WithEvents PrimaNotaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem35 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem36 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProtocolloToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StrumentiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PromozioneBonusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Offerta01ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Offerta02ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Offerta03ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OrdinaUnPremioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartnersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
End Class
