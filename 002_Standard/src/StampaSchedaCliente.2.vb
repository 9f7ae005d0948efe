Imports System.Data.OleDb
Imports System.Math
Imports System.Drawing.Drawing2D

Partial Public Class StampaSchedaCliente
    ''' <summary>
    ''' The data path is read from Principale once, when this form is created; later changes there
    ''' don't reach this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Principale.TextBox5.Text & ";" & _
            "Persist Security Info=False")

    Public Sub New()
        InitializeComponent()
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
        AddHandler PrintDocument2.PrintPage, AddressOf PrintDocument2_PrintPage
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Checked prints the blank card from PrintDocument1, otherwise the filled card from
        ' PrintDocument2.
        If CheckBox1.Checked Then stampavisitabianca() Else stampavisita()

    End Sub

    Private Sub stampavisitabianca()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1 'stampa preview
        ' Empty keeps the default printer; a set name stays on PrintDocument1 for later previews.
        If Not Principale.TextBox8.Text = "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog() 'stampa anteprima

    End Sub
    Private Sub stampavisita()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2 'stampa preview
        If Not Principale.TextBox8.Text = "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog() 'stampa anteprima
    End Sub
    Private Sub StampaSchedaCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
