' Draws one page of a quote printout each time PrintDocument1 raises PrintPage. Each page gets a
' background image, the issuer header from the first row of the DatiPreventivi table, customer and
' document fields from the form's controls, and up to 20 rows of DataGridView1. Paging depends on
' form-level counters (STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte) that
' persist between calls: each page moves the row window forward and requests another page until
' the last one. The last page then draws per-rate totals, tax and shipping, and resets the
' counters for the next print run. Amounts are formatted by splitting their text on a comma, so
' the layout assumes a culture whose decimal separator is a comma.
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The handler runs once per printed page, so anything that must carry over to the next page
    ''' lives in the form-level counters rather than in locals.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the next On Error statement, errors are ignored, so a failure opening the
        ' connection or drawing the background does not stop the page.
        On Error Resume Next
        Dim objCommand As New OleDb.OleDbCommand

        Dim objData As OleDb.OleDbDataReader
        ' The connection is opened only if it is closed, so an already open connection is reused;
        ' it is closed again at the end of the page and in the cleanup below.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection
        Dim intform As Integer = 0
        Dim myfont As New Font("Arial", 8)
        Dim myfont10 As New Font("Arial", 10)
        Dim myfont11 As New Font("Arial", 11, FontStyle.Bold)
        Dim myfont12 As New Font("Arial", 10)
        Dim myfont16 As New Font("Arial", 16, FontStyle.Bold)
        Dim myfont7 As New Font("Arial", 7, FontStyle.Bold)
        ' The background fills an 800 by 1200 area from the top-left corner; every later
        ' coordinate is placed over it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on, any error jumps to L0, which skips the rest of the drawing for this page
        ' and resets the paging counters.
        On Error GoTo L0

        Dim Sql As String = "Select * FROM DatiPreventivi"

        Dim objCommand2 As New OleDb.OleDbCommand(Sql, objConnection)
        objData = objCommand2.ExecuteReader
        ' Only the first row of DatiPreventivi is read, and its columns are taken by position:
        ' column 10 is the logo file path and columns 1 to 9 supply the header lines.
        objData.Read()

        Dim LogoPath As String
        LogoPath = objData.Item(10)

        Dim myriga As String
        ' If the logo file exists, the header goes under the 200 by 100 logo in 7-point bold, 10
        ' units apart from y=111. Otherwise it starts at y=20 in 11-point bold with 25-unit
        ' spacing.
        If System.IO.File.Exists(LogoPath) = True Then
            Dim logo As Image = Image.FromFile(LogoPath)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' The image is disposed right after drawing so the logo file is not left locked
            ' between pages.
            logo.Dispose()
            myriga = objData.Item(1).ToString
            e.Graphics.DrawString(myriga, myfont7, Brushes.Black, 40, 111)
            myriga = objData.Item(2).ToString & "   N° " & objData.Item(3).ToString
            e.Graphics.DrawString(myriga, myfont7, Brushes.Black, 40, 121)
            myriga = "CAP " & objData.Item(4).ToString & " - " & objData.Item(5).ToString & " - " & objData.Item(6).ToString
            e.Graphics.DrawString(myriga, myfont7, Brushes.Black, 40, 131)
            myriga = "Piva " & objData.Item(7).ToString & " - CF " & objData.Item(8).ToString
            e.Graphics.DrawString(myriga, myfont7, Brushes.Black, 40, 141)
            myriga = objData.Item(9).ToString
            e.Graphics.DrawString(myriga, myfont7, Brushes.Black, 40, 151)
        Else


            myriga = objData.Item(1).ToString
            e.Graphics.DrawString(myriga, myfont11, Brushes.Black, 40, 20)
            myriga = objData.Item(2).ToString & "   N° " & objData.Item(3).ToString
            e.Graphics.DrawString(myriga, myfont11, Brushes.Black, 40, 45)
            myriga = "CAP " & objData.Item(4).ToString & " - " & objData.Item(5).ToString & " - " & objData.Item(6).ToString
            e.Graphics.DrawString(myriga, myfont11, Brushes.Black, 40, 70)
            myriga = "Piva " & objData.Item(7).ToString & " - CF " & objData.Item(8).ToString
            e.Graphics.DrawString(myriga, myfont11, Brushes.Black, 40, 95)
            myriga = objData.Item(9).ToString
            e.Graphics.DrawString(myriga, myfont11, Brushes.Black, 40, 120)
        End If

        ' The reader is closed once the header is drawn; nothing later on the page reads from the
        ' database.
        objData.Close()

        myriga = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 450, 40)
        myriga = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 450, 60)
        myriga = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 450, 80)


        myriga = TextBox8.Text
        e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 505, 175)

        myriga = TextBox9.Text
        e.Graphics.DrawString(myriga, myfont, Brushes.Black, 640, 175)
        Dim CfData As String
        ' The date text is built from GIORNO and two combo boxes, then converted to Date by an
        ' implicit conversion that uses the current culture. Text that does not parse raises an
        ' error and jumps to L0.
        CfData = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        Dim DataC As Date
        DataC = CfData
        myriga = "Preventivo"
        e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 40, 175)
        myriga = ComboBox7.Text
        e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 210, 175)
        ' Assigning the Date to a String converts it back with the current culture's date format,
        ' so the printed date may differ in form from the combo box text.
        myriga = DataC
        e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 280, 175)


        ' The page label shows the current page over the total, for example "2/3".
        myriga = "" & NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 375, 175)


        myriga = ComboBox4.Text
        e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 40, 240)

        If TextBox23.Text <> "" Then
            myriga = "Validità " & TextBox23.Text
            e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 40, 205)
        End If

        ' The exemption line at y=963 is printed only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            myriga = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(myriga, myfont10, Brushes.Black, 40, 963)
        End If

        'se sono all'ultima pagina aggiorno le variabili altrimenti non le tocco
        If NumPagParziale >= NumPagine Then
            ' On the last page the window runs from the previous end up to the full row count; on
            ' other pages it moves forward by 20. With 45 rows and 3 pages: page 1 prints rows 0
            ' to 19, page 2 prints rows 20 to 39, and page 3 prints rows 40 to 44.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        Dim mysplit
        Dim ii As Integer
        Dim r As Integer
        Dim scrivo As String
        ' A row is drawn only while RIGHEfatte, the index just after the last printed row, is
        ' below NumeroRighe. This keeps a row that was already printed from being drawn twice.
        For ii = STARTC To ENDC - 1
            'ho stampato anche questa alla fine delle righe quindi vado a stampare fino al bottom
            If (RIGHEfatte - 1) < (NumeroRighe - 1) Then
                ' Subtracting (page - 1) × 20 × 25 brings the first row of every page back to
                ' y=280. For example, row 23 on page 2 lands at 280 + 575 - 500 = 355. Text is
                ' pulled left by 5 units per character of cell 1, which roughly right-aligns it at
                ' x=460.
                e.Graphics.DrawString("" & DataGridView1.Rows(ii).Cells(0).Value & " " & DataGridView1.Rows(ii).Cells(1).Value, myfont10, Brushes.Black, 460 - (Int((DataGridView1.Rows(ii).Cells(1).Value.ToString.Length)) * 5), 280 + (ii * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString("" & DataGridView1.Rows(ii).Cells(2).Value & "", myfont10, Brushes.Black, 40, 280 + (ii * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString("" & DataGridView1.Rows(ii).Cells(3).Value & "", myfont10, Brushes.Black, 148, 280 + (ii * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' An amount that already contains a comma is drawn as is, shifted 20 units right.
                ' One without a comma gets ",00" appended. So "12" prints as "12,00" at 580 - 10 =
                ' 570, and "12,5" prints unchanged at 580 - 20 + 20 = 580.
                mysplit = Split(DataGridView1.Rows(ii).Cells(4).Value.ToString, ",")
                If UBound(mysplit) = 1 Then
                    r = 20
                    scrivo = ""
                Else
                    r = 0
                    scrivo = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(ii).Cells(4).Value & scrivo, myfont10, Brushes.Black, 580 - (Int((DataGridView1.Rows(ii).Cells(4).Value.ToString.Length)) * 5) + r, 280 + (ii * 25) - ((NumPagParziale - 1) * 20 * 25))
                mysplit = Split(DataGridView1.Rows(ii).Cells(5).Value.ToString, ",")
                If UBound(mysplit) = 1 Then
                    r = 20
                    scrivo = ""
                Else
                    r = 0
                    scrivo = ",00"
                End If
                ' The cell 5 amount uses the same comma rule, right-aligned near x=700.
                e.Graphics.DrawString(DataGridView1.Rows(ii).Cells(5).Value & scrivo, myfont10, Brushes.Black, 700 - (Int((DataGridView1.Rows(ii).Cells(5).Value.ToString.Length)) * 5) + r, 280 + (ii * 25) - ((NumPagParziale - 1) * 20 * 25))
                RIGHEfatte = ii + 1
            End If

        Next

        'INCOLONNO I DATI

        Dim num As Double = 0
        Dim numA As Double = 0
        Dim numt As Double = 0
        Dim numS As Double = 0

        Dim NN1a As Double
        Dim NN2a As Double
        Dim NN3a As Double
        Dim NN4a As Double
        Dim appB3
        Dim TotAppo As Double
        Dim ColmNetto As Double = 0
        Dim ColmVada1 As Double = 0
        Dim ColmVada2 As Double = 0
        Dim ColmVada3 As Double = 0
        Dim ColmVada4 As Double = 0
        Dim TOTAPPOx As Double
        Dim TOTVadaM2 As String = ""
        Dim TOT1 As String
        ' Totals are built only on the last page. Each row's cell 6 is matched against FIVA1 to
        ' FIVA4. A match adds cell 5 to num, numA, numt or numS, and adds cell 7 to the matching
        ' ColmVada total. Rows that match none of them count only toward the running ColmNetto,
        ' which is later replaced by the sum of the four groups.
        If NumPagParziale >= NumPagine Then
            Dim convalori1 As String = ""
            For moltp As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(moltp).Cells(6).Value.ToString
                    Case FIVA1

                        num = num + DataGridView1.Rows(moltp).Cells(5).Value
                        ColmVada1 = ColmVada1 + DataGridView1.Rows(moltp).Cells(7).Value
                    Case FIVA2
                        numA = numA + DataGridView1.Rows(moltp).Cells(5).Value
                        ColmVada2 = ColmVada2 + DataGridView1.Rows(moltp).Cells(7).Value

                    Case FIVA3
                        numt = numt + DataGridView1.Rows(moltp).Cells(5).Value
                        ColmVada3 = ColmVada3 + DataGridView1.Rows(moltp).Cells(7).Value
                    Case FIVA4
                        numS = numS + DataGridView1.Rows(moltp).Cells(5).Value
                        ColmVada4 = ColmVada4 + DataGridView1.Rows(moltp).Cells(7).Value
                End Select
                ColmNetto = ColmNetto + DataGridView1.Rows(moltp).Cells(7).Value
                ' The summary block is drawn inside the loop when moltp reaches ENDC - 1. On the
                ' last page that is the final grid row, so by then every group sum includes all
                ' rows.
                If moltp = ENDC - 1 Then


                    ' appB3 keeps the number's text up to one digit after the comma. A number with
                    ' exactly one decimal digit gets "0" appended and shifts 10 right, and a
                    ' number with no comma gets ",00". For example, 12,5 prints as "12,50" and 12
                    ' prints as "12,00".
                    appB3 = num.ToString.Substring(0, num.ToString.IndexOf(",") + 2)
                    If UBound(Split(num, ",")) = 1 Then
                        If num.ToString.LastIndexOf(",") = num.ToString.Length - 2 Then
                            r = 10
                            scrivo = "0"
                        Else
                            If appB3.LastIndexOf(",") = appB3.Length - 1 Then
                                r = 20
                                scrivo = "00"
                            Else
                                scrivo = ""
                            End If
                        End If
                    Else
                        r = 0
                        scrivo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, myfont10, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(num & scrivo, myfont10, Brushes.Black, 210 - (Int((appB3.ToString.Length)) * 5) + r, 873)
                    r = 0
                    ' The FIVA1 group's tax is fixed at zero: "0,00" converts to 0, prints as
                    ' "0,00", and adds nothing to TotMerc.
                    NN3a = "0,00"
                    e.Graphics.DrawString(NN3a & ",00", myfont10, Brushes.Black, 300 - (Int(NN3a.ToString.Length) * 5) + r, 873)

                    appB3 = numA.ToString.Substring(0, numA.ToString.IndexOf(",") + 2)
                    If UBound(Split(numA, ",")) = 1 Then
                        If numA.ToString.LastIndexOf(",") = numA.ToString.Length - 2 Then
                            r = 10
                            scrivo = "0"
                        Else
                            If appB3.LastIndexOf(",") = appB3.Length - 1 Then
                                r = 20
                                scrivo = "00"
                            Else
                                scrivo = ""
                            End If
                        End If
                    Else
                        r = 0
                        scrivo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", myfont10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(numA & scrivo, myfont10, Brushes.Black, 210 - (Int((appB3.ToString.Length)) * 5) + r, 895)

                    ' A group's tax is (sum of cell 5 - sum of cell 7) / 100 × rate, rounded to
                    ' two decimals away from zero. For example, with numA 200, ColmVada2 50 and a
                    ' rate of 10, the result is 150 / 100 × 10 = 15, printed as "15,00".
                    NN2a = numA - ColmVada2
                    NN2a = (NN2a / 100) * FIVA2

                    NN2a = Math.Round(NN2a, 2, MidpointRounding.AwayFromZero)
                    convalori1 = NN2a.ToString.Substring(0, NN2a.ToString.IndexOf(",") + 2)
                    If UBound(Split(NN2a, ",")) = 1 Then
                        If NN2a.ToString.LastIndexOf(",") = NN2a.ToString.Length - 2 Then
                            r = 10
                            scrivo = "0"
                        Else
                            If convalori1.LastIndexOf(",") = convalori1.Length - 1 Then
                                r = 20
                                scrivo = "00"
                            Else
                                scrivo = ""
                            End If
                        End If
                    Else
                        r = 0
                        scrivo = ",00"
                    End If
                    e.Graphics.DrawString(NN2a & scrivo, myfont10, Brushes.Black, 300 - (Int((convalori1.ToString.Length)) * 5) + r, 895)
                    ' The third group follows the same pattern: its cell 5 sum is drawn at y=917,
                    ' and its tax is computed from numt and ColmVada3.
                    appB3 = numt.ToString.Substring(0, numt.ToString.IndexOf(",") + 2)
                    If UBound(Split(numt, ",")) = 1 Then
                        If numt.ToString.LastIndexOf(",") = numt.ToString.Length - 2 Then
                            r = 10
                            scrivo = "0"
                        Else
                            If appB3.LastIndexOf(",") = appB3.Length - 1 Then
                                r = 20
                                scrivo = "00"
                            Else
                                scrivo = ""
                            End If
                        End If
                    Else
                        r = 0
                        scrivo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", myfont10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(numt & scrivo, myfont10, Brushes.Black, 210 - (Int((appB3.ToString.Length)) * 5) + r, 917)
                    NN4a = numt - ColmVada3
                    NN4a = (NN4a / 100) * FIVA3

                    NN4a = Math.Round(NN4a, 2, MidpointRounding.AwayFromZero)
                    convalori1 = NN4a.ToString.Substring(0, NN4a.ToString.IndexOf(",") + 2)
                    If UBound(Split(NN4a, ",")) = 1 Then
                        If NN4a.ToString.LastIndexOf(",") = NN4a.ToString.Length - 2 Then
                            r = 10
                            scrivo = "0"
                        Else
                            If convalori1.LastIndexOf(",") = convalori1.Length - 1 Then
                                r = 20
                                scrivo = "00"
                            Else
                                scrivo = ""
                            End If
                        End If
                    Else
                        r = 0
                        scrivo = ",00"
                    End If
                    e.Graphics.DrawString(NN4a & scrivo, myfont10, Brushes.Black, 300 - (Int((convalori1.ToString.Length)) * 5) + r, 917)
                    Dim appB32 As String
                    appB32 = numS.ToString.Substring(0, numS.ToString.IndexOf(",") + 2)
                    ' The comma test here splits appB32 instead of numS. appB32 contains a comma
                    ' exactly when numS does, so the branch chosen is the same as in the other
                    ' groups.
                    If UBound(Split(appB32, ",")) = 1 Then
                        If numS.ToString.LastIndexOf(",") = numS.ToString.Length - 2 Then
                            r = 10
                            scrivo = "0"
                        Else
                            If appB32.LastIndexOf(",") = appB32.Length - 1 Then
                                r = 20
                                scrivo = "00"
                            Else
                                scrivo = ""
                            End If
                        End If
                    Else
                        r = 0
                        scrivo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", myfont10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(numS & scrivo, myfont10, Brushes.Black, 210 - (Int((appB32.ToString.Length)) * 5) + r, 939)
                    ' The fourth group's tax is stored in NN1a and drawn on the y=939 line beside
                    ' its cell 5 sum.
                    NN1a = numS - ColmVada4
                    NN1a = (NN1a / 100) * FIVA4

                    NN1a = Math.Round(NN1a, 2, MidpointRounding.AwayFromZero)
                    appB3 = NN1a.ToString.Substring(0, NN1a.ToString.IndexOf(",") + 2)
                    If UBound(Split(NN1a, ",")) = 1 Then
                        If NN1a.ToString.LastIndexOf(",") = NN1a.ToString.Length - 2 Then
                            r = 10
                            scrivo = "0"
                        Else
                            If appB3.LastIndexOf(",") = appB3.Length - 1 Then
                                r = 20
                                scrivo = "00"
                            Else
                                scrivo = ""
                            End If
                        End If
                    Else
                        r = 0
                        scrivo = ",00"
                    End If
                    e.Graphics.DrawString(NN1a & scrivo, myfont10, Brushes.Black, 300 - (Int((appB3.ToString.Length)) * 5) + r, 939)

                End If
            Next

            ' The net column total is rebuilt from the four matched groups only, replacing the
            ' running sum from the loop, and is drawn around x=250 on y=807.
            ColmNetto = ColmVada1 + ColmVada2 + ColmVada3 + ColmVada4
            Dim appC As String = ColmNetto.ToString.Substring(0, ColmNetto.ToString.IndexOf(",") + 2)
            If UBound(Split(ColmNetto, ",")) = 1 Then
                If ColmNetto.ToString.LastIndexOf(",") = ColmNetto.ToString.Length - 2 Then
                    r = 10
                    scrivo = "0"
                Else
                    If appC.LastIndexOf(",") = appC.Length - 1 Then
                        r = 20
                        scrivo = "00"
                    Else
                        scrivo = ""
                    End If
                End If
            Else
                r = 0
                scrivo = ",00"
            End If
            e.Graphics.DrawString(ColmNetto & scrivo, myfont10, Brushes.Black, 250 - (Int((appC.ToString.Length)) * 5) + r, 807)
            Dim TOTVadaM As String
            ' Assigning the sum of the four cell 5 totals to a String converts it to text, which
            ' is then trimmed for width measuring. The full numeric sum is what gets drawn, near
            ' x=90.
            TOTVadaM = num + numA + numt + numS
            TOTVadaM = TOTVadaM.ToString.Substring(0, TOTVadaM.ToString.IndexOf(",") + 2)

            If UBound(Split(num + numA + numt + numS, ",")) = 1 Then
                If TOTVadaM.LastIndexOf(",") = TOTVadaM.Length - 2 Then
                    r = 10
                    scrivo = "0"
                Else
                    If TOTVadaM.LastIndexOf(",") = TOTVadaM.Length - 1 Then
                        r = 20
                        scrivo = "00"
                    Else
                        scrivo = ""
                    End If
                End If
            Else
                r = 0
                scrivo = ",00"
            End If
            e.Graphics.DrawString(num + numA + numt + numS & scrivo, myfont10, Brushes.Black, 90 - (Int((TOTVadaM.ToString.Length)) * 5) + r, 807)

            ' Multiplying the shipping text boxes by 1 converts their text to numbers. An empty
            ' box counts as 0; non-numeric text raises an error, which jumps to L0 and leaves the
            ' rest of the totals undrawn.
            TOTAPPOx = num + numA + numt + numS - ColmNetto + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' TOTAPPOx is the goods total minus the cell 7 total plus the three shipping boxes.
            ' For example, sums of 300, a cell 7 total of 50 and 10 of shipping give 260, drawn
            ' right-aligned near x=700 on y=807.
            TOTVadaM2 = TOTAPPOx.ToString.Substring(0, TOTAPPOx.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTAPPOx, ",")) = 1 Then
                If TOTAPPOx.ToString.LastIndexOf(",") = TOTAPPOx.ToString.Length - 2 Then
                    r = 10
                    scrivo = "0"
                Else
                    If TOTVadaM2.LastIndexOf(",") = TOTVadaM2.Length - 1 Then
                        r = 20
                        scrivo = "00"
                    Else
                        scrivo = ""
                    End If
                End If
            Else
                r = 0
                scrivo = ",00"
            End If
            e.Graphics.DrawString(TOTAPPOx & scrivo, myfont10, Brushes.Black, 700 - (Int((TOTAPPOx.ToString.Length)) * 5) + r, 807)
            'SCONTO DI MERCE 
            Dim TotMerc As Double
            ' TotMerc adds the four tax amounts, with NN3a always zero, and is drawn near x=595 on
            ' y=840.
            TotMerc = NN2a + NN4a + NN1a + NN3a
            TOT1 = TotMerc.ToString.Substring(0, TotMerc.ToString.IndexOf(",") + 2)
            If UBound(Split(TotMerc, ",")) = 1 Then
                If TotMerc.ToString.LastIndexOf(",") = TotMerc.ToString.Length - 2 Then
                    r = 10
                    scrivo = "0"
                Else
                    If TOT1.LastIndexOf(",") = TOT1.Length - 1 Then
                        r = 20
                        scrivo = "00"
                    Else
                        scrivo = ""
                    End If
                End If
            Else
                r = 0
                scrivo = ",00"
            End If
            e.Graphics.DrawString(TotMerc & scrivo, myfont10, Brushes.Black, 595 - (Int((TOT1.ToString.Length)) * 5) + r, 840)
            TotAppo = TOTAPPOx + TotMerc
            ' The amount at column 1, row 0 of DataGridView3 is drawn at the right edge of y=840
            ' using the comma rule for grid cells. If that grid has no rows, the index raises an
            ' error and jumps to L0.
            appB3 = DataGridView3(1, 0).Value
            If UBound(Split(appB3, ",")) = 1 Then
                r = 20
                scrivo = ""
            Else
                r = 0
                scrivo = ",00"
            End If
            e.Graphics.DrawString(appB3 & scrivo, myfont10, Brushes.Black, 700 - (Int((appB3.ToString.Length)) * 5) + r, 840)
            'TRASPORTO NORMALE
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    r = 10
                    scrivo = "0"
                Else
                    If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                        r = 20
                        scrivo = "00"
                    Else
                        scrivo = ""
                    End If
                End If
            Else
                r = 0
                scrivo = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & scrivo, myfont10, Brushes.Black, 100, 840)
            'TRASPORTO VELOCE
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    r = 10
                    scrivo = "0"
                Else
                    If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                        r = 20
                        scrivo = "00"
                    Else
                        scrivo = ""
                    End If
                End If
            Else
                r = 0
                scrivo = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & scrivo, myfont10, Brushes.Black, 250, 840)
            'trasporto ITALPOST
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    r = 10
                    scrivo = "0"
                Else
                    If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                        r = 20
                        scrivo = "00"
                    Else
                        scrivo = ""
                    End If
                End If
            Else
                r = 0
                scrivo = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & scrivo, myfont10, Brushes.Black, 430, 840)
            ' This ends the print run and resets the counters so the next print starts at row 0.
            ' NumPagine is recomputed as Int(1 + rows / 20 - 0.01): 45 rows gives 3, 40 rows gives
            ' 2, and 0 rows gives 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' On any page but the last, another PrintPage call is requested for the next page
            ' number; STARTC and ENDC have already been moved forward above.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' On the normal path the connection is closed here, before execution falls through L0 into
        ' the shared cleanup.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:

        ' After an error, only the window counters are reset; NumPagine and NumeroRighe keep their
        ' values. HasMorePages stays at its default of False, so printing stops after this page.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            Dim mymsg As String
            mymsg = "Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(mymsg)
            Dim strFilename As String
            strFilename = Application.StartupPath & "\Error.log"
            ' The array has 18 slots but only 11 are filled; Join treats the unfilled slots as
            ' empty strings, so the log line is day/month/year, hour:minute, error number and
            ' description, without zero padding.
            Dim mymessage(17) As String
            mymessage(0) = Now.Day.ToString & "/"
            mymessage(1) = "" & Now.Month.ToString & "/"
            mymessage(2) = "" & Now.Year.ToString
            mymessage(3) = " Ora:"
            mymessage(4) = "" & Now.Hour
            mymessage(5) = ":"
            mymessage(6) = "" & Now.Minute
            mymessage(7) = " - Error Number: " & Err.Number & " Line:"
            mymessage(8) = "" & Err.Erl
            mymessage(9) = " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description
            mymessage(10) = vbCrLf
            ' AppendAllText creates Error.log in the startup folder if it does not exist and adds
            ' one line per error.
            IO.File.AppendAllText(strFilename, Join(mymessage, ""))
        End If
        'No error
        If objData IsNot Nothing AndAlso Not objData.IsClosed Then objData.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If myfont IsNot Nothing Then myfont.Dispose()
        If myfont10 IsNot Nothing Then myfont10.Dispose()
        If myfont11 IsNot Nothing Then myfont11.Dispose()
        If myfont12 IsNot Nothing Then myfont12.Dispose()
        If myfont16 IsNot Nothing Then myfont16.Dispose()
        If myfont7 IsNot Nothing Then myfont7.Dispose()
    End Sub
End Class
