Imports System.Drawing.Printing

''' <summary>
''' STAMPA TESSERA of the client's card (SchedaCliente): the fidelity card of the client on screen,
''' with the shop's name, the holder and the card's number under its EAN-13 bars (generaTessera
''' gives the number its check digit; Gestione Tessere reads it back as a scanner types it).
''' </summary>
Public Class StampaTessera

    Friend WithEvents PrintDocument1 As New PrintDocument

    Private Sub StampaTessera_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Label2.Text = SchedaCliente.TextBox49.Text
        Label4.Text = SchedaCliente.TextBox1.Text & " " & SchedaCliente.TextBox2.Text
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Principale.Audio("Click")
        Dim anteprima As New PrintPreviewDialog
        anteprima.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then PrintDocument1.PrinterSettings.PrinterName = Principale.TextBox8.Text
        anteprima.ShowDialog()
    End Sub

    ' The card, 85 x 54 mm, at the top left of the page.
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        e.Graphics.DrawRectangle(Pens.Black, 20, 20, 337, 213)
        e.Graphics.DrawString(Convert.ToString(LeggiValore(ConnessioneAccess(), "SELECT Nome FROM DatiFatture")), New Font("Arial", 12, FontStyle.Bold), Brushes.Blue, 30, 30)
        e.Graphics.DrawString("Fidelity Card", New Font("Arial", 10, FontStyle.Bold), Brushes.Red, 30, 55)
        e.Graphics.DrawString(Label4.Text, New Font("Arial", 10), Brushes.Black, 30, 85)
        Dim barre As String = BarreEAN13(Label2.Text)
        For i As Integer = 0 To barre.Length - 1
            If barre(i) = "1"c Then e.Graphics.FillRectangle(Brushes.Black, 90 + i * 2, 120, 2, 70)
        Next
        e.Graphics.DrawString(Label2.Text, New Font("Arial", 10), Brushes.Black, 135, 195)
    End Sub

    ' The 95 modules of the EAN-13 symbol of a 13-digit number, "1" for a bar; none for other text.
    Private Shared Function BarreEAN13(ByVal codice As String) As String
        If codice.Length <> 13 OrElse Not IsNumeric(codice) Then Return ""
        Dim Codici() As String = {"0001101", "0011001", "0010011", "0111101", "0100011", "0110001", "0101111", "0111011", "0110111", "0001011"}
        ' The first digit is written by the mix of odd (A) and even (B) codes of the next six.
        Dim Parita() As String = {"AAAAAA", "AABABB", "AABBAB", "AABBBA", "ABAABB", "ABBAAB", "ABBBAA", "ABABAB", "ABABBA", "ABBABA"}
        Dim barre As String = "101"
        For i As Integer = 1 To 12
            Dim modulo As String = Codici(CInt(codice.Substring(i, 1)))
            Dim inverso As String = modulo.Replace("0", "x").Replace("1", "0").Replace("x", "1")
            If i <= 6 Then
                barre &= If(Parita(CInt(codice.Substring(0, 1)))(i - 1) = "A"c, modulo, StrReverse(inverso))
            Else
                barre &= inverso
            End If
            If i = 6 Then barre &= "01010"
        Next
        Return barre & "101"
    End Function

End Class
