Imports System.Data.OleDb
Imports System.Drawing.Printing

Public Class StampaConformita
    ''' <summary>
    ''' The database path is read once, at construction; later changes in the main window do not
    ''' reach this form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Dim Pagina As Integer = 1

    Public Sub New()
        InitializeComponent()
        ' Wired here, not with Handles; adding Handles too would run each page handler twice.
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
        AddHandler PrintDocument2.PrintPage, AddressOf PrintDocument2_PrintPage
    End Sub

    Private Sub StampaConformita_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CheckBox1.Checked = True Then
            Call stampavisitabianca()
        Else : Call stampavisita()
        End If

    End Sub
    Private Sub stampavisitabianca()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty name keeps the document's current printer.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub
    Private Sub stampavisita()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub
End Class
