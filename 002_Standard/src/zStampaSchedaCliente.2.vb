Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class zStampaSchedaCliente

    ' Creazione dell'istanza di connessione generale
    Dim objConnectionLOC As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
      "Data Source=" & Principale.TextBox5.Text & ";" & _
      "Persist Security Info=False")

    'costruttore
    Sub New()
        InitializeComponent()
        ' Each document draws its card through its own PrintPage handler: PrintDocument1 the blank
        ' card, PrintDocument2 the filled one.
        AddHandler PrintDocument2.PrintPage, AddressOf PrintDocument2_PrintPage
        AddHandler PrintDocument1.PrintPage, AddressOf PrintDocument1_PrintPage
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CheckBox1.Checked = True Then
            Call stampavisitabianca()
        Else
            Call stampavisita()
        End If
    End Sub

    Private Sub stampavisitabianca()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' porto la stampa forzatamente sulla stampante selezionata
        If Principale.TextBox8.Text <> "" Then
            ' The name stays on the shared document, so later previews keep this printer; an empty
            ' box leaves the document's current printer.
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub stampavisita()
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2
        ' porto la stampa forzatamente sulla stampante selezionata
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub StampaSchedaCliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
