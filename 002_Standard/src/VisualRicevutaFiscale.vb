' Declares a Windows Forms window's controls, disposal, a Jet OLE DB connection to the database
' path entered on Principale, and integer state for splitting product lists across printed pages.
' Field initializers run when the form is constructed, before InitializeComponent, so the
' connection string and the CLIENTE array size are fixed at that moment. The grids, combo boxes
' and text boxes are WithEvents, so handlers can attach through Handles clauses. Two PrintDocument
' instances, a PrintDialog and a PrintPreviewDialog are held alongside the counters that a print
' pass would read and update.
Imports System.ComponentModel
Imports System.Net.Sockets
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' By the time this body runs, the connection and CLIENTE initializers have already executed,
    ''' so Principale and NumeroClienti must be usable before this form is created. Controls are
    ''' Nothing until InitializeComponent returns.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no non-visual components, so the
        ' guard avoids a NullReferenceException. On the finalizer path, disposing is False and
        ' only the base class cleanup runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs whether or not components existed, so the form's handle and child controls are
        ' always released by the base Form.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these as WithEvents lets Handles clauses bind event handlers. Assigning a new
    ''' control to one of these fields moves those handlers onto the new instance.
    ''' </summary>
    Friend WithEvents Label32 As Label
    Friend WithEvents ComboBox10 As ComboBox
    Friend WithEvents TextBox23 As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents DataGridView4 As DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents Column16 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents Label29 As Label
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents TextBox22 As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents TextBox21 As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents TextBox20 As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ComboBox9 As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents ComboBox8 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboBox7 As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents ComboBox5 As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents DataGridView3 As DataGridView
    Friend WithEvents Column13 As DataGridViewTextBoxColumn
    Friend WithEvents Column14 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents Column9 As DataGridViewTextBoxColumn
    Friend WithEvents Column10 As DataGridViewTextBoxColumn
    Friend WithEvents Column11 As DataGridViewTextBoxColumn
    Friend WithEvents Column12 As DataGridViewTextBoxColumn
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
    Friend WithEvents Label24 As Label
    Friend WithEvents ComboBox4 As ComboBox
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
    Friend WithEvents Button3 As Button
    Friend WithEvents Label25 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents TextBox13 As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents ComboBox6 As ComboBox
    ''' <summary>
    ''' Each PrintDocument raises its own PrintPage events, so two separate print layouts can share
    ''' this form's paging counters.
    ''' </summary>
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument2 As Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As PrintPreviewDialog

    ''' <summary>
    ''' The path is read from Principale.TextBox5 once, when this form is built. Editing that text
    ''' box afterwards does not change this form's connection. Creating the connection does not open
    ''' it.
    ''' </summary>
    Private objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' In VB the number in parentheses is the upper bound, so if NumeroClienti returns 5, the array
    ''' has indices 0 through 6, giving seven elements. The size is computed only once, when the
    ''' form is constructed.
    ''' </summary>
    Private CLIENTE(NumeroClienti() + 1) As Integer
    Private GIORNO As Integer
    Private NumeroRighe As Integer 'numero di righe necessarie per stampare una lista di prodotti
    ''' <summary>
    ''' Because it starts at 1 rather than 0, a list counts as one page before any page count has
    ''' been calculated.
    ''' </summary>
    Private NumPagParziale As Integer = 1 'numero di pagine necessarie per stampare una unica lista di prodotti
    ''' <summary>
    ''' STARTC and ENDC both start at 0, so the range is empty until they are assigned.
    ''' </summary>
    Private STARTC As Integer = 0 'inizio colonna
    Private ENDC As Integer = 0 'fine colonna
    Private NumPagine As Integer 'numero di pagine necessarie per stmpare tutte le liste di prodotto richieste
    ''' <summary>
    ''' RIGHEfatte, RigaI and Immediata start at zero on every new form instance, so each instance
    ''' begins counting from scratch.
    ''' </summary>
    Private RIGHEfatte As Integer = 0
    Private RigaI As Integer = 0
    Private Immediata As Integer = 0
    ''' <summary>
    ''' Sets a fixed number of rows per page, 18, unless other code changes it.
    ''' </summary>
    Private RigheAssegnatePerPagina As Integer = 18
    ''' <summary>
    ''' Because there is no As clause, this field is typed Object and holds a boxed Integer 0, so
    ''' arithmetic on it is resolved at run time.
    ''' </summary>
    Private ARTIVA = 0
    ''' <summary>
    ''' FIVA1 through FIVA4 have no initializer, so each one starts at 0.
    ''' </summary>
    Private FIVA1 As Integer
    Private FIVA2 As Integer
    Private FIVA3 As Integer
    Private FIVA4 As Integer

End Class
