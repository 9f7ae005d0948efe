' Prints a contact-lens declaration of conformity through a print preview. Button1 chooses between
' two print documents. PrintDocument1 draws only the background image. PrintDocument2 draws the
' same image, then writes the shop header from the DatiFatture table and the client and lens
' fields of the open card on top of it. The card is captured once when the form is created, and
' its connection is opened and closed inside each page render.
Imports System.Drawing.Printing

''' <summary>
''' The declaration of conformity (93/42 CEE) of the contact lenses of the client card, as
''' StampaConformita prints the one of the glasses: on the blank page (Bianca) or filled with the
''' shop, the client and the lenses of the card.
''' </summary>
Public Class StampaconformitaLAC

    ' The client card that opened the form (zSchedaCliente on the MySQL server).
    Private ReadOnly SchedaCliente As SchedaCliente = Global.Standard.SchedaCliente.Aperta
    ''' <summary>
    ''' Taken from the card once, when the form is created. Each PrintPage opens it only if it is
    ''' closed and closes it after reading, so it is left closed between pages.
    ''' </summary>
    Dim objConnection As Common.DbConnection = SchedaCliente.Connessione()

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Principale.Audio("Click")
        PrintPreviewDialog1 = New PrintPreviewDialog
        ' Checked gives the image-only page. Unchecked gives the page filled with shop, client and
        ' lens data.
        PrintPreviewDialog1.Document = If(CheckBox1.Checked, PrintDocument1, PrintDocument2)
        ' An empty TextBox8 leaves the document's default printer in place.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Same position and size as in PrintDocument2, so both pages share one background layout.
        e.Graphics.DrawImage(ArcImg.PictureBox6.Image, 10, 50, 800, 1100)
    End Sub

    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument2.PrintPage
        Dim Carattere As New Font("Arial", 10)
        Dim Grassetto As New Font("Arial", 11, FontStyle.Bold)
        e.Graphics.DrawImage(ArcImg.PictureBox6.Image, 10, 50, 800, 1100)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Only the first row is read, and its fields are taken by position (1, 2, 3, 5, 9, 7), so
        ' the table's column order fixes what lands where. An empty table skips the header but
        ' still prints everything below.
        Dim Lettore As Common.DbDataReader = NuovoComando(objConnection, "SELECT * FROM DatiFatture").ExecuteReader()
        If Lettore.Read() Then
            e.Graphics.DrawString(Lettore(1).ToString, Grassetto, Brushes.Black, 270, 35)
            e.Graphics.DrawString(Lettore(2).ToString & " N° " & Lettore(3).ToString & " " & Lettore(5).ToString, Grassetto, Brushes.Black, 270, 55)
            e.Graphics.DrawString(Lettore(9).ToString, Grassetto, Brushes.Black, 270, 110)
            e.Graphics.DrawString(Lettore(7).ToString, Grassetto, Brushes.Black, 675, 110)
        End If
        Lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        e.Graphics.DrawString("DICHIARAZIONE DI CONFORMITÀ - LENTI A CONTATTO (93/42 CEE)", Grassetto, Brushes.Black, 150, 160)
        e.Graphics.DrawString("Cliente: " & SchedaCliente.TextBox1.Text & " " & SchedaCliente.TextBox2.Text & "   C.F. " & SchedaCliente.TextBox7.Text, Carattere, Brushes.Black, 30, 200)
        e.Graphics.DrawString("Data acquisto: " & SchedaCliente.DateTimePicker2.Value.ToShortDateString & "   Scadenza: " & SchedaCliente.DateTimePicker3.Value.ToShortDateString, Carattere, Brushes.Black, 30, 225)
        Dim y As Integer = 260
        ' Two eight-box arrays, right eye first. The y = 260 test labels the first pass DX and the
        ' second SX, and y reaches 310 before the fixed text at 340.
        For Each Lato As TextBox() In {New TextBox() {SchedaCliente.TextBox72, SchedaCliente.TextBox71, SchedaCliente.TextBox69, SchedaCliente.TextBox68, SchedaCliente.TextBox67, SchedaCliente.TextBox64, SchedaCliente.TextBox63, SchedaCliente.TextBox85},
                                       New TextBox() {SchedaCliente.TextBox61, SchedaCliente.TextBox60, SchedaCliente.TextBox58, SchedaCliente.TextBox57, SchedaCliente.TextBox56, SchedaCliente.TextBox53, SchedaCliente.TextBox52, SchedaCliente.TextBox86}}
            e.Graphics.DrawString(If(y = 260, "Occhio DX", "Occhio SX") & ": " & Lato(0).Text & " " & Lato(1).Text & "  Sfera " & Lato(2).Text & "  Cilindro " & Lato(3).Text & "  Asse " & Lato(4).Text &
                                  "  R.Base " & Lato(5).Text & "  Diametro " & Lato(6).Text & "  Materiale " & Lato(7).Text, Carattere, Brushes.Black, 30, y)
            y += 25
        Next
        e.Graphics.DrawString("Il dispositivo medico su misura è conforme ai requisiti essenziali della direttiva 93/42 CEE.", Carattere, Brushes.Black, 30, 340)
        ' The printed date is today's date, not the card's purchase date.
        e.Graphics.DrawString("Data " & Date.Today.ToShortDateString & "                    Firma ____________________", Carattere, Brushes.Black, 30, 400)
    End Sub

End Class
