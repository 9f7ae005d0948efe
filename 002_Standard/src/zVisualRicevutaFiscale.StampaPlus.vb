' Draws each page of a printed receipt from the form's PrintPage handler. Each page gets a
' full-page background image, seller details from the first DatiFatture row and customer fields
' from the form's text boxes, followed by the item rows of DataGridView1. Item rows sit in 25-unit
' slots, and descriptions longer than 35 characters wrap onto extra slots. The shared fields
' STARTC, ENDC, NumPagParziale, NumPagine, RIGHEfatte and RigaI carry the position from one
' PrintPage call to the next. Pages before the last set HasMorePages; the last page prints
' per-rate and overall totals, then resets those fields and recomputes NumeroRighe and NumPagine
' so the next print starts from the first row.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient


Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the switch to GoTo L0 below, any error here is skipped, including a failure to
        ' open the connection or to draw the background.
        On Error Resume Next
        Dim sSQL As String
        Dim cmdA As MySqlCommand = New MySqlCommand
        Dim CommandoCompletamento As MySqlCommand
        Dim ReaderC As MySqlDataReader

        Dim x As Integer
        Dim y As String
        Dim r As Integer
        Dim MyData As Date
        Dim i As Integer
        Dim j As Integer
        Dim LunPrec As Integer
        Dim RigheAssegnabili As Integer

        ' objConnection is shared with the rest of the class, so it is opened only when closed and
        ' is closed again before the handler returns.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmdA.Connection = objConnection

        x = 0

        Dim f As New Font("Arial", 8)
        Dim f1 As New Font("Arial", 10)
        Dim f1Grassetto As New Font("Arial", 11, FontStyle.Bold)
        Dim f2 As New Font("Arial", 10)
        Dim f3 As New Font("Arial", 16, FontStyle.Bold)
        Dim f4 As New Font("Arial", 7, FontStyle.Bold)

        Dim percorso As String

        Dim sValore As String

        ' The background is drawn first so that every later string is painted on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on, any error jumps to L0, which reports it and still releases the reader,
        ' connection and fonts.
        On Error GoTo L0
        sSQL = "Select * FROM DatiFatture"
        cmdA = New MySqlCommand(sSQL, objConnection)
        ReaderC = cmdA.ExecuteReader
        ' The result of Read is not checked, so if DatiFatture has no row, the first column access
        ' raises an error and control goes to L0.
        ReaderC.Read()

        ' Column 10 of the first DatiFatture row holds the path of the logo file.
        percorso = ReaderC(10)

        If (System.IO.File.Exists(percorso)) Then
            ' The image is disposed right after drawing so the file is not held open between
            ' pages.
            Dim logo As Image = Image.FromFile(percorso)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            logo.Dispose()

            ' With a logo, the seller lines use the small bold font in 10-unit steps below it (111
            ' to 151). Without one, the same lines start at 20 in the larger bold font, 25 units
            ' apart.
            sValore = ReaderC(1).ToString
            e.Graphics.DrawString(sValore, f4, Brushes.Black, 40, 111)
            sValore = ReaderC(2).ToString + "   N° " + ReaderC(3).ToString
            e.Graphics.DrawString(sValore, f4, Brushes.Black, 40, 121)
            sValore = "CAP " + ReaderC(4).ToString + " - " + ReaderC(5).ToString + " - " + ReaderC(6).ToString
            e.Graphics.DrawString(sValore, f4, Brushes.Black, 40, 131)
            sValore = "Piva " + ReaderC(7).ToString + " - CF " + ReaderC(8).ToString
            e.Graphics.DrawString(sValore, f4, Brushes.Black, 40, 141)
            sValore = ReaderC(9).ToString
            e.Graphics.DrawString(sValore, f4, Brushes.Black, 40, 151)
        Else
            sValore = ReaderC(1).ToString
            e.Graphics.DrawString(sValore, f1Grassetto, Brushes.Black, 40, 20)
            sValore = ReaderC(2).ToString + "   N° " + ReaderC(3).ToString
            e.Graphics.DrawString(sValore, f1Grassetto, Brushes.Black, 40, 45)
            sValore = "CAP " + ReaderC(4).ToString + " - " + ReaderC(5).ToString + " - " + ReaderC(6).ToString
            e.Graphics.DrawString(sValore, f1Grassetto, Brushes.Black, 40, 70)
            sValore = "Piva " + ReaderC(7).ToString + " - CF " + ReaderC(8).ToString
            e.Graphics.DrawString(sValore, f1Grassetto, Brushes.Black, 40, 95)
            sValore = ReaderC(9).ToString
            e.Graphics.DrawString(sValore, f1Grassetto, Brushes.Black, 40, 120)
        End If
        ReaderC.Close()

        ' The customer block is printed on the right at x = 450, one line every 20 units.
        sValore = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(sValore, f1, Brushes.Black, 450, 40)
        sValore = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(sValore, f1, Brushes.Black, 450, 60)
        sValore = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(sValore, f1, Brushes.Black, 450, 80)

        sValore = TextBox8.Text
        e.Graphics.DrawString(sValore, f1, Brushes.Black, 505, 175)
        sValore = TextBox9.Text
        e.Graphics.DrawString(sValore, f, Brushes.Black, 640, 175)

        ' The day, month and year are joined with slashes and parsed by CDate under the current
        ' culture; text that does not form a date raises an error and goes to L0.
        MyData = CDate(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)

        sValore = "Ricevuta Fiscale"
        e.Graphics.DrawString(sValore, f1, Brushes.Black, 40, 175)
        sValore = ComboBox7.Text
        e.Graphics.DrawString(sValore, f1, Brushes.Black, 210, 175)

        ' Assigning the Date to a String uses Visual Basic's default date-to-text conversion.
        sValore = MyData
        e.Graphics.DrawString(sValore, f1, Brushes.Black, 280, 175)

        ' Shows the current page over the total, taken from the shared page counters.
        sValore = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(sValore, f1, Brushes.Black, 375, 175)

        sValore = ComboBox4.Text
        e.Graphics.DrawString(sValore, f1, Brushes.Black, 40, 240)

        ' The line with TextBox23 appears only when that box has text.
        If TextBox23.Text <> "" Then
            sValore = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(sValore, f1, Brushes.Black, 40, 205)
        End If


        ' The exemption line is printed only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            sValore = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(sValore, f1, Brushes.Black, 40, 963)
        End If


        ' STARTC and ENDC give the slot range for this page, continuing from where the previous
        ' call stopped. For example, with 20 slots per page and NumeroRighe = 45 over 3 pages:
        ' page 1 covers 0–20, page 2 covers 20–40, and page 3 covers 40–45.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        ' i counts slots (printed lines), not grid rows; RigaI selects the grid row separately.
        For i = STARTC To ENDC - 1

            ' Once RIGHEfatte reaches NumeroRighe, every line has been drawn, so the remaining
            ' slots draw nothing.
            If ((RIGHEfatte - 1) < NumeroRighe - 1) Then

                ' The y value maps the overall slot i to a position on this page. For example,
                ' with 20 slots per page, page 2 and i = 23: 280 + 575 - 500 = 355, the fourth
                ' slot from the top.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, f1, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                ' A description under 35 characters fits on one slot, so it and both amounts share
                ' the same line.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, f1, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    ' Split on a comma giving exactly two parts means the value already has
                    ' decimals, so nothing is appended and it is shifted right by 20. Otherwise
                    ' ",00" is appended with no shift.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    ' Subtracting 5 units per character roughly right-aligns the amount. For
                    ' example, "12,5" gives 580 - 20 + 20 = 580 and prints as is; "12" gives 580 -
                    ' 10 + 0 = 570 and prints "12,00".
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & y, f1, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + x, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))


                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & y, f1, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + x, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    ' RIGHEfatte counts printed lines, so it is compared with NumeroRighe, which
                    ' is also counted in lines.
                    RIGHEfatte = RIGHEfatte + 1
                Else

                    ' The description is split into 35-character chunks. Each chunk except the
                    ' last moves down one slot. The last chunk stays on the current slot, so the
                    ' amounts and the quantity print beside it. For example, 50 characters gives
                    ' (50 - 1) \ 35 + 1 = 2 chunks: 35 characters, then 15; 35 characters give 1.
                    RigheAssegnabili = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    LunPrec = 0
                    ' Each pass prints one 35-character slice of the description at x = 148.
                    For j = 0 To RigheAssegnabili - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (j + 1) * 35 Then
                            LunPrec = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * j, LunPrec), f1, Brushes.Black, CInt(148), 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            ' Raising the loop variable here moves the next chunk and every later
                            ' slot down one line; the For then adds its own step after this pass.
                            i = i + 1
                        Else
                            ' The last chunk takes whatever remains; for a 50-character text with
                            ' j = 1, that is 50 - 35 = 15 characters starting at 35.
                            LunPrec = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - j * 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * j, LunPrec), f1, Brushes.Black, CInt(148), 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                        End If

                    Next j
                    ' RIGHEfatte advances by the number of lines this row used.
                    RIGHEfatte = RIGHEfatte + RigheAssegnabili

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & y, f1, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + x, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & y, f1, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + x, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                End If

                ' Cells 0 and 1 are printed together on the row's last slot, right-aligned near
                ' 460 by the width of cell 1.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, f1, Brushes.Black, 460 - Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

            End If
            ' RigaI advances once per pass of the slot loop, including passes after all lines are
            ' drawn.
            RigaI = RigaI + 1
        Next


        ' Totals are printed only on the last page, after all item lines.
        If NumPagParziale >= NumPagine Then

            Dim RigaAliquota As Integer
            Dim SommaImponibile10 As Double = 0
            Dim SommaImponibile41 As Double = 0
            Dim SommaImposta41 As Double = 0
            Dim SommaImponibile21 As Double = 0
            Dim SommaImponibile42 As Double = 0
            Dim SommaImposta As Double = 0
            Dim SommaImposta4 As Double = 0
            Dim SommaImposta2 As Double = 0
            Dim SommaImposta1 As Double = 0
            Dim Parzdecimal1 As Double = 0
            Dim Parzdecimal2 As Double = 0
            Dim Parzdecimal3 As Double = 0
            Dim Parzdecimal4 As Double = 0
            Dim TotaleGenerale As String = ""
            Dim TotaleGenerale1 As String = ""
            Dim ValSplit As String
            Dim ValSplit1 As String
            Dim Parzdecimal As Double
            Dim TotaleNetto As Double
            Dim stringa1, stringa2 As Object

            ' The totals cover every grid row, not just the rows on this page.
            For RigaAliquota = 0 To DataGridView1.RowCount - 1
                ' Column 6 holds the rate, which is matched against FIVA1 to FIVA4. Column 5 is
                ' added to that rate's taxable sum and column 7 to its tax sum.
                Select Case DataGridView1.Rows(RigaAliquota).Cells(6).Value.ToString
                    Case FIVA1
                        SommaImponibile10 = SommaImponibile10 + DataGridView1.Rows(RigaAliquota).Cells(5).Value
                        SommaImposta1 = SommaImposta1 + DataGridView1.Rows(RigaAliquota).Cells(7).Value
                    Case FIVA2
                        SommaImponibile21 = SommaImponibile21 + DataGridView1.Rows(RigaAliquota).Cells(5).Value
                        SommaImposta2 = SommaImposta2 + DataGridView1.Rows(RigaAliquota).Cells(7).Value
                    Case FIVA3
                        SommaImponibile41 = SommaImponibile41 + DataGridView1.Rows(RigaAliquota).Cells(5).Value
                        SommaImposta4 = SommaImposta4 + DataGridView1.Rows(RigaAliquota).Cells(7).Value
                    Case FIVA4
                        SommaImponibile42 = SommaImponibile42 + DataGridView1.Rows(RigaAliquota).Cells(5).Value
                        SommaImposta41 = SommaImposta41 + DataGridView1.Rows(RigaAliquota).Cells(7).Value
                End Select
                SommaImposta = SommaImposta + DataGridView1.Rows(RigaAliquota).Cells(7).Value
                ' The summary block is drawn once, on the last grid row, when every sum is
                ' complete.
                If RigaAliquota = DataGridView1.RowCount - 1 Then

                    ' ValSplit keeps the text up to one digit after the comma; its length drives
                    ' the x position. With no comma, IndexOf gives -1, so ValSplit is just the
                    ' first character.
                    ValSplit = SommaImponibile10.ToString.Substring(0, CInt(SommaImponibile10.ToString.IndexOf(",")) + 2)

                    ' This padding assumes the current culture writes a comma as the decimal
                    ' separator. For one decimal digit, "0" is added and the value shifts 10 (12,5
                    ' prints 12,50). With no comma, ",00" is added (12 prints 12,00).
                    If UBound(Split(SommaImponibile10, ",")) = 1 Then
                        If SommaImponibile10.ToString.LastIndexOf(",") = SommaImponibile10.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf ValSplit.LastIndexOf(",") = ValSplit.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    ' The first rate row at y = 873 also shows the ComboBox6 text beside the rate.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, f1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(SommaImponibile10 & y, f1, Brushes.Black, 210 - Int(ValSplit.ToString.Length) * 5 + x, 873)
                    x = 0
                    ' The string converts to 0 under a comma-decimal culture, so this row's tax
                    ' always prints as 0,00.
                    Parzdecimal1 = ("0,00")
                    e.Graphics.DrawString(Parzdecimal1 & ",00", f1, Brushes.Black, 300 - Int(Parzdecimal1.ToString.Length) * 5 + x, 873)

                    ValSplit = SommaImponibile21.ToString.Substring(0, CInt(SommaImponibile21.ToString.IndexOf(",")) + 2)
                    If UBound(Split(SommaImponibile21, ",")) = 1 Then
                        If SommaImponibile21.ToString.LastIndexOf(",") = SommaImponibile21.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf ValSplit.LastIndexOf(",") = ValSplit.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    ' The second rate row at y = 895 shows the rate, its taxable sum and the tax
                    ' computed from them.
                    e.Graphics.DrawString(FIVA2 & "%", f1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(SommaImponibile21 & y, f1, Brushes.Black, 210 - Int(ValSplit.ToString.Length) * 5 + x, 895)
                    ' The tax is (taxable sum - tax sum) / 100 × rate. For example, 122 and 22 at
                    ' rate 22 give 100 / 100 × 22 = 22.
                    Parzdecimal2 = ((SommaImponibile21 - SommaImposta2) / 100) * FIVA2
                    ' Rounding is to 2 decimals, with halves going away from zero, so 0.125
                    ' becomes 0.13.
                    Parzdecimal2 = Math.Round(Parzdecimal2, 2, MidpointRounding.AwayFromZero)
                    ValSplit1 = Parzdecimal2.ToString.Substring(0, CInt(Parzdecimal2.ToString.IndexOf(",")) + 2)
                    If UBound(Split(Parzdecimal2, ",")) = 1 Then
                        If Parzdecimal2.ToString.LastIndexOf(",") = Parzdecimal2.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf ValSplit1.LastIndexOf(",") = ValSplit1.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(Parzdecimal2 & y, f1, Brushes.Black, 300 - Int(ValSplit1.ToString.Length) * 5 + x, 895)


                    ' The third rate row, at y = 917, uses the same steps with FIVA3.
                    ValSplit = SommaImponibile41.ToString.Substring(0, CInt(SommaImponibile41.ToString.IndexOf(",")) + 2)
                    If UBound(Split(SommaImponibile41, ",")) = 1 Then
                        If SommaImponibile41.ToString.LastIndexOf(",") = SommaImponibile41.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf ValSplit.LastIndexOf(",") = ValSplit.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", f1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(SommaImponibile41 & y, f1, Brushes.Black, 210 - Int(ValSplit.ToString.Length) * 5 + x, 917)
                    Parzdecimal3 = ((SommaImponibile41 - SommaImposta4) / 100) * FIVA3
                    Parzdecimal3 = Math.Round(Parzdecimal3, 2, MidpointRounding.AwayFromZero)
                    ValSplit1 = Parzdecimal3.ToString.Substring(0, CInt(Parzdecimal3.ToString.IndexOf(",")) + 2)
                    If UBound(Split(Parzdecimal3, ",")) = 1 Then
                        If Parzdecimal3.ToString.LastIndexOf(",") = Parzdecimal3.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf ValSplit1.LastIndexOf(",") = ValSplit1.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(Parzdecimal3 & y, f1, Brushes.Black, 300 - Int(ValSplit1.ToString.Length) * 5 + x, 917)


                    ' The fourth rate row, at y = 939, uses the same steps with FIVA4.
                    ValSplit = SommaImponibile42.ToString.Substring(0, CInt(SommaImponibile42.ToString.IndexOf(",")) + 2)
                    If UBound(Split(ValSplit, ",")) = 1 Then
                        If SommaImponibile42.ToString.LastIndexOf(",") = SommaImponibile42.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf ValSplit.LastIndexOf(",") = ValSplit.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", f1, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(SommaImponibile42 & y, f1, Brushes.Black, 210 - Int(ValSplit.ToString.Length) * 5 + x, 939)
                    Parzdecimal4 = ((SommaImponibile42 - SommaImposta41) / 100) * FIVA4
                    Parzdecimal4 = Math.Round(Parzdecimal4, 2, MidpointRounding.AwayFromZero)
                    ValSplit1 = Parzdecimal4.ToString.Substring(0, CInt(Parzdecimal4.ToString.IndexOf(",")) + 2)
                    If UBound(Split(Parzdecimal4, ",")) = 1 Then
                        If Parzdecimal4.ToString.LastIndexOf(",") = Parzdecimal4.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf ValSplit1.LastIndexOf(",") = ValSplit1.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(Parzdecimal4 & y, f1, Brushes.Black, 300 - Int(ValSplit1.ToString.Length) * 5 + x, 939)


                End If
            Next

            ' The total tax is rebuilt from the four per-rate sums, so only rows matching one of
            ' the four rates count toward it.
            SommaImposta = SommaImposta1 + SommaImposta2 + SommaImposta4 + SommaImposta41

            ValSplit = SommaImposta.ToString.Substring(0, CInt(SommaImposta.ToString.IndexOf(",")) + 2)
            If UBound(Split(SommaImposta, ",")) = 1 Then
                If SommaImposta.ToString.LastIndexOf(",") = SommaImposta.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf ValSplit.LastIndexOf(",") = ValSplit.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            ' The total tax is printed at y = 807, right-aligned near x = 250.
            e.Graphics.DrawString(SommaImposta & y, f1, Brushes.Black, 250 - Int(ValSplit.ToString.Length) * 5 + x, 807)
            'TotaleGenerale
            stringa1 = SommaImponibile10 + SommaImponibile21 + SommaImponibile41 + SommaImponibile42
            ' TotaleGenerale keeps the sum of the four taxable totals up to one digit after the
            ' comma, only to size its x position.
            TotaleGenerale = stringa1.ToString.Substring(0, CInt(stringa1.ToString.IndexOf(",")) + 2)
            If UBound(Split(stringa1, ",")) = 1 Then
                If stringa1.ToString.LastIndexOf(",") = stringa1.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TotaleGenerale.LastIndexOf(",") = TotaleGenerale.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            ' The sum of the four taxable totals is printed at the left of the y = 807 line.
            e.Graphics.DrawString(stringa1 & y, f1, Brushes.Black, 90 - Int(TotaleGenerale.ToString.Length) * 5 + x, 807)

            ' Multiplying the text by 1 converts it to a number using the current culture. An
            ' empty box counts as 0; a non-numeric box raises an error, which jumps to L0. For
            ' example, 122 - 22 + 0 + 0 + 5 gives 105.
            TotaleNetto = stringa1 - SommaImposta + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)

            ' Here the padding checks use the full text of TotaleNetto instead of a shortened
            ' copy.
            TotaleGenerale1 = TotaleNetto.ToString
            If UBound(Split(TotaleNetto, ",")) = 1 Then
                If TotaleGenerale1.LastIndexOf(",") = TotaleGenerale1.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TotaleGenerale1.LastIndexOf(",") = TotaleGenerale1.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            ' The net total sits on the right of the y = 807 line, right-aligned near 700.
            e.Graphics.DrawString(TotaleNetto & y, f1, Brushes.Black, 700 - Int(TotaleNetto.ToString.Length) * 5 + x, 807)

            ' Parzdecimal adds the four computed taxes; the first one is always 0.
            Parzdecimal = (Parzdecimal1 + Parzdecimal2 + Parzdecimal3 + Parzdecimal4)
            TotaleGenerale = Parzdecimal.ToString.Substring(0, CInt(Parzdecimal.ToString.IndexOf(",")) + 2)
            If UBound(Split(Parzdecimal, ",")) = 1 Then
                If Parzdecimal.ToString.LastIndexOf(",") = Parzdecimal.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TotaleGenerale.LastIndexOf(",") = TotaleGenerale.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            ' The computed tax total is printed at y = 840, right-aligned near 595.
            e.Graphics.DrawString(Parzdecimal & y, f1, Brushes.Black, 595 - Int(TotaleGenerale.ToString.Length) * 5 + x, 840)

            stringa2 = TotaleNetto + Parzdecimal
            ' The amount printed at 700, 840 is the value in column 1, row 0 of DataGridView3.
            stringa2 = DataGridView3(1, 0).Value
            If UBound(Split(stringa2, ",")) = 1 Then
                x = 20
                y = ""
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(stringa2 & y, f1, Brushes.Black, 700 - Int(stringa2.ToString.Length) * 5 + x, 840)

            ' TextBox15, TextBox16 and TextBox17 get the same decimal padding but print at fixed x
            ' positions 100, 250 and 430.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & y, f1, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & y, f1, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & y, f1, Brushes.Black, 430, 840)
            ' Ending the job here means the PrintDocument raises no more PrintPage events for this
            ' print.
            e.HasMorePages = False
            ' The shared counters are reset so that the next print starts again from page 1, slot
            ' 0 and grid row 0.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1

            NumeroRighe = 0
            ' x is reused here as the row counter; its padding role is over.
            For x = 0 To DataGridView1.Rows.Count - 1
                ' Each grid row counts as (length - 1) \ 35 + 1 lines. For example, a 40-character
                ' description counts as 2 and a 35-character one as 1.
                NumeroRighe = NumeroRighe + (DataGridView1.Rows(x).Cells(3).Value.ToString.Length - 1) \ 35 + 1
            Next

            ' Subtracting 0.01 before Int makes this a ceiling for these values. With 20 slots per
            ' page, 40 lines give Int(2.99) = 2 pages, 41 give Int(3.04) = 3, and 0 give 0.
            NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else
            ' HasMorePages makes the PrintDocument call this handler again for the next page,
            ' which then reads the advanced NumPagParziale.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        ' On the normal path the connection is closed here, and execution then falls through into
        ' L0 with no error set.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:     '
        ' Err.Number is nonzero only when an error jumped here; the message names the error number
        ' and the form.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PercorsoErrore As String = Application.StartupPath & "\Error.log"
            ' Each error appends one line to Error.log in the application folder, with day, month,
            ' year, hour, minute, error number, Err.Erl, form name and description.
            System.IO.File.AppendAllText(PercorsoErrore, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
        ' An error can jump here while the reader or connection is still open, so both are closed
        ' again if needed.
        If ReaderC IsNot Nothing AndAlso Not ReaderC.IsClosed Then ReaderC.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' The fonts are created on every call, so they are disposed here before the handler
        ' returns.
        f.Dispose()
        f1.Dispose()
        f1Grassetto.Dispose()
        f2.Dispose()
        f3.Dispose()
        f4.Dispose()
    End Sub

End Class
