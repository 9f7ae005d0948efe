' Prints one invoice page each time the print document raises its page event, drawing text onto a
' fixed background image at absolute coordinates. The seller header is read from the database
' through the invoice found by number, year and series. The recipient, dates, payment and option
' lines come straight from the form's controls. Item rows come from DataGridView1, twenty per
' page, tracked by the form-level counters STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe
' and RIGHEfatte. These counters must hold valid values when printing starts and are reset after
' the last page, which is the only page that gets the tax summary and totals.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Partial Public Class zModFattura
    Inherits Form

    ''' <summary>
    ''' Runs once per printed page. It sets e.HasMorePages to True while NumPagParziale is below
    ''' NumPagine, so the framework calls it again for the next page.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Until the handler switches to jumping to L0, errors in opening the connection, creating
        ' fonts or drawing the background are skipped silently, so a missing background image only
        ' means the page prints without it.
        On Error Resume Next
        Dim DAT As DateTime
        ' Spazi and Zeri carry the x shift and the padding text from each amount test to the
        ' DrawString call that follows it.
        Dim Spazi As Integer = 0
        Dim Zeri As String
        Dim N1 As Integer
        Dim CF4 As New MySqlCommand
        Dim FattureSQL As MySqlCommand
        Dim FattureR As MySqlDataReader
        'apertura connessione 
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        CF4.Connection = objConnection
        'Inizio la stampa
        Dim NomeFont As Font = New Font("Arial", 8)
        Dim font5 As Font = New Font("Arial", 10)
        Dim font6 As Font = New Font("Arial", 11, FontStyle.Bold)
        Dim fontTabella As Font = New Font("Arial", 10)
        Dim fontPict As Font = New Font("Arial", 16, FontStyle.Bold)
        Dim fontDati As Font = New Font("Arial", 7, FontStyle.Bold)
        ' The background fills an 800 by 1200 area from the page origin. Every later coordinate is
        ' placed on top of it, so changing its size means moving every text position.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' ##################################################################################################
        ' ##################################################################################################
        '
        ' INTESTAZIONE DELLA FATTURA
        '
        ' ##################################################################################################
        ' ##################################################################################################
        On Error GoTo L0

        ' From here on, any runtime error jumps to L0, which disposes the fonts, shows and logs
        ' the error, and closes open readers and the connection. The rest of the page is then not
        ' drawn.
        Dim riga As String
        ' The invoice's internal ID is looked up from the number, year and series chosen in the
        ' combo boxes, passed as parameters.
        Dim Stampa As String = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione =@Numerazione)"
        FattureSQL = New MySqlCommand(Stampa, objConnection)
        FattureSQL.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        FattureSQL.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        FattureSQL.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        FattureR = FattureSQL.ExecuteReader
        FattureR.Read()
        ' When no invoice matches, Read returns False and reading column 0 raises an error, so the
        ' page ends through L0.
        N1 = FattureR(0)
        ' The reader is closed before the next command runs on the same connection, since a MySQL
        ' connection allows only one open reader at a time.
        FattureR.Close()
        ' N1 is an integer read from the database, and it is joined directly into the text of the
        ' second query.
        Stampa = "Select * FROM IntestazioneFattura Where Fattura=" & N1
        Dim Comando As MySqlCommand = New MySqlCommand(Stampa, objConnection)
        Dim Leggi As MySqlDataReader = Comando.ExecuteReader

        Leggi.Read()
        ' Column 10 of the header row holds a logo file path. Columns 1 to 9 are read below by
        ' position, so the column order of IntestazioneFattura must stay as it is.
        Dim Logo As String = Leggi(10)


        ' There are two layouts. With an existing logo file, the seller lines go in small bold
        ' text under a 200 by 100 logo. Without it, they go in larger bold text from the top of
        ' the page.
        If System.IO.File.Exists(Logo) Then
            'Se esiste il file
            Dim LogoImg As Image = Image.FromFile(Logo)
            e.Graphics.DrawImage(LogoImg, 40, 10, 200, 100)
            ' The image is disposed right after drawing so the logo file is not left locked
            ' between pages.
            LogoImg.Dispose()
            riga = Leggi(1).ToString
            e.Graphics.DrawString(riga, fontDati, Brushes.Black, 40, 111)
            riga = Leggi(2).ToString & "   N° " & Leggi(3).ToString
            e.Graphics.DrawString(riga, fontDati, Brushes.Black, 40, 121)
            riga = "CAP " & Leggi(4).ToString & " - " & Leggi(5).ToString & " - " & Leggi(6).ToString
            e.Graphics.DrawString(riga, fontDati, Brushes.Black, 40, 131)

            ' If both tax IDs are present, both print on one line. If column 8 is empty, only the
            ' "Piva" part prints, even when column 7 is also empty. Otherwise only the "CF" part
            ' prints.
            If Leggi(7).ToString <> "" And Leggi(8).ToString <> "" Then

                riga = "Piva " & Leggi(7).ToString & " - CF " & Leggi(8).ToString

            ElseIf Leggi(8).ToString = "" Then

                riga = "Piva " & Leggi(7).ToString

            Else

                riga = "CF " & Leggi(8).ToString

            End If
            e.Graphics.DrawString(riga, fontDati, Brushes.Black, 40, 141)
            ' The registration line is drawn only when column 9 has text; otherwise its space
            ' stays empty.
            If Leggi(9).ToString <> "" Then
                riga = "Reg. Sanità N° " & Leggi(9).ToString
                e.Graphics.DrawString(riga, fontDati, Brushes.Black, 40, 151)
            End If
        Else

            'Se non esiste il file


            riga = Leggi(1).ToString
            e.Graphics.DrawString(riga, font6, Brushes.Black, 40, 20)
            riga = Leggi(2).ToString & "   N° " & Leggi(3).ToString
            e.Graphics.DrawString(riga, font6, Brushes.Black, 40, 45)
            riga = "CAP " & Leggi(4).ToString & " - " & Leggi(5).ToString & " - " & Leggi(6).ToString
            e.Graphics.DrawString(riga, font6, Brushes.Black, 40, 70)

            If Leggi(7).ToString <> "" And Leggi(8).ToString <> "" Then

                riga = "Piva " & Leggi(7).ToString & " - CF " & Leggi(8).ToString

            ElseIf Leggi(8).ToString = "" Then

                riga = "Piva " & Leggi(7).ToString

            Else

                riga = "CF " & Leggi(8).ToString

            End If
            e.Graphics.DrawString(riga, font6, Brushes.Black, 40, 95)
            If Leggi(9).ToString <> "" Then
                riga = "Reg. Sanità N° " & Leggi(9).ToString
                e.Graphics.DrawString(riga, font6, Brushes.Black, 40, 120)
            End If

        End If

        ' Closing the header reader frees the connection. Everything else on the page comes from
        ' the form's controls and grids, not from the database.
        Leggi.Close()
        ' Informazioni sul destinatario della fattura
        riga = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        ' The recipient block sits at x 450, one line every 20 units: name parts, then street,
        ' then postcode, city and province in parentheses.
        e.Graphics.DrawString(riga, font5, Brushes.Black, 450, 40)
        ' CheckBox3 decides whether the word "Via" is put before the street text.
        If CheckBox3.Checked Then
            riga = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        Else
            riga = TextBox4.Text & " N° " & TextBox5.Text
        End If
        e.Graphics.DrawString(riga, font5, Brushes.Black, 450, 60)

        riga = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(riga, font5, Brushes.Black, 450, 80)
        riga = TextBox8.Text
        ' TextBox8 and TextBox9 print on the document-data row at y 175, the second in the smaller
        ' font.
        e.Graphics.DrawString(riga, font5, Brushes.Black, 505, 175)
        riga = TextBox9.Text

        e.Graphics.DrawString(riga, NomeFont, Brushes.Black, 640, 175)

        ' stampa del numero e della data della fattura
        DAT = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        'stampa del tipo di documento
        riga = "Fattura"
        ' DAT is built above as day/month/year text from GIORNO and the month and year combos,
        ' then converted to DateTime using the current culture. An invalid date raises an error
        ' and ends the page through L0.
        e.Graphics.DrawString(riga, font5, Brushes.Black, 40, 175)
        ' Incolonnamento numero fattura

        If Int(ComboBox1.Text) < 2013 Then
            ' A series text of exactly one space means no series, so only the number is shown.
            ' Before 2013 the number is drawn left-aligned at x 210.
            If ComboBox10.Text <> " " Then
                riga = ComboBox7.Text & "/" & ComboBox10.Text
            Else
                riga = ComboBox7.Text
            End If
            e.Graphics.DrawString(riga, font5, Brushes.Black, 210, 175)

        Else
            ' From 2013 on, the year is part of the printed invoice number.
            If ComboBox10.Text <> " " Then
                riga = ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox10.Text
            Else
                riga = ComboBox7.Text & "/" & ComboBox1.Text
            End If
            ' The x position moves 5 units left per character to approximate right alignment at
            ' 210. For example, "15/2014/A" has 9 characters and starts at 165.
            e.Graphics.DrawString(riga, font5, Brushes.Black, 210 - (riga.Length * 5), 175)
        End If


        ' incolonnamento data fattura
        riga = DAT
        ' DAT is printed through its conversion back to text, which follows the current culture's
        ' date format rather than the text typed in the combos.
        e.Graphics.DrawString(riga, font5, Brushes.Black, 280, 175)
        'Incolonnamento stranpa pagina
        riga = NumPagParziale & "/" & NumPagine
        ' The page counter prints as current page over total pages; both values are form-level and
        ' updated at the end of this handler.
        e.Graphics.DrawString(riga, font5, Brushes.Black, 375, 175)

        'incolonnamento modalità di pagamento
        riga = ComboBox4.Text
        e.Graphics.DrawString(riga, font5, Brushes.Black, 40, 240)
        ' The "N° sc" line sits above the payment mode, at y 205, and appears only when TextBox23
        ' has text.
        If TextBox23.Text <> "" Then
            riga = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(riga, font5, Brushes.Black, 40, 205)
        End If

        If CheckBox4.Checked Then
            riga = "Iva per Cassa"
            e.Graphics.DrawString(riga, font5, Brushes.Black, 265, 205)
        End If

        ' The exemption line follows ComboBox6's visibility rather than its content, so it prints
        ' whenever that box is shown, even if it is empty.
        If ComboBox6.Visible = True Then
            riga = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(riga, font5, Brushes.Black, 40, 963)
        End If
        ' When checked, PictureBox7's image is drawn in a 50 by 30 box beside the text, and four
        ' lines frame the edges of that same box.
        If CheckBox5.Checked = True Then 'Plastica
            riga = "Prodotto con marcatura"
            e.Graphics.DrawString(riga, font5, Brushes.Black, 40, 1010)

            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)
            Dim startPoint As New Point(200, 1000)
            Dim EndPoint1 As New Point(250, 1000)
            Dim EndPoint2 As New Point(250, 1030)
            Dim EndPoint3 As New Point(200, 1030)
            e.Graphics.DrawLine(Pens.Black, startPoint, EndPoint1)
            e.Graphics.DrawLine(Pens.Black, EndPoint1, EndPoint2)
            e.Graphics.DrawLine(Pens.Black, EndPoint2, EndPoint3)
            e.Graphics.DrawLine(Pens.Black, EndPoint3, startPoint) 'fine Plastica
        End If

        ' TotTot20, TotTot10, Tot1 and Tot2 sum column 5 of the rows for FIVA1 to FIVA4. TotTot0,
        ' TotTot4, TotFIV3 and TotPiva1 sum column 7 for the same rates. FIVarr to FIVarr3 hold
        ' the tax computed from the difference of each pair.
        Dim TotImpInt As Object
        Dim FIVarr As Double
        Dim PercFIVarr As String
        Dim TotTot20 As Double
        Dim FIVarr1 As Double
        Dim PercFIVarr1 As String
        Dim TotTot10 As Double
        Dim FIVarr2 As Double
        Dim PercFIVarr2 As String
        Dim TotTot4 As Double
        Dim TotPiva As Double
        Dim FIVarr3 As Double
        Dim PercFIVarr3 As String
        Dim TotFIV3 As Double
        Dim TotTot0 As Double
        Dim Tot1 As Double
        Dim Tot2 As Double
        Dim TotPiva1 As Double
        Dim IVATot As String
        Dim IVAT As String

        ' Each page shows up to 20 rows, from STARTC to ENDC − 1. The last page continues from the
        ' previous ENDC up to NumeroRighe, while earlier pages advance ENDC by 20. With 45 rows,
        ' the pages cover rows 0–19, 20–39 and 40–44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe

        Else

            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' Each row sits 25 units below the previous one. Subtracting (page − 1) × 500 restarts
        ' each page at y 280; for example, row 20 on page 2 is at 280 + 500 − 500 = 280.
        For iRIGA = STARTC To ENDC - 1
            ' RIGHEfatte counts the rows already printed. Once it reaches NumeroRighe no more rows
            ' are drawn, so indexes past the last row print nothing.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' Column 1 is drawn together with column 0 only when it is not "0". It is shifted
                ' 5 units left per character of column 1 so that it ends near x 460.
                If DataGridView1.Rows(iRIGA).Cells(1).Value <> "0" Then
                    e.Graphics.DrawString(DataGridView1.Rows(iRIGA).Cells(0).Value & " " & DataGridView1.Rows(iRIGA).Cells(1).Value, font5, Brushes.Black, 460 - Int(DataGridView1.Rows(iRIGA).Cells(1).Value.ToString.Length) * 5, 280 + iRIGA * 25 - ((NumPagParziale - 1) * 20 * 25))
                End If
                ' Columns 2 and 3 are left-aligned at x 40 and x 148.
                e.Graphics.DrawString(DataGridView1.Rows(iRIGA).Cells(2).Value, font5, Brushes.Black, 40, 280 + iRIGA * 25 - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(iRIGA).Cells(3).Value, font5, Brushes.Black, 148, 280 + iRIGA * 25 - ((NumPagParziale - 1) * 20 * 25))
                ' Amount text with exactly one comma prints as is, moved 20 units right. Any other
                ' text, such as a whole number, gets ",00" appended. For example, "12,5" prints as
                ' "12,5" and "12" prints as "12,00".
                If UBound(Split(DataGridView1.Rows(iRIGA).Cells(4).Value.ToString, ",")) = 1 Then
                    Spazi = 20
                    Zeri = ""
                Else
                    Spazi = 0
                    Zeri = ",00"
                End If
                ' A cell whose text is exactly "0,00" is left blank. Starting at 580 and moving
                ' left 5 per character roughly right-aligns the amount on that column.
                If DataGridView1.Rows(iRIGA).Cells(4).Value <> "0,00" Then e.Graphics.DrawString(DataGridView1.Rows(iRIGA).Cells(4).Value & Zeri, font5, Brushes.Black, 580 - (Int(DataGridView1.Rows(iRIGA).Cells(4).Value.ToString.Length) * 5) + Spazi, 280 + iRIGA * 25 - ((NumPagParziale - 1) * 20 * 25))
                If UBound(Split(DataGridView1.Rows(iRIGA).Cells(5).Value.ToString, ",")) = 1 Then
                    Spazi = 20
                    Zeri = ""
                Else
                    Spazi = 0
                    Zeri = ",00"
                End If
                If DataGridView1.Rows(iRIGA).Cells(5).Value <> "0,00" Then e.Graphics.DrawString(DataGridView1.Rows(iRIGA).Cells(5).Value & Zeri, font5, Brushes.Black, 700 - (Int(DataGridView1.Rows(iRIGA).Cells(5).Value.ToString.Length) * 5) + Spazi, 280 + iRIGA * 25 - ((NumPagParziale - 1) * 20 * 25))
                ' RIGHEfatte is set from the loop index rather than incremented, so it always
                ' equals the last printed row plus one.
                RIGHEfatte = iRIGA + 1
            End If

        Next
        ' Parte IL RIEPILOGO 
        ' ######################
        If NumPagParziale >= NumPagine Then
            '    TOTALI PAGINA   

            TotTot20 = 0
            ' The summary accumulators are locals zeroed here, because the last page recomputes
            ' them from every grid row, not only the rows shown on that page.
            TotTot4 = 0
            TotPiva = 0
            FIVarr = 0
            FIVarr1 = 0
            FIVarr2 = 0
            TotTot10 = 0
            FIVarr3 = 0
            TotTot0 = 0
            TotFIV3 = 0
            Tot1 = 0
            Tot2 = 0
            IVAT = ""
            IVATot = ""
            TotPiva1 = 0
            ' Summing runs over all of DataGridView1, so the totals cover the whole invoice
            ' however many pages it took.
            For Colonn = 0 To DataGridView1.RowCount - 1
                ' Column 6 text is matched against the four rate values FIVA1 to FIVA4. A row
                ' matching none of them adds to no per-rate total.
                Select Case DataGridView1.Rows(Colonn).Cells(6).Value.ToString
                    Case FIVA1
                        TotTot20 = TotTot20 + DataGridView1.Rows(Colonn).Cells(5).Value
                        TotTot0 = TotTot0 + DataGridView1.Rows(Colonn).Cells(7).Value
                    Case FIVA2
                        TotTot10 = TotTot10 + DataGridView1.Rows(Colonn).Cells(5).Value
                        TotTot4 = TotTot4 + DataGridView1.Rows(Colonn).Cells(7).Value
                    Case FIVA3
                        Tot1 = Tot1 + DataGridView1.Rows(Colonn).Cells(5).Value
                        TotFIV3 = TotFIV3 + DataGridView1.Rows(Colonn).Cells(7).Value
                    Case FIVA4
                        Tot2 = Tot2 + DataGridView1.Rows(Colonn).Cells(5).Value
                        TotPiva1 = TotPiva1 + DataGridView1.Rows(Colonn).Cells(7).Value
                End Select
                ' This running sum of column 7 is replaced after the loop by the sum of the four
                ' per-rate column 7 totals.
                TotPiva = TotPiva + DataGridView1.Rows(Colonn).Cells(7).Value
                ' The rate block is drawn once, when the loop reaches index ENDC − 1. On the last
                ' page ENDC equals NumeroRighe, so the block uses the sums gathered up to that
                ' row.
                If Colonn = ENDC - 1 Then

                    ' IVAT keeps the text up to one digit after the comma and only sets the x
                    ' position. For example, "1234,56" gives "1234,5", 6 characters, so the amount
                    ' starts 30 units left of 210.
                    IVAT = TotTot20.ToString.Substring(0, (TotTot20.ToString.IndexOf(",") + 2))
                    ' Exactly one comma means there is a fractional part. The full text decides
                    ' the padding, so one "0" is appended only when a single digit follows the
                    ' comma. With no comma, ",00" is appended instead.
                    If UBound(Split(TotTot20, ",")) = 1 Then
                        If TotTot20.ToString.LastIndexOf(",") = TotTot20.ToString.Length - 2 Then
                            Spazi = 10
                            Zeri = "0"
                        Else
                            If IVAT.LastIndexOf(",") = IVAT.Length - 1 Then
                                Spazi = 20
                                Zeri = "00"
                            Else
                                Zeri = ""


                            End If
                        End If
                    Else
                        Spazi = 0
                        Zeri = ",00"
                    End If
                    ' The first rate row is at y 873: the rate followed by ComboBox6's text, then
                    ' the taxable amount right-aligned near x 210.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, font5, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TotTot20 & Zeri, font5, Brushes.Black, 210 - (Int(IVAT.ToString.Length) * 5) + Spazi, 873)


                    ' Spazi is reset before the tax column, because the branch for two decimal
                    ' digits leaves it unchanged from the block above.
                    Spazi = 0

                    ' Tax for the first rate = (column 5 sum − column 7 sum) ÷ 100 × the rate text
                    ' in Principale.IVA1; the other three rates multiply by FIVA2 to FIVA4
                    ' instead. Example: (1000 − 100) ÷ 100 × 22 = 198.
                    FIVarr = (TotTot20 - TotTot0) / 100 * Principale.IVA1.Text
                    ' Rounds to cents with halves away from zero, so 0,125 becomes 0,13 rather
                    ' than the banker's 0,12.
                    FIVarr = Math.Round(FIVarr, 2, MidpointRounding.AwayFromZero)
                    PercFIVarr = FIVarr.ToString.Substring(0, (FIVarr.ToString.IndexOf(",") + 2))
                    If UBound(Split(FIVarr, ",")) = 1 Then
                        If FIVarr.ToString.LastIndexOf(",") = FIVarr.ToString.Length - 2 Then
                            Spazi = 10
                            Zeri = "0"
                        Else
                            If PercFIVarr.LastIndexOf(",") = PercFIVarr.Length - 1 Then
                                Spazi = 20
                                Zeri = "00"
                            Else
                                Zeri = ""


                            End If
                        End If
                    Else
                        Spazi = 0
                        Zeri = ",00"
                    End If
                    ' Each tax amount is right-aligned near x 300, on the same row as its taxable
                    ' amount.
                    e.Graphics.DrawString(FIVarr & Zeri, font5, Brushes.Black, 300 - (Int(FIVarr.ToString.Length) * 5) + Spazi, 873)


                    ' Rate rows two to four repeat the same pattern at y 895, 917 and 939, with
                    ' rates FIVA2, FIVA3 and FIVA4 and the same padding rules.
                    Dim BT10 As String = TotTot10.ToString.Substring(0, (TotTot10.ToString.IndexOf(",") + 2))
                    If UBound(Split(TotTot10, ",")) = 1 Then
                        If TotTot10.ToString.LastIndexOf(",") = TotTot10.ToString.Length - 2 Then
                            Spazi = 10
                            Zeri = "0"
                        Else
                            If BT10.LastIndexOf(",") = BT10.Length - 1 Then
                                Spazi = 20
                                Zeri = "00"
                            Else
                                Zeri = ""


                            End If
                        End If
                    Else
                        Spazi = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", font5, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TotTot10 & Zeri, font5, Brushes.Black, 210 - (Int(BT10.ToString.Length) * 5) + Spazi, 895)

                    ' Tax for the second rate is (column 5 sum − column 7 sum) ÷ 100 × FIVA2,
                    ' rounded like the first.
                    FIVarr1 = (TotTot10 - TotTot4)
                    FIVarr1 = FIVarr1 / 100 * FIVA2
                    FIVarr1 = Math.Round(FIVarr1, 2, MidpointRounding.AwayFromZero)
                    PercFIVarr1 = FIVarr1.ToString.Substring(0, (FIVarr1.ToString.IndexOf(",") + 2))
                    If UBound(Split(FIVarr1, ",")) = 1 Then
                        If FIVarr1.ToString.LastIndexOf(",") = FIVarr1.ToString.Length - 2 Then
                            Spazi = 10
                            Zeri = "0"
                        Else
                            If PercFIVarr1.LastIndexOf(",") = PercFIVarr1.Length - 1 Then
                                Spazi = 20
                                Zeri = "00"
                            Else
                                Zeri = ""


                            End If
                        End If
                    Else
                        Spazi = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(FIVarr1 & Zeri, font5, Brushes.Black, 300 - (Int(PercFIVarr1.ToString.Length) * 5) + Spazi, 895)


                    Dim BT2 As String = Tot1.ToString.Substring(0, (Tot1.ToString.IndexOf(",") + 2))
                    If UBound(Split(Tot1, ",")) = 1 Then
                        If Tot1.ToString.LastIndexOf(",") = Tot1.ToString.Length - 2 Then
                            Spazi = 10
                            Zeri = "0"
                        Else
                            If BT2.LastIndexOf(",") = BT2.Length - 1 Then
                                Spazi = 20
                                Zeri = "00"
                            Else
                                Zeri = ""


                            End If
                        End If
                    Else
                        Spazi = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", font5, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Tot1 & Zeri, font5, Brushes.Black, 210 - (Int(BT2.ToString.Length) * 5) + Spazi, 917)

                    FIVarr2 = (Tot1 - TotFIV3)
                    FIVarr2 = FIVarr2 / 100 * FIVA3
                    FIVarr2 = Math.Round(FIVarr2, 2, MidpointRounding.AwayFromZero)
                    PercFIVarr2 = FIVarr2.ToString.Substring(0, (FIVarr2.ToString.IndexOf(",") + 2))

                    If UBound(Split(FIVarr2, ",")) = 1 Then
                        If FIVarr2.ToString.LastIndexOf(",") = FIVarr2.ToString.Length - 2 Then
                            Spazi = 10
                            Zeri = "0"
                        Else
                            If PercFIVarr2.LastIndexOf(",") = PercFIVarr2.Length - 1 Then
                                Spazi = 20
                                Zeri = "00"
                            Else
                                Zeri = ""


                            End If
                        End If
                    Else
                        Spazi = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(FIVarr2 & Zeri, font5, Brushes.Black, 300 - (Int(PercFIVarr2.ToString.Length) * 5) + Spazi, 917)

                    Dim BT22 As String = Tot2.ToString.Substring(0, (Tot2.ToString.IndexOf(",") + 2))
                    If UBound(Split(BT22, ",")) = 1 Then
                        If Tot2.ToString.LastIndexOf(",") = Tot2.ToString.Length - 2 Then
                            Spazi = 10
                            Zeri = "0"
                        Else
                            If BT22.LastIndexOf(",") = BT22.Length - 1 Then
                                Spazi = 20
                                Zeri = "00"
                            Else
                                Zeri = ""


                            End If
                        End If
                    Else
                        Spazi = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", font5, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Tot2 & Zeri, font5, Brushes.Black, 210 - (Int(BT22.ToString.Length) * 5) + Spazi, 939)

                    FIVarr3 = (Tot2 - TotPiva1)
                    FIVarr3 = FIVarr3 / 100 * FIVA4
                    FIVarr3 = Math.Round(FIVarr3, 2, MidpointRounding.AwayFromZero)
                    PercFIVarr3 = FIVarr3.ToString.Substring(0, (FIVarr3.ToString.IndexOf(",") + 2))
                    If UBound(Split(FIVarr3, ",")) = 1 Then
                        If FIVarr3.ToString.LastIndexOf(",") = FIVarr3.ToString.Length - 2 Then
                            Spazi = 10
                            Zeri = "0"
                        Else
                            If PercFIVarr3.LastIndexOf(",") = PercFIVarr3.Length - 1 Then
                                Spazi = 20
                                Zeri = "00"
                            Else
                                Zeri = ""


                            End If
                        End If
                    Else
                        Spazi = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(FIVarr3 & Zeri, font5, Brushes.Black, 300 - (Int(PercFIVarr3.ToString.Length) * 5) + Spazi, 939)
                End If

            Next

            'Imponibile
            TotPiva = TotTot0 + TotTot4 + TotFIV3 + TotPiva1
            ' The column 7 total is rebuilt here from the four per-rate sums and printed near x
            ' 250 on the totals row at y 807.
            IVAT = TotPiva.ToString.Substring(0, (TotPiva.ToString.IndexOf(",") + 2))
            If UBound(Split(TotPiva, ",")) = 1 Then
                If TotPiva.ToString.LastIndexOf(",") = TotPiva.ToString.Length - 2 Then
                    Spazi = 10
                    Zeri = "0"
                Else
                    If IVAT.LastIndexOf(",") = IVAT.Length - 1 Then
                        Spazi = 20
                        Zeri = "00"
                    Else
                        Zeri = ""


                    End If

                End If


            Else
                Spazi = 0
                Zeri = ",00"
            End If

            e.Graphics.DrawString(TotPiva & Zeri, font5, Brushes.Black, 250 - (Int(IVAT.ToString.Length) * 5) + Spazi, 807)
            ' TotImpInt is the sum of the four column 5 totals, printed near x 90 on the same row
            ' at y 807.
            TotImpInt = TotTot20 + TotTot10 + Tot1 + Tot2
            IVAT = TotImpInt.ToString.Substring(0, (TotImpInt.ToString.IndexOf(",") + 2))

            If UBound(Split(TotImpInt, ",")) = 1 Then
                If TotImpInt.ToString.LastIndexOf(",") = TotImpInt.ToString.Length - 2 Then
                    Spazi = 10
                    Zeri = "0"
                Else
                    If IVAT.LastIndexOf(",") = IVAT.Length - 1 Then
                        Spazi = 20
                        Zeri = "00"
                    Else
                        Zeri = ""


                    End If

                End If


            Else
                Spazi = 0
                Zeri = ",00"
            End If

            e.Graphics.DrawString(TotImpInt & Zeri, font5, Brushes.Black, 90 - (Int(IVAT.ToString.Length) * 5) + Spazi, 807) 'Totale Imponibile Non Scontato
            Dim TotTot As Double
            ' Multiplying by 1 converts each charge text to a number using VB rules. An empty box
            ' counts as 0; a non-numeric box raises a conversion error and the page ends through
            ' L0. Example: 500 − 50 + 10 + 0 + 5 = 465.
            TotTot = TotImpInt - TotPiva + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' The total before tax, including the three charges, is printed right-aligned near x
            ' 700; its x position uses its own full text length.
            IVATot = TotTot.ToString.Substring(0, (TotTot.ToString.IndexOf(",") + 2))
            If UBound(Split(TotTot, ",")) = 1 Then
                If TotTot.ToString.LastIndexOf(",") = TotTot.ToString.Length - 2 Then
                    Spazi = 10
                    Zeri = "0"
                Else
                    If IVATot.LastIndexOf(",") = IVATot.Length - 1 Then
                        Spazi = 20
                        Zeri = "00"
                    Else
                        Zeri = ""


                    End If

                End If

            Else
                Spazi = 0
                Zeri = ",00"
            End If
            e.Graphics.DrawString(TotTot & Zeri, font5, Brushes.Black, 700 - (Int(TotTot.ToString.Length) * 5) + Spazi, 807)
            Dim IVAA As Double
            ' Total tax is the sum of the four already-rounded per-rate taxes, so it is not
            ' rounded again. It prints near x 595 on the row at y 840.
            IVAA = FIVarr + FIVarr1 + FIVarr2 + FIVarr3
            IVAT = IVAA.ToString.Substring(0, (IVAA.ToString.IndexOf(",") + 2))
            If UBound(Split(IVAA, ",")) = 1 Then
                If IVAA.ToString.LastIndexOf(",") = IVAA.ToString.Length - 2 Then
                    Spazi = 10
                    Zeri = "0"
                Else
                    If IVAT.LastIndexOf(",") = IVAT.Length - 1 Then
                        Spazi = 20
                        Zeri = "00"
                    Else
                        Zeri = ""


                    End If

                End If

            Else
                Spazi = 0
                Zeri = ",00"
            End If

            e.Graphics.DrawString(IVAA & Zeri, font5, Brushes.Black, 595 - (Int(IVAT.ToString.Length) * 5) + Spazi, 840)


            Dim TOTx As Object
            ' The computed TotTot + IVAA is replaced at once by the value in DataGridView3's first
            ' row, second column. The grand total printed near x 700 therefore comes from that
            ' grid, not from the sums on this page.
            TOTx = TotTot + IVAA
            TOTx = DataGridView3(1, 0).Value
            If UBound(Split(TOTx, ",")) = 1 Then
                Spazi = 20
                Zeri = ""
            Else
                Spazi = 0
                Zeri = ",00"
            End If

            e.Graphics.DrawString(TOTx & Zeri, font5, Brushes.Black, 700 - (Int(TOTx.ToString.Length) * 5) + Spazi, 840)


            ' The three charge boxes print at fixed x positions 100, 250 and 430 on the y 840 row.
            ' Each gets ",00", "0", "00" or nothing appended by the comma rules; for example, "5,"
            ' prints as "5,00" and "5,5" as "5,50".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Spazi = 10
                    Zeri = "0"
                Else
                    If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                        Spazi = 20
                        Zeri = "00"
                    Else
                        Zeri = ""

                    End If
                End If
            Else
                Spazi = 0
                Zeri = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Zeri, font5, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Spazi = 10
                    Zeri = "0"
                Else
                    If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                        Spazi = 20
                        Zeri = "00"
                    Else
                        Zeri = ""

                    End If
                End If
            Else
                Spazi = 0
                Zeri = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Zeri, font5, Brushes.Black, 250, 840)


            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Spazi = 10
                    Zeri = "0"
                Else
                    If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                        Spazi = 20
                        Zeri = "00"
                    Else
                        Zeri = ""

                    End If
                End If
            Else
                Spazi = 0
                Zeri = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Zeri, font5, Brushes.Black, 430, 840)

            ' On the last page printing stops, and the form-level counters are reset so the next
            ' print job starts from row 0 on page 1.
            e.HasMorePages = False

            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Page count = Int(1 + rows ÷ 20 − 0,01). For example, 20 rows gives Int(1,99) = 1, 21
            ' rows gives Int(2,04) = 2, and 0 rows gives Int(0,99) = 0.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' More rows remain, so the framework calls this handler again. The page counter moves
            ' on, while STARTC and ENDC carry over to the next call.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        'Chiudo la connessione
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Reached both after normal completion and on an error. The fonts are disposed in either case,
' while the message, the log entry and the cleanup run only when Err.Number is not 0.
L0:
        NomeFont.Dispose() : font5.Dispose() : font6.Dispose() : fontTabella.Dispose() : fontPict.Dispose() : fontDati.Dispose()
        If Err.Number <> 0 Then
            ' In questo esempio si mostrano solo alcuni dettagli dell'errore.
            MsgBox("Unexpected error" & (Err.Number).ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Appends one line per error to Error.log in the application folder: day/month/year
            ' and hour:minute without zero padding, then the error number, Err.Erl and the
            ' description.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Readers and the connection are closed here because the jump to L0 skips the normal
            ' Close calls.
            If FattureR IsNot Nothing Then FattureR.Close()
            If Leggi IsNot Nothing Then Leggi.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If
    End Sub

End Class
