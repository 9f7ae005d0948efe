' Prints an invoice one page at a time from the PrintDocument1 page handler. Each page gets a
' supplier header from the first DatiFatture row, with a logo when the stored path exists.
' Customer and document fields come from the form's controls, followed by a slice of DataGridView1
' rows. The last page adds the VAT summary and totals. Paging lives in the form fields STARTC,
' ENDC, NumPagParziale, NumPagine, NumeroRighe, RigheAssegnatePerPagina, RIGHEfatte and RigaI,
' which must already hold values before printing starts. Each call advances them and sets
' HasMorePages until the last page, then resets them and recomputes NumeroRighe and NumPagine for
' the next run.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.IO

Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    'Print Processing
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, _
ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _
PrintDocument1.PrintPage
        ' Until the handler switches to GoTo L0 below, a failure while opening the connection or
        ' drawing the background only skips that statement, and drawing continues.
        On Error Resume Next

        ' x is the suffix appended to a printed amount ("", "0", "00" or ",00") to pad it towards
        ' two decimal digits, and S is the matching horizontal nudge.
        Dim x As String
        ' y runs the supplier header query, and a reads its single row.
        Dim y As MySqlCommand
        Dim c As New MySqlCommand
        Dim a As MySqlDataReader
        ' appoggio holds the logo file path read from the header row, and s3 is the buffer reused
        ' for most strings drawn on the page.
        Dim appoggio, s3 As String
        ' F (8 pt) is used for the type description, F0 (10 pt) for body text and amounts, F1 (11
        ' pt bold) for the header when there is no logo, and F4 (7 pt bold) for the header under a
        ' logo. They are disposed near the end on the normal path.
        Dim F, F0, F1, F2, F3, F4 As Font


        ' The connection opened here is closed near the end, or at L0 when an error jumps there.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        c.Connection = objConnection

        ' The four corners of the frame drawn around the marking image, clockwise from the
        ' top-left.
        Dim point1 As Point
        Dim point2 As Point
        Dim point3 As Point
        Dim point4 As Point

        Dim I, S As Integer


        S = 0



        F = New Font("Arial", 8)
        F0 = New Font("Arial", 10)
        F1 = New Font("Arial", 11, FontStyle.Bold)
        F2 = New Font("Arial", 10)
        F3 = New Font("Arial", 16, FontStyle.Bold)
        F4 = New Font("Arial", 7, FontStyle.Bold)
        ' The background image fills the page at 800×1200 from the origin and is drawn first, so
        ' all later text and lines land on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)


        'INTESTAZIONE FORNITORE
        '----------------------------------------------------------------------
        On Error GoTo L0

        ' Only the first row is used, and its columns are read by position. Column 10 is the logo
        ' path, 7 and 8 follow "Piva" and "CF", and 9 follows "Reg. Sanità N°", so reordering the
        ' table's columns changes what is printed.
        s3 = "Select * FROM DatiFatture"
        y = New MySqlCommand(s3, objConnection)
        a = y.ExecuteReader

        ' With an empty table, Read returns False and the first Item access raises, which jumps to
        ' L0.
        a.Read()
        appoggio = a.Item(10).ToString

        If IO.File.Exists(appoggio) Then

            Dim logo As Image = Image.FromFile(appoggio)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' Disposing right after drawing releases the hold Image.FromFile keeps on the logo
            ' file.
            logo.Dispose()


            s3 = a.Item(1).ToString
            e.Graphics.DrawString(s3, F4, Brushes.Black, 40, 111)

            s3 = a.Item(2).ToString & "   N° " & a.Item(3).ToString
            e.Graphics.DrawString(s3, F4, Brushes.Black, 40, 121)

            s3 = "CAP " & a.Item(4).ToString & " - " & a.Item(5).ToString & " - " & a.Item(6).ToString
            e.Graphics.DrawString(s3, F4, Brushes.Black, 40, 131)

            ' There are three cases, with only trailing spaces trimmed. When both values are
            ' present, both print. When the CF is blank, only Piva prints, even if it is blank
            ' too. Otherwise only CF prints. For example, a blank Piva with CF "X1" gives "CF X1".
            If Not a.Item(7).ToString.ToString.TrimEnd(" "c) = "" And Not a.Item(8).ToString.ToString.TrimEnd(" "c) = "" Then
                s3 = "Piva " & a.Item(7).ToString & " - CF " & a.Item(8).ToString
            ElseIf a.Item(8).ToString.ToString.TrimEnd(" "c) = "" Then
                s3 = "Piva " & a.Item(7).ToString
            Else
                s3 = "CF " & a.Item(8).ToString
            End If
            e.Graphics.DrawString(s3, F4, Brushes.Black, 40, 141)


            ' The registration line appears only when column 9 is not empty. Unlike columns 7 and
            ' 8 it is not trimmed, so a value of only spaces still prints.
            If Not a.Item(9).ToString = "" Then
                s3 = "Reg. Sanità N° " & a.Item(9).ToString
                e.Graphics.DrawString(s3, F4, Brushes.Black, 40, 151)
            End If

        Else

            s3 = a.Item(1).ToString
            e.Graphics.DrawString(s3, F1, Brushes.Black, 40, 20)

            s3 = a.Item(2).ToString & "   N° " & a.Item(3).ToString
            e.Graphics.DrawString(s3, F1, Brushes.Black, 40, 45)

            s3 = "CAP " & a.Item(4).ToString & " - " & a.Item(5).ToString & " - " & a.Item(6).ToString
            e.Graphics.DrawString(s3, F1, Brushes.Black, 40, 70)

            ' Same three-way choice as the logo branch, drawn in the larger font.
            If Not a.Item(7).ToString.ToString.TrimEnd(" "c) = "" And Not a.Item(8).ToString.ToString.TrimEnd(" "c) = "" Then
                s3 = "Piva " & a.Item(7).ToString & " - CF " & a.Item(8).ToString
            ElseIf a.Item(8).ToString.ToString.TrimEnd(" "c) = "" Then
                s3 = "Piva " & a.Item(7).ToString
            Else
                s3 = "CF " & a.Item(8).ToString
            End If
            e.Graphics.DrawString(s3, F1, Brushes.Black, 40, 95)


            If Not a.Item(9).ToString = "" Then
                s3 = "Reg. Sanità N° " & a.Item(9).ToString
                e.Graphics.DrawString(s3, F1, Brushes.Black, 40, 120)
            End If

        End If
        ' The reader is closed once the header is drawn. Everything after this comes from form
        ' controls, not the database.
        a.Close()


        '--------------------------------------------------------------------------------------
        '**************************************************************************************
        '--------------------------------------------------------------------------------------

        'INTESTAZIONE CLIENTE
        'Nominativo
        s3 = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        ' The customer block is anchored at x=450. The three name parts are joined with single
        ' spaces, so an empty part leaves a double space.
        e.Graphics.DrawString(s3, F0, Brushes.Black, 450, 40)
        'Indirizzo
        If CheckBox2.Checked Then
            ' With CheckBox2 ticked, the street line gets a "Via " prefix.
            s3 = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        Else
            s3 = TextBox4.Text & " N° " & TextBox5.Text
        End If
        e.Graphics.DrawString(s3, F0, Brushes.Black, 450, 60)
        'Comune
        s3 = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(s3, F0, Brushes.Black, 450, 80)


        'DATI FATTURA
        'Tipo
        s3 = TextBox8.Text
        ' The document data row is drawn at y=175, with each field at a fixed x.
        e.Graphics.DrawString(s3, F0, Brushes.Black, 505, 175)
        'Descrizione tipo
        s3 = TextBox9.Text
        e.Graphics.DrawString(s3, F, Brushes.Black, 640, 175)
        'NORMALE
        s3 = "Fattura"
        ' The document kind is always printed as the fixed word "Fattura".
        e.Graphics.DrawString(s3, F0, Brushes.Black, 40, 175)
        'Nnumero DOCUMENTO
        If Int(TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4)) < 2013 Then
            'Testo senza la sigla anno
            If ComboBox7.Text <> " " Then
                ' The last four characters of TextBox2 are converted with Int. Below 2013 the
                ' number prints without the year segment; a text shorter than four characters or
                ' not numeric raises and goes to L0. A ComboBox7 holding a single space means no
                ' suffix.
                s3 = TextBox1.Text & "/" & ComboBox7.Text
            Else
                s3 = TextBox1.Text
            End If
            e.Graphics.DrawString(s3, F0, Brushes.Black, 210, 175)
        Else
            'Testo con la sigla anno
            If ComboBox7.Text <> " " Then
                ' For example, number "12", a date ending "2015" and suffix "A" give "12/2015/A".
                s3 = TextBox1.Text & "/" & TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4) & "/" _
                    & ComboBox7.Text
            Else
                s3 = TextBox1.Text & "/" & TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4)
            End If
            ' The number is shifted left by 5 units per character so longer numbers end near
            ' x=210. For example, "12/2015/A" has 9 characters and starts at 165.
            e.Graphics.DrawString(s3, F0, Brushes.Black, 210 - s3.Length * 5, 175)
        End If

        'Data DOCUMENTO
        s3 = TextBox2.Text
        e.Graphics.DrawString(s3, F0, Brushes.Black, 280, 175)
        'NUMERO DI RIFERIMENTO PAGINA
        s3 = NumPagParziale & "/" & NumPagine
        ' The page indicator is NumPagParziale over NumPagine, for example "2/3".
        e.Graphics.DrawString(s3, F0, Brushes.Black, 375, 175)


        'Pagamento
        s3 = ComboBox4.Text
        e.Graphics.DrawString(s3, F0, Brushes.Black, 40, 240)


        'COMMESSA / N° scanner
        If TextBox23.Text <> "" Then
            ' The scanner number line is printed only when TextBox23 is not empty.
            s3 = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(s3, F0, Brushes.Black, 40, 205)
        End If

        'Pagamento
        If CheckBox3.Checked Then
            ' CheckBox3 adds the "Iva per Cassa" note beside the scanner number.
            s3 = "Iva per Cassa"
            e.Graphics.DrawString(s3, F0, Brushes.Black, 265, 205)
        End If


        If ComboBox6.Visible Then
            ' The exemption note at the bottom appears whenever ComboBox6 is visible. ComboBox6's
            ' text is also appended to the first rate label in the summary.
            s3 = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(s3, F0, Brushes.Black, 40, 963)
        End If

        If CheckBox4.Checked Then
            s3 = "Prodotto con marcatura"
            e.Graphics.DrawString(s3, F0, Brushes.Black, 40, 1010)


            ' The PictureBox7 image is drawn at 50×30 from (200,1000), and the four lines below
            ' frame exactly that rectangle.
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)

            point1 = New Point(200, 1000)
            point2 = New Point(250, 1000)
            point3 = New Point(250, 1030)
            point4 = New Point(200, 1030)
            e.Graphics.DrawLine(Pens.Black, point1, point2)
            e.Graphics.DrawLine(Pens.Black, point2, point3)
            e.Graphics.DrawLine(Pens.Black, point3, point4)
            e.Graphics.DrawLine(Pens.Black, point4, point1)
        End If

        ' STARTC..ENDC is this page's window of print lines. With 25 lines per page and 60 lines
        ' on 3 pages, the windows are 0–25, 25–50 and 50–60. The last page always runs to
        ' NumeroRighe, and ENDC must be 0 when a run starts.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        'SCRITTURA DELLE RIGHE NEL DOCUMENTO
        '-----------------------------------------------------------------------------

        For I = STARTC To ENDC - 1
            'Se il numerio di righe inserite è minore del limite della pagina
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                'CODICE
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, F0, Brushes.Black, 40, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                'DESCRIZIONE
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, F0, Brushes.Black, 148, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    ' Split on "," has upper bound 1 only when there is exactly one comma. Such a
                    ' value is printed as is with S=20; any other value gets ",00", so "12"
                    ' becomes "12,00". The "0,00" test is a text comparison, so a zero written
                    ' another way still prints.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        S = 20
                        x = ""
                    Else
                        S = 0
                        x = ",00"
                    End If
                    'COSTO UNITARIO
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        ' The unit price is right-aligned near x=580 at 5 units per character. For
                        ' example, "12,50" (5 characters, S=20) starts at 575, and "12" starts at
                        ' 570 before ",00" is added.
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & x, F0, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + S, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        S = 20
                        x = ""
                    Else
                        S = 0
                        x = ",00"
                    End If
                    'TOTALE RIGA
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        ' The row total is aligned the same way against x=700 using cell 5.
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & x, F0, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + S, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    ' A single-line row consumes one print line.
                    RIGHEfatte = RIGHEfatte + 1
                Else
                    ' This branch handles descriptions of 35 characters or more, split into
                    ' fixed-width chunks.
                    Dim CONDIZIONE As Integer
                    ' This is the number of 35-character chunks. An 80-character description gives
                    ' Int(80 / 35) + 1 = 3 chunks of 35, 35 and 10 characters.
                    CONDIZIONE = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    Dim LENGTHstringa As Integer
                    LENGTHstringa = 0
                    Dim appII As Integer
                    For appII = 0 To CONDIZIONE - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > ((appII + 1) * 35) Then
                            LENGTHstringa = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * appII, LENGTHstringa), F0, Brushes.Black, 148, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            I = I + 1
                        Else
                            LENGTHstringa = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (appII * 35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * appII, LENGTHstringa), F0, Brushes.Black, 148, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                        End If

                    Next
                    ' RIGHEfatte grows by the number of chunks, matching the extra lines taken
                    ' from I.
                    RIGHEfatte = RIGHEfatte + CONDIZIONE
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        S = 20
                        x = ""
                    Else
                        S = 0
                        x = ",00"
                    End If
                    'COSTO UNITARIO
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & x, F0, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + S, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        S = 20
                        x = ""
                    Else
                        S = 0
                        x = ",00"
                    End If
                    'TOTALE RIGA
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & x, F0, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + S, 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If


                End If

                'QUANTITA'
                If DataGridView1.Rows(RigaI).Cells(1).Value <> "0" Then
                    ' The quantity is cell 0 and cell 1 joined by a space, right-aligned near
                    ' x=460 using only cell 1's length. It is skipped when cell 1 is exactly "0".
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, F0, Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + (I * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                End If

            End If
            RigaI = RigaI + 1
        Next

        ' The VAT summary and totals are drawn only on the last page.
        If NumPagParziale >= NumPagine Then

            ' There are four buckets, one per rate configured in Principale.IVA1 to IVA4.
            Dim imponib1, imponib2, imponib3, imponib4, iva1, iva2, iva3, iva4, impSpeseAgg As Double
            Dim cadd As String
            Dim S1, ig, cadd0 As String
            Dim totImposta1, totImposta2, totImposta3, totImposta4 As Double
            imponib1 = 0
            imponib2 = 0
            imponib3 = 0
            imponib4 = 0
            iva1 = 0
            iva2 = 0
            iva3 = 0
            iva4 = 0
            impSpeseAgg = 0
            totImposta1 = 0
            totImposta2 = 0
            totImposta3 = 0
            totImposta4 = 0

            cadd0 = ""
            cadd = ""
            Dim tot, ii As Integer
            ' Each row's cell 6 text is matched against the four rate texts. A match adds cell 5
            ' to that bucket's taxable amount and cell 7 to its totImposta. The first matching
            ' Case wins, and a row matching none lands in no bucket.
            For ii = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(ii).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        imponib1 = imponib1 + DataGridView1.Rows(ii).Cells(5).Value
                        totImposta1 = totImposta1 + DataGridView1.Rows(ii).Cells(7).Value
                    Case Principale.IVA2.Text
                        imponib2 = imponib2 + DataGridView1.Rows(ii).Cells(5).Value
                        totImposta2 = totImposta2 + DataGridView1.Rows(ii).Cells(7).Value
                    Case Principale.IVA3.Text
                        imponib3 = imponib3 + DataGridView1.Rows(ii).Cells(5).Value
                        totImposta3 = totImposta3 + DataGridView1.Rows(ii).Cells(7).Value
                    Case Principale.IVA4.Text
                        imponib4 = imponib4 + DataGridView1.Rows(ii).Cells(5).Value
                        totImposta4 = totImposta4 + DataGridView1.Rows(ii).Cells(7).Value
                End Select
                impSpeseAgg = impSpeseAgg + DataGridView1.Rows(ii).Cells(7).Value
                ' The rate lines are drawn only on the loop's last pass. With an empty grid
                ' nothing is drawn here, and iva1 to iva4 stay 0 for the totals below.
                If ii = DataGridView1.RowCount - 1 Then

                    'Imponibile Aliquota 1
                    '---------------------------------------
                    s3 = imponib1.ToString.Substring(0, imponib1.ToString.IndexOf(",") + 2)
                    ' These checks expect the culture to write a comma as the decimal separator.
                    ' 12,5 has its comma second-to-last, so it is padded with "0" (S=10); 12 has
                    ' no comma and gets ",00". Without a comma, IndexOf is −1, so s3 is only the
                    ' first character, and its length drives the alignment.
                    If UBound(Split(imponib1, ",")) = 1 Then
                        If imponib1.ToString.LastIndexOf(",") = imponib1.ToString.Length - 2 Then
                            S = 10
                            x = "0"
                        ElseIf s3.LastIndexOf(",") = s3.Length - 1 Then
                            S = 20
                            x = "00"
                        Else
                            x = ""
                        End If
                    Else
                        S = 0
                        x = ",00"
                    End If


                    ' Only the first rate label carries ComboBox6's text after the "%".
                    e.Graphics.DrawString(Principale.IVA1.Text & "%" & ComboBox6.Text, F0, Brushes.Black, 97, 873)
                    e.Graphics.DrawString(imponib1 & x, F0, Brushes.Black, 210 - (Int(s3.ToString.Length) * 5) + S, 873)
                    S = 0

                    'Imposta Aliquota Primaria - Totali
                    '---------------------------------------
                    iva1 = ((imponib1 - totImposta1) / 100) * Principale.IVA1.Text
                    ' The tax is (taxable − totImposta) / 100 × rate, where the rate text is
                    ' converted implicitly. Taxable 200, totImposta 0 and rate "22" give 44.
                    ' Rounding to 2 places sends halves away from zero, so 0.125 becomes 0.13
                    ' rather than 0.12.
                    iva1 = Math.Round(iva1, 2, MidpointRounding.AwayFromZero)
                    S1 = iva1.ToString.Substring(0, iva1.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva1, ",")) = 1 Then
                        If iva1.ToString.LastIndexOf(",") = iva1.ToString.Length - 2 Then
                            S = 10
                            x = "0"
                        ElseIf S1.LastIndexOf(",") = S1.Length - 1 Then
                            S = 20
                            x = "00"
                        Else
                            x = ""
                        End If
                    Else
                        S = 0
                        x = ",00"
                    End If
                    ' The tax column ends near x=300. Here the offset uses the full length of
                    ' iva1's text.
                    e.Graphics.DrawString(iva1 & x, F0, Brushes.Black, 300 - (Int(iva1.ToString.Length) * 5) + S, 873)



                    'Imponibile Aliquota 2
                    '---------------------------------------
                    ig = imponib2.ToString.Substring(0, imponib2.ToString.IndexOf(",") + 2)
                    If UBound(Split(imponib2, ",")) = 1 Then
                        If imponib2.ToString.LastIndexOf(",") = imponib2.ToString.Length - 2 Then
                            S = 10
                            x = "0"
                        ElseIf ig.LastIndexOf(",") = ig.Length - 1 Then
                            S = 20
                            x = "00"
                        Else
                            x = ""
                        End If
                    Else
                        S = 0
                        x = ",00"
                    End If
                    ' The second to fourth rate labels print the rate and "%" only. Labels 3 and 4
                    ' start at x=90 instead of 97.
                    e.Graphics.DrawString(Principale.IVA2.Text & "%", F0, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(imponib2 & x, F0, Brushes.Black, 210 - (Int(ig.ToString.Length) * 5) + S, 895)

                    'Imposta Aliquota Secondaria - Totali
                    '---------------------------------------
                    iva2 = ((imponib2 - totImposta2) / 100) * Principale.IVA2.Text
                    ' Same formula and rounding as the first rate, applied to bucket 2.
                    iva2 = Math.Round(iva2, 2, MidpointRounding.AwayFromZero)
                    S1 = iva2.ToString.Substring(0, iva2.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva2, ",")) = 1 Then
                        If iva2.ToString.LastIndexOf(",") = iva2.ToString.Length - 2 Then
                            S = 10
                            x = "0"
                        ElseIf S1.LastIndexOf(",") = S1.Length - 1 Then
                            S = 20
                            x = "00"
                        Else
                            x = ""
                        End If
                    Else
                        S = 0
                        x = ",00"
                    End If
                    ' For this rate the offset uses S1, the text cut one digit after the comma,
                    ' rather than the full value.
                    e.Graphics.DrawString(iva2 & x, F0, Brushes.Black, 300 - (Int(S1.ToString.Length) * 5) + S, 895)

                    'Imponibile Aliquota 3
                    '---------------------------------------
                    s3 = imponib3.ToString.Substring(0, imponib3.ToString.IndexOf(",") + 2)
                    If UBound(Split(imponib3, ",")) = 1 Then
                        If imponib3.ToString.LastIndexOf(",") = imponib3.ToString.Length - 2 Then
                            S = 10
                            x = "0"
                        ElseIf s3.LastIndexOf(",") = s3.Length - 1 Then
                            S = 20
                            x = "00"
                        Else
                            x = ""
                        End If
                    Else
                        S = 0
                        x = ",00"
                    End If


                    e.Graphics.DrawString(Principale.IVA3.Text & "%", F0, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(imponib3 & x, F0, Brushes.Black, 210 - (Int(s3.ToString.Length) * 5) + S, 917)

                    'Imposta Aliquota Terziaria - Totali
                    '---------------------------------------
                    iva3 = ((imponib3 - totImposta3) / 100) * Principale.IVA3.Text
                    ' Same formula and rounding, applied to bucket 3.
                    iva3 = Math.Round(iva3, 2, MidpointRounding.AwayFromZero)
                    s3 = iva3.ToString.Substring(0, iva3.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva3, ",")) = 1 Then
                        If iva3.ToString.LastIndexOf(",") = iva3.ToString.Length - 2 Then
                            S = 10
                            x = "0"
                        ElseIf s3.LastIndexOf(",") = s3.Length - 1 Then
                            S = 20
                            x = "00"
                        Else
                            x = ""
                        End If
                    Else
                        S = 0
                        x = ",00"
                    End If
                    e.Graphics.DrawString(iva3 & x, F0, Brushes.Black, 300 - (Int(s3.ToString.Length) * 5) + S, 917)

                    'Imponibile Aliquota 4
                    '---------------------------------------
                    s3 = imponib4.ToString.Substring(0, imponib4.ToString.IndexOf(",") + 2)
                    ' The comma test splits s3, which keeps the comma and one digit, so the
                    ' outcome matches testing imponib4 itself.
                    If UBound(Split(s3, ",")) = 1 Then
                        If imponib4.ToString.LastIndexOf(",") = imponib4.ToString.Length - 2 Then
                            S = 10
                            x = "0"
                        ElseIf s3.LastIndexOf(",") = s3.Length - 1 Then
                            S = 20
                            x = "00"
                        Else
                            x = ""
                        End If
                    Else
                        S = 0
                        x = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA4.Text & "%", F0, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(imponib4 & x, F0, Brushes.Black, 210 - (Int(s3.ToString.Length) * 5) + S, 939)

                    'Imposta Aliquota Quaternaria - Totali
                    '---------------------------------------
                    iva4 = ((imponib4 - totImposta4) / 100) * Principale.IVA4.Text
                    ' Same formula and rounding, applied to bucket 4.
                    iva4 = Math.Round(iva4, 2, MidpointRounding.AwayFromZero)
                    s3 = iva4.ToString.Substring(0, iva4.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva4, ",")) = 1 Then
                        If iva4.ToString.LastIndexOf(",") = iva4.ToString.Length - 2 Then
                            S = 10
                            x = "0"
                        ElseIf s3.LastIndexOf(",") = s3.Length - 1 Then
                            S = 20
                            x = "00"
                        Else
                            x = ""
                        End If
                    Else
                        S = 0
                        x = ",00"
                    End If
                    e.Graphics.DrawString(iva4 & x, F0, Brushes.Black, 300 - (Int(s3.ToString.Length) * 5) + S, 939)
                End If
            Next
            'Totale Imposta
            '---------------------------------------
            impSpeseAgg = totImposta1 + totImposta2 + totImposta3 + totImposta4
            ' impSpeseAgg is reassigned here as the sum of the four buckets' totImposta and drawn
            ' at y=807 ending near x=250.
            S1 = impSpeseAgg.ToString.Substring(0, impSpeseAgg.ToString.IndexOf(",") + 2)
            If UBound(Split(impSpeseAgg, ",")) = 1 Then
                If impSpeseAgg.ToString.LastIndexOf(",") = impSpeseAgg.ToString.Length - 2 Then
                    S = 10
                    x = "0"
                ElseIf S1.LastIndexOf(",") = S1.Length - 1 Then
                    S = 20
                    x = "00"
                Else
                    x = ""
                End If
            Else
                S = 0
                x = ",00"
            End If
            e.Graphics.DrawString(impSpeseAgg & x, F0, Brushes.Black, 250 - (Int(S1.ToString.Length) * 5) + S, 807)

            'Imponibile
            '------------------------------------------
            Dim tot0 As Object
            ' The taxable total across the four buckets is printed at y=807 near the left edge.
            ' Rows in no bucket are not included.
            tot0 = imponib1 + imponib2 + imponib3 + imponib4
            cadd0 = tot0.ToString.Substring(0, tot0.ToString.IndexOf(",") + 2)
            If UBound(Split(tot0, ",")) = 1 Then
                If tot0.ToString.LastIndexOf(",") = tot0.ToString.Length - 2 Then
                    S = 10
                    x = "0"
                ElseIf cadd0.LastIndexOf(",") = cadd0.Length - 1 Then
                    S = 20
                    x = "00"
                Else
                    x = ""
                End If
            Else
                S = 0
                x = ",00"
            End If
            e.Graphics.DrawString(tot0 & x, F0, Brushes.Black, 90 - (Int(cadd0.ToString.Length) * 5) + S, 807)

            'Acconti - Rivalse - Cassa
            '------------------------------------------
            Dim caddNum As Double
            ' The net amount is the taxable total minus the summed totImposta, plus the three
            ' deduction boxes: 1000 - 100 + 10 + 20 + 0 = 930. CDbl needs each box to hold a
            ' number in the current culture or be empty (0); other text raises an error and jumps to L0.
            caddNum = (tot0 - impSpeseAgg) + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1)
            ' The net amount is padded like the other totals and right-aligned against x=700 on
            ' the y=807 row.
            cadd = caddNum.ToString.Substring(0, caddNum.ToString.IndexOf(",") + 2)
            If UBound(Split(caddNum, ",")) = 1 Then
                If caddNum.ToString.LastIndexOf(",") = caddNum.ToString.Length - 2 Then
                    S = 10
                    x = "0"
                ElseIf cadd.LastIndexOf(",") = cadd.Length - 1 Then
                    S = 20
                    x = "00"
                Else
                    x = ""
                End If
            Else
                S = 0
                x = ",00"
            End If
            e.Graphics.DrawString(caddNum & x, F0, Brushes.Black, 700 - (Int(caddNum.ToString.Length) * 5) + S, 807)

            'Totale Imposta
            '---------------------------------------
            Dim tot2 As Double
            ' The tax total is the sum of the four already-rounded rate taxes, printed ending near
            ' x=595 on the y=840 row.
            tot2 = iva1 + iva2 + iva3 + iva4
            Dim S2 As String
            S2 = tot2.ToString.Substring(0, tot2.ToString.IndexOf(",") + 2)
            If UBound(Split(tot2, ",")) = 1 Then
                If tot2.ToString.LastIndexOf(",") = tot2.ToString.Length - 2 Then
                    S = 10
                    x = "0"
                ElseIf S2.LastIndexOf(",") = S2.Length - 1 Then
                    S = 20
                    x = "00"
                Else
                    x = ""
                End If
            Else
                S = 0
                x = ",00"
            End If
            e.Graphics.DrawString(tot2 & x, F0, Brushes.Black, 595 - (Int(S2.ToString.Length) * 5) + S, 840)

            'Totale Documento
            '------------------------------------------
            Dim TOTAL As Object
            TOTAL = caddNum + tot2
            ' The value printed as the document total is read from DataGridView3 at column 1, row
            ' 0, and replaces the sum assigned on the line before.
            TOTAL = DataGridView3(1, 0).Value
            ' Uses the same one-comma rule as the row amounts: a value with decimals is printed as
            ' is, otherwise ",00" is added.
            If UBound(Split(TOTAL, ",")) = 1 Then
                S = 20
                x = ""
            Else
                S = 0
                x = ",00"
            End If
            e.Graphics.DrawString(TOTAL & x, F0, Brushes.Black, 700 - (Int(TOTAL.ToString.Length) * 5) + S, 840)

            'SPESE ESTERNE
            '------------------------------------------------
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                ' The three boxes print exactly as typed, plus padding, at the fixed x positions
                ' 100, 250 and 430, so S does not move them. An empty box splits to a single
                ' element and prints as ",00".
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    S = 10
                    x = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    S = 20
                    x = "00"
                Else
                    x = ""
                End If
            Else
                S = 0
                x = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & x, F0, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    S = 10
                    x = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    S = 20
                    x = "00"
                Else
                    x = ""
                End If
            Else
                S = 0
                x = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & x, F0, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    S = 10
                    x = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    S = 20
                    x = "00"
                Else
                    x = ""
                End If
            Else
                S = 0
                x = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & x, F0, Brushes.Black, 430, 840)


            ' Last page: the job ends here and every paging field is reset for the next run.
            e.HasMorePages = False

            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            ' This is recomputed for the next print run, and each grid row needs (length - 1) \ 35
            ' + 1 lines.
            For tot = 0 To DataGridView1.Rows.Count - 1
                ' NumeroRighe must be computed the same way the row loop consumes lines, or the
                ' page windows and the totals page will not line up.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(tot).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next
            ' With 25 lines per page, 50 lines give Int(2.99)=2 pages and 51 lines give
            ' Int(3.03)=3. The −0.01 keeps an exact multiple from adding a page, and 0 lines give
            ' 0 pages.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else
            ' Asking for another page makes the print engine call this handler again, with the
            ' page counter already advanced.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' Fonts are disposed only on this normal path; the error path at L0 exits before reaching
        ' here.
        F.Dispose()
        F0.Dispose()
        F1.Dispose()
        F2.Dispose()
        F3.Dispose()
        F4.Dispose()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Normal flow also reaches L0 after the close above. Err.Number is 0 then, so the block is skipped
' and the handler ends.
L0:
        If Err.Number Then
            ' Closing the connection also closes the header reader if the error came before it was
            ' closed.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Resetting the paging fields lets the next print start from the first page and first
            ' row. NumeroRighe and NumPagine are left as they are.
            STARTC = 0 : ENDC = 0 : NumPagParziale = 1 : RIGHEfatte = 0 : RigaI = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the application's startup folder,
            ' creating the file if needed. The line records the day/month/year and hour:minute,
            ' the error number, Erl, the form name and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            ' HasMorePages defaults to False for each page, so when no earlier statement on this
            ' page set it, the print job ends here.
            Exit Sub
        End If
    End Sub


End Class
