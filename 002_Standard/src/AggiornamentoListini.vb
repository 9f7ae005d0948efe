' Declares the controls and a few private fields of a Windows Forms window built from tab pages,
' embedded web browsers, text boxes, buttons, labels, panels, file and folder pickers and many
' BackgroundWorker components. Every control field is declared WithEvents, so event handlers in
' any part of this partial class can bind to it through Handles clauses. Nothing here assigns a
' control, so each field holds Nothing until an instance is stored in it. The four Dim fields at
' the end are private state shared by every method of the class, so their values persist between
' events. The Imports at the top are file-scoped in Visual Basic, including the alias that lets
' this file write excel.Application instead of the full interop namespace.
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports excel = Microsoft.Office.Interop.Excel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class AggiornamentoListini
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields rebind handlers automatically: assigning a new instance detaches every
    ''' Handles-bound handler from the old object and attaches it to the new one, and assigning
    ''' Nothing leaves the handlers with no source.
    ''' </summary>
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A WebBrowser hosts an ActiveX browser and may only be touched on the UI thread that created
    ''' it. Code running in a BackgroundWorker's DoWork must reach it through Invoke, or through the
    ''' worker's ProgressChanged and RunWorkerCompleted events, which are raised on the UI thread
    ''' when the worker is started from it.
    ''' </summary>
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents Button33 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The dialog's FileName is meaningful only when ShowDialog returns DialogResult.OK. A
    ''' cancelled dialog leaves the earlier value in place, so callers must check the result before
    ''' using the path.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents WebBrowser2 As System.Windows.Forms.WebBrowser
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A BackgroundWorker runs one job at a time. Calling RunWorkerAsync while IsBusy is True
    ''' throws InvalidOperationException. An exception thrown inside DoWork is not raised to the
    ''' caller; it arrives as e.Error in RunWorkerCompleted, and reading e.Result when Error is set
    ''' throws.
    ''' </summary>
    Friend WithEvents BackgroundWorker11 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker12 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker13 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker14 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker15 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker16 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker17 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker18 As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' From here the declarations come in runs, each made of a tab page, a pair of text boxes with
    ''' buttons and labels, one WebBrowser and one BackgroundWorker. The declaration order does not
    ''' set which container holds a control; only the Parent or Controls assignment does that.
    ''' </summary>
    Friend WithEvents TabPage20 As System.Windows.Forms.TabPage
    Friend WithEvents TextBox50 As System.Windows.Forms.TextBox
    Friend WithEvents Button74 As System.Windows.Forms.Button
    Friend WithEvents TextBox51 As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Button75 As System.Windows.Forms.Button
    Friend WithEvents Button76 As System.Windows.Forms.Button
    Friend WithEvents WebBrowser19 As System.Windows.Forms.WebBrowser
    ''' <summary>
    ''' Workers 11 to 24 are separate instances, so several can be busy at once, one per instance.
    ''' Any state they share, such as the Dim fields below, is not synchronised and must be touched
    ''' from only one thread at a time.
    ''' </summary>
    Friend WithEvents BackgroundWorker19 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    ''' <summary>
    ''' The numbers in these button names are neither contiguous nor in declaration order; for
    ''' example, Button98 is declared before Button96. They say nothing about tab order or layout.
    ''' </summary>
    Friend WithEvents Button77 As System.Windows.Forms.Button
    Friend WithEvents Button78 As System.Windows.Forms.Button
    Friend WithEvents Button79 As System.Windows.Forms.Button
    Friend WithEvents Button80 As System.Windows.Forms.Button
    Friend WithEvents Button81 As System.Windows.Forms.Button
    Friend WithEvents Button82 As System.Windows.Forms.Button
    Friend WithEvents Button83 As System.Windows.Forms.Button
    Friend WithEvents Button84 As System.Windows.Forms.Button
    Friend WithEvents Button85 As System.Windows.Forms.Button
    Friend WithEvents Button86 As System.Windows.Forms.Button
    Friend WithEvents Button87 As System.Windows.Forms.Button
    Friend WithEvents Button88 As System.Windows.Forms.Button
    Friend WithEvents Button89 As System.Windows.Forms.Button
    Friend WithEvents Button90 As System.Windows.Forms.Button
    Friend WithEvents Button91 As System.Windows.Forms.Button
    Friend WithEvents Button92 As System.Windows.Forms.Button
    Friend WithEvents Button93 As System.Windows.Forms.Button
    Friend WithEvents Button94 As System.Windows.Forms.Button
    Friend WithEvents Button95 As System.Windows.Forms.Button
    Friend WithEvents Button98 As System.Windows.Forms.Button
    Friend WithEvents TextBox53 As System.Windows.Forms.TextBox
    Friend WithEvents Button96 As System.Windows.Forms.Button
    Friend WithEvents TextBox52 As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Button97 As System.Windows.Forms.Button
    ''' <summary>
    ''' SelectedPath holds the chosen folder only after ShowDialog returns DialogResult.OK. As with
    ''' the file dialog, a cancel leaves the previous value unchanged.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TabPage21 As System.Windows.Forms.TabPage
    Friend WithEvents Button99 As System.Windows.Forms.Button
    Friend WithEvents TextBox54 As System.Windows.Forms.TextBox
    Friend WithEvents Button100 As System.Windows.Forms.Button
    Friend WithEvents TextBox55 As System.Windows.Forms.TextBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Button101 As System.Windows.Forms.Button
    Friend WithEvents Button102 As System.Windows.Forms.Button
    Friend WithEvents WebBrowser20 As System.Windows.Forms.WebBrowser
    Friend WithEvents BackgroundWorker20 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Button103 As System.Windows.Forms.Button
    Friend WithEvents TabPage22 As System.Windows.Forms.TabPage
    Friend WithEvents Button104 As System.Windows.Forms.Button
    Friend WithEvents TextBox56 As System.Windows.Forms.TextBox
    Friend WithEvents Button105 As System.Windows.Forms.Button
    Friend WithEvents TextBox57 As System.Windows.Forms.TextBox
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Button106 As System.Windows.Forms.Button
    Friend WithEvents Button107 As System.Windows.Forms.Button
    Friend WithEvents WebBrowser21 As System.Windows.Forms.WebBrowser
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker21 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TabPage23 As System.Windows.Forms.TabPage
    Friend WithEvents Button108 As System.Windows.Forms.Button
    Friend WithEvents TextBox58 As System.Windows.Forms.TextBox
    Friend WithEvents Button109 As System.Windows.Forms.Button
    Friend WithEvents TextBox59 As System.Windows.Forms.TextBox
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Button110 As System.Windows.Forms.Button
    Friend WithEvents Button111 As System.Windows.Forms.Button
    Friend WithEvents WebBrowser22 As System.Windows.Forms.WebBrowser
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker22 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TabPage24 As System.Windows.Forms.TabPage
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Button112 As System.Windows.Forms.Button
    Friend WithEvents TextBox60 As System.Windows.Forms.TextBox
    Friend WithEvents Button113 As System.Windows.Forms.Button
    Friend WithEvents TextBox61 As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Button114 As System.Windows.Forms.Button
    Friend WithEvents Button115 As System.Windows.Forms.Button
    Friend WithEvents WebBrowser23 As System.Windows.Forms.WebBrowser
    Friend WithEvents BackgroundWorker23 As System.ComponentModel.BackgroundWorker
    Friend WithEvents TabPage25 As System.Windows.Forms.TabPage
    Friend WithEvents Button116 As System.Windows.Forms.Button
    Friend WithEvents TextBox62 As System.Windows.Forms.TextBox
    Friend WithEvents Button117 As System.Windows.Forms.Button
    Friend WithEvents TextBox63 As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Button118 As System.Windows.Forms.Button
    Friend WithEvents Button119 As System.Windows.Forms.Button
    Friend WithEvents WebBrowser24 As System.Windows.Forms.WebBrowser
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker24 As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' As a field, the reader outlives any single method and keeps its file open until Close or
    ''' Dispose is called. Replacing it without closing the old one leaves that handle open.
    ''' StreamReader is not thread-safe, so two workers must not read through it at the same time.
    ''' </summary>
    Dim oRead As StreamReader
    ''' <summary>
    ''' This string is shared by every method of the class, so a value written by one handler is
    ''' what the next handler reads. Concurrent writers from different workers would overwrite each
    ''' other.
    ''' </summary>
    Dim stringa As String
    ''' <summary>
    ''' Integer is 32-bit signed, ranging from -2,147,483,648 to 2,147,483,647, and starts at 0.
    ''' Visual Basic checks integer overflow by default, so 2,147,483,647 + 1 raises
    ''' OverflowException instead of wrapping.
    ''' </summary>
    Dim NumCodBar As Integer
    ''' <summary>
    ''' Held as text rather than as a Date, so any comparison or arithmetic on it first needs
    ''' parsing. String comparison follows characters, not calendar order; for example, "9" sorts
    ''' after "10".
    ''' </summary>
    Dim DataOggi As String
End Class
