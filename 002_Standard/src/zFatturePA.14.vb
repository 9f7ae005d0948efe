Imports System.Data.OleDb
Imports System.Net.Mail
Imports MySql.Data.MySqlClient

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Principale text boxes are read only when this form is created, so later edits there
    ''' don't change this connection.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' The Jet 4.0 provider exists only for 32-bit processes. FTPADB.mdb must sit in the
    ''' executable's folder.
    ''' </summary>
    Dim objConnectionFTPA As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\FTPADB.mdb;Persist Security Info=False")
    Dim ContenutoXML As String = ""
    Dim DatiGeneraliNum As Integer = 0
    Dim UNO As Integer = 0
    Dim ValoreTemp As Double = 0
    Dim VARCombobox1 As String = ""
    Dim VARCombobox2 As String = ""
    Dim VARCombobox3 As String = ""
    Dim VARCombobox4 As String = ""
    Dim VARCombobox5 As String = ""
    Dim VARCombobox6 As String = ""
    Dim VARCombobox7 As String = ""
    Dim VARCombobox8 As String = ""
    Dim VARCombobox9 As String = ""
    Dim VARCombobox10 As String = ""
    Dim VARCombobox11 As String = ""
    Dim VARCombobox12 As String = ""
    Dim VARCombobox13 As String = ""
    Dim VARCombobox14 As String = ""
    Dim VARCombobox15 As String = ""
    Dim VARCombobox16 As String = ""
    Dim VARTextbox2 As String = ""
    Dim VARTextbox172 As String = ""

    Public WithEvents TCP00 As New System.Net.WebClient

    Dim NewNum As Integer = 0
    ''' <summary>
    ''' Evaluated once when the form is created. VB array bounds are inclusive, so 10 customers give
    ''' indices 0 to 11. Customers added later don't get a slot.
    ''' </summary>
    Dim CLIENTE(NumeroClienti() + 1) As Integer
    Dim toolTip1 As New System.Windows.Forms.ToolTip()
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer = 0
    Dim ENDC As Integer = 0
    Dim RIGHEfatte As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

End Class
