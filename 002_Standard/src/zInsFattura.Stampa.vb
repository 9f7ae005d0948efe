' Prints an invoice page by page. Each page gets a background image, the seller data from the
' first DatiFatture row, the customer and document header from the form's controls, and up to 20
' item rows of DataGridView1. Paging relies on form-level counters (STARTC, ENDC, NumPagParziale,
' NumPagine, NumeroRighe, RIGHEfatte) that persist between PrintPage calls. Each call advances
' them and sets HasMorePages until the last page. Only the last page gets the tax breakdown for
' the four rates held in Principale, the totals and the extra charges. After the last page or any
' error the counters go back to their start values, so the next print begins at row 0, page 1.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.IO
Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form


    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Failures while opening the connection or drawing the background are silently skipped;
        ' trapping to L0 only starts after the background image is drawn.
        On Error Resume Next
        Dim cmd2 As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd2.Connection = objConnection
        Dim SPAZIO As Integer = 0
        Dim FONT8 As Font = New System.Drawing.Font("Arial", 8)
        Dim FONT10 As Font = New System.Drawing.Font("Arial", 10)
        Dim FONT11B As Font = New System.Drawing.Font("Arial", 11, FontStyle.Bold)
        Dim FONT10B As Font = New System.Drawing.Font("Arial", 10)
        Dim FONT16B As Font = New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        Dim font7b As Font = New System.Drawing.Font("Arial", 7, FontStyle.Bold)

        ' The background is stretched to 800 x 1200 page units, and every later coordinate is an
        ' absolute position on that layout.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on any error jumps to L0, which resets the paging counters, shows a message
        ' and logs the error, so a failing page ends the print.
        On Error GoTo L0
        'DATI SOCIETA'
        Dim ComboDati As String = "Select * FROM DatiFatture"

        Dim COMANDOnome As New MySqlCommand(ComboDati, objConnection)
        ' Only the first row is read, and its columns are used by position: 1 alone, 2 and 3
        ' joined by N°, 4 to 6 after CAP, 7 as Piva, 8 as CF, 9 as the Reg. Sanità number and 10
        ' as the logo file path.
        Dim reader As MySqlDataReader = COMANDOnome.ExecuteReader

        reader.Read()
        Dim Mystring As String
        Dim NOMELOGO As String = CType(reader.Item(10), String)
        ' With a logo file on disk, the seller block is drawn in 7 pt bold below the 200 x 100
        ' logo at 10-unit steps. Without one, the same text is drawn in 11 pt bold from the top of
        ' the page at 25-unit steps.
        If System.IO.File.Exists(NOMELOGO) Then

            Dim logo As Image = Bitmap.FromFile(NOMELOGO)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' Disposing right after drawing releases the file handle that Bitmap.FromFile keeps
            ' open on the logo.
            logo.Dispose()

            Mystring = reader.Item(1).ToString
            e.Graphics.DrawString(Mystring, font7b, Brushes.Black, 40, 111)
            Mystring = reader.Item(2).ToString & "   N° " & reader.Item(3).ToString
            e.Graphics.DrawString(Mystring, font7b, Brushes.Black, 40, 121)
            Mystring = "CAP " & reader.Item(4).ToString & " - " & reader.Item(5).ToString & " - " & reader.Item(6).ToString
            e.Graphics.DrawString(Mystring, font7b, Brushes.Black, 40, 131)
            ' Both codes are printed when both are non-blank after trimming trailing spaces.
            ' Otherwise Piva alone is printed when CF is blank, even if Piva is blank too, which
            ' leaves just "Piva ". In the remaining case CF is printed alone.
            If reader.Item(7).ToString.ToString().TrimEnd(" ") <> "" And reader.Item(8).ToString.ToString().TrimEnd(" ") <> "" Then
                Mystring = "Piva " & reader.Item(7).ToString & " - CF " & reader.Item(8).ToString
            Else
                If reader.Item(8).ToString.ToString().TrimEnd(" ") = "" Then
                    Mystring = "Piva " & reader.Item(7).ToString
                Else
                    Mystring = "CF " & reader.Item(8).ToString
                End If
            End If
            e.Graphics.DrawString(Mystring, font7b, Brushes.Black, 40, 141)
            ' The registration line is skipped only for an empty column 9; text made only of
            ' spaces still prints.
            If reader.Item(9).ToString <> "" Then
                Mystring = "Reg. Sanità N° " & reader.Item(9).ToString
                e.Graphics.DrawString(Mystring, font7b, Brushes.Black, 40, 151)
            End If
        Else

            Mystring = reader.Item(1).ToString
            e.Graphics.DrawString(Mystring, FONT11B, Brushes.Black, 40, 20)
            Mystring = reader.Item(2).ToString & "   N° " & reader.Item(3).ToString
            e.Graphics.DrawString(Mystring, FONT11B, Brushes.Black, 40, 45)
            Mystring = "CAP " & reader.Item(4).ToString & " - " & reader.Item(5).ToString & " - " & reader.Item(6).ToString
            e.Graphics.DrawString(Mystring, FONT11B, Brushes.Black, 40, 70)
            If reader.Item(7).ToString.ToString().TrimEnd(" ") <> "" And reader.Item(8).ToString.ToString().TrimEnd(" ") <> "" Then
                Mystring = "Piva " & reader.Item(7).ToString & " - CF " & reader.Item(8).ToString
            Else
                If reader.Item(8).ToString.ToString().TrimEnd(" ") = "" Then
                    Mystring = "Piva " & reader.Item(7).ToString
                Else
                    Mystring = "CF " & reader.Item(8).ToString
                End If
            End If
            e.Graphics.DrawString(Mystring, FONT11B, Brushes.Black, 40, 95)
            If reader.Item(9).ToString <> "" Then
                Mystring = "Reg. Sanità N° " & reader.Item(9).ToString
                e.Graphics.DrawString(Mystring, FONT11B, Brushes.Black, 40, 120)
            End If
        End If
        ' The reader is closed before the connection is closed at the end of the page.
        reader.Close()
        ' The customer block sits at x 450 and uses three rows 20 units apart.
        Mystring = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 450, 40)


        ' CheckBox2 decides whether "Via " is put in front of the street text of TextBox4.
        If CheckBox2.Checked Then
            Mystring = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        Else
            Mystring = TextBox4.Text & " N° " & TextBox5.Text
        End If
        e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 450, 60)
        Mystring = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 450, 80)

        Mystring = TextBox8.Text
        e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 505, 175)
        Mystring = TextBox9.Text
        e.Graphics.DrawString(Mystring, FONT8, Brushes.Black, 640, 175)

        Mystring = "Fattura"
        e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 40, 175)

        ' The year is the last four characters of TextBox2, so that text must be at least four
        ' characters long and end in digits; otherwise the error jumps to L0. From 2013 on, the
        ' year is part of the number. A ComboBox7 text of exactly one space means no suffix.
        If Int(TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4)) < 2013 Then
            If ComboBox7.Text <> " " Then
                Mystring = TextBox1.Text & "/" & ComboBox7.Text
            Else
                Mystring = TextBox1.Text
            End If
            e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 210, 175)
        Else
            If ComboBox7.Text <> " " Then
                Mystring = TextBox1.Text & "/" & TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4) & "/" & ComboBox7.Text
            Else
                Mystring = TextBox1.Text & "/" & TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4)
            End If
            ' The number is right-aligned near x 210 by moving left 5 units per character. For
            ' example, "15/2014/A" has 9 characters and so starts at 210 - 45 = 165. Numbers
            ' before 2013 start at x 210 with no shift.
            e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 210 - (Mystring.Length * 5), 175)
        End If
        Mystring = TextBox2.Text
        e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 280, 175)
        ' Shows the current page over the total page count, both taken from the form-level
        ' counters.
        Mystring = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 375, 175)

        Mystring = ComboBox4.Text
        e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then
            Mystring = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 40, 205)
        End If
        If CheckBox3.Checked Then
            Mystring = "Iva per Cassa"
            e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 265, 205)
        End If

        ' The exemption line appears only while ComboBox6 is visible, and pairs its reason with
        ' TextBox13.
        If ComboBox6.Visible = True Then
            Mystring = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text

            e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 40, 963)
        End If

        If CheckBox4.Checked = True Then
            Mystring = "Prodotto con marcatura"
            e.Graphics.DrawString(Mystring, FONT10, Brushes.Black, 40, 1010)

            ' The image is drawn in a 50 x 30 box, and the four lines below frame exactly that
            ' box.
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)

            Dim p1 As New System.Drawing.Point(200, 1000)
            Dim p2 As New System.Drawing.Point(250, 1000)
            Dim p3 As New System.Drawing.Point(250, 1030)
            Dim p4 As New System.Drawing.Point(200, 1030)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, p1, p2)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, p2, p3)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, p3, p4)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, p4, p1)
        End If

        'REALIZZAZIONE FATTURA
        If NumPagParziale >= NumPagine Then
            ' Each page covers rows STARTC to ENDC-1. Earlier pages take 20 rows, and the last
            ' page runs to NumeroRighe. ENDC carries over from the previous call, so the first
            ' call needs ENDC = 0. With 45 rows and 3 pages the ranges are 0-19, 20-39 and 40-44.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        For i As Integer = STARTC To ENDC - 1
            ' A row is drawn only while RIGHEfatte is below NumeroRighe; RIGHEfatte is set to one
            ' past the last row drawn.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                If DataGridView1.Rows(i).Cells(1).Value <> "0" Then
                    ' Y is 280 plus 25 per row, minus 500 (20 rows x 25) for each earlier page, so
                    ' row 20 on page 2 lands at 280 just like row 0 on page 1. Cell 0 and cell 1
                    ' are drawn together unless cell 1 is "0", moved left 5 units per character of
                    ' cell 1.
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, FONT10, Brushes.Black, 460 - (Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5), 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If

                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, FONT10, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, FONT10, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Amount cells are comma-decimal text. With exactly one comma the text prints as
                ' is, shifted 20 to the right. With no comma, ",00" is appended and there is no
                ' shift. For example, "1250" prints "1250,00" at 580 - 20 = 560, while "12,50"
                ' prints at 580 - 25 + 20 = 575.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    SPAZIO = 20
                    Mystring = ""
                Else
                    SPAZIO = 0
                    Mystring = ",00"
                End If
                ' A value of exactly "0,00" leaves the cell blank on paper.
                If DataGridView1.Rows(i).Cells(4).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & Mystring, FONT10, Brushes.Black, 580 - (Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5) + SPAZIO, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If
                ' Cell 5 gets the same treatment, right-aligned against x 700 instead of 580.
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    SPAZIO = 20
                    Mystring = ""
                Else
                    SPAZIO = 0
                    Mystring = ",00"
                End If
                If DataGridView1.Rows(i).Cells(5).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & Mystring, FONT10, Brushes.Black, 700 - (Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5) + SPAZIO, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If
                ' Recording progress here lets the guard above stop once NumeroRighe rows have
                ' been drawn.
                RIGHEfatte = i + 1
            End If
        Next

        ' Totals, the tax breakdown and the charges are printed only on the last page.
        If NumPagParziale >= NumPagine Then
            Dim TOTALEIVA1 As Double = 0
            Dim TOTALEIVA2 As Double = 0
            Dim TOTALEIVA3 As Double = 0
            Dim TOTALEIVA4 As Double = 0

            Dim TOTALEIVA1M As Double = 0
            Dim TOTALEIVA2M As Double = 0
            Dim TOTALEIVA3M As Double = 0
            Dim TOTALEIVA4M As Double = 0

            Dim TOTALEIVA As Double = 0
            Dim TOTALEIMPONIBILEIVA1 As Double = 0
            Dim TOTALEIMPONIBILEIVA2 As Double = 0
            Dim TOTALEIMPONIBILEIVA3 As Double = 0
            Dim TOTALEIMPONIBILEIVA4 As Double = 0
            Dim Margine As Double
            Dim Arrot, importo As String
            Dim TOTDOC As Object
            Dim TOTIVA, arrotto As String
            Dim ArrotMargine As String = ""


            ' Totals sum every row of the grid, not just this page's rows. Rows are grouped by
            ' cell 6, which must equal one of the rate texts Principale.IVA1 to IVA4. Cell 5 is
            ' added to that rate's taxable sum and cell 7 to its tax sum.
            For i As Integer = 0 To (DataGridView1.RowCount - 1)
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString

                    Case Principale.IVA1.Text
                        TOTALEIMPONIBILEIVA1 += DataGridView1.Rows(i).Cells(5).Value
                        TOTALEIVA1 += DataGridView1.Rows(i).Cells(7).Value
                    Case Principale.IVA2.Text
                        TOTALEIMPONIBILEIVA2 += DataGridView1.Rows(i).Cells(5).Value
                        TOTALEIVA2 += DataGridView1.Rows(i).Cells(7).Value
                    Case Principale.IVA3.Text
                        TOTALEIMPONIBILEIVA3 += DataGridView1.Rows(i).Cells(5).Value
                        TOTALEIVA3 += DataGridView1.Rows(i).Cells(7).Value
                    Case Principale.IVA4.Text
                        TOTALEIMPONIBILEIVA4 += DataGridView1.Rows(i).Cells(5).Value
                        TOTALEIVA4 += DataGridView1.Rows(i).Cells(7).Value
                End Select

                TOTALEIVA += DataGridView1.Rows(i).Cells(7).Value


                ' On the last page ENDC equals NumeroRighe. When that matches the grid row count,
                ' this block runs once, on the final row, after all rates have been summed.
                If i = (ENDC - 1) Then
                    ''''IMPONIBILE E IVA '''
                    'IMPONIBILE AL...
                    arrotto = TOTALEIMPONIBILEIVA1.ToString.Substring(0, TOTALEIMPONIBILEIVA1.ToString.IndexOf(",") + 2)
                    ' The same padding rule is used for every total below, applied to the value's
                    ' comma-decimal text. One digit after the comma gets "0" appended and a shift
                    ' of 10. No comma gets ",00" appended. Two or more decimals are left
                    ' unchanged. The x shift uses the text cut to one decimal (arrotto). For
                    ' example, 12,5 prints "12,50"; arrotto is "12,5" with length 4, so x = 210 -
                    ' 20 + 10 = 200.
                    If UBound(Split(TOTALEIMPONIBILEIVA1, ",")) = 1 Then
                        If TOTALEIMPONIBILEIVA1.ToString.LastIndexOf(",") = TOTALEIMPONIBILEIVA1.ToString.Length - 2 Then
                            SPAZIO = 10
                            Arrot = "0"
                        ElseIf arrotto.LastIndexOf(",") = arrotto.Length - 1 Then
                            SPAZIO = 20
                            Arrot = "00"
                        Else
                            Arrot = ""
                        End If
                    Else
                        SPAZIO = 0
                        Arrot = ",00"
                    End If
                    ' Only the first rate's label has the ComboBox6 text added after the percent
                    ' sign.
                    e.Graphics.DrawString(Principale.IVA1.Text & "%" & ComboBox6.Text, FONT10, Brushes.Black, 97, 873)
                    e.Graphics.DrawString(TOTALEIMPONIBILEIVA1 & Arrot, FONT10, Brushes.Black, 210 - (Int(arrotto.ToString.Length) * 5) + SPAZIO, 873)
                    ''IVA AL.....
                    SPAZIO = 0
                    ' Tax is recomputed here rather than copied from cell 7. It is the rate
                    ' percent of (taxable sum minus tax sum), rounded to cents with halves away
                    ' from zero. For example, sums of 122 and 22 at rate 22 give (100 / 100) x 22
                    ' = 22.
                    TOTALEIVA1M = ((TOTALEIMPONIBILEIVA1 - TOTALEIVA1) / 100) * Principale.IVA1.Text
                    TOTALEIVA1M = Math.Round(TOTALEIVA1M, 2, MidpointRounding.AwayFromZero)
                    Arrot = TOTALEIVA1M.ToString.Substring(0, TOTALEIVA1M.ToString.IndexOf(",") + 2)
                    If UBound(Split(TOTALEIVA1M, ",")) = 1 Then
                        If TOTALEIVA1M.ToString.LastIndexOf(",") = TOTALEIVA1M.ToString.Length - 2 Then
                            SPAZIO = 10
                            importo = "0"
                        ElseIf Arrot.LastIndexOf(",") = Arrot.Length - 1 Then
                            SPAZIO = 20
                            importo = "00"
                        Else
                            importo = ""
                        End If
                    Else
                        SPAZIO = 0
                        importo = ",00"
                    End If
                    ' For this amount the left shift uses the full text length of the rounded
                    ' value, not the one-decimal cut.
                    e.Graphics.DrawString(TOTALEIVA1M & importo, FONT10, Brushes.Black, 300 - (Int(TOTALEIVA1M.ToString.Length) * 5) + SPAZIO, 873)
                    'IMPONIBILE AL...
                    arrotto = TOTALEIMPONIBILEIVA2.ToString.Substring(0, TOTALEIMPONIBILEIVA2.ToString.IndexOf(",") + 2)
                    If UBound(Split(TOTALEIMPONIBILEIVA2, ",")) = 1 Then
                        If TOTALEIMPONIBILEIVA2.ToString.LastIndexOf(",") = TOTALEIMPONIBILEIVA2.ToString.Length - 2 Then
                            SPAZIO = 10
                            Arrot = "0"
                        ElseIf arrotto.LastIndexOf(",") = arrotto.Length - 1 Then
                            SPAZIO = 20
                            Arrot = "00"
                        Else
                            Arrot = ""
                        End If
                    Else
                        SPAZIO = 0
                        Arrot = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA2.Text & "%", FONT10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TOTALEIMPONIBILEIVA2 & Arrot, FONT10, Brushes.Black, 210 - (Int(arrotto.ToString.Length) * 5) + SPAZIO, 895)
                    ''IVA AL.....
                    TOTALEIVA2M = ((TOTALEIMPONIBILEIVA2 - TOTALEIVA2) / 100) * Principale.IVA2.Text
                    TOTALEIVA2M = Math.Round(TOTALEIVA2M, 2, MidpointRounding.AwayFromZero)
                    Arrot = TOTALEIVA2M.ToString.Substring(0, TOTALEIVA2M.ToString.IndexOf(",") + 2)
                    If UBound(Split(TOTALEIVA2M, ",")) = 1 Then
                        If TOTALEIVA2M.ToString.LastIndexOf(",") = TOTALEIVA2M.ToString.Length - 2 Then
                            SPAZIO = 10
                            importo = "0"
                        ElseIf Arrot.LastIndexOf(",") = Arrot.Length - 1 Then
                            SPAZIO = 20
                            importo = "00"
                        Else
                            importo = ""
                        End If
                    Else
                        SPAZIO = 0
                        importo = ",00"
                    End If
                    e.Graphics.DrawString(TOTALEIVA2M & importo, FONT10, Brushes.Black, 300 - (Int(Arrot.ToString.Length) * 5) + SPAZIO, 895)
                    ' IMPONIBILE AL...
                    arrotto = TOTALEIMPONIBILEIVA3.ToString.Substring(0, TOTALEIMPONIBILEIVA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(TOTALEIMPONIBILEIVA3, ",")) = 1 Then
                        If TOTALEIMPONIBILEIVA3.ToString.LastIndexOf(",") = TOTALEIMPONIBILEIVA3.ToString.Length - 2 Then
                            SPAZIO = 10
                            Arrot = "0"
                        ElseIf arrotto.LastIndexOf(",") = arrotto.Length - 1 Then
                            SPAZIO = 20
                            Arrot = "00"
                        Else
                            Arrot = ""
                        End If
                    Else
                        SPAZIO = 0
                        Arrot = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA3.Text & "%", FONT10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TOTALEIMPONIBILEIVA3 & Arrot, FONT10, Brushes.Black, 210 - (Int(arrotto.ToString.Length) * 5) + SPAZIO, 917)
                    ''IVA AL.....
                    TOTALEIVA3M = ((TOTALEIMPONIBILEIVA3 - TOTALEIVA3) / 100) * Principale.IVA3.Text
                    TOTALEIVA3M = Math.Round(TOTALEIVA3M, 2, MidpointRounding.AwayFromZero)
                    Arrot = TOTALEIVA3M.ToString.Substring(0, TOTALEIVA3M.ToString.IndexOf(",") + 2)
                    If UBound(Split(TOTALEIVA3M, ",")) = 1 Then
                        If TOTALEIVA3M.ToString.LastIndexOf(",") = TOTALEIVA3M.ToString.Length - 2 Then
                            SPAZIO = 10
                            importo = "0"
                        ElseIf Arrot.LastIndexOf(",") = Arrot.Length - 1 Then
                            SPAZIO = 20
                            importo = "00"
                        Else
                            importo = ""
                        End If
                    Else
                        SPAZIO = 0
                        importo = ",00"
                    End If
                    e.Graphics.DrawString(TOTALEIVA3M & importo, FONT10, Brushes.Black, 300 - (Int(Arrot.ToString.Length) * 5) + SPAZIO, 917)
                    ' ''''' IMPONIBILE AL...
                    arrotto = TOTALEIMPONIBILEIVA4.ToString.Substring(0, TOTALEIMPONIBILEIVA4.ToString.IndexOf(",") + 2)
                    If UBound(Split(arrotto, ",")) = 1 Then
                        If TOTALEIMPONIBILEIVA4.ToString.LastIndexOf(",") = TOTALEIMPONIBILEIVA4.ToString.Length - 2 Then
                            SPAZIO = 10
                            Arrot = "0"
                        ElseIf arrotto.LastIndexOf(",") = arrotto.Length - 1 Then
                            SPAZIO = 20
                            Arrot = "00"
                        Else
                            Arrot = ""
                        End If
                    Else
                        SPAZIO = 0
                        Arrot = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA4.Text & "%", FONT10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(TOTALEIMPONIBILEIVA4 & Arrot, FONT10, Brushes.Black, 210 - (Int(arrotto.ToString.Length) * 5) + SPAZIO, 939)
                    '''''' IVA AL.....
                    TOTALEIVA4M = ((TOTALEIMPONIBILEIVA4 - TOTALEIVA4) / 100) * Principale.IVA4.Text
                    TOTALEIVA4M = Math.Round(TOTALEIVA4M, 2, MidpointRounding.AwayFromZero)
                    Arrot = TOTALEIVA4M.ToString.Substring(0, TOTALEIVA4M.ToString.IndexOf(",") + 2)
                    If UBound(Split(TOTALEIVA4M, ",")) = 1 Then
                        If TOTALEIVA4M.ToString.LastIndexOf(",") = TOTALEIVA4M.ToString.Length - 2 Then
                            SPAZIO = 10
                            importo = "0"
                        ElseIf Arrot.LastIndexOf(",") = Arrot.Length - 1 Then
                            SPAZIO = 20
                            importo = "00"
                        Else
                            importo = ""
                        End If
                    Else
                        SPAZIO = 0
                        importo = ",00"
                    End If
                    e.Graphics.DrawString(TOTALEIVA4M & importo, FONT10, Brushes.Black, 300 - (Int(Arrot.ToString.Length) * 5) + SPAZIO, 939)
                End If
            Next
            ' TOTALEIVA is rebuilt from the four rate groups, replacing the running total from the
            ' loop, so rows whose rate matched none of the four are left out.
            TOTALEIVA = TOTALEIVA1 + TOTALEIVA2 + TOTALEIVA3 + TOTALEIVA4
            TOTIVA = TOTALEIVA.ToString.Substring(0, TOTALEIVA.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTALEIVA, ",")) = 1 Then
                If TOTALEIVA.ToString.LastIndexOf(",") = TOTALEIVA.ToString.Length - 2 Then
                    SPAZIO = 10
                    importo = "0"
                ElseIf TOTIVA.LastIndexOf(",") = TOTIVA.Length - 1 Then
                    SPAZIO = 20
                    importo = "00"
                Else
                    importo = ""
                End If
            Else
                SPAZIO = 0
                importo = ",00"
            End If
            ' The total tax is printed right-aligned near x 250 on the summary row at y 807.
            e.Graphics.DrawString(TOTALEIVA & importo, FONT10, Brushes.Black, 250 - (Int(TOTIVA.ToString.Length) * 5) + SPAZIO, 807)

            ' The sum of the four taxable totals is printed right-aligned near x 90 on the same
            ' row.
            TOTDOC = (TOTALEIMPONIBILEIVA1 + TOTALEIMPONIBILEIVA2 + TOTALEIMPONIBILEIVA3 + TOTALEIMPONIBILEIVA4)
            Dim TOTALESCORPORO As String = ""
            TOTALESCORPORO = TOTDOC.ToString.Substring(0, TOTDOC.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTDOC, ",")) = 1 Then
                If TOTDOC.ToString.LastIndexOf(",") = TOTDOC.ToString.Length - 2 Then
                    SPAZIO = 10
                    importo = "0"
                ElseIf TOTALESCORPORO.LastIndexOf(",") = TOTALESCORPORO.Length - 1 Then
                    SPAZIO = 20
                    importo = "00"
                Else
                    importo = ""
                End If
            Else
                SPAZIO = 0
                importo = ",00"
            End If
            e.Graphics.DrawString(TOTDOC & importo, FONT10, Brushes.Black, 90 - (Int(TOTALESCORPORO.ToString.Length) * 5) + SPAZIO, 807)

            'MARGINE
            Margine = TOTDOC - TOTALEIVA + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' Margine is the taxable sum minus the tax sum plus the three charge boxes TextBox15
            ' to 17. An empty box counts as 0; other text is converted by the multiplication and,
            ' if it is not numeric, raises an error that goes to L0. For example, 122 - 22 + 5 + 0
            ' + 0 = 105.
            ArrotMargine = Margine.ToString.Substring(0, Margine.ToString.IndexOf(",") + 2)
            If UBound(Split(Margine, ",")) = 1 Then
                If Margine.ToString.LastIndexOf(",") = Margine.ToString.Length - 2 Then
                    SPAZIO = 10
                    Arrot = "0"
                ElseIf ArrotMargine.LastIndexOf(",") = ArrotMargine.Length - 1 Then
                    SPAZIO = 20
                    Arrot = "00"
                Else
                    Arrot = ""
                End If
            Else
                SPAZIO = 0
                Arrot = ",00"
            End If
            e.Graphics.DrawString(Margine & Arrot, FONT10, Brushes.Black, 700 - (Int(Margine.ToString.Length) * 5) + SPAZIO, 807)
            ' TOTALE DOCUMENTO
            Dim TOTALEDELDOC As Double
            Dim VerificaTD As Object
            ' TOTALEDELDOC holds the sum of the four recomputed tax amounts and is printed
            ' right-aligned near x 595, y 840.
            TOTALEDELDOC = TOTALEIVA1M + TOTALEIVA2M + TOTALEIVA3M + TOTALEIVA4M
            arrotto = TOTALEDELDOC.ToString.Substring(0, TOTALEDELDOC.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTALEDELDOC, ",")) = 1 Then
                If TOTALEDELDOC.ToString.LastIndexOf(",") = TOTALEDELDOC.ToString.Length - 2 Then
                    SPAZIO = 10
                    Arrot = "0"
                ElseIf arrotto.LastIndexOf(",") = arrotto.Length - 1 Then
                    SPAZIO = 20
                    Arrot = "00"
                Else
                    Arrot = ""
                End If
            Else
                SPAZIO = 0
                Arrot = ",00"
            End If
            e.Graphics.DrawString(TOTALEDELDOC & Arrot, FONT10, Brushes.Black, 595 - (Int(arrotto.ToString.Length) * 5) + SPAZIO, 840)

            VerificaTD = Margine + TOTALEDELDOC
            ' The amount printed at x 700, y 840 is the cell in column 1, row 0 of DataGridView3;
            ' the sum assigned just before is replaced. Only the comma test applies here: with no
            ' comma, ",00" is appended.
            VerificaTD = DataGridView3.Item(1, 0).Value
            If UBound(Split(VerificaTD, ",")) = 1 Then
                SPAZIO = 20
                importo = ""
            Else
                SPAZIO = 0
                importo = ",00"
            End If
            e.Graphics.DrawString(VerificaTD & importo, FONT10, Brushes.Black, 700 - (Int(VerificaTD.ToString.Length) * 5) + SPAZIO, 840)
            'spese accessorie
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    SPAZIO = 10
                    Arrot = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    SPAZIO = 20
                    Arrot = "00"
                Else
                    Arrot = ""
                End If
            Else
                SPAZIO = 0
                Arrot = ",00"
            End If

            e.Graphics.DrawString(TextBox15.Text & Arrot, FONT10, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    SPAZIO = 10
                    Arrot = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    SPAZIO = 20
                    Arrot = "00"
                Else
                    Arrot = ""
                End If
            Else
                SPAZIO = 0
                Arrot = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Arrot, FONT10, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    SPAZIO = 10
                    Arrot = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    SPAZIO = 20
                    Arrot = "00"
                Else
                    Arrot = ""
                End If
            Else
                SPAZIO = 0
                Arrot = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Arrot, FONT10, Brushes.Black, 430, 840)
            ' After the last page, printing stops and the counters return to their start values so
            ' a new print or preview starts at row 0. NumPagine = Int(1 + rows / 20 - 0.01): 20
            ' rows give 1, 21 give 2, 40 give 2 and 0 give 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
            RigaI = 0

        Else
            ' Another page follows; PrintPage is raised again with ENDC and RIGHEfatte kept from
            ' this call.
            e.HasMorePages = True
            NumPagParziale += 1
        End If
        ' The fonts are created for each page, so they are released at the end of each page.
        FONT8.Dispose() : FONT10.Dispose() : FONT11B.Dispose() : FONT10B.Dispose() : FONT16B.Dispose() : font7b.Dispose()


        ' On the normal path the connection is closed, and execution falls into L0, where
        ' Err.Number is 0 so the handler does nothing.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        ' On error, the same reset as after the last page runs so the next print starts from the
        ' beginning. The job ends here, since HasMorePages is not set to True on this path.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
            RigaI = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogFile As String = Application.StartupPath & "\Error.log"


            ' One line is appended per error to Error.log in the application folder, holding
            ' day/month/year, hour:minute, the error number, Erl, the form name and the
            ' description. AppendAllText creates the file if it does not exist.
            File.AppendAllText(LogFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
End Class
