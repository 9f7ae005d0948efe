' Draws one page of a fiscal receipt each time the print document asks for one. It lays a
' full-page background image first, then the issuer header from the first row of DatiFatture, then
' customer and receipt fields taken from the form's controls, then a window of item lines from
' DataGridView1. On the last page it adds the per-rate VAT summary and the totals. Paging state
' lives in form-level fields (STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte,
' RigaI), so the values left by one call decide what the next call prints. Amounts are padded to
' two decimals by looking for a comma in their text, so the layout relies on a culture that writes
' decimals after a comma.
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.IO

Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' PrintDocument1 raises this once per page for as long as the handler leaves HasMorePages
    ''' True. Each call draws only the slice of lines between STARTC and ENDC. It resets the shared
    ''' counters on the last page or on error, so the next print run starts from the first row.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the switch to GoTo L0 below, errors raised while opening the connection, building
        ' fonts or drawing the background are passed over, and execution goes on with the next
        ' statement.
        On Error Resume Next
        Dim Comando2 As New OleDbCommand
        Dim Arrotonda As String
        Dim FF1, Offset As Integer
        Dim Rigo As Integer
        Dim myFont As System.Drawing.Font
        Dim myFont1 As System.Drawing.Font
        Dim myFont2 As System.Drawing.Font
        Dim myFont3 As System.Drawing.Font
        Dim myFont4 As System.Drawing.Font
        Dim myFont5 As System.Drawing.Font
        Dim logo As System.Drawing.Image = Nothing

        ' The connection is closed again at the end of every page, so each PrintPage call reopens
        ' it here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Comando2.Connection = objConnection

        ' Offset is a horizontal nudge added to the right-aligned amounts. It starts at zero on
        ' every page.
        Offset = 0

        myFont = New System.Drawing.Font("Arial", 8)

        'Fonts & Brushes
        myFont1 = New System.Drawing.Font("Arial", 10)

        myFont2 = New System.Drawing.Font("Arial", 11, FontStyle.Bold)


        myFont3 = New System.Drawing.Font("Arial", 10)
        myFont4 = New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        myFont5 = New System.Drawing.Font("Arial", 7, FontStyle.Bold)

        ' The background is stretched to 800×1200 at the origin and drawn before any text, so
        ' every later string overlays it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on, any error jumps to L0, which stops printing, resets the paging counters
        ' and logs the error.
        On Error GoTo L0
        Dim Cmd, scritta As String
        Cmd = "Select * FROM DatiFatture"
        Dim cmdC As OleDbCommand
        Dim Lettore As OleDbDataReader

        cmdC = New OleDbCommand(Cmd, objConnection)
        Lettore = cmdC.ExecuteReader

        ' Only the first row of DatiFatture is used. If the table has no rows, reading a column
        ' fails and control passes to L0.
        Lettore.Read()

        Dim percorso As String

        ' Column 10 is treated as a file path. The header layout below depends on whether that
        ' file exists.
        percorso = Lettore(10)

        Dim i As Integer

        ' Both branches draw columns 1 to 9 in the same order. With a logo, the text shrinks to
        ' 7pt bold at 10-pixel spacing from y=111, below the 200×100 image. Without one, it uses
        ' 11pt bold at 25-pixel spacing from y=20.
        If File.Exists(percorso) = True Then
            ' An image loaded with FromFile keeps its file open until it is disposed, which
            ' happens in the cleanup at the end.
            logo = System.Drawing.Bitmap.FromFile(percorso)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)

            scritta = Lettore(1).ToString
            e.Graphics.DrawString(scritta, myFont5, Brushes.Black, 40, 111)

            scritta = Lettore(2).ToString & "   N° " & Lettore(3).ToString
            e.Graphics.DrawString(scritta, myFont5, Brushes.Black, 40, 121)

            scritta = "CAP " & Lettore(4).ToString & " - " & Lettore(5).ToString & " - " & Lettore(6).ToString
            e.Graphics.DrawString(scritta, myFont5, Brushes.Black, 40, 131)

            scritta = "Piva " & Lettore(7).ToString & " - CF " & Lettore(8).ToString
            e.Graphics.DrawString(scritta, myFont5, Brushes.Black, 40, 141)

            scritta = Lettore(9).ToString
            e.Graphics.DrawString(scritta, myFont5, Brushes.Black, 40, 151)
        Else
            scritta = Lettore(1).ToString
            e.Graphics.DrawString(scritta, myFont2, Brushes.Black, 40, 20)

            scritta = Lettore(2).ToString & "   N° " & Lettore(3).ToString
            e.Graphics.DrawString(scritta, myFont2, Brushes.Black, 40, 45)

            scritta = "CAP " & Lettore(4).ToString & " - " & Lettore(5).ToString & " - " & Lettore(6).ToString
            e.Graphics.DrawString(scritta, myFont2, Brushes.Black, 40, 70)

            scritta = "Piva " & Lettore(7).ToString & " - CF " & Lettore(8).ToString
            e.Graphics.DrawString(scritta, myFont2, Brushes.Black, 40, 95)

            scritta = Lettore(9).ToString
            e.Graphics.DrawString(scritta, myFont2, Brushes.Black, 40, 120)
        End If
        ' The reader is closed before the form fields are drawn. The connection stays open until
        ' the page is finished.
        Lettore.Close()


        scritta = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 450, 40)

        scritta = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 450, 60)

        scritta = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 450, 80)

        ' The receipt line at y=175 carries the title, TextBox1, TextBox2, the page counter,
        ' TextBox8 and TextBox9 (the last in the 8pt font) at fixed x positions.
        scritta = TextBox8.Text
        e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 505, 175)

        scritta = TextBox9.Text
        e.Graphics.DrawString(scritta, myFont, Brushes.Black, 640, 175)

        scritta = "Ricevuta Fiscale"
        e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 40, 175)

        scritta = TextBox1.Text
        e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 210, 175)

        scritta = TextBox2.Text
        e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 280, 175)

        ' This prints as "current/total", for example "2/3" on the second of three pages.
        scritta = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 375, 175)

        scritta = ComboBox4.Text
        e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 40, 240)


        ' This line is drawn only when TextBox23 has text.
        If TextBox23.Text <> "" Then
            scritta = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 40, 205)
        End If
        ' The exemption line at y=963 appears only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            scritta = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(scritta, myFont1, Brushes.Black, 40, 963)
        End If


        ' STARTC takes the previous ENDC. ENDC then advances by one page of slots, or jumps to
        ' NumeroRighe on the last page. With 20 slots per page and 45 lines, the pages cover 0–20,
        ' 20–40 and 40–45.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If
        Dim GrandTotaleImposta As Double
        Dim TotaleIva3, TotaleIva4, TotaleIva2, TotaleIva1, Iva3, Iva4, Iva2, Iva1 As Double
        Dim TotaleAliquote, TotaleVentil, TotaleIvaEsente, TotalePermuta As Double
        Dim GrandTotaleImponibile, tot As Double
        Dim GrandTotale As Object
        Dim strTotaleIva1, strTotaleIva2, strTotaleIva3, strTotaleIva4 As String
        Dim hh, strIVA3, Strminch, Strministr, strGrandTotale, strminchHH, strTot As String

        ' i counts line slots, not grid rows. RigaI tracks the grid row and moves by one per pass.
        ' The y position is 280 + i×25 − (page−1)×R×25, so with R=20, slot 20 on page 2 lands at
        ' y=280. Wrapped descriptions raise i inside the loop, so fewer rows fit on that page.
        For i = STARTC To ENDC - 1
            ' Once RIGHEfatte reaches NumeroRighe, the remaining passes draw nothing, but RigaI
            ' still advances.
            If (RIGHEfatte - 1 < NumeroRighe - 1) Then

                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, myFont1, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                ' A description under 35 characters fits on one slot at x=148. Longer ones are
                ' split into 35-character chunks in the other branch.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, myFont1, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    ' Splitting on the comma gives UBound 1 only when the text has exactly one
                    ' comma. That value is drawn as it is, shifted 20 right; any other value gets
                    ' ",00" appended. With about 5 pixels per character, "12,5" lands at
                    ' 580−20+20=580 and "12" is drawn as "12,00" at 570.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",", -1, CompareMethod.Binary)) = 1 Then
                        Offset = 20
                        Arrotonda = ""
                    Else
                        Offset = 0
                        Arrotonda = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Arrotonda, myFont1, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + Offset, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",", -1, CompareMethod.Binary)) = 1 Then
                        Offset = 20
                        Arrotonda = ""
                    Else
                        Offset = 0
                        Arrotonda = ",00"
                    End If
                    ' The Cells(5) column is right-aligned the same way, around x=700.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Arrotonda, myFont1, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + Offset, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    ' A short row uses exactly one slot, matching the count of 1 used for
                    ' NumeroRighe.
                    RIGHEfatte = RIGHEfatte + 1
                Else
                    ' This is the number of chunks for a long description. A 50-character text
                    ' gives Int((50 + 34) / 35) = 2 chunks, 35 characters then 15, each on its own
                    ' line.
                    FF1 = Int((DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length + 34) / 35)
                    ' Rigo holds the length of the chunk about to be drawn.
                    Rigo = 0
                    For IndexRighe As Integer = 0 To FF1 - 1
                        ' Every chunk except the last is a full 35 characters and moves i to the
                        ' next slot. The last chunk takes the remainder and stays on the current
                        ' slot, so the amounts and Cells(0)/Cells(1) line up with it. For 70
                        ' characters, chunk 0 is drawn at i and chunk 1 (35 characters) at i+1.
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (((IndexRighe + 1) * 35)) Then

                            Rigo = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * IndexRighe, Rigo), myFont1, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            i = i + 1
                        Else

                            Rigo = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (IndexRighe * 35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * IndexRighe, Rigo), myFont1, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                        End If
                    Next
                    ' This adds the same per-row line count that the reset block uses to build
                    ' NumeroRighe, so the guard above stays in step with the page math.
                    RIGHEfatte = RIGHEfatte + FF1

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",", -1, CompareMethod.Binary)) = 1 Then
                        Offset = 20
                        Arrotonda = ""
                    Else
                        Offset = 0
                        Arrotonda = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Arrotonda, myFont1, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + Offset, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",", -1, CompareMethod.Binary)) = 1 Then
                        Offset = 20
                        Arrotonda = ""
                    Else
                        Offset = 0
                        Arrotonda = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Arrotonda, myFont1, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + Offset, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                End If


                ' Cells(0) and Cells(1) are joined and shifted left by 5 pixels per character of
                ' Cells(1) from x=460. For wrapped rows this lands on the last chunk's slot.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, myFont1, Brushes.Black, 460 - Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
            End If
            ' RigaI carries over between PrintPage calls, so the next page continues with the
            ' following grid row.
            RigaI = RigaI + 1
        Next


        ' The VAT summary and totals are drawn only on the last page, using every grid row, not
        ' just this page's slice.
        If NumPagParziale >= NumPagine Then
            TotaleIva1 = 0
            TotaleIva2 = 0
            TotaleIva3 = 0
            TotaleIva4 = 0
            Iva1 = 0
            Iva2 = 0
            Iva3 = 0
            Iva4 = 0
            GrandTotaleImposta = 0
            TotaleAliquote = 0
            TotaleVentil = 0
            TotaleIvaEsente = 0
            TotalePermuta = 0
            strGrandTotale = ""
            strminchHH = ""

            ' Each row is matched on the text of Cells(6) against the four rate boxes on
            ' Principale. The first matching case wins, and a row matching none adds only to the
            ' running tax sum. Cells(5) feeds the per-rate totals and Cells(7) the matching
            ' deductions.
            For ii As Integer = 0 To DataGridView1.RowCount - 1


                Select Case DataGridView1.Rows(ii).Cells(6).Value.ToString
                    Case (Principale.IVA1.Text)

                        TotaleIva1 = TotaleIva1 + DataGridView1.Rows(ii).Cells(5).Value
                        TotaleAliquote = TotaleAliquote + DataGridView1.Rows(ii).Cells(7).Value

                    Case (Principale.IVA2.Text)

                        TotaleIva2 = TotaleIva2 + DataGridView1.Rows(ii).Cells(5).Value
                        TotaleVentil = TotaleVentil + DataGridView1.Rows(ii).Cells(7).Value

                    Case (Principale.IVA3.Text)

                        TotaleIva3 = TotaleIva3 + DataGridView1.Rows(ii).Cells(5).Value
                        TotaleIvaEsente = TotaleIvaEsente + DataGridView1.Rows(ii).Cells(7).Value

                    Case (Principale.IVA4.Text)

                        TotaleIva4 = TotaleIva4 + DataGridView1.Rows(ii).Cells(5).Value
                        TotalePermuta = TotalePermuta + DataGridView1.Rows(ii).Cells(7).Value

                End Select

                GrandTotaleImposta = GrandTotaleImposta + DataGridView1.Rows(ii).Cells(7).Value

                ' The summary is drawn on the final pass of the loop, once all sums are complete.
                ' With no grid rows, none of these figures are drawn.
                If ii = DataGridView1.RowCount - 1 Then

                    ' This copy keeps the digits up to one place after the comma and is used only
                    ' to estimate width; padding follows the full value, which is what gets drawn. For
                    ' example, 12,5 gives "12,5". A whole number has no comma, so IndexOf returns
                    ' -1 and the copy is just its first character.
                    strTotaleIva1 = TotaleIva1.ToString.Substring(0, TotaleIva1.ToString.IndexOf(",") + 2)
                    ' This is the padding rule shared by the summary figures. With one comma and
                    ' one decimal digit ("12,5"), "0" is appended and the value is shifted 10
                    ' right. With two digits ("3,25"), it is left as it is. With no comma ("7"),
                    ' ",00" is appended. The x position is 210 − 5×(copy length) + Offset, so
                    ' "12,5" lands at 200.
                    If UBound(Split(TotaleIva1, ",", -1, CompareMethod.Binary)) = 1 Then
                        If TotaleIva1.ToString.LastIndexOf(",") = (TotaleIva1.ToString.Length - 2) Then

                            Offset = 10
                            Arrotonda = "0"

                        ElseIf strTotaleIva1.LastIndexOf(",") = (strTotaleIva1.Length - 1) Then

                            Offset = 20
                            Arrotonda = "00"

                        Else

                            Arrotonda = ""

                        End If
                    Else
                        Offset = 0
                        Arrotonda = ",00"

                    End If

                    ' The first rate's label carries ComboBox6's text beside the percentage.
                    e.Graphics.DrawString(Principale.IVA1.Text & "% " & ComboBox6.Text, myFont1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TotaleIva1 & Arrotonda, myFont1, Brushes.Black, 210 - Int(strTotaleIva1.ToString.Length) * 5 + Offset, 873)



                    Offset = 0
                    ' The tax for the first rate is fixed at zero rather than computed: Iva1
                    ' becomes 0 and is drawn as "0,00" at x≈300.
                    Iva1 = "0,00"
                    e.Graphics.DrawString(Iva1 & ",00", myFont1, Brushes.Black, 300 - Int(Iva1.ToString.Length) * 5 + Offset, 873)

                    strTotaleIva2 = TotaleIva2.ToString.Substring(0, TotaleIva2.ToString.IndexOf(",") + 2)
                    If UBound(Split(TotaleIva2, ",", -1, CompareMethod.Binary)) = 1 Then
                        If TotaleIva2.ToString.LastIndexOf(",") = (TotaleIva2.ToString.Length - 2) Then

                            Offset = 10
                            Arrotonda = "0"

                        ElseIf strTotaleIva2.LastIndexOf(",") = (strTotaleIva2.Length - 1) Then

                            Offset = 20
                            Arrotonda = "00"

                        Else

                            Arrotonda = ""

                        End If
                    Else
                        Offset = 0
                        Arrotonda = ",00"

                    End If

                    e.Graphics.DrawString(Principale.IVA2.Text & "%", myFont1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TotaleIva2 & Arrotonda, myFont1, Brushes.Black, 210 - Int(strTotaleIva2.ToString.Length) * 5 + Offset, 895)
                    ' The tax is (total − deduction) / 100 × rate, rounded to two decimals with
                    ' halves away from zero. A total of 122, a deduction of 22 and a rate of 22
                    ' give 100/100×22 = 22, which is drawn as "22,00".
                    Iva2 = (TotaleIva2 - TotaleVentil) / 100 * CDbl(Principale.IVA2.Text)
                    Iva2 = Math.Round(Iva2, 2, MidpointRounding.AwayFromZero)
                    hh = Iva2.ToString.Substring(0, Iva2.ToString.IndexOf(",") + 2)
                    If UBound(Split(Iva2, ",", -1, CompareMethod.Binary)) = 1 Then
                        If Iva2.ToString.LastIndexOf(",") = (Iva2.ToString.Length - 2) Then

                            Offset = 10
                            Arrotonda = "0"

                        ElseIf hh.LastIndexOf(",") = (hh.Length - 1) Then

                            Offset = 20
                            Arrotonda = "00"

                        Else

                            Arrotonda = ""

                        End If
                    Else
                        Offset = 0
                        Arrotonda = ",00"

                    End If
                    e.Graphics.DrawString(Iva2 & Arrotonda, myFont1, Brushes.Black, 300 - Int(hh.ToString.Length) * 5 + Offset, 895)
                    ' The third rate follows the same steps as the second: total at x≈210,
                    ' computed tax at x≈300, on row y=917.
                    strTotaleIva3 = TotaleIva3.ToString.Substring(0, TotaleIva3.ToString.IndexOf(",") + 2)
                    If UBound(Split(TotaleIva3, ",", -1, CompareMethod.Binary)) = 1 Then
                        If TotaleIva3.ToString.LastIndexOf(",") = (TotaleIva3.ToString.Length - 2) Then

                            Offset = 10
                            Arrotonda = "0"

                        ElseIf strTotaleIva3.LastIndexOf(",") = (strTotaleIva3.Length - 1) Then

                            Offset = 20
                            Arrotonda = "00"

                        Else

                            Arrotonda = ""

                        End If
                    Else
                        Offset = 0
                        Arrotonda = ",00"

                    End If
                    e.Graphics.DrawString(Principale.IVA3.Text & "%", myFont1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TotaleIva3 & Arrotonda, myFont1, Brushes.Black, 210 - Int(strTotaleIva3.ToString.Length) * 5 + Offset, 917)
                    ' The third rate's tax subtracts TotaleIvaEsente from its total before
                    ' applying the rate.
                    Iva3 = (TotaleIva3 - TotaleIvaEsente) / 100 * CDbl(Principale.IVA3.Text)
                    Iva3 = Math.Round(Iva3, 2, MidpointRounding.AwayFromZero)
                    strIVA3 = Iva3.ToString.Substring(0, Iva3.ToString.IndexOf(",") + 2)
                    If UBound(Split(Iva3, ",", -1, CompareMethod.Binary)) = 1 Then
                        If Iva3.ToString.LastIndexOf(",") = (Iva3.ToString.Length - 2) Then

                            Offset = 10
                            Arrotonda = "0"

                        ElseIf strIVA3.LastIndexOf(",") = (strIVA3.Length - 1) Then

                            Offset = 20
                            Arrotonda = "00"

                        Else

                            Arrotonda = ""

                        End If
                    Else
                        Offset = 0
                        Arrotonda = ",00"

                    End If
                    e.Graphics.DrawString(Iva3 & Arrotonda, myFont1, Brushes.Black, 300 - Int(strIVA3.ToString.Length) * 5 + Offset, 917)
                    ' The fourth rate is drawn on row y=939, and its tax at 432 subtracts
                    ' TotalePermuta from the rate total.
                    strTotaleIva4 = TotaleIva4.ToString.Substring(0, TotaleIva4.ToString.IndexOf(",") + 2)
                    If UBound(Split(strTotaleIva4, ",", -1, CompareMethod.Binary)) = 1 Then
                        If TotaleIva4.ToString.LastIndexOf(",") = (TotaleIva4.ToString.Length - 2) Then

                            Offset = 10
                            Arrotonda = "0"

                        ElseIf strTotaleIva4.LastIndexOf(",") = (strTotaleIva4.Length - 1) Then

                            Offset = 20
                            Arrotonda = "00"

                        Else

                            Arrotonda = ""

                        End If
                    Else
                        Offset = 0
                        Arrotonda = ",00"

                    End If
                    e.Graphics.DrawString(Principale.IVA4.Text & "%", myFont1, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(TotaleIva4 & Arrotonda, myFont1, Brushes.Black, 210 - Int(strTotaleIva4.ToString.Length) * 5 + Offset, 939)
                    Iva4 = (TotaleIva4 - TotalePermuta) / 100 * CDbl(Principale.IVA4.Text)
                    Iva4 = Math.Round(Iva4, 2, MidpointRounding.AwayFromZero)
                    Strminch = Iva4.ToString.Substring(0, Iva4.ToString.IndexOf(",") + 2)
                    If UBound(Split(Iva4, ",", -1, CompareMethod.Binary)) = 1 Then

                        If Iva4.ToString.LastIndexOf(",") = (Iva4.ToString.Length - 2) Then

                            Offset = 10
                            Arrotonda = "0"

                        ElseIf Strminch.LastIndexOf(",") = (Strminch.Length - 1) Then

                            Offset = 20
                            Arrotonda = "00"

                        Else

                            Arrotonda = ""

                        End If
                    Else
                        Offset = 0
                        Arrotonda = ",00"

                    End If
                    e.Graphics.DrawString(Iva4 & Arrotonda, myFont1, Brushes.Black, 300 - Int(Strminch.ToString.Length) * 5 + Offset, 939)

                End If

            Next
            ' This replaces the running sum from the loop, so only rows whose Cells(6) matched one
            ' of the four rates count toward this figure. It is drawn at y=807 around x=250.
            GrandTotaleImposta = TotaleAliquote + TotaleVentil + TotaleIvaEsente + TotalePermuta

            Strministr = GrandTotaleImposta.ToString.Substring(0, GrandTotaleImposta.ToString.IndexOf(",") + 2)
            If UBound(Split(GrandTotaleImposta, ",", -1, CompareMethod.Binary)) = 1 Then
                If GrandTotaleImposta.ToString.LastIndexOf(",") = (GrandTotaleImposta.ToString.Length - 2) Then

                    Offset = 10
                    Arrotonda = "0"

                ElseIf Strministr.LastIndexOf(",") = (Strministr.Length - 1) Then

                    Offset = 20
                    Arrotonda = "00"

                Else

                    Arrotonda = ""

                End If
            Else
                Offset = 0
                Arrotonda = ",00"

            End If
            e.Graphics.DrawString(GrandTotaleImposta & Arrotonda, myFont1, Brushes.Black, 250 - Int(Strministr.ToString.Length) * 5 + Offset, 807)

            ' GrandTotale is the sum of the four per-rate Cells(5) totals. It is held as Object
            ' but carries a Double, and is right-aligned near x=90 at y=807.
            GrandTotale = TotaleIva1 + TotaleIva2 + TotaleIva3 + TotaleIva4
            strGrandTotale = GrandTotale.ToString.Substring(0, GrandTotale.ToString.IndexOf(",") + 2)
            If UBound(Split(GrandTotale, ",", -1, CompareMethod.Binary)) = 1 Then
                If GrandTotale.ToString.LastIndexOf(",") = (GrandTotale.ToString.Length - 2) Then

                    Offset = 10
                    Arrotonda = "0"

                ElseIf strGrandTotale.LastIndexOf(",") = (strGrandTotale.Length - 1) Then

                    Offset = 20
                    Arrotonda = "00"

                Else

                    Arrotonda = ""

                End If
            Else
                Offset = 0
                Arrotonda = ",00"

            End If
            e.Graphics.DrawString(GrandTotale & Arrotonda, myFont1, Brushes.Black, 90 - Int(strGrandTotale.ToString.Length) * 5 + Offset, 807)

            ' Multiplying the text by 1 forces it to a number; an empty box counts as 0, and
            ' non-numeric text raises an error and jumps to the error block. Example: 244 − 44 + 5
            ' + 0 + 0 = 205.
            GrandTotaleImponibile = GrandTotale - GrandTotaleImposta + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)

            ' For this figure, the x position subtracts 5 pixels per character of the full value
            ' rather than of the shortened copy.
            strminchHH = GrandTotaleImponibile.ToString.Substring(0, GrandTotaleImponibile.ToString.IndexOf(",") + 2)
            If UBound(Split(GrandTotaleImponibile, ",", -1, CompareMethod.Binary)) = 1 Then
                If GrandTotaleImponibile.ToString.LastIndexOf(",") = (GrandTotaleImponibile.ToString.Length - 2) Then

                    Offset = 10
                    Arrotonda = "0"

                ElseIf strminchHH.LastIndexOf(",") = (strminchHH.Length - 1) Then

                    Offset = 20
                    Arrotonda = "00"

                Else

                    Arrotonda = ""

                End If
            Else
                Offset = 0
                Arrotonda = ",00"

            End If
            e.Graphics.DrawString(GrandTotaleImponibile & Arrotonda, myFont1, Brushes.Black, 700 - Int(GrandTotaleImponibile.ToString.Length) * 5 + Offset, 807)
            ' tot sums the four computed taxes, including the fixed zero for the first rate, and
            ' is drawn near x=595 at y=840.
            tot = Iva1 + Iva2 + Iva3 + Iva4
            strTot = tot.ToString.Substring(0, tot.ToString.IndexOf(",") + 2)

            If UBound(Split(tot, ",", -1, CompareMethod.Binary)) = 1 Then
                If tot.ToString.LastIndexOf(",") = (tot.ToString.Length - 2) Then

                    Offset = 10
                    Arrotonda = "0"

                ElseIf strTot.LastIndexOf(",") = (strTot.Length - 1) Then

                    Offset = 20
                    Arrotonda = "00"

                Else

                    Arrotonda = ""

                End If
            Else
                Offset = 0
                Arrotonda = ",00"

            End If

            e.Graphics.DrawString(tot & Arrotonda, myFont1, Brushes.Black, 595 - Int(strTot.ToString.Length) * 5 + Offset, 840)
            Dim dblabuoni As Object

            dblabuoni = CDbl(GrandTotaleImponibile + tot)
            ' The value drawn at (700, 840) is DataGridView3's cell at column 1, row 0. It
            ' replaces the sum assigned just before.
            dblabuoni = DataGridView3.Item(1, 0).Value


            ' This figure uses the simpler two-way padding of the item lines: one comma means it
            ' is drawn as it is, otherwise ",00" is appended.
            If UBound(Split(dblabuoni, ",", -1, CompareMethod.Binary)) = 1 Then

                Offset = 20
                Arrotonda = ""

            Else

                Offset = 0
                Arrotonda = ",00"

            End If




            e.Graphics.DrawString(dblabuoni & Arrotonda, myFont1, Brushes.Black, 700 - Int(dblabuoni.ToString.Length) * 5 + Offset, 840)
            ' The three text-box amounts are padded by the same rule, but they are drawn at fixed
            ' x positions (100, 250, 430), so Offset has no effect on them.
            If UBound(Split(TextBox15.Text, ",", -1, CompareMethod.Binary)) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = (TextBox15.Text.Length - 2) Then

                    Offset = 10
                    Arrotonda = "0"

                ElseIf TextBox15.Text.LastIndexOf(",") = (TextBox15.Text.Length - 1) Then

                    Offset = 20
                    Arrotonda = "00"

                Else

                    Arrotonda = ""

                End If
            Else
                Offset = 0
                Arrotonda = ",00"

            End If
            e.Graphics.DrawString(TextBox15.Text & Arrotonda, myFont1, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ",", -1, CompareMethod.Binary)) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = (TextBox16.Text.Length - 2) Then

                    Offset = 10
                    Arrotonda = "0"

                ElseIf TextBox16.Text.LastIndexOf(",") = (TextBox16.Text.Length - 1) Then

                    Offset = 20
                    Arrotonda = "00"

                Else

                    Arrotonda = ""

                End If
            Else
                Offset = 0
                Arrotonda = ",00"

            End If
            e.Graphics.DrawString(TextBox16.Text & Arrotonda, myFont1, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",", -1, CompareMethod.Binary)) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = (TextBox17.Text.Length - 2) Then
                    Offset = 10
                    Arrotonda = "0"

                ElseIf TextBox17.Text.LastIndexOf(",") = (TextBox17.Text.Length - 1) Then
                    Offset = 20
                    Arrotonda = "00"
                Else
                    Arrotonda = ""
                End If
            Else
                Offset = 0
                Arrotonda = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Arrotonda, myFont1, Brushes.Black, 430, 840)


            ' On the last page, the page counters and line counts are reset for the next print
            ' run. NumeroRighe counts Int((len + 34) / 35) lines per description, at least 1. NumPagine = Int(1 +
            ' N / R − 0.01), so 40 lines at 20 per page give Int(2,99) = 2 pages and 41 lines give
            ' Int(3,04) = 3.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            ' Math.Max(1, …) makes an empty description still count as one line, matching the
            ' single slot it takes when printed. The count is rebuilt from the grid as it stands
            ' now, so rows edited after this run are reflected in the next one.
            For tcontaRighe As Integer = 0 To DataGridView1.Rows.Count - 1
                NumeroRighe = NumeroRighe + Math.Max(1, Int((DataGridView1.Rows(tcontaRighe).Cells(3).Value.ToString.Length + 34) / 35))
            Next
            NumPagine = Int(1 + ((NumeroRighe) / (RigheAssegnatePerPagina) - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else
            ' STARTC, ENDC, RigaI and RIGHEfatte keep their values, so the next call picks up
            ' where this page stopped.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' After a successful page, execution falls through into L0 with Err.Number at zero, so
        ' only the cleanup runs.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        ' On error, printing stops and the page and row counters go back to their starting values.
        ' NumeroRighe and NumPagine are not rebuilt here.
        If Err.Number <> 0 Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            RigaI = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Log errore
            Dim fileName As String
            ' Error.log sits in the application's startup folder and grows by one line per error.
            fileName = Application.StartupPath & "\Error.log"
            Dim aText As String
            ' The date and time parts are written without zero padding, so 9:07 appears as
            ' "Ora:9:7".
            aText = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            File.AppendAllText(fileName, aText)
        End If
        ' This cleanup runs on both the normal and the error path. The reader may already have
        ' been closed after the header, which the IsClosed check allows for.
        If Lettore IsNot Nothing AndAlso Not Lettore.IsClosed Then
            Lettore.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Disposing the logo releases its file. Fonts are created anew on every page, so each call
        ' disposes its own.
        If logo IsNot Nothing Then logo.Dispose()
        If myFont IsNot Nothing Then myFont.Dispose()
        If myFont1 IsNot Nothing Then myFont1.Dispose()
        If myFont2 IsNot Nothing Then myFont2.Dispose()
        If myFont3 IsNot Nothing Then myFont3.Dispose()
        If myFont4 IsNot Nothing Then myFont4.Dispose()
        If myFont5 IsNot Nothing Then myFont5.Dispose()
    End Sub


End Class
