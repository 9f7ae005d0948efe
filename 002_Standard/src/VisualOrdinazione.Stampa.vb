' Draws one page of an order printout each time the print document raises its page event, and
' repeats until the last page. Each page gets a background image, a company header read from the
' first row of DatiOrdinazione, customer and header fields taken from the form's controls, and up
' to 20 rows of DataGridView1. Paging is driven by form-level counters (NumPagParziale, NumPagine,
' STARTC, ENDC, NumeroRighe, RIGHEfatte) that persist between page events. The last page also
' prints per-rate tax summaries and totals, then resets those counters. Any error after the
' background is drawn jumps to LABEL22, which closes the connection, shows a message and appends a
' line to Error.log.
Partial Public Class VisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The printing framework calls this once per page, and setting e.HasMorePages to True makes it
    ''' call again for the next page. The connection is opened here if it is closed, and it is
    ''' closed again before the method ends.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Errors during setup and background drawing are skipped rather than reported, so a
        ' missing background image leaves the page without one.
        On Error Resume Next
        Dim cmd As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd.Connection = objConnection
        Dim dd As Integer = 0
        Dim SS As String
        Dim U As Integer
        'Stampa
        Dim FontD8 As New System.Drawing.Font("Arial", 8)
        Dim FontD10 As New System.Drawing.Font("Arial", 10)
        Dim FontB11 As New System.Drawing.Font("Arial", 11, FontStyle.Bold)
        Dim FontD10L As New System.Drawing.Font("Arial", 10)
        Dim FontB16 As New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        Dim FontD7 As New System.Drawing.Font("Arial", 7, FontStyle.Bold)

        ' Stretches the background over an 800 by 1200 area before any text, so everything else is
        ' painted on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        Dim PRINTERS As String

        ' From here on, an error jumps to LABEL22 and e.HasMorePages is left unset, so printing
        ' stops after this page.
        On Error GoTo LABEL22
        Dim strSqlAZ As String
        strSqlAZ = "Select * FROM DatiOrdinazione"

        Dim cmdAZ As New OleDb.OleDbCommand(strSqlAZ, objConnection)
        Dim rs As OleDb.OleDbDataReader

        rs = cmdAZ.ExecuteReader
        ' The result of Read is not checked: with an empty table, reading a column raises an error
        ' and control goes to LABEL22.
        rs.Read()

        ' Column 10 holds the logo path, and whether that file exists chooses between two layouts
        ' of the same company fields from columns 1 to 9.
        Dim PathImageD As String = rs.Item(10)

        If System.IO.File.Exists(PathImageD) = True Then
            Dim logo As Drawing.Image = Drawing.Image.FromFile(PathImageD)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' Disposing the image releases the file, which Image.FromFile keeps locked while the
            ' image is alive.
            logo.Dispose()

            ' With a logo, the company lines go below it in 7-point bold, 10 units apart, starting
            ' at y 111.
            PRINTERS = rs.Item(1).ToString
            e.Graphics.DrawString(PRINTERS, FontD7, Brushes.Black, 40, 111)

            PRINTERS = rs.Item(2).ToString & "   N° " & rs.Item(3).ToString
            e.Graphics.DrawString(PRINTERS, FontD7, Brushes.Black, 40, 121)

            PRINTERS = "CAP " & rs.Item(4).ToString & " - " & rs.Item(5).ToString & " - " & rs.Item(6).ToString
            e.Graphics.DrawString(PRINTERS, FontD7, Brushes.Black, 40, 131)

            PRINTERS = "Piva " & rs.Item(7).ToString & " - CF " & rs.Item(8).ToString
            e.Graphics.DrawString(PRINTERS, FontD7, Brushes.Black, 40, 141)

            PRINTERS = rs.Item(9).ToString
            e.Graphics.DrawString(PRINTERS, FontD7, Brushes.Black, 40, 151)
        Else
            ' Without a logo, the same lines start near the top in 11-point bold, 25 units apart.
            PRINTERS = rs.Item(1).ToString
            e.Graphics.DrawString(PRINTERS, FontB11, Brushes.Black, 40, 20)

            PRINTERS = rs.Item(2).ToString & "   N° " & rs.Item(3).ToString
            e.Graphics.DrawString(PRINTERS, FontB11, Brushes.Black, 40, 45)

            PRINTERS = "CAP " & rs.Item(4).ToString & " - " & rs.Item(5).ToString & " - " & rs.Item(6).ToString
            e.Graphics.DrawString(PRINTERS, FontB11, Brushes.Black, 40, 70)

            PRINTERS = "Piva " & rs.Item(7).ToString & " - CF " & rs.Item(8).ToString
            e.Graphics.DrawString(PRINTERS, FontB11, Brushes.Black, 40, 95)

            PRINTERS = rs.Item(9).ToString
            e.Graphics.DrawString(PRINTERS, FontB11, Brushes.Black, 40, 120)
        End If

        ' The reader is closed here, and the database is not read again below.
        rs.Close()

        ' The customer block on the right at x 450 is taken straight from the text boxes with no
        ' checks, so empty boxes print only the separators.
        PRINTERS = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 450, 40)
        PRINTERS = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 450, 60)
        PRINTERS = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 450, 80)

        PRINTERS = TextBox8.Text
        e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 505, 175)

        PRINTERS = TextBox9.Text
        e.Graphics.DrawString(PRINTERS, FontD8, Brushes.Black, 640, 175)
        'FINE DATI ARCHITETTONICO TESTATA


        'INIZIO STAMPA TESTATAINTESTAZIONE
        On Error Resume Next

        ' Builds the date as day/month/year and parses it with the current culture. Under Resume
        ' Next a failed conversion is skipped and leaves the default Date value; the entered text
        ' is then printed instead.
        Dim testoData As String = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        Dim sStringa As Date = testoData
        Dim dataValida As Boolean = (Err.Number = 0)

        ' Jump-on-error is restored once the date conversion is done, so later failures stop the
        ' page.
        On Error GoTo LABEL22
        'Print Titolo
        PRINTERS = "Ordinazione"
        e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 40, 175)

        'Print Tipologia S/O
        PRINTERS = ComboBox7.Text
        e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 210, 175)

        'Print Data
        PRINTERS = If(dataValida, CStr(sStringa), testoData)
        e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 280, 175)

        'Print pagina X di Y
        PRINTERS = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 375, 175)

        'Print Operatore
        PRINTERS = ComboBox4.Text
        e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 40, 240)


        ' The validity line is printed only when the box has text.
        If TextBox23.Text <> "" Then
            PRINTERS = "Validità " & TextBox23.Text
            e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 40, 205)
        End If

        ' The exemption line at the foot depends on ComboBox6 being visible, not on its contents.
        If ComboBox6.Visible = True Then
            PRINTERS = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(PRINTERS, FontD10, Brushes.Black, 40, 963)
        End If

        'Messo-Fine-----------------------------------
        If NumPagParziale >= NumPagine Then
            ' On the last page the slice runs from the previous end up to NumeroRighe; otherwise
            ' it advances by 20 rows. Starting from ENDC = 0 with 45 rows and 3 pages, the pages
            ' get rows 0-19, 20-39 and then 40-44.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        'fine sistemazione
        For U = STARTC To ENDC - 1
            ' This is the same as RIGHEfatte < NumeroRighe: a row is drawn only while fewer than
            ' NumeroRighe rows have been printed, and RIGHEfatte moves to U + 1 after each row.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Rows are 25 units apart from y 280, shifted up by 500 (20 rows times 25) for
                ' each earlier page, so every page starts its slice at 280: on page 2, row 20
                ' lands at 280 + 500 - 500 = 280. Columns 0 and 1 print together, moved left 5
                ' units per character of column 1.
                e.Graphics.DrawString(DataGridView1.Rows(U).Cells(0).Value & " " & DataGridView1.Rows(U).Cells(1).Value, FontD10, Brushes.Black, 460 - Int(DataGridView1.Rows(U).Cells(1).Value.ToString.Length) * 5, 280 + U * 25 - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(U).Cells(2).Value, FontD10, Brushes.Black, 40, 280 + U * 25 - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(U).Cells(3).Value, FontD10, Brushes.Black, 148, 280 + U * 25 - ((NumPagParziale - 1) * 20 * 25))


                ' A value with exactly one comma prints as it is, moved 20 units right; any other
                ' value gets ",00" appended. For example, "12" prints as "12,00" at 580 - 10 =
                ' 570, while "12,5" prints unchanged at 580 - 20 + 20 = 580.
                If UBound(Split(DataGridView1.Rows(U).Cells(4).Value.ToString, ",")) = 1 Then
                    dd = 20
                    SS = ""
                Else
                    dd = 0
                    SS = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(U).Cells(4).Value & SS, FontD10, Brushes.Black, 580 - Int(DataGridView1.Rows(U).Cells(4).Value.ToString.Length) * 5 + dd, 280 + U * 25 - ((NumPagParziale - 1) * 20 * 25))


                ' Column 5 follows the same rule, anchored at x 700.
                If UBound(Split(DataGridView1.Rows(U).Cells(5).Value.ToString, ",")) = 1 Then
                    dd = 20
                    SS = ""
                Else
                    dd = 0
                    SS = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(U).Cells(5).Value & SS, FontD10, Brushes.Black, 700 - Int(DataGridView1.Rows(U).Cells(5).Value.ToString.Length) * 5 + dd, 280 + U * 25 - ((NumPagParziale - 1) * 20 * 25))

                ' Recording the last printed row keeps rows from being drawn twice across pages.
                RIGHEfatte = U + 1
            End If
        Next

        ' Only the last page gets the tax summary and totals; other pages ask for another page and
        ' advance the page counter.
        If NumPagParziale >= NumPagine Then

            Dim importovatC1, importovatC2, importovatC3, importovatC4 As Double
            Dim ImponibileComt1, ImponibileComt2, ImponibileComt3, ImponibileComt4 As Double
            Dim script22, Script223 As String
            '------------------------------------------------------

            Dim IvaTot1 As Double = 0
            Dim RIGAIiva As Integer
            Dim IvaTot2 As Double
            Dim IvaTot3 As Double
            Dim IvaTot4 As Double
            Dim sctIVA1 As String
            Dim sctIVA2, sctIVA22 As String
            Dim sctIVA3, sctIVA33 As String
            Dim sctIVA4, sctIVA44 As String
            Dim TOTALONE As Double
            Dim TOTALONE2 As Object
            Dim TOTALONE3 As Double


            IvaTot2 = 0
            IvaTot3 = 0
            IvaTot4 = 0
            importovatC1 = 0
            importovatC2 = 0
            importovatC3 = 0
            importovatC4 = 0
            TOTALONE = 0
            ImponibileComt1 = 0
            ImponibileComt2 = 0
            ImponibileComt3 = 0
            ImponibileComt4 = 0
            script22 = ""
            Script223 = ""

            ' Walks every grid row, not just this page's slice, so the sums cover the whole order.
            For RIGAIiva = 0 To DataGridView1.RowCount - 1

                'Sfrutto il Value della DropDownComboBox per inserire il nome, lo stesso del DataValueMember
                'Sfrutto il campo del value per inserire il numero di Fiva
                Select Case DataGridView1.Rows(RIGAIiva).Cells(6).Value.ToString
                    ' The text in column 6 is matched against the four rates. For the matching
                    ' rate, column 5 is added to IvaTot and column 7 to ImponibileComt, and a row
                    ' that matches none adds to no rate total.
                    Case FIVA1
                        IvaTot1 = IvaTot1 + DataGridView1.Rows(RIGAIiva).Cells(5).Value
                        ImponibileComt1 = ImponibileComt1 + DataGridView1.Rows(RIGAIiva).Cells(7).Value
                    Case FIVA2
                        IvaTot2 = IvaTot2 + DataGridView1.Rows(RIGAIiva).Cells(5).Value
                        ImponibileComt2 = ImponibileComt2 + DataGridView1.Rows(RIGAIiva).Cells(7).Value
                    Case FIVA3
                        IvaTot3 = IvaTot3 + DataGridView1.Rows(RIGAIiva).Cells(5).Value
                        ImponibileComt3 = ImponibileComt3 + DataGridView1.Rows(RIGAIiva).Cells(7).Value
                    Case FIVA4
                        IvaTot4 = IvaTot4 + DataGridView1.Rows(RIGAIiva).Cells(5).Value
                        ImponibileComt4 = ImponibileComt4 + DataGridView1.Rows(RIGAIiva).Cells(7).Value
                End Select
                ' This running total is replaced after the loop.
                TOTALONE = TOTALONE + DataGridView1.Rows(RIGAIiva).Cells(7).Value


                ' The summary block runs once, at row ENDC - 1. On the last page ENDC is
                ' NumeroRighe, so when that equals the row count the block runs after every row
                ' has been summed.
                If RIGAIiva = ENDC - 1 Then
                    ' Cuts the text to the comma plus one decimal, and the length of the cut text
                    ' sets the x offset below. With no comma, IndexOf gives -1 and only the first
                    ' character is kept.
                    sctIVA1 = IvaTot1.ToString.Substring(0, IvaTot1.ToString.IndexOf(",") + 2)

                    ' Pads the value to two decimals and assumes Double.ToString uses a comma. For
                    ' example, 12.5 prints as "12,50" at 210 - 20 + 10 = 200, while 12 prints as
                    ' "12,00" at 210 - 5 = 205, since its cut text is "1".
                    If UBound(Split(IvaTot1, ",")) = 1 Then
                        If IvaTot1.ToString.LastIndexOf(",") = IvaTot1.ToString.Length - 2 Then
                            dd = 10
                            SS = "0"
                        ElseIf sctIVA1.LastIndexOf(",") = sctIVA1.Length - 1 Then
                            dd = 20
                            SS = "00"
                        Else
                            SS = ""
                        End If
                    Else
                        dd = 0
                        SS = ",00"
                    End If
                    ' The label for the first rate also carries ComboBox6's text.
                    e.Graphics.DrawString(FIVA1 & "%" & " " & ComboBox6.Text, FontD10, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(IvaTot1 & SS, FontD10, Brushes.Black, 210 - Int(sctIVA1.ToString.Length) * 5 + dd, 873)

                    dd = 0
                    ' The tax amount for the first rate is fixed at zero: assigning the text
                    ' converts it to 0, and "0" plus ",00" prints as "0,00" at x 295.
                    importovatC1 = "0,00"

                    e.Graphics.DrawString(importovatC1 & ",00", FontD10, Brushes.Black, 300 - Int(importovatC1.ToString.Length) * 5 + dd, 873)


                    sctIVA2 = IvaTot2.ToString.Substring(0, IvaTot2.ToString.IndexOf(",") + 2)

                    If UBound(Split(IvaTot2, ",")) = 1 Then
                        If IvaTot2.ToString.LastIndexOf(",") = IvaTot2.ToString.Length - 2 Then
                            dd = 10
                            SS = "0"
                        ElseIf sctIVA2.LastIndexOf(",") = sctIVA2.Length - 1 Then
                            dd = 20
                            SS = "00"
                        Else
                            SS = ""
                        End If
                    Else
                        dd = 0
                        SS = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", FontD10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(IvaTot2 & SS, FontD10, Brushes.Black, 210 - Int(sctIVA2.ToString.Length) * 5 + dd, 895)
                    ' The tax for a rate is (column 5 sum minus column 7 sum) / 100 times the
                    ' rate, rounded to cents with halves away from zero. For example, sums of 122
                    ' and 100 at rate 22 give 22 / 100 * 22 = 4.84.
                    importovatC2 = ((IvaTot2 - ImponibileComt2) / 100) * FIVA2
                    importovatC2 = (Math.Round(importovatC2, 2, MidpointRounding.AwayFromZero))
                    sctIVA22 = importovatC2.ToString.Substring(0, importovatC2.ToString.IndexOf(",") + 2)


                    If UBound(Split(importovatC2, ",")) = 1 Then
                        If importovatC2.ToString.LastIndexOf(",") = importovatC2.ToString.Length - 2 Then
                            dd = 10
                            SS = "0"
                        ElseIf sctIVA22.LastIndexOf(",") = sctIVA22.Length - 1 Then
                            dd = 20
                            SS = "00"
                        Else
                            SS = ""
                        End If
                    Else
                        dd = 0
                        SS = ",00"
                    End If

                    e.Graphics.DrawString(importovatC2 & SS, FontD10, Brushes.Black, 300 - Int(sctIVA22.ToString.Length) * 5 + dd, 895)

                    ' Rates 3 and 4 repeat the same pattern at y 917 and y 939.
                    sctIVA3 = IvaTot3.ToString.Substring(0, IvaTot3.ToString.IndexOf(",") + 2)

                    If UBound(Split(IvaTot3, ",")) = 1 Then
                        If IvaTot3.ToString.LastIndexOf(",") = IvaTot3.ToString.Length - 2 Then
                            dd = 10
                            SS = "0"
                        ElseIf sctIVA3.LastIndexOf(",") = sctIVA3.Length - 1 Then
                            dd = 20
                            SS = "00"
                        Else
                            SS = ""
                        End If
                    Else
                        dd = 0
                        SS = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", FontD10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(IvaTot3 & SS, FontD10, Brushes.Black, 210 - Int(sctIVA3.ToString.Length) * 5 + dd, 917)

                    importovatC3 = ((IvaTot3 - ImponibileComt3) / 100) * FIVA3
                    importovatC3 = (Math.Round(importovatC3, 2, MidpointRounding.AwayFromZero))
                    sctIVA33 = importovatC3.ToString.Substring(0, importovatC3.ToString.IndexOf(",") + 2)


                    If UBound(Split(importovatC3, ",")) = 1 Then
                        If importovatC3.ToString.LastIndexOf(",") = importovatC3.ToString.Length - 2 Then
                            dd = 10
                            SS = "0"
                        ElseIf sctIVA33.LastIndexOf(",") = sctIVA33.Length - 1 Then
                            dd = 20
                            SS = "00"
                        Else
                            SS = ""
                        End If
                    Else
                        dd = 0
                        SS = ",00"
                    End If

                    e.Graphics.DrawString(importovatC3 & SS, FontD10, Brushes.Black, 300 - Int(sctIVA33.ToString.Length) * 5 + dd, 917)

                    sctIVA4 = IvaTot4.ToString.Substring(0, IvaTot4.ToString.IndexOf(",") + 2)

                    ' The comma test for the fourth rate runs on the cut text, which holds a comma
                    ' whenever the full text does.
                    If UBound(Split(sctIVA4, ",")) = 1 Then
                        If IvaTot4.ToString.LastIndexOf(",") = IvaTot4.ToString.Length - 2 Then
                            dd = 10
                            SS = "0"
                        ElseIf sctIVA4.LastIndexOf(",") = sctIVA4.Length - 1 Then
                            dd = 20
                            SS = "00"
                        Else
                            SS = ""
                        End If
                    Else
                        dd = 0
                        SS = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", FontD10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(IvaTot4 & SS, FontD10, Brushes.Black, 210 - Int(sctIVA4.ToString.Length) * 5 + dd, 939)

                    importovatC4 = ((IvaTot4 - ImponibileComt4) / 100) * FIVA4
                    importovatC4 = (Math.Round(importovatC4, 2, MidpointRounding.AwayFromZero))
                    sctIVA44 = importovatC4.ToString.Substring(0, importovatC4.ToString.IndexOf(",") + 2)


                    If UBound(Split(importovatC4, ",")) = 1 Then
                        If importovatC4.ToString.LastIndexOf(",") = importovatC4.ToString.Length - 2 Then
                            dd = 10
                            SS = "0"
                        ElseIf sctIVA44.LastIndexOf(",") = sctIVA44.Length - 1 Then
                            dd = 20
                            SS = "00"
                        Else
                            SS = ""
                        End If
                    Else
                        dd = 0
                        SS = ",00"
                    End If

                    e.Graphics.DrawString(importovatC4 & SS, FontD10, Brushes.Black, 300 - Int(sctIVA44.ToString.Length) * 5 + dd, 939)
                End If
            Next

            ' Replaces the loop's running sum with the four per-rate sums, so rows whose column 6
            ' matched no rate are left out of this figure.
            TOTALONE = ImponibileComt1 + ImponibileComt2 + ImponibileComt3 + ImponibileComt4
            Dim LC As String = TOTALONE.ToString.Substring(0, TOTALONE.ToString.IndexOf(",") + 2)

            If UBound(Split(TOTALONE, ",")) = 1 Then
                If TOTALONE.ToString.LastIndexOf(",") = TOTALONE.ToString.Length - 2 Then
                    dd = 10
                    SS = "0"
                ElseIf LC.LastIndexOf(",") = LC.Length - 1 Then
                    dd = 20
                    SS = "00"
                Else
                    SS = ""
                End If
            Else
                dd = 0
                SS = ",00"
            End If
            e.Graphics.DrawString(TOTALONE & SS, FontD10, Brushes.Black, 250 - Int(LC.ToString.Length) * 5 + dd, 807)

            ' TOTALONE2 is an Object holding a Double sum, and the string checks below handle it
            ' the same way as the other totals.
            TOTALONE2 = IvaTot1 + IvaTot2 + IvaTot3 + IvaTot4
            script22 = TOTALONE2.ToString.Substring(0, TOTALONE2.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTALONE2, ",")) = 1 Then
                If TOTALONE2.ToString.LastIndexOf(",") = TOTALONE2.ToString.Length - 2 Then
                    dd = 10
                    SS = "0"
                ElseIf script22.LastIndexOf(",") = script22.Length - 1 Then
                    dd = 20
                    SS = "00"
                Else
                    SS = ""
                End If
            Else
                dd = 0
                SS = ",00"
            End If
            e.Graphics.DrawString(TOTALONE2 & SS, FontD10, Brushes.Black, 90 - Int(script22.ToString.Length) * 5 + dd, 807)

            ' Multiplying by 1 converts the text using the current culture. An empty box counts
            ' as 0; non-numeric text raises an error and jumps to LABEL22, and the rest of the
            ' page is not drawn.
            TOTALONE3 = (TOTALONE2 - TOTALONE) + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' Uses the same padding rule, but the x offset at the draw uses the length of the full
            ' text instead of the cut text.
            Script223 = TOTALONE3.ToString.Substring(0, TOTALONE3.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTALONE3, ",")) = 1 Then
                If TOTALONE3.ToString.LastIndexOf(",") = TOTALONE3.ToString.Length - 2 Then
                    dd = 10
                    SS = "0"
                ElseIf Script223.LastIndexOf(",") = Script223.Length - 1 Then
                    dd = 20
                    SS = "00"
                Else
                    SS = ""
                End If
            Else
                dd = 0
                SS = ",00"
            End If
            e.Graphics.DrawString(TOTALONE3 & SS, FontD10, Brushes.Black, 700 - Int(TOTALONE3.ToString.Length) * 5 + dd, 807)

            Dim sctt3 As String
            Dim tot8 As Double
            ' tot8 adds the four per-rate tax amounts, and the first of these is always 0 here.
            tot8 = importovatC1 + importovatC2 + importovatC3 + importovatC4
            sctt3 = tot8.ToString.Substring(0, tot8.ToString.IndexOf(",") + 2)
            If UBound(Split(tot8, ",")) = 1 Then
                If tot8.ToString.LastIndexOf(",") = tot8.ToString.Length - 2 Then
                    dd = 10
                    SS = "0"
                ElseIf sctt3.LastIndexOf(",") = sctt3.Length - 1 Then
                    dd = 20
                    SS = "00"
                Else
                    SS = ""
                End If
            Else
                dd = 0
                SS = ",00"
            End If

            e.Graphics.DrawString(tot8 & SS, FontD10, Brushes.Black, 595 - Int(sctt3.ToString.Length) * 5 + dd, 840)
            Dim tot9 As Object
            tot9 = (TOTALONE3 + tot8)
            ' The amount printed at x 700, y 840 is the value in DataGridView3 at column 1, row 0.
            tot9 = DataGridView3(1, 0).Value

            If UBound(Split(tot9, ",")) = 1 Then
                dd = 20
                SS = ""
            Else
                dd = 0
                SS = ",00"
            End If

            e.Graphics.DrawString(tot9 & SS, FontD10, Brushes.Black, 700 - Int(tot9.ToString.Length) * 5 + dd, 840)

            ' The three text boxes print as typed, only padded to two decimals by the comma rule.
            ' Their x positions are fixed, so the dd offsets computed here do not move them.
            If UBound(Split(Me.TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    dd = 10
                    SS = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    dd = 20
                    SS = "00"
                Else
                    SS = ""
                End If
            Else
                dd = 0
                SS = ",00"
            End If

            e.Graphics.DrawString(Me.TextBox15.Text & SS, FontD10, Brushes.Black, 100, 840)

            If UBound(Split(Me.TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    dd = 10
                    SS = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    dd = 20
                    SS = "00"
                Else
                    SS = ""
                End If
            Else
                dd = 0
                SS = ",00"
            End If

            e.Graphics.DrawString(Me.TextBox16.Text & SS, FontD10, Brushes.Black, 250, 840)

            If UBound(Split(Me.TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    dd = 10
                    SS = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    dd = 20
                    SS = "00"
                Else
                    SS = ""
                End If
            Else
                dd = 0
                SS = ",00"
            End If

            e.Graphics.DrawString(Me.TextBox17.Text & SS, FontD10, Brushes.Black, 430, 840)
            ' No more pages are requested, which ends the print job.
            e.HasMorePages = False

            'Fine pagina corrente, azzera indicatori.
            STARTC = 0
            ' Resets the counters so the next print job starts at row 0 on page 1, with a page
            ' count taken from the current grid.
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Counts pages of 20 rows, rounded up: 20 rows give Int(1.99) = 1, 21 rows give
            ' Int(2.04) = 2, and an empty grid gives Int(0.99) = 0.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
            '---------------------------------------
        Else
            ' The framework calls this handler again for the next page, which prints the next
            ' slice of rows.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        ' Normal completion falls through into LABEL22 with Err.Number at 0, so only the fonts are
        ' disposed there.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


LABEL22:
        ' On error, the connection is closed, a message is shown and a line is appended to
        ' Error.log in the program folder; the fonts are disposed on both paths.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyPath As String = Application.StartupPath & "\Error.log"
            ' Date and time are assembled from separate parts without zero padding, so 9:07 is
            ' written as 9:7.
            System.IO.File.AppendAllText(MyPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
        FontD8.Dispose()
        FontD10.Dispose()
        FontB11.Dispose()
        FontD10L.Dispose()
        FontB16.Dispose()
        FontD7.Dispose()

    End Sub

End Class
