' A Windows Form that declares its controls and the state its methods share: two database
' connections, a lookup array, and counters for paging printed output. The connection strings are
' built from text boxes on Principale, so that form must exist and be filled before this one is
' constructed. Field initializers run in declaration order before the constructor body. That order
' lets CLIENTE's size come from NumeroClienti, which uses objConnection and leaves that MySQL
' connection open for later use.
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports System.Web
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class zInsFatturaR
    Inherits System.Windows.Forms.Form

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind through Handles clauses, and assigning a new control to one of
    ''' these fields moves those handlers onto it.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As DateTimePicker
    Friend WithEvents TextBox24 As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents Button10 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Label18 As Label
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents ComboBox6 As ComboBox
    Friend WithEvents ComboBox5 As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents Column13 As DataGridViewTextBoxColumn
    Friend WithEvents Column14 As DataGridViewTextBoxColumn
    Friend WithEvents Button6 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents ComboBox3 As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents TextBox14 As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents TextBox12 As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents TextBox11 As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Label31 As Label
    Friend WithEvents ComboBox7 As ComboBox
    Friend WithEvents TextBox23 As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents TextBox22 As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
    Friend WithEvents Column12 As DataGridViewTextBoxColumn
    Friend WithEvents Label24 As Label
    Friend WithEvents ComboBox4 As ComboBox
    Friend WithEvents Button8 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column15 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents Column5 As DataGridViewTextBoxColumn
    Friend WithEvents Column6 As DataGridViewTextBoxColumn
    Friend WithEvents Column7 As DataGridViewTextBoxColumn
    Friend WithEvents Column8 As DataGridViewTextBoxColumn
    Friend WithEvents Column16 As DataGridViewTextBoxColumn
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents Button1 As Button
    Friend WithEvents PrintDocument2 As Printing.PrintDocument
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog

    ''' <summary>
    ''' The Jet file path is read from Principale.TextBox5 once, when this form instance is created,
    ''' so later edits to that text box do not affect this instance.
    ''' </summary>
    Dim objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The server, database and credentials are copied from Principale at construction, and Connect
    ''' Timeout caps how many seconds Open waits for the server.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' The upper bound is the row count plus one, and VB arrays include that bound: with 5 rows,
    ''' NumeroClienti returns 5, the bound is 6, and there are seven elements, indices 0 to 6. This
    ''' line must stay below objConnection's declaration, or the query runs against Nothing. A
    ''' database failure here throws out of the constructor, so the form is never created.
    ''' </summary>
    Dim CLIENTE(NumeroClienti() + 1) As Integer
    Dim NumeroRighe As Integer
    Dim NumPagParziale As Integer = 1 'per sapere su quale pagina siamo
    Dim STARTC As Integer = 0
    Dim ENDC As Integer = 0
    Dim NumPagine As Integer 'numero paginte del documento di vendita
    Dim RIGHEfatte As Integer = 0
    Dim RigaI As Integer = 0
    Dim Immediata As Integer = 0
    Dim RigheAssegnatePerPagina As Integer = 18 'numero di righe articolo assegnate per pagina compilazione con dati
    Dim ARTIVA As Object = 0

    ''' <summary>
    ''' By the time InitializeComponent runs, every field initializer above has already run, so the
    ''' database has been queried before any control exists.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from the finalizer, where other managed objects
        ' must not be touched, so components are released only on an explicit Dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


    ''' <summary>
    ''' With no As clause, the Integer count is returned as Object, and the array bound above
    ''' converts it back implicitly.
    ''' </summary>
    Function NumeroClienti()
        Dim objCmd As MySqlCommand
        Dim Datareader As MySqlDataReader
        Dim Am As Integer = 0
        ' Open throws on a connection that is already open, so checking for Closed lets repeated
        ' calls reuse one connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmd = New MySqlCommand("SELECT Count(*) FROM Fornitori", objConnection)
        Datareader = objCmd.ExecuteReader
        ' Count(*) always yields exactly one row, so the result of Read is not checked.
        Datareader.Read()
        ' MySQL returns COUNT as a 64-bit value, and assigning it to an Integer narrows it, so a
        ' count above Integer.MaxValue would raise an overflow.
        Am = Datareader.Item(0)
        ' A MySQL connection allows only one open reader at a time, so the reader is closed here
        ' while the connection itself stays open.
        Datareader.Close()
        Return Am
    End Function
End Class
