' Prints a fiscal receipt page by page from the data on the form, through the PrintPage handler of
' PrintDocument1. Each page gets a background image, a seller header read from the first row of
' DatiFatture, and customer fields from text boxes. It then draws a range of "slots" from the
' DataGridView1 rows, using counters kept on the form that carry over from one call to the next.
' On the last page it also groups the grid by VAT rate and draws the per-rate taxable and tax
' amounts, the discounts and the totals. It then resets those counters so the next print starts
' again at page 1. Any error after the header query jumps to L0, which closes the reader and
' connection, shows a message and appends a line to Error.log.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.IO

Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the "On Error GoTo L0" below, errors are ignored and execution moves on, so a
        ' failure while opening the connection goes unnoticed here. From the header query onward,
        ' errors jump to L0.
        On Error Resume Next
        Dim comm As New MySqlCommand
        ' The shared connection is opened only when it is closed. It is closed again at the end of
        ' every page, so each PrintPage call reopens it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comm.Connection = objConnection

        Dim y As Integer
        Dim p As Integer
        Dim riga As Integer
        Dim Spazio As Integer = 0
        Dim SpazioStr As String

        Dim strSQL As String
        Dim comando As MySqlCommand
        Dim rs As MySqlDataReader

        Dim Font8 As New Font("Arial", 8)
        Dim Font10 As New Font("Arial", 10)
        Dim Font11 As New Font("Arial", 11, FontStyle.Bold)
        Dim FontTesto As New Font("Arial", 10)
        Dim FontStampati As New Font("Arial", 16, FontStyle.Bold)
        Dim FontLogo As New Font("Arial", 7, FontStyle.Bold)

        ' The background is drawn first at 800x1200 so all text lands on top of it. Every footer
        ' position below is written as 1200 minus an offset, which measures from the bottom of
        ' this image.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        Dim f As Integer
        Dim k As Integer
        Dim righedaassegnare As Integer
        Dim a As Double
        Dim b As Double
        Dim c As Double
        Dim d As Double
        Dim h As Double
        Dim ivastr As String
        Dim vettore1 As Double
        Dim vettoreivastr As String
        Dim vettore2 As Double
        Dim vettoreivastr2 As String
        Dim vettoreivastr3 As String
        Dim vettore4 As Double
        Dim vettoreivastr4 As String
        Dim imponibilestr As String
        Dim imponibilestr4 As String
        Dim impostastr As String
        Dim imposteivastr As String
        Dim imposta As Double
        Dim somma As Double
        Dim sommastr As String
        Dim somma1 As Double
        Dim somma2 As Double
        Dim somma3 As Double
        Dim somma4 As Double
        Dim totalefinale As Double
        Dim totalenestr As String
        Dim sommaimponibile As Object
        Dim totalefattura As Object


        'Stampo riferimento mittente in intestazione
        On Error GoTo L0

        ' Only the first row is used, and the result of Read is not checked. With an empty table
        ' the first Item access raises an error and control goes to L0.
        strSQL = "Select * FROM DatiFatture"
        comando = New MySqlCommand(strSQL, objConnection)
        rs = comando.ExecuteReader
        rs.Read()
        Dim NomeLogo As String = rs.Item(10)
        Dim cadenaACrt As String
        ' Column 10 is treated as a file path. If the file exists, the image is drawn at 200x100
        ' and the header lines go below it in the small font, 10 units apart from y=111. Otherwise
        ' the same lines use the larger bold font, 25 units apart from y=20.
        If File.Exists(NomeLogo) Then
            ' Using disposes the bitmap straight after drawing, so the image file is not kept open
            ' between pages.
            Using logo As System.Drawing.Image = Bitmap.FromFile(NomeLogo)
                e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            End Using
            cadenaACrt = rs.Item(1).ToString
            e.Graphics.DrawString(cadenaACrt, FontLogo, Brushes.Black, 40, 111)
            cadenaACrt = rs.Item(2).ToString & "   N° " & rs.Item(3).ToString
            e.Graphics.DrawString(cadenaACrt, FontLogo, Brushes.Black, 40, 111 + 10)
            cadenaACrt = "CAP " & rs.Item(4).ToString & " - " & rs.Item(5).ToString & " - " & rs.Item(6).ToString
            e.Graphics.DrawString(cadenaACrt, FontLogo, Brushes.Black, 40, 111 + 20)
            cadenaACrt = "Piva " & rs.Item(7).ToString & " - CF " & rs.Item(8).ToString
            e.Graphics.DrawString(cadenaACrt, FontLogo, Brushes.Black, 40, 111 + 30)
            cadenaACrt = rs.Item(9).ToString
            e.Graphics.DrawString(cadenaACrt, FontLogo, Brushes.Black, 40, 111 + 40)
        Else
            cadenaACrt = rs.Item(1).ToString
            e.Graphics.DrawString(cadenaACrt, Font11, Brushes.Black, 40, 20)
            cadenaACrt = rs.Item(2).ToString & "   N° " & rs.Item(3).ToString
            e.Graphics.DrawString(cadenaACrt, Font11, Brushes.Black, 40, 45)
            cadenaACrt = "CAP " & rs.Item(4).ToString & " - " & rs.Item(5).ToString & " - " & rs.Item(6).ToString
            e.Graphics.DrawString(cadenaACrt, Font11, Brushes.Black, 40, 45 + 25)
            cadenaACrt = "Piva " & rs.Item(7).ToString & " - CF " & rs.Item(8).ToString
            e.Graphics.DrawString(cadenaACrt, Font11, Brushes.Black, 40, 45 + 50)
            cadenaACrt = rs.Item(9).ToString
            e.Graphics.DrawString(cadenaACrt, Font11, Brushes.Black, 40, 45 + 75)
        End If
        ' The reader must be closed here because MySQL Connector allows only one open reader per
        ' connection. The rest of the page uses form controls only.
        rs.Close()

        cadenaACrt = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 450, 40)
        cadenaACrt = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 450, 60)
        cadenaACrt = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 450, 80)

        'Dati 
        cadenaACrt = TextBox8.Text
        e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 505, 175)

        cadenaACrt = TextBox9.Text '"Banca"
        e.Graphics.DrawString(cadenaACrt, Font8, Brushes.Black, 640, 175)

        cadenaACrt = "Ricevuta Fiscale"
        e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 40, 175)

        'Serie
        cadenaACrt = TextBox1.Text
        e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 210, 175)

        'NumeroFatt
        cadenaACrt = TextBox2.Text
        e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 280, 175)

        ' Draws the page counter as current/total, for example "2/3".
        cadenaACrt = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 375, 175)

        cadenaACrt = ComboBox4.Text
        e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 40, 240)

        ' The extra line sits 35 units above the ComboBox4 text and is drawn only when TextBox23
        ' is not empty.
        If TextBox23.Text <> "" Then
            cadenaACrt = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 40, 240 - 35)
        End If

        ' The exemption line appears only while ComboBox6 is visible. Its text is also added to
        ' the first rate's label in the totals.
        If ComboBox6.Visible = True Then
            cadenaACrt = "Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text
            e.Graphics.DrawString(cadenaACrt, Font10, Brushes.Black, 40, 1200 - 237)
        End If

        ' Sets which slots this page draws. Example with NumeroRighe = 25 and
        ' RigheAssegnatePerPagina = 10: page 1 draws slots 0–9, page 2 draws 10–19, and the last
        ' page draws 20–24. STARTC = ENDC works only because ENDC is reset to 0 when the last page
        ' finishes.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        ' y counts slots, not grid rows; RigaI picks the grid row and goes up by one per pass. The
        ' vertical position is 280 + 25*y, shifted up by one page of slots for each earlier page.
        ' Example: page 2, 10 slots per page, y = 12 gives 280 + 300 - 250 = 330.
        For y = STARTC To ENDC - 1
            ' This is the same as RIGHEfatte < NumeroRighe. Once every counted slot is drawn,
            ' later passes draw nothing but still move RigaI on.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Cell 2 is left-aligned at x=40. The other cells are shifted left in proportion
                ' to their text length.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, Font10, Brushes.Black, 40, ((280) + (y * 25)) - (((NumPagParziale - 1) * (RigheAssegnatePerPagina) * 25)))

                ' A description under 35 characters fits in one slot, so RIGHEfatte goes up by
                ' one.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, Font10, Brushes.Black, 148, ((280) + (y * 25)) - (((NumPagParziale - 1) * (RigheAssegnatePerPagina) * 25)))
                    ' Splitting on the comma finds the decimal part. With exactly one comma the
                    ' text is drawn as is and shifted 20 right; otherwise ",00" is added. Example:
                    ' "12,5" gives x = 580 - 4*5 + 20 = 580, while "12" is drawn as "12,00" at x =
                    ' 580 - 2*5 = 570. The rule assumes a comma as the decimal separator.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        Spazio = 20
                        SpazioStr = ""
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & SpazioStr, Font10, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + Spazio, ((280) + (y * 25)) - (((NumPagParziale - 1) * (RigheAssegnatePerPagina) * 25)))

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        Spazio = 20
                        SpazioStr = ""
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If
                    ' Cell 5 follows the same rule as cell 4, but right-aligned around x=700
                    ' instead of 580.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & SpazioStr, Font10, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + Spazio, ((280) + (y * 25)) - (((NumPagParziale - 1) * (RigheAssegnatePerPagina) * 25)))

                    RIGHEfatte = RIGHEfatte + 1
                Else
                    ' A description of 35 characters or more is drawn in 35-character chunks, one
                    ' slot each. For 80 characters this gives Int((80+34)/35) = 3 chunks: 0-34, 35-69
                    ' and a last chunk of k = 10. y moves on twice, so the amounts and code below
                    ' land on the last chunk's slot.
                    righedaassegnare = Int((DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length + 34) / 35)
                    ' Each chunk except the last moves y on by one. In VB.NET, changing y inside
                    ' the loop also changes the outer For, so a multi-chunk row uses as many slots
                    ' as it has chunks.
                    k = 0
                    For f = 0 To righedaassegnare - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > ((f + 1) * 35) Then
                            k = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * (f), k), Font10, Brushes.Black, 148, ((280) + (y * 25)) - (((NumPagParziale - 1) * (RigheAssegnatePerPagina) * 25)))
                            y = y + 1
                        Else
                            ' k is the length of the final partial chunk. For example, 80 - 2*35 =
                            ' 10 characters starting at index 70.
                            k = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (f * 35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * (f), k), Font10, Brushes.Black, 148, ((280) + (y * 25)) - (((NumPagParziale - 1) * (RigheAssegnatePerPagina) * 25)))
                        End If

                    Next

                    RIGHEfatte = RIGHEfatte + righedaassegnare
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        Spazio = 20
                        SpazioStr = ""
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & SpazioStr, Font10, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + Spazio, ((280) + (y * 25)) - (((NumPagParziale - 1) * (RigheAssegnatePerPagina) * 25)))

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        Spazio = 20
                        SpazioStr = ""
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & SpazioStr, Font10, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + Spazio, ((280) + (y * 25)) - (((NumPagParziale - 1) * (RigheAssegnatePerPagina) * 25)))
                End If

                ' Cells 0 and 1 are joined and drawn right-aligned around x=460 on the row's last
                ' slot, which is y after any chunk steps.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, Font10, Brushes.Black, 460 - Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, ((280) + (y * 25)) - (((NumPagParziale - 1) * (RigheAssegnatePerPagina) * 25)))
            End If
            ' RigaI is never reset between pages, so the next page continues with the next grid
            ' row.
            RigaI = RigaI + 1
        Next


        ' The totals block runs only on the last page. Earlier pages end with HasMorePages set to
        ' True.
        If NumPagParziale >= NumPagine Then

            c = 0
            a = 0
            h = 0
            b = 0
            vettore4 = 0
            vettore2 = 0
            d = 0
            vettore1 = 0
            totalefinale = 0
            somma1 = 0
            somma2 = 0
            somma3 = 0
            somma4 = 0
            imponibilestr = ""
            impostastr = ""

            For p = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(p).Cells(6).Value.ToString
                    Case Principale.IVA1.Text 'Aliquota base 
                        c = c + DataGridView1.Rows(p).Cells(5).Value
                        somma1 = somma1 + DataGridView1.Rows(p).Cells(7).Value
                    Case Principale.IVA2.Text
                        a = a + DataGridView1.Rows(p).Cells(5).Value
                        somma2 = somma2 + DataGridView1.Rows(p).Cells(7).Value
                    Case Principale.IVA3.Text
                        h = h + DataGridView1.Rows(p).Cells(5).Value
                        somma3 = somma3 + DataGridView1.Rows(p).Cells(7).Value
                    Case Principale.IVA4.Text
                        b = b + DataGridView1.Rows(p).Cells(5).Value
                        somma4 = somma4 + DataGridView1.Rows(p).Cells(7).Value
                End Select

                totalefinale = totalefinale + DataGridView1.Rows(p).Cells(7).Value
                ' The per-rate rows are drawn only once, on the last grid row, after all the sums
                ' are complete.
                If p = DataGridView1.RowCount - 1 Then

                    'Aliquota 1
                    ivastr = c.ToString.Substring(0, c.ToString.IndexOf(",") + 2)
                    ' ivastr keeps the text up to one digit after the comma, and its length sets
                    ' the x position. The value gets "0" added when it has one decimal, nothing
                    ' when it has two, and ",00" when it has none. Example: 12,5 prints "12,50" at
                    ' x = 210 - 20 + 10 = 200. For 12, IndexOf returns -1, so ivastr is just "1"
                    ' and the value prints as "12,00".
                    If UBound(Split(c, ",")) = 1 Then
                        If c.ToString.LastIndexOf(",") = (c.ToString.Length - 2) Then
                            Spazio = 10
                            SpazioStr = "0"
                        ElseIf ivastr.LastIndexOf(",") = (ivastr.Length - 1) Then
                            Spazio = 20
                            SpazioStr = "00"
                        Else
                            SpazioStr = ""
                        End If
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If
                    ' Only the first rate's label includes the ComboBox6 text. Its tax column is
                    ' not computed from c.
                    e.Graphics.DrawString(Principale.IVA1.Text & "% " & ComboBox6.Text, Font10, Brushes.Black, 54, 1200 - 327)
                    e.Graphics.DrawString(c & SpazioStr, Font10, Brushes.Black, 210 - Int(ivastr.ToString.Length) * 5 + Spazio, 1200 - 327)
                    Spazio = 0
                    ' Assigning "0,00" to the Double gives zero. So the first rate's tax cell is
                    ' drawn as "0,00", and it adds nothing to somma below.
                    vettore4 = "0,00"

                    e.Graphics.DrawString(vettore4 & ",00", Font10, Brushes.Black, 300 - (Int(vettore4.ToString.Length) * 5) + Spazio, 1200 - 327)

                    'Aliquota 2
                    vettoreivastr = a.ToString.Substring(0, a.ToString.IndexOf(",") + 2)
                    If UBound(Split(a, ",")) = 1 Then
                        If a.ToString.LastIndexOf(",") = (a.ToString.Length - 2) Then
                            Spazio = 10
                            SpazioStr = "0"
                        ElseIf vettoreivastr.LastIndexOf(",") = (vettoreivastr.Length - 1) Then
                            Spazio = 20
                            SpazioStr = "00"
                        Else
                            SpazioStr = ""
                        End If
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If


                    e.Graphics.DrawString(Principale.IVA2.Text & "%", Font10, Brushes.Black, 97, 1200 - 305)
                    e.Graphics.DrawString(a & SpazioStr, Font10, Brushes.Black, 210 - Int(vettoreivastr.ToString.Length) * 5 + Spazio, 1200 - 305)

                    ' The tax for rate 2 is (cell-5 sum minus cell-7 sum) / 100 times the rate.
                    ' Example: a = 122, somma2 = 100 at rate 22 gives 0.22 * 22 = 4.84. Halves are
                    ' rounded away from zero, so 4.845 becomes 4.85.
                    vettore2 = ((a - somma2) / 100) * Principale.IVA2.Text
                    vettore2 = Math.Round(vettore2, 2, MidpointRounding.AwayFromZero)
                    vettoreivastr3 = vettore2.ToString.Substring(0, vettore2.ToString.IndexOf(",") + 2)

                    If UBound(Split(vettore2, ",")) = 1 Then
                        If vettore2.ToString.LastIndexOf(",") = (vettore2.ToString.Length - 2) Then
                            Spazio = 10
                            SpazioStr = "0"
                        ElseIf vettoreivastr3.LastIndexOf(",") = (vettoreivastr3.Length - 1) Then
                            SpazioStr = "00"
                            Spazio = 20
                        Else
                            SpazioStr = ""
                        End If
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If

                    e.Graphics.DrawString(vettore2 & SpazioStr, Font10, Brushes.Black, 300 - Int(vettoreivastr3.ToString.Length) * 5 + Spazio, 1200 - 305)

                    'Aliquota 3
                    vettoreivastr2 = h.ToString.Substring(0, h.ToString.IndexOf(",") + 2)
                    If UBound(Split(h, ",")) = 1 Then
                        If h.ToString.LastIndexOf(",") = (h.ToString.Length - 2) Then
                            Spazio = 10
                            SpazioStr = "0"
                        ElseIf vettoreivastr2.LastIndexOf(",") = (vettoreivastr2.Length - 1) Then
                            SpazioStr = "00"
                            Spazio = 20
                        Else
                            SpazioStr = ""
                        End If
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If

                    e.Graphics.DrawString(Principale.IVA3.Text & "%", Font10, Brushes.Black, 90, 1200 - 283)
                    e.Graphics.DrawString(h & SpazioStr, Font10, Brushes.Black, 210 - Int(vettoreivastr2.ToString.Length) * 5 + Spazio, 1200 - 283)

                    ' Rate 3 uses the same formula as rate 2, with h and somma3.
                    d = ((h - somma3) / 100) * Principale.IVA3.Text
                    d = Math.Round(d, 2, MidpointRounding.AwayFromZero)
                    imposteivastr = d.ToString.Substring(0, d.ToString.IndexOf(",") + 2)
                    If UBound(Split(d, ",")) = 1 Then
                        If d.ToString.LastIndexOf(",") = (d.ToString.Length - 2) Then
                            Spazio = 10
                            SpazioStr = "0"
                        ElseIf imposteivastr.LastIndexOf(",") = (imposteivastr.Length - 1) Then
                            SpazioStr = "00"
                            Spazio = 20
                        Else
                            SpazioStr = ""
                        End If
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If

                    e.Graphics.DrawString(d & SpazioStr, Font10, Brushes.Black, 300 - Int(imposteivastr.ToString.Length) * 5 + Spazio, 1200 - 283)


                    'Aliquota 4
                    imponibilestr4 = b.ToString.Substring(0, b.ToString.IndexOf(",") + 2)
                    ' Unlike the other rates, this test splits the truncated text and not b
                    ' itself. That text still holds a comma whenever b does.
                    If UBound(Split(imponibilestr4, ",")) = 1 Then
                        If b.ToString.LastIndexOf(",") = (b.ToString.Length - 2) Then
                            Spazio = 10
                            SpazioStr = "0"
                        ElseIf imponibilestr4.LastIndexOf(",") = (imponibilestr4.Length - 1) Then
                            SpazioStr = "00"
                            Spazio = 20
                        Else
                            SpazioStr = ""
                        End If
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If

                    e.Graphics.DrawString(Principale.IVA4.Text & "%", Font10, Brushes.Black, 90, 1200 - 261)
                    e.Graphics.DrawString(b & SpazioStr, Font10, Brushes.Black, 210 - Int(imponibilestr4.ToString.Length) * 5 + Spazio, 1200 - 261)

                    ' Rate 4 uses the same formula as rate 2, with b and somma4.
                    vettore1 = ((b - somma4) / 100) * Principale.IVA4.Text
                    vettore1 = Math.Round(vettore1, 2, MidpointRounding.AwayFromZero)
                    vettoreivastr4 = vettore1.ToString.Substring(0, vettore1.ToString.IndexOf(",") + 2)
                    If UBound(Split(vettore1, ",")) = 1 Then
                        If vettore1.ToString.LastIndexOf(",") = (vettore1.ToString.Length - 2) Then
                            Spazio = 10
                            SpazioStr = "0"
                        ElseIf vettoreivastr4.LastIndexOf(",") = (vettoreivastr4.Length - 1) Then
                            SpazioStr = "00"
                            Spazio = 20
                        Else
                            SpazioStr = ""
                        End If
                    Else
                        Spazio = 0
                        SpazioStr = ",00"
                    End If
                    e.Graphics.DrawString(vettore1 & SpazioStr, Font10, Brushes.Black, 300 - Int(vettoreivastr4.ToString.Length) * 5 + Spazio, 1200 - 261)

                End If
            Next

            ' The grand total is rebuilt from the four rate groups only, replacing the running
            ' total from the loop.
            totalefinale = somma1 + somma2 + somma3 + somma4
            totalenestr = totalefinale.ToString.Substring(0, totalefinale.ToString.IndexOf(",") + 2)
            If UBound(Split(totalefinale, ",")) = 1 Then
                If totalefinale.ToString.LastIndexOf(",") = (totalefinale.ToString.Length - 2) Then
                    Spazio = 10
                    SpazioStr = "0"
                ElseIf totalenestr.LastIndexOf(",") = (totalenestr.Length - 1) Then
                    SpazioStr = "00"
                    Spazio = 20
                Else
                    SpazioStr = ""
                End If
            Else
                Spazio = 0
                SpazioStr = ",00"
            End If

            e.Graphics.DrawString(totalefinale & SpazioStr, Font10, Brushes.Black, 250 - Int(totalenestr.ToString.Length) * 5 + Spazio, 1200 - 393)

            'Qtà *IMPONIBILE
            sommaimponibile = (c + a + h + b)
            imponibilestr = sommaimponibile.ToString.Substring(0, sommaimponibile.ToString.IndexOf(",") + 2)

            If UBound(Split(sommaimponibile, ",")) = 1 Then
                If sommaimponibile.ToString.LastIndexOf(",") = (sommaimponibile.ToString.Length - 2) Then
                    Spazio = 10
                    SpazioStr = "0"
                ElseIf imponibilestr.LastIndexOf(",") = (imponibilestr.Length - 1) Then
                    SpazioStr = "00"
                    Spazio = 20
                Else
                    SpazioStr = ""

                End If
            Else
                Spazio = 0
                SpazioStr = ",00"
            End If
            e.Graphics.DrawString(sommaimponibile & SpazioStr, Font10, Brushes.Black, 90 - Int(imponibilestr.ToString.Length) * 5 + Spazio, 1200 - 393)


            'Imposta 
            imposta = (sommaimponibile - totalefinale) + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            impostastr = imposta.ToString.Substring(0, imposta.ToString.IndexOf(",") + 2)

            If UBound(Split(imposta, ",")) = 1 Then
                If imposta.ToString.LastIndexOf(",") = (imposta.ToString.Length - 2) Then
                    Spazio = 10
                    SpazioStr = "0"
                ElseIf impostastr.LastIndexOf(",") = (impostastr.Length - 1) Then
                    Spazio = 20
                    SpazioStr = "00"
                Else
                    SpazioStr = ""
                End If
            Else
                Spazio = 0
                SpazioStr = ",00"
            End If

            ' This x position uses the full text length of imposta. The other totals use the
            ' truncated text.
            e.Graphics.DrawString(imposta & SpazioStr, Font10, Brushes.Black, 700 - Int(imposta.ToString.Length) * 5 + Spazio, 1200 - 393)

            'imposta ivavessee
            somma = (vettore4 + vettore2 + d + vettore1)
            sommastr = somma.ToString.Substring(0, somma.ToString.IndexOf(",") + 2)

            If UBound(Split(somma, ",")) = 1 Then
                If somma.ToString.LastIndexOf(",") = (somma.ToString.Length - 2) Then
                    Spazio = 10
                    SpazioStr = "0"
                ElseIf sommastr.LastIndexOf(",") = (sommastr.Length - 1) Then
                    Spazio = 20
                    SpazioStr = "00"
                Else
                    SpazioStr = ""
                End If
            Else
                Spazio = 0
                SpazioStr = ",00"
            End If

            e.Graphics.DrawString(somma & SpazioStr, Font10, Brushes.Black, 595 - Int(sommastr.ToString.Length) * 5 + Spazio, 1200 - 360)

            'Tot fattura
            totalefattura = DataGridView3(1, 0).Value
            If UBound(Split(totalefattura, ",")) = 1 Then
                Spazio = 20
                SpazioStr = ""
            Else
                Spazio = 0
                SpazioStr = ",00"
            End If
            e.Graphics.DrawString(totalefattura & SpazioStr, Font10, Brushes.Black, 700 - Int(totalefattura.ToString.Length) * 5 + Spazio, 1200 - 360)

            'sconto1
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = (TextBox15.Text.Length - 2) Then
                    Spazio = 10
                    SpazioStr = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = (TextBox15.Text.Length - 1) Then
                    Spazio = 20
                    SpazioStr = "00"
                Else
                    SpazioStr = ""
                End If
            Else
                Spazio = 0
                SpazioStr = ",00"
            End If

            ' The same three texts are turned into numbers by "* 1" in the imposta sum above. An
            ' empty box counts as zero; a non-numeric one raises an error there and jumps to L0 before any
            ' discount is drawn.
            e.Graphics.DrawString(TextBox15.Text & SpazioStr, Font10, Brushes.Black, 100, 1200 - 360)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = (TextBox16.Text.Length - 2) Then
                    Spazio = 10
                    SpazioStr = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = (TextBox16.Text.Length - 1) Then
                    Spazio = 20
                    SpazioStr = "00"
                Else
                    SpazioStr = ""
                End If
            Else
                Spazio = 0
                SpazioStr = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & SpazioStr, Font10, Brushes.Black, 250, 1200 - 360)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = (TextBox17.Text.Length - 2) Then
                    Spazio = 10
                    SpazioStr = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = (TextBox17.Text.Length - 1) Then
                    Spazio = 20
                    SpazioStr = "00"
                Else
                    SpazioStr = ""
                End If
            Else
                Spazio = 0
                SpazioStr = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & SpazioStr, Font10, Brushes.Black, 430, 1200 - 360)

            ' Ends the job and resets the counters. The next print then starts at page 1, slot 0
            ' and grid row 0.
            e.HasMorePages = False
            'usate per multipagina
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            For riga = 0 To (DataGridView1.Rows.Count - 1)
                ' Each row takes Int((length+34)/35) slots, at least 1. An 80-character description
                ' takes 3 slots, a 70-character one 2 and an empty one 1.
                NumeroRighe = NumeroRighe + Math.Max(1, Int((DataGridView1.Rows(riga).Cells(3).Value.ToString.Length + 34) / 35))
            Next
            ' Pages are the slot count divided by the slots per page, rounded up. The -0.01 stops
            ' an exact multiple from adding a page. Example: 25 slots at 10 per page gives
            ' Int(3.49) = 3, 20 slots gives Int(2.99) = 2, and 0 slots gives 0.
            NumPagine = Int(1 + ((NumeroRighe / (RigheAssegnatePerPagina)) - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else
            ' With HasMorePages True, PrintDocument raises PrintPage again. The next call redraws
            ' the header and draws the next slot range.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' This is reached only when no error occurred. A jump to L0 skips the page bookkeeping
        ' above; L0 closes the reader and the connection.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'Viene eseguito anche se non c'è codice nel blocco Try
L0:
        ' Err.Number is non-zero only after a jump here. On that path HasMorePages keeps its
        ' default of False, so printing stops after the current page.
        If Err.Number <> 0 Then
            If rs IsNot Nothing AndAlso Not rs.IsClosed Then rs.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log line holds day/month/year, hour:minute, the error number, Erl, the form
            ' name and the error description. It is appended to Error.log in the application's
            ' startup folder.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        ' The fonts are disposed on both the normal path and the error path, because both reach
        ' this point.
        Font8.Dispose()
        Font10.Dispose()
        Font11.Dispose()
        FontTesto.Dispose()
        FontStampati.Dispose()
        FontLogo.Dispose()

    End Sub

End Class
