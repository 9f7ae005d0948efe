Imports System.Data.OleDb

Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label


#Region "Scrittura + ModificaFattura"

    '--************************************************************
    '-- FORM LOAD
    '--************************************************************

  

    '-- Fine Gestione Numero Clienti su finestra principale (successiva all'eliminazione)





#End Region

End Class
