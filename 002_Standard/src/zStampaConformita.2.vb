Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Web
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Drawing.Color
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Data.OleDb


Public Class zStampaConformita
    Dim objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim Pagina As Integer = 1

    Public Sub New()
        InitializeComponent()
        ' Page handlers are attached here, so each preview or print of these documents runs its
        ' PrintPage handler.
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
        AddHandler PrintDocument2.PrintPage, AddressOf PrintDocument2_PrintPage
    End Sub

    Private Sub StampaConformita_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The "Bianca" checkbox selects PrintDocument1. Otherwise PrintDocument2 is used.
        If CheckBox1.Checked = True Then
            stampavisitabianca()
        Else
            stampavisita()
        End If

    End Sub
    Private Sub stampavisitabianca()
        ' A fresh dialog replaces the designer instance on every click.
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = Me.PrintDocument1
        ' An empty printer name keeps the system default printer.
        If Not Principale.TextBox8.Text = "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub
    Private Sub stampavisita()
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = Me.PrintDocument2
        If Not Principale.TextBox8.Text = "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

End Class
