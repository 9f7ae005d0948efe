' Draws one page of a printed "Ricevuta Fiscale" for PrintDocument2: a background image, the
' issuer header read from the DatiFatture table, the customer and document header from the form's
' controls, up to 20 item rows from DataGridView1, and, on the final page only, the per-rate and
' grand totals. Paging depends on state kept outside this method (STARTC, ENDC, NumPagParziale,
' NumPagine, NumeroRighe, RIGHEfatte). Each call moves the row window forward and sets
' HasMorePages, and the last page resets that state for the next job. Amounts are formatted by
' splitting their text on a comma as decimal separator. Any error after the logo goes to L0, which
' reports it, logs it and resets paging.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zDelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page. The page number comes from NumPagParziale, and the rows drawn
    ''' come from the window STARTC..ENDC-1 that is computed below.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        ' Only the connection check and the background image are covered by Resume Next. Later the
        ' handler switches to GoTo L0.
        On Error Resume Next
        Dim xCMD As New MySqlCommand
        Dim imporspedsenzaiva As Double
        Dim iscad As Double
        Dim scadiva As Double
        Dim sispediva As Double
        Dim impranoreiva As Double
        Dim totimpnonsogg As Double
        Dim totimponib As Double
        Dim ritesentige As Double
        Dim rites10perc As Double
        Dim rites22perc As Double
        Dim ritesaliq As Double
        Dim totalespto As Double
        Dim Varesp As String
        Dim varimponib As String
        Dim varimpsospeso, varimponoiva As String
        Dim attnonsoptr, totiva As Double
        Dim attesaimpon, Attesaimponib As String
        Dim total As Object
        Dim TotaleFattura As String
        Dim variva As Double
        Dim Data As DateTime
        Dim gTotaleImponibile As Object

        Dim MYCOMMAND_logo As MySqlCommand
        Dim BEPRO_logo As MySqlDataReader
        Dim c1font As New Font("Arial", 8)
        Dim c2font As New Font("Arial", 10)
        Dim c3font As New Font("Arial", 11, FontStyle.Bold)
        Dim c4font As New Font("Arial", 10)
        Dim c5font As New Font("Arial", 16, FontStyle.Bold)
        Dim c6font As New Font("Arial", 7, FontStyle.Bold)

        ' The connection is opened for this page and closed again at the end of the page, by L0
        ' after an error.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' xCMD is only bound to the connection here. The header query builds its own command on
        ' the same connection.
        xCMD.Connection = objConnection
        ' Span is a small rightward nudge added to right-aligned amounts. It is set together with
        ' Varesp each time an amount is padded to two decimals.
        Dim Span As Integer = 0

        ''''''''''''''''
        ''Stampo Logo''
        ''''''''''''''''

        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' Up to here errors are ignored, so a failure drawing the background image does not stop
        ' the page. From here any error jumps to L0, skipping the paging updates below.
        On Error GoTo L0

        ' Only the first row of DatiFatture is read. Column 10 holds a logo file path and columns
        ' 1 to 9 hold the issuer's header lines.
        Dim sQL_MX As String = "Select * FROM DatiFatture"
        MYCOMMAND_logo = New MySqlCommand(sQL_MX, objConnection)
        BEPRO_logo = MYCOMMAND_logo.ExecuteReader()
        ' If the table is empty, reading Item below raises an error, so control goes to L0 and
        ' nothing else is printed.
        BEPRO_logo.Read()

        Dim Immagine As String = BEPRO_logo.Item(10)
        ' With a logo file, the logo goes top-left and the issuer lines are printed below it in
        ' the small bold font. Without one, the same lines are printed larger from the top of the
        ' page.
        If File.Exists(Immagine) Then
            Dim LogoImg As System.Drawing.Image = System.Drawing.Image.FromFile(Immagine)
            e.Graphics.DrawImage(LogoImg, 40, 10, 200, 100)
            ' The image is disposed straight after drawing, so the logo file is not held open
            ' between pages.
            LogoImg.Dispose()
            Dim aa As String
            aa = BEPRO_logo.Item(1).ToString
            e.Graphics.DrawString(aa, c6font, Brushes.Black, 40, 111)
            aa = BEPRO_logo.Item(2).ToString + "   " + "N° " + BEPRO_logo.Item(3).ToString
            e.Graphics.DrawString(aa, c6font, Brushes.Black, 40, 121)
            aa = "CAP " + BEPRO_logo.Item(4).ToString + " - " + BEPRO_logo.Item(5).ToString + " - " + BEPRO_logo.Item(6).ToString
            e.Graphics.DrawString(aa, c6font, Brushes.Black, 40, 131)
            aa = "Piva " + BEPRO_logo.Item(7).ToString + " - CF " + BEPRO_logo.Item(8).ToString
            e.Graphics.DrawString(aa, c6font, Brushes.Black, 40, 141)
            aa = BEPRO_logo.Item(9).ToString
            e.Graphics.DrawString(aa, c6font, Brushes.Black, 40, 151)
        Else
            Dim A As String
            A = BEPRO_logo.Item(1).ToString
            e.Graphics.DrawString(A, c3font, Brushes.Black, 40, 20)
            A = BEPRO_logo.Item(2).ToString + "   " + "N° " + BEPRO_logo.Item(3).ToString
            e.Graphics.DrawString(A, c3font, Brushes.Black, 40, 45)
            A = "CAP " + BEPRO_logo.Item(4).ToString + " - " + BEPRO_logo.Item(5).ToString + " - " + BEPRO_logo.Item(6).ToString
            e.Graphics.DrawString(A, c3font, Brushes.Black, 40, 70)
            A = "Piva " + BEPRO_logo.Item(7).ToString + " - CF " + BEPRO_logo.Item(8).ToString
            e.Graphics.DrawString(A, c3font, Brushes.Black, 40, 95)
            A = BEPRO_logo.Item(9).ToString
            e.Graphics.DrawString(A, c3font, Brushes.Black, 40, 120)
        End If
        ' The reader must be closed before any other command runs on this connection.
        BEPRO_logo.Close()


        '''''''''''''''
        ''Stampo Testo
        '''''''''''''''
        '========Intestazione============
        Dim A4 As String
        ' The customer block sits at the top-right, built from the form's text boxes.
        A4 = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(A4, c2font, Brushes.Black, 450, 40)
        A4 = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(A4, c2font, Brushes.Black, 450, 60)
        A4 = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(A4, c2font, Brushes.Black, 450, 80)

        '========SecondaRigorizzazione============
        A4 = TextBox8.Text
        e.Graphics.DrawString(A4, c2font, Brushes.Black, 505, 175)

        A4 = TextBox9.Text
        e.Graphics.DrawString(A4, c1font, Brushes.Black, 640, 175)

        ' The date text is built from GIORNO, a month combo and a year combo, then converted to
        ' DateTime. A text that is not a valid date raises an error and ends the page at L0.
        Data = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        A4 = "Ricevuta Fiscale"
        e.Graphics.DrawString(A4, c2font, Brushes.Black, 40, 175)
        A4 = ComboBox7.Text
        e.Graphics.DrawString(A4, c2font, Brushes.Black, 210, 175)
        A4 = Data
        e.Graphics.DrawString(A4, c2font, Brushes.Black, 280, 175)

        ' Prints the current page over the total, for example "2/3".
        A4 = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(A4, c2font, Brushes.Black, 375, 175)

        A4 = ComboBox4.Text
        e.Graphics.DrawString(A4, c2font, Brushes.Black, 40, 240)

        ' The extra "N° sc" line is printed only when TextBox23 has text.
        If TextBox23.Text <> "" Then
            A4 = "N° sc: " + TextBox23.Text
            e.Graphics.DrawString(A4, c2font, Brushes.Black, 40, 205)
        End If

        '===========================ESEMPIO====================================================

        If ComboBox6.Visible = True Then
            ' The exemption reason and its text are printed only while ComboBox6 is shown on the
            ' form.
            A4 = "Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text
            e.Graphics.DrawString(A4, c2font, Brushes.Black, 40, 963)
        End If

        '=========Fine Intestazione=========

        If NumPagParziale >= NumPagine Then
            ' On the last page the window runs from where the previous page stopped to
            ' NumeroRighe. For example, with 45 rows, page 3 draws rows 40 to 44.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            ' On other pages the window moves forward by 20 rows. Starting from ENDC = 0, page 1
            ' draws rows 0 to 19 and page 2 draws rows 20 to 39.
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        For r = STARTC To ENDC - 1
            ' The condition is the same as RIGHEfatte < NumeroRighe, so rows already counted as
            ' printed are not drawn again.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The y position restarts at 280 on each page. For row 20 on page 2: 280 + 20*25 -
                ' 1*20*25 = 280. The x position is pulled left 5 units per character of cell 1,
                ' which roughly right-aligns the text at 460.
                e.Graphics.DrawString(DataGridView1.Rows(r).Cells(0).Value & " " & DataGridView1.Rows(r).Cells(1).Value, c2font, Brushes.Black, 460 - Int(DataGridView1.Rows(r).Cells(1).Value.ToString.Length) * 5, 280 + (r * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(r).Cells(2).Value, c2font, Brushes.Black, 40, 280 + (r * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(r).Cells(3).Value, c2font, Brushes.Black, 148, 280 + (r * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' A cell text containing exactly one comma, such as "12,5", is printed as it is,
                ' shifted 20 right. Any other text, such as "12", gets ",00" appended and becomes
                ' "12,00".
                If UBound(Split(DataGridView1.Rows(r).Cells(4).Value.ToString, ",")) = 1 Then
                    Span = 20
                    Varesp = ""
                Else
                    Span = 0
                    Varesp = ",00"
                End If
                ' The amount in cell 4 is roughly right-aligned at x 580, and the amount in cell 5
                ' below at x 700.
                e.Graphics.DrawString(DataGridView1.Rows(r).Cells(4).Value & Varesp, c2font, Brushes.Black, 580 - Int(DataGridView1.Rows(r).Cells(4).Value.ToString.Length) * 5 + Span, 280 + (r * 25) - ((NumPagParziale - 1) * 20 * 25))

                If UBound(Split(DataGridView1.Rows(r).Cells(5).Value.ToString, ",")) = 1 Then
                    Span = 20
                    Varesp = ""
                Else
                    Span = 0
                    Varesp = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(r).Cells(5).Value & Varesp, c2font, Brushes.Black, 700 - Int(DataGridView1.Rows(r).Cells(5).Value.ToString.Length) * 5 + Span, 280 + (r * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' Records how far printing has reached, so later pages and the guard above skip
                ' these rows.
                RIGHEfatte = r + 1
            End If

        Next
        ' Totals are printed only on the page that reaches or passes the page count.
        If NumPagParziale >= NumPagine Then


            sispediva = 0
            impranoreiva = 0
            scadiva = 0
            rites10perc = 0
            attnonsoptr = 0
            totiva = 0
            iscad = 0
            ritesaliq = 0
            totalespto = 0
            imporspedsenzaiva = 0
            totimpnonsogg = 0
            totimponib = 0
            rites22perc = 0
            Attesaimponib = ""
            varimpsospeso = ""

            ' Goes through every row of the grid, not only this page's rows, grouping by the rate
            ' in cell 6. Cell 5 adds to the first sum of the matching pair and cell 7 adds to the
            ' second. A row whose rate matches none of FIVA1 to FIVA4 only adds to totalespto.
            For r = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(r).Cells(6).Value.ToString
                    Case FIVA1
                        sispediva = sispediva + DataGridView1.Rows(r).Cells(5).Value
                        imporspedsenzaiva = imporspedsenzaiva + DataGridView1.Rows(r).Cells(7).Value
                    Case FIVA2
                        impranoreiva = impranoreiva + DataGridView1.Rows(r).Cells(5).Value
                        totimpnonsogg = totimpnonsogg + DataGridView1.Rows(r).Cells(7).Value
                    Case FIVA3
                        scadiva = scadiva + DataGridView1.Rows(r).Cells(5).Value
                        totimponib = totimponib + DataGridView1.Rows(r).Cells(7).Value
                    Case FIVA4
                        rites10perc = rites10perc + DataGridView1.Rows(r).Cells(5).Value
                        rites22perc = rites22perc + DataGridView1.Rows(r).Cells(7).Value
                End Select

                totalespto = totalespto + DataGridView1.Rows(r).Cells(7).Value

                ' The rate summary is drawn once, when the loop reaches the last row of the final
                ' window. On the final page that row is NumeroRighe - 1, so the sums are complete
                ' only if NumeroRighe equals RowCount.
                If r = ENDC - 1 Then
                    ' This padding pattern repeats for every total. 12.5 gives the text "12,5", so
                    ' Varesp is "0" and Span is 10, printing "12,50". 12 has no comma, so Varesp
                    ' is ",00", printing "12,00". 12.34 gives "12,34", so Varesp is "", printing
                    ' "12,34".
                    attesaimpon = sispediva.ToString.Substring(0, sispediva.ToString.IndexOf(",") + 2)
                    If UBound(Split(sispediva, ",")) = 1 Then
                        If sispediva.ToString.LastIndexOf(",") = sispediva.ToString.Length - 2 Then
                            Span = 10
                            Varesp = "0"
                        ElseIf attesaimpon.LastIndexOf(",") = attesaimpon.Length - 1 Then
                            Span = 20
                            Varesp = "00"
                        Else
                            Varesp = ""
                        End If
                    Else
                        Span = 0
                        Varesp = ",00"
                    End If

                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, c2font, Brushes.Black, 54, 873)
                    ' The x position uses the length of the truncated text, not the full number.
                    ' For 12, IndexOf returns -1, so the Substring keeps only the first character.
                    e.Graphics.DrawString(sispediva & Varesp, c2font, Brushes.Black, 210 - Int(attesaimpon.ToString.Length) * 5 + Span, 873)
                    Span = 0
                    attnonsoptr = "0,00"
                    e.Graphics.DrawString(attnonsoptr & ",00", c2font, Brushes.Black, 300 - Int(attnonsoptr.ToString.Length) * 5 + Span, 873)


                    attesaimpon = impranoreiva.ToString.Substring(0, impranoreiva.ToString.IndexOf(",") + 2)

                    If UBound(Split(impranoreiva, ",")) = 1 Then
                        If impranoreiva.ToString.LastIndexOf(",") = impranoreiva.ToString.Length - 2 Then
                            Span = 10
                            Varesp = "0"
                        ElseIf attesaimpon.LastIndexOf(",") = attesaimpon.Length - 1 Then
                            Span = 20
                            Varesp = "00"
                        Else
                            Varesp = ""
                        End If
                    Else
                        Span = 0
                        Varesp = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", c2font, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(impranoreiva & Varesp, c2font, Brushes.Black, 210 - Int(attesaimpon.ToString.Length) * 5 + Span, 895)

                    ' The tax is the difference of the pair's two sums times the rate. With sums
                    ' 122 and 100 and a rate of 22: (122 - 100) / 100 * 22 = 4.84.
                    totiva = (impranoreiva - totimpnonsogg) / 100 * FIVA2
                    ' AwayFromZero rounds a midpoint such as 4.845 up to 4.85, not to the even
                    ' digit.
                    totiva = Math.Round(totiva, 2, MidpointRounding.AwayFromZero)

                    attesaimpon = totiva.ToString.Substring(0, totiva.ToString.IndexOf(",") + 2)
                    If UBound(Split(totiva, ",")) = 1 Then
                        If totiva.ToString.LastIndexOf(",") = totiva.ToString.Length - 2 Then
                            Span = 10
                            Varesp = "0"
                        ElseIf attesaimpon.LastIndexOf(",") = attesaimpon.Length - 1 Then
                            Span = 20
                            Varesp = "00"
                        Else
                            Varesp = ""
                        End If
                    Else
                        Span = 0
                        Varesp = ",00"
                    End If

                    e.Graphics.DrawString(totiva & Varesp, c2font, Brushes.Black, 300 - Int(attesaimpon.ToString.Length) * 5 + Span, 895)


                    attesaimpon = scadiva.ToString.Substring(0, scadiva.ToString.IndexOf(",") + 2)
                    If UBound(Split(scadiva, ",")) = 1 Then
                        If scadiva.ToString.LastIndexOf(",") = scadiva.ToString.Length - 2 Then
                            Span = 10
                            Varesp = "0"
                        ElseIf attesaimpon.LastIndexOf(",") = attesaimpon.Length - 1 Then
                            Span = 20
                            Varesp = "00"
                        Else
                            Varesp = ""
                        End If
                    Else
                        Span = 0
                        Varesp = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", c2font, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(scadiva & Varesp, c2font, Brushes.Black, 210 - Int(attesaimpon.ToString.Length) * 5 + Span, 917)
                    ' The same difference-times-rate rule is applied for the FIVA3 group, then
                    ' rounded to cents.
                    iscad = (scadiva - totimponib) / 100 * FIVA3
                    iscad = Math.Round(iscad, 2, MidpointRounding.AwayFromZero)

                    varimponib = iscad.ToString.Substring(0, iscad.ToString.IndexOf(",") + 2)
                    If UBound(Split(iscad, ",")) = 1 Then
                        If iscad.ToString.LastIndexOf(",") = iscad.ToString.Length - 2 Then
                            Span = 10
                            Varesp = "0"
                        ElseIf varimponib.LastIndexOf(",") = varimponib.Length - 1 Then
                            Span = 20
                            Varesp = "00"
                        Else
                            Varesp = ""
                        End If
                    Else
                        Span = 0
                        Varesp = ",00"
                    End If

                    e.Graphics.DrawString(iscad & Varesp, c2font, Brushes.Black, 300 - Int(varimponib.ToString.Length) * 5 + Span, 917)

                    varimponoiva = rites10perc.ToString.Substring(0, rites10perc.ToString.IndexOf(",") + 2)

                    If UBound(Split(varimponoiva, ",")) = 1 Then
                        If rites10perc.ToString.LastIndexOf(",") = rites10perc.ToString.Length - 2 Then
                            Span = 10
                            Varesp = "0"
                        ElseIf varimponoiva.LastIndexOf(",") = varimponoiva.Length - 1 Then
                            Span = 20
                            Varesp = "00"
                        Else
                            Varesp = ""
                        End If
                    Else
                        Span = 0
                        Varesp = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", c2font, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(rites10perc & Varesp, c2font, Brushes.Black, 210 - Int(varimponoiva.ToString.Length) * 5 + Span, 939)

                    ' The same rule is applied for the FIVA4 group, using its two sums.
                    ritesaliq = (rites10perc - rites22perc) / 100 * FIVA4
                    ritesaliq = Math.Round(ritesaliq, 2, MidpointRounding.AwayFromZero)
                    attesaimpon = ritesaliq.ToString.Substring(0, ritesaliq.ToString.IndexOf(",") + 2)
                    If UBound(Split(ritesaliq, ",")) = 1 Then
                        If ritesaliq.ToString.LastIndexOf(",") = ritesaliq.ToString.Length - 2 Then
                            Span = 10
                            Varesp = "0"
                        ElseIf attesaimpon.LastIndexOf(",") = attesaimpon.Length - 1 Then
                            Span = 20
                            Varesp = "00"
                        Else
                            Varesp = ""
                        End If
                    Else
                        Span = 0
                        Varesp = ",00"
                    End If

                    e.Graphics.DrawString(ritesaliq & Varesp, c2font, Brushes.Black, 300 - Int(attesaimpon.ToString.Length) * 5 + Span, 939)
                End If

            Next

            ' This replaces the running sum built in the loop with the total of the four cell-7
            ' sums. Rows whose rate matched none of the four groups are therefore left out.
            totalespto = imporspedsenzaiva + totimpnonsogg + totimponib + rites22perc

            varimponoiva = totalespto.ToString.Substring(0, totalespto.ToString.IndexOf(",") + 2)
            If UBound(Split(totalespto, ",")) = 1 Then
                If totalespto.ToString.LastIndexOf(",") = totalespto.ToString.Length - 2 Then
                    Span = 10
                    Varesp = "0"
                ElseIf varimponoiva.LastIndexOf(",") = varimponoiva.Length - 1 Then
                    Span = 20
                    Varesp = "00"
                Else
                    Varesp = ""
                End If
            Else
                Span = 0
                Varesp = ",00"
            End If

            e.Graphics.DrawString(totalespto & Varesp, c2font, Brushes.Black, 250 - Int(varimponoiva.ToString.Length) * 5 + Span, 807)

            ' The total of the four cell-5 sums is printed at the far left of the totals line.
            gTotaleImponibile = sispediva + impranoreiva + scadiva + rites10perc
            Attesaimponib = gTotaleImponibile.ToString.Substring(0, gTotaleImponibile.ToString.IndexOf(",") + 2)
            If UBound(Split(gTotaleImponibile, ",")) = 1 Then
                If gTotaleImponibile.ToString.LastIndexOf(",") = gTotaleImponibile.ToString.Length - 2 Then
                    Span = 10
                    Varesp = "0"
                ElseIf Attesaimponib.LastIndexOf(",") = Attesaimponib.Length - 1 Then
                    Span = 20
                    Varesp = "00"
                Else
                    Varesp = ""
                End If
            Else
                Span = 0
                Varesp = ",00"
            End If
            e.Graphics.DrawString(gTotaleImponibile & Varesp, c2font, Brushes.Black, 90 - Int(Attesaimponib.ToString.Length) * 5 + Span, 807)


            ' Multiplying by 1 turns the text boxes into numbers. An empty box counts as 0; a
            ' non-numeric box raises an error and sends control to L0, so nothing below is printed.
            ritesentige = gTotaleImponibile - totalespto + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)

            varimpsospeso = ritesentige.ToString.Substring(0, ritesentige.ToString.IndexOf(",") + 2)
            If UBound(Split(ritesentige, ",")) = 1 Then
                If ritesentige.ToString.LastIndexOf(",") = ritesentige.ToString.Length - 2 Then
                    Span = 10
                    Varesp = "0"
                ElseIf varimpsospeso.LastIndexOf(",") = varimpsospeso.Length - 1 Then
                    Span = 20
                    Varesp = "00"
                Else
                    Varesp = ""
                End If
            Else
                Span = 0
                Varesp = ",00"
            End If
            e.Graphics.DrawString(ritesentige & Varesp, c2font, Brushes.Black, 700 - Int(ritesentige.ToString.Length) * 5 + Span, 807)

            ' Adds up the four computed tax figures, printed at x 595.
            variva = attnonsoptr + totiva + iscad + ritesaliq

            TotaleFattura = variva.ToString.Substring(0, variva.ToString.IndexOf(",") + 2)
            If UBound(Split(variva, ",")) = 1 Then
                If variva.ToString.LastIndexOf(",") = variva.ToString.Length - 2 Then
                    Span = 10
                    Varesp = "0"
                ElseIf TotaleFattura.LastIndexOf(",") = TotaleFattura.Length - 1 Then
                    Span = 20
                    Varesp = "00"
                Else
                    Varesp = ""
                End If
            Else
                Span = 0
                Varesp = ",00"
            End If

            e.Graphics.DrawString(variva & Varesp, c2font, Brushes.Black, 595 - Int(TotaleFattura.ToString.Length) * 5 + Span, 840)

            total = ritesentige + variva
            ' The total that is printed is read from the first row, second column of
            ' DataGridView3. It replaces the sum just computed.
            total = DataGridView3.Item(1, 0).Value

            If UBound(Split(total, ",")) = 1 Then
                Span = 20
                Varesp = ""
            Else
                Span = 0
                Varesp = ",00"
            End If
            e.Graphics.DrawString(total & Varesp, c2font, Brushes.Black, 700 - Int(total.ToString.Length) * 5 + Span, 840)

            ' Each extra amount is printed as typed and padded to two decimals: "5" becomes
            ' "5,00", "5,5" becomes "5,50" and "5," becomes "5,00". It is printed at a fixed left
            ' x, so Span is not used for these three.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Span = 10
                    Varesp = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    Span = 20
                    Varesp = "00"
                Else
                    Varesp = ""
                End If
            Else
                Span = 0
                Varesp = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text + Varesp, c2font, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Span = 10
                    Varesp = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    Span = 20
                    Varesp = "00"
                Else
                    Varesp = ""
                End If
            Else
                Span = 0
                Varesp = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text + Varesp, c2font, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Span = 10
                    Varesp = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    Span = 20
                    Varesp = "00"
                Else
                    Varesp = ""
                End If
            Else
                Span = 0
                Varesp = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text + Varesp, c2font, Brushes.Black, 430, 840)


            ' Ends the print job after the totals page.
            e.HasMorePages = False

            '' Fine stampa

            ''''Inizializzo le variabili di stampa
            STARTC = 0
            ' The paging state is reset so the next print starts again at row 0 on page 1.
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages of 20 rows. 20 rows gives Int(1.99) = 1, 21 rows gives Int(2.04) = 2, and 40
            ' rows gives Int(2.99) = 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            '''''Se le righe da stampare sono maggiori delle 20 disponibili in un solo foglio, 
            ''''' esco dalla stampa vado a capo e richiamo il comando print
            e.HasMorePages = True
            ' Asks the print system for another page. It calls this handler again, which draws the
            ' next window of 20 rows.
            NumPagParziale = NumPagParziale + 1
        End If

        ' On the normal path the connection is closed here, before falling through to L0 with no
        ' error set.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Reached both by falling through and by an error jump. Only a non-zero Err.Number triggers the
' reporting block.
L0:
        If Err.Number <> 0 Then
            Dim msg As String
            ' The message shows the error number and form name, and asks the user to contact the
            ' software supplier.
            msg = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            Dim sStackTrace As String = Application.StartupPath & "\Error.log"
            MsgBox(msg)
            ' Appends one line per error to Error.log in the startup folder, with date, time,
            ' error number, Err.Erl, form name and description.
            File.AppendAllText(sStackTrace, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            If BEPRO_logo IsNot Nothing Then BEPRO_logo.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Resetting the paging state means a later print starts over. HasMorePages is not set
            ' on this path, so it keeps its default of False and the job ends.
            STARTC = 0 : ENDC = 0 : NumPagParziale = 1 : RIGHEfatte = 0
        Else
        End If
        ' The fonts are created afresh on every page, so they are disposed on both the normal and
        ' the error path.
        c1font.Dispose() : c2font.Dispose() : c3font.Dispose() : c4font.Dispose() : c5font.Dispose() : c6font.Dispose()


    End Sub
End Class
