' Draws one page of the invoice each time the print engine raises PrintPage for either print
' document, keeping the current page in the form field NumPagParziale between calls. Each call
' draws the background sheet, reads the shop header from IntestazioneFattura through the form's
' connection and closes it again, then draws the client block, this page's slice of DataGridView1
' and, only on the last page, the VAT lines and totals. Numbers and codes are right-aligned by
' hand, moving x back 5 pixels per character. The page counter returns to 1 after the last page or
' an error, so the next print starts from page one.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the invoice shown, on the shop's preprinted sheet (ArcImg) as the other invoice forms
    ''' print it: the shop's header saved with the invoice, the client, number, date and payment,
    ''' twenty rows a page, and on the last page the VAT breakdown and the totals that the form
    ''' shows in DataGridView2 and DataGridView3. Both layouts print the same page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage, PrintDocument2.PrintPage
        ' Any runtime error jumps to Errore, which reports and logs it, resets the page counter
        ' and disposes the fonts.
        On Error GoTo Errore
        Dim font10 As New Font("Arial", 10)
        Dim font11b As New Font("Arial", 11, FontStyle.Bold)
        Dim font7b As New Font("Arial", 7, FontStyle.Bold)
        Dim testo As String
        ' Int floors, so 20 rows give Int(1.99) = 1 page, 21 give Int(2.04) = 2 and 40 give 2; an
        ' empty grid gives 0, which the next line raises to 1.
        Dim pagine As Integer = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        If pagine < 1 Then pagine = 1
        ' NumPagParziale is the page being drawn and persists between calls; anything below 1 is
        ' treated as the first page.
        If NumPagParziale < 1 Then NumPagParziale = 1

        ' The sheet is drawn first so every later string lands on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The header row is found through the Fatture ID for the form's number, year and series;
        ' placeholders bind by position, and non-numeric text in ComboBox7 or ComboBox1 makes CInt
        ' raise, sending control to Errore.
        Dim cmd As New OleDbCommand("SELECT * FROM IntestazioneFattura WHERE Fattura=(SELECT ID FROM Fatture WHERE Numero=? AND Anno=? AND Numerazione=?)", objConnection)
        cmd.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        cmd.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        cmd.Parameters.AddWithValue("?", ComboBox11.Text)
        Dim intestazione As OleDbDataReader = cmd.ExecuteReader()
        If intestazione.Read() Then
            ' With the logo on disk the shop's data go small under it, else large at the top.
            Dim conLogo As Boolean = File.Exists(intestazione(10).ToString)
            Dim carattere As Font = If(conLogo, font7b, font11b)
            ' With a logo, lines start at y 111, just under the logo drawn from y 10 with height
            ' 100, and step 10; without one they start at 20 and step 25.
            Dim y As Integer = If(conLogo, 111, 20)
            Dim passo As Integer = If(conLogo, 10, 25)
            If conLogo Then
                Dim logo As Image = Image.FromFile(intestazione(10).ToString)
                e.Graphics.DrawImage(logo, 40, 10, 200, 100)
                ' Disposing right after drawing releases the image file that Image.FromFile keeps
                ' open.
                logo.Dispose()
            End If
            ' The fifth entry is an empty string when column 9 is blank, so nothing shows but y
            ' still advances.
            For Each riga As String In {intestazione(1).ToString, intestazione(2).ToString & "   N° " & intestazione(3).ToString,
                                        "CAP " & intestazione(4).ToString & " - " & intestazione(5).ToString & " - " & intestazione(6).ToString,
                                        "Piva " & intestazione(7).ToString & " - CF " & intestazione(8).ToString,
                                        If(intestazione(9).ToString <> "", "Reg. Sanità N° " & intestazione(9).ToString, "")}
                e.Graphics.DrawString(riga, carattere, Brushes.Black, 40, y)
                y = y + passo
            Next
        End If
        intestazione.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        e.Graphics.DrawString(TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text, font10, Brushes.Black, 450, 40)
        e.Graphics.DrawString(TextBox4.Text & " N° " & TextBox5.Text, font10, Brushes.Black, 450, 60)
        e.Graphics.DrawString(TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")", font10, Brushes.Black, 450, 80)
        e.Graphics.DrawString(TextBox8.Text, font10, Brushes.Black, 505, 175)
        e.Graphics.DrawString(TextBox9.Text, font10, Brushes.Black, 640, 175)
        e.Graphics.DrawString("Fattura", font10, Brushes.Black, 40, 175)
        ' The number is number/year/series, a single-space series meaning none.
        testo = ComboBox7.Text & "/" & ComboBox1.Text & If(ComboBox11.Text <> " ", "/" & ComboBox11.Text, "")
        ' Subtracting 5 pixels per character ends the text near x 210: a 7-character number starts
        ' at x 175.
        e.Graphics.DrawString(testo, font10, Brushes.Black, 210 - testo.Length * 5, 175)
        e.Graphics.DrawString(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text, font10, Brushes.Black, 280, 175)
        ' Prints the page as current over total, for example 2/3.
        e.Graphics.DrawString(NumPagParziale & "/" & pagine, font10, Brushes.Black, 375, 175)
        e.Graphics.DrawString(ComboBox4.Text, font10, Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then e.Graphics.DrawString("N° sc: " & TextBox23.Text, font10, Brushes.Black, 40, 205)
        If CheckBox4.Checked Then e.Graphics.DrawString("Iva per Cassa", font10, Brushes.Black, 265, 205)

        ' The rows of this page: code, description, unit and quantity, price, amount.
        Dim prima As Integer = (NumPagParziale - 1) * 20
        For i As Integer = prima To Math.Min(DataGridView1.RowCount, prima + 20) - 1
            ' Rows are 25 pixels apart, so the 20th row of a page sits at y 755, above the totals
            ' drawn from y 807.
            Dim y As Integer = 280 + (i - prima) * 25
            e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value & "", font10, Brushes.Black, 40, y)
            e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value & "", font10, Brushes.Black, 148, y)
            testo = DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value
            e.Graphics.DrawString(testo, font10, Brushes.Black, 460 - testo.Length * 5, y)
            ' CDbl needs a numeric cell; an empty price or amount raises and goes to Errore.
            testo = Format(CDbl(DataGridView1.Rows(i).Cells(4).Value), "0.00")
            e.Graphics.DrawString(testo, font10, Brushes.Black, 600 - testo.Length * 5, y)
            testo = Format(CDbl(DataGridView1.Rows(i).Cells(8).Value), "0.00")
            e.Graphics.DrawString(testo, font10, Brushes.Black, 720 - testo.Length * 5, y)
        Next

        ' Before the last page the counter moves on and HasMorePages asks the print engine to call
        ' this handler again; the totals are drawn only once.
        If NumPagParziale < pagine Then
            NumPagParziale = NumPagParziale + 1
            e.HasMorePages = True
            font10.Dispose()
            font11b.Dispose()
            font7b.Dispose()
            Exit Sub
        End If

        ' Last page: one line a VAT rate with its taxable amount and tax, then the totals.
        Dim imponibile, imposte As Double
        ' Exactly four rows of DataGridView2 are read: net is column 0 minus column 2 and tax is
        ' column 3 minus net, so 100, 0 and 122 give 100 and 22. A rate with zero net is not
        ' drawn, yet its tax still joins the totals.
        For i As Integer = 0 To 3
            Dim netto As Double = CDbl(DataGridView2.Rows(i).Cells(0).Value) - CDbl(DataGridView2.Rows(i).Cells(2).Value)
            Dim imposta As Double = CDbl(DataGridView2.Rows(i).Cells(3).Value) - netto
            imponibile = imponibile + netto
            imposte = imposte + imposta
            If netto <> 0 Then
                e.Graphics.DrawString(DataGridView2.Rows(i).Cells(1).Value & If(i = 0, " " & ComboBox6.Text, ""), font10, Brushes.Black, 54, 873 + i * 22)
                testo = Format(netto, "0.00")
                e.Graphics.DrawString(testo, font10, Brushes.Black, 210 - testo.Length * 5, 873 + i * 22)
                testo = Format(imposta, "0.00")
                e.Graphics.DrawString(testo, font10, Brushes.Black, 300 - testo.Length * 5, 873 + i * 22)
            End If
        Next
        ' Each entry is value, right edge x and y: taxable total, tax total, their sum, and the
        ' document total from DataGridView3's first row.
        For Each voce As Object() In {New Object() {imponibile, 90, 807}, New Object() {imposte, 250, 807}, New Object() {imponibile + imposte, 700, 807},
                                      New Object() {CDbl(DataGridView3.Rows(0).Cells(1).Value), 700, 840}}
            testo = Format(voce(0), "0.00")
            e.Graphics.DrawString(testo, font10, Brushes.Black, voce(1) - testo.Length * 5, voce(2))
        Next
        e.Graphics.DrawString(TextBox15.Text, font10, Brushes.Black, 100, 840)
        e.Graphics.DrawString(TextBox16.Text, font10, Brushes.Black, 250, 840)
        e.Graphics.DrawString(TextBox17.Text, font10, Brushes.Black, 430, 840)
        If ComboBox6.Visible Then e.Graphics.DrawString("Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text, font10, Brushes.Black, 40, 963)
        If CheckBox5.Checked Then
            e.Graphics.DrawString("Prodotto con marcatura", font10, Brushes.Black, 40, 1010)
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)
            e.Graphics.DrawRectangle(Pens.Black, 200, 1000, 50, 30)
        End If
        e.HasMorePages = False
        ' Reset so the next print of this form starts again at page 1.
        NumPagParziale = 1
        font10.Dispose()
        font11b.Dispose()
        font7b.Dispose()
        Exit Sub

Errore:
        ' The message shows the error number and the form name; the next line appends the same
        ' details with a timestamp to Error.log in the startup folder.
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        ' Reset here too, so a print that failed mid-way does not resume from a later page.
        NumPagParziale = 1
        font10.Dispose()
        font11b.Dispose()
        font7b.Dispose()
    End Sub

End Class
