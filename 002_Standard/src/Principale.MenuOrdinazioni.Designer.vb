Imports System.Data.OleDb
Imports System.Net
Imports System.Net.Mail

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripMenuItem30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem37 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem38 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem39 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OrdinazioniToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NuovaOrdinazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem41 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem42 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem43 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem44 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem58 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem59 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem60 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem61 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem62 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem63 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem64 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem65 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem66 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SistemaTSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBoxAggAuto As System.Windows.Forms.TextBox

    Private objDataSet As DataSet
    ''' <summary>
    ''' Changing RowFilter or Sort on this view reorders the rows the CurrencyManager walks. Any
    ''' position saved before the change can then point to a different row.
    ''' </summary>
    Private objDataView As DataView
    ''' <summary>
    ''' Position is -1 while the bound list is empty. Code that indexes the view by Position has to
    ''' handle that case.
    ''' </summary>
    Private objCurrencyManager As CurrencyManager

    ''' <summary>
    ''' A Process object holds an operating-system handle. It should be disposed once the started
    ''' program is no longer tracked. Reassigning this field without disposing the old value leaves
    ''' that handle to the finalizer.
    ''' </summary>
    Private proc As System.Diagnostics.Process

    ''' <summary>
    ''' Friend, so other classes in this assembly can call it. Under a plain Declare, strings go to
    ''' the API as ANSI. Both ByVal String buffers must be pre-filled, for example with Space(256),
    ''' and the matching size argument must not exceed their length in characters. A root path needs
    ''' its trailing backslash, as in "C:\". The serial comes back in a signed Integer, so any value
    ''' at or above &amp;H80000000 reads as negative. Hex() still gives the same 8 hex digits, for
    ''' example -1 shows as "FFFFFFFF". On a False return the ByRef outputs are not meaningful.
    ''' </summary>

    ''' <summary>
    ''' A True result only means Windows sees some configured connection. It does not prove that any
    ''' particular server answers. Description receives the connection-type flag bits, and
    ''' ReservedValue must be passed as 0.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" _
(ByRef Description As Integer, _
ByVal ReservedValue As Integer) As Boolean

End Class
