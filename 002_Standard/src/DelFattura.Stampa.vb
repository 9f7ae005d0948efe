' Draws one page of an invoice on a print page, using the open invoice's form fields, its grid
' rows and its letterhead row in the database. Each call draws a background image, the issuer
' header, the customer block, the invoice number, date and page, then up to 20 detail rows. Each
' call on the last page also draws the per-rate taxable and tax amounts and the invoice totals.
' The class-level counters STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte
' carry the position from one PrintPage call to the next, and are reset at the end of the last
' page and after an error so the next print starts again at page one. Amounts are aligned by
' estimating about 5 pixels per character and by padding decimals on the text.
Imports System.Data.OleDb
Imports System.Math
Imports System.IO


Partial Public Class DelFattura
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Raised once per page by PrintDocument2; setting e.HasMorePages to True makes the print run
    ''' call it again. The row window and the page number drawn therefore come from the shared
    ''' counters and not from local state.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Until the later On Error GoTo, a failing statement is skipped and the next one runs. For
        ' example, if no letterhead row exists, the reads of Read8 fail and their lines are passed
        ' over, so the header may be partly or wholly blank while the rest of the page still
        ' prints.
        On Error Resume Next

        Dim IDFattura As Integer
        Dim StringaA As String
        Dim Cmd7 As New OleDb.OleDbCommand


        ' The connection is closed again at the end of the page, on the normal path and also
        ' after a jump to L0.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()


        Cmd7.Connection = objConnection

        Dim X As Integer = 0
        Dim Y As String

        ' Font12 is a regular 10-point font like Font10. Every font created here is disposed at
        ' the end of the method, after L0, so both the normal path and the error path release
        ' them.
        Dim Font8 As New Font("Arial", 8)
        Dim Font10 As New Font("Arial", 10)
        Dim Font11 As New Font("Arial", 11, FontStyle.Bold)
        Dim Font12 As New Font("Arial", 10)
        Dim Font16 As New Font("Arial", 16, FontStyle.Bold)
        Dim Font7 As New Font("Arial", 7, FontStyle.Bold)

        'STAMPA BACKGROUND
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        Dim IMGintestazione As String



        ' INDIRIZZO Social con IMMAGINE
        Dim Cmd8 As OleDb.OleDbCommand
        Dim Read8 As OleDb.OleDbDataReader
        Dim Cmd9 As OleDb.OleDbCommand
        Dim Read9 As OleDb.OleDbDataReader
        ' The invoice is identified by the number, year and numbering series chosen in ComboBox7,
        ' ComboBox1 and ComboBox10. The first matching row's ID then selects the letterhead row.
        StringaA = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione =?)"
        Cmd9 = New OleDb.OleDbCommand(StringaA, objConnection)
        Cmd9.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        Cmd9.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        Cmd9.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Read9 = Cmd9.ExecuteReader()
        Read9.Read()
        ' If the query returns no row, this read fails and is skipped under Resume Next, and
        ' IDFattura keeps its starting value of 0.
        IDFattura = Read9(0)
        Read9.Close()

        'prima cerca l'immagine 
        StringaA = "Select * FROM IntestazioneFattura Where Fattura=" & IDFattura
        ' IDFattura is an Integer, so concatenating it into the SQL text yields only digits.
        Cmd8 = New OleDb.OleDbCommand(StringaA, objConnection)


        Read8 = Cmd8.ExecuteReader()
        Read8.Read()

        ' Column 10 of the letterhead row holds a file path. Its existence on disk chooses between
        ' two layouts: a logo with small 7-point text under it, or larger 11-point bold text alone
        ' at the top left.
        IMGintestazione = Read8(10)

        If IO.File.Exists(IMGintestazione) = True Then

            ' Image.FromFile keeps the file open until the image is disposed. Disposing it right
            ' after drawing releases the file before the next page loads it again.
            Dim LogoImg As Image = Image.FromFile(IMGintestazione)
            e.Graphics.DrawImage(LogoImg, (40), (10), (200), (100))
            LogoImg.Dispose()
            StringaA = Read8(1).ToString()
            e.Graphics.DrawString(StringaA, Font7, Brushes.Black, 40, 111)
            'NUMERO
            StringaA = Read8(2).ToString() & "   N° " & Read8(3).ToString()
            e.Graphics.DrawString(StringaA, Font7, Brushes.Black, 40, 121)

            StringaA = "CAP " & Read8(4).ToString() & " - " & Read8(5).ToString() & " - " & Read8(6).ToString()
            e.Graphics.DrawString(StringaA, Font7, Brushes.Black, 40, 131)

            StringaA = "Piva " & Read8(7).ToString() & " - CF " & Read8(8).ToString()
            e.Graphics.DrawString(StringaA, Font7, Brushes.Black, 40, 141)
            ' The health registration line is drawn only when column 9 is not empty. It sits 10
            ' pixels below the tax line in the logo layout and 20 pixels below it in the text
            ' layout.
            If Read8(9).ToString() <> "" Then
                StringaA = "Reg. Sanità N° " & Read8(9).ToString()
                e.Graphics.DrawString(StringaA, Font7, Brushes.Black, 40, 151)
            End If
        Else
            'TESTO INTESTAZIONE STAMPATO PARTE SINISTRA SOPRA
            StringaA = Read8(1).ToString()
            e.Graphics.DrawString(StringaA, Font11, Brushes.Black, 40, 20)
            'NUMERO
            StringaA = Read8(2).ToString() & "   N° " & Read8(3).ToString()
            e.Graphics.DrawString(StringaA, Font11, Brushes.Black, 40, 45)

            StringaA = "CAP " & Read8(4).ToString() & " - " & Read8(5).ToString() & " - " & Read8(6).ToString()
            e.Graphics.DrawString(StringaA, Font11, Brushes.Black, 40, 70)

            StringaA = "Piva " & Read8(7).ToString() & " - CF " & Read8(8).ToString()
            e.Graphics.DrawString(StringaA, Font11, Brushes.Black, 40, 95)
            If Read8(9).ToString() <> "" Then
                StringaA = "Reg. Sanità N° " & Read8(9).ToString()
                e.Graphics.DrawString(StringaA, Font11, Brushes.Black, 40, 115)
            End If

        End If

        ' The REA line is drawn when column 15, with trailing spaces removed, is not empty; the
        ' number shown comes from column 12. It is placed at a fixed position in both layouts.
        If Read8(15).ToString().TrimEnd(" "c) <> "" Then
            StringaA = "REA N° " & Read8(12).ToString()
            e.Graphics.DrawString(StringaA, Font10, Brushes.Black, 40, 135)
        End If

        ' The reader must be closed before the connection is closed at the end of the page.
        Read8.Close()


        'CLIENTE
        'TESTO PARTE SINISTRA SOPRA
        On Error GoTo L0
        ' From the preceding On Error GoTo onward, any error jumps straight to L0. The rest of the
        ' page is then skipped, the error is shown and logged, and the page counters and the
        ' connection are reset there.
        StringaA = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(StringaA, Font10, Brushes.Black, 450, 40)

        StringaA = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(StringaA, Font10, Brushes.Black, 450, 60)

        StringaA = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(StringaA, Font10, Brushes.Black, 450, 80)


        'PARTE ALTO TESTO               
        'TELEFONO O ALTRO          
        StringaA = TextBox8.Text
        e.Graphics.DrawString(StringaA, Font10, Brushes.Black, 505, 175)
        'TELEFONO O ALTRO          
        StringaA = TextBox9.Text
        e.Graphics.DrawString(StringaA, Font8, Brushes.Black, 640, 175)


        '----------------------------------------------------------------
        'DATA
        Dim NewDataF As Date = CDate(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)
        '----------------------------------------------------------------

        StringaA = "Fattura"
        e.Graphics.DrawString(StringaA, Font10, Brushes.Black, 40, 175)

        ' For invoices of years before 2013, the number is drawn as number/series at a fixed x =
        ' 210. From 2013 on, the year is inserted as number/year/series. A series of a single
        ' space counts as no series, so only number/year is printed.
        If Int(ComboBox1.Text) < 2013 Then
            If ComboBox10.Text <> " " Then
                StringaA = ComboBox7.Text & "/" & ComboBox10.Text
            Else
                StringaA = ComboBox7.Text
            End If
            e.Graphics.DrawString(StringaA, Font10, Brushes.Black, (210), (175))
        Else
            If ComboBox10.Text <> " " Then
                StringaA = ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox10.Text
            Else
                StringaA = ComboBox7.Text & "/" & ComboBox1.Text
            End If
            ' The text is right-aligned near x = 210 by taking 5 pixels per character. For
            ' example, "15/2014/A" has 9 characters and starts at 210 - 45 = 165.
            e.Graphics.DrawString(StringaA, Font10, Brushes.Black, (210 - CInt(StringaA.Length * 5)), (175))
        End If
        ' NewDataF is built from GIORNO and the month and year combo boxes and parsed in the
        ' current culture. Assigning it to a String writes it back in the culture's short date
        ' form.
        StringaA = CDate(NewDataF)
        e.Graphics.DrawString(StringaA, Font10, Brushes.Black, (280), (175))

        'Numero Pagina
        StringaA = NumPagParziale & "/" & NumPagine
        ' The page shows the page currently being drawn over the total page count, for example
        ' "2/3".
        e.Graphics.DrawString(StringaA, Font10, Brushes.Black, (375), (175))

        StringaA = ComboBox4.Text
        e.Graphics.DrawString(StringaA, Font10, Brushes.Black, (40), (240))

        'SCONTO COMMERCIALE
        If TextBox23.Text <> "" Then
            StringaA = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(StringaA, Font10, Brushes.Black, (40), (205))
        End If
        'IVA per cassa
        If (CheckBox4.Checked = True) Then
            StringaA = "Iva per Cassa"
            e.Graphics.DrawString(StringaA, Font10, Brushes.Black, (265), (205))
        End If

        'IVA % in caso di esenzione IVA
        If ComboBox6.Visible = True Then
            StringaA = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            ' The exemption line appears only while ComboBox6 is visible, so the form's own
            ' control state decides whether it prints.
            e.Graphics.DrawString(StringaA, Font10, Brushes.Black, (40), (963))
        End If

        'MARCATURA
        If CheckBox5.Checked = True Then
            StringaA = "Prodotto con marcatura"
            e.Graphics.DrawString(StringaA, Font10, Brushes.Black, (40), (1010))
            ' The marking image is drawn in a 50 by 30 box at (200, 1000). The four lines that
            ' follow trace a border around that exact rectangle.
            e.Graphics.DrawImage(PictureBox7.Image, (200), (1000), (50), (30))
            Dim pp1 As New Point(200, 1000)
            Dim pp2 As New Point(250, 1000)
            Dim pp3 As New Point(250, 1030)
            Dim pp4 As New Point(200, 1030)
            e.Graphics.DrawLine(Pens.Black, pp1, pp2)
            e.Graphics.DrawLine(Pens.Black, pp2, pp3)
            e.Graphics.DrawLine(Pens.Black, pp3, pp4)
            e.Graphics.DrawLine(Pens.Black, pp4, pp1)
        End If


        ' The row window moves forward by 20 on each page, starting where the last page stopped.
        ' On the last page the window ends at NumeroRighe instead. With 45 rows and 3 pages the
        ' windows are 0 to 19, 20 to 39 and 40 to 44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' Each row's vertical position is 280 + x1V * 25, moved up by 500 pixels (20 rows of 25)
        ' for each earlier page. Row 23 on page 2 lands at 280 + 575 - 500 = 355, the fourth slot
        ' on the page.
        For x1V As Integer = STARTC To ENDC - 1

            'parte descrizione righe fatture
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                'CODICE ARTICOLO
                If DataGridView1.Rows(x1V).Cells(1).Value <> "0" Then
                    ' The code cell is drawn only when cell 1 is not "0". It is right-aligned near
                    ' x = 460 using the length of cell 1 at 5 pixels per character.
                    e.Graphics.DrawString(DataGridView1.Rows(x1V).Cells(0).Value & " " & DataGridView1.Rows(x1V).Cells(1).Value, Font10, Brushes.Black, 460 - CInt(DataGridView1.Rows(x1V).Cells(1).Value.ToString().Length) * 5, 280 + (x1V * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If
                'DESCRIZIONE libera
                e.Graphics.DrawString(DataGridView1.Rows(x1V).Cells(2).Value, Font10, Brushes.Black, 40, 280 + (x1V * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Descriptions longer than 36 characters use the 8-point font so that more text
                ' fits in the same column.
                If DataGridView1.Rows(x1V).Cells(3).Value.ToString().Length > 36 Then
                    e.Graphics.DrawString(DataGridView1.Rows(x1V).Cells(3).Value, Font8, Brushes.Black, 148, 280 + (x1V * 25) - ((NumPagParziale - 1) * 20 * 25))
                Else
                    e.Graphics.DrawString(DataGridView1.Rows(x1V).Cells(3).Value, Font10, Brushes.Black, 148, 280 + (x1V * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If

                'NUMERO MIGLIAIA AGGIUSTAMENTO
                If Split(DataGridView1.Rows(x1V).Cells(4).Value.ToString(), ",").GetUpperBound(0) = 1 Then
                    ' A value with exactly one comma already has decimals, so nothing is added and
                    ' the text moves 20 pixels right. Otherwise ",00" is appended. For example,
                    ' "12" prints as "12,00" at 580 - 10 = 570, and "12,50" prints at 580 - 25 +
                    ' 20 = 575.
                    X = 20
                    Y = ""
                Else
                    X = 0
                    Y = ",00"
                End If
                'PREZZO UNITARIO
                If DataGridView1.Rows(x1V).Cells(4).Value <> "0,00" Then

                    ' A unit price of exactly "0,00" leaves the price cell blank, so rows that
                    ' hold only text show no price.
                    e.Graphics.DrawString(DataGridView1.Rows(x1V).Cells(4).Value & Y, Font10, Brushes.Black, 580 - CInt(DataGridView1.Rows(x1V).Cells(4).Value.ToString().Length) * 5 + X, 280 + (x1V * 25) - ((NumPagParziale - 1) * 20 * 25))

                End If

                'NUMERO MIGLIAIA AGGIUSTAMENTO
                If Split(DataGridView1.Rows(x1V).Cells(5).Value.ToString(), ",").GetUpperBound(0) = 1 Then
                    X = 20
                    Y = ""
                Else
                    X = 0
                    Y = ",00"
                End If

                'Importo
                If DataGridView1.Rows(x1V).Cells(5).Value <> "0,00" Then
                    ' The row amount uses the same comma test and blank-on-"0,00" rule as the unit
                    ' price, aligned near x = 700.
                    e.Graphics.DrawString(DataGridView1.Rows(x1V).Cells(5).Value & Y, Font10, Brushes.Black, 700 - CInt(DataGridView1.Rows(x1V).Cells(5).Value.ToString().Length) * 5 + X, 280 + (x1V * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If

                ' RIGHEfatte records how many rows have been drawn. The test above skips any index
                ' at or beyond NumeroRighe, so a window can never draw a row twice.
                RIGHEfatte = x1V + 1
            End If
        Next

        ' The totals block prints only on the last page. Earlier pages end in the Else branch,
        ' which asks for another page.
        If NumPagParziale >= NumPagine Then

            Dim ImponIva1 As Double = 0
            Dim ImponIva2 As Double = 0
            Dim ImponIva3 As Double = 0
            Dim ImponIva4 As Double = 0
            Dim Imposta1 As Double = 0
            Dim Imposta2 As Double = 0
            Dim Imposta3 As Double = 0
            Dim Imposta4 As Double = 0
            Dim Imposta1toStamp As String
            Dim Imposta2toStamp As String
            Dim Imposta3toStamp As String
            Dim Imposta4toStamp As String
            Dim ImponIva1toStamp As String
            Dim ImponIva2toStamp As String
            Dim ImponIva3toStamp As String
            Dim ImponIva4toStamp As String
            Dim TotaleImposte As Double = 0

            Dim Imposta1tot As Double = 0
            Dim Imposta2tot As Double = 0
            Dim Imposta3tot As Double = 0
            Dim Imposta4tot As Double = 0
            Dim TotPagNoIva As String = ""
            Dim TotMerce As String = ""
            Dim TotImponIva As Object
            Dim TotPagDaFAT As String
            Dim TotImpos As String
            Dim x2V As Integer


            ' The sums always cover every grid row, whatever page window was used. That way the
            ' totals on the last page include the rows printed on earlier pages.
            For x2V = 0 To (DataGridView1.RowCount - 1)

                Select Case DataGridView1.Rows(x2V).Cells(6).Value.ToString()

                    ' Column 6 holds the row's VAT rate as text. It is compared with the text form
                    ' of FIVA1 to FIVA4, and rows matching none of the four rates feed no per-rate
                    ' bucket.
                    Case FIVA1.ToString()

                        'calcolo imponibile e Imposte totali
                        ImponIva1 += CDbl(DataGridView1.Rows(x2V).Cells(5).Value)
                        Imposta1tot += CDbl(DataGridView1.Rows(x2V).Cells(7).Value)

                    Case FIVA2.ToString()

                        ImponIva2 += CDbl(DataGridView1.Rows(x2V).Cells(5).Value)
                        Imposta2tot += CDbl(DataGridView1.Rows(x2V).Cells(7).Value)

                    Case FIVA3.ToString()

                        ImponIva3 += CDbl(DataGridView1.Rows(x2V).Cells(5).Value)
                        Imposta3tot += CDbl(DataGridView1.Rows(x2V).Cells(7).Value)

                    Case FIVA4.ToString()

                        ImponIva4 += CDbl(DataGridView1.Rows(x2V).Cells(5).Value)
                        Imposta4tot += CDbl(DataGridView1.Rows(x2V).Cells(7).Value)

                End Select

                ' Column 7 holds the row's tax amount; column 5 holds the amount that is summed as
                ' the taxable base for each rate.
                TotaleImposte += CDbl(DataGridView1.Rows(x2V).Cells(7).Value)

                ' On the last page ENDC equals NumeroRighe. When that matches the grid's row
                ' count, this test fires on the final iteration, after every row has been added to
                ' the sums. The rate lines are then drawn once, with complete totals.
                If x2V = ENDC - 1 Then


                    ' The cut keeps the integer part plus the first decimal, and is used only to
                    ' measure width for alignment: 1234,56 gives "1234,5". Without a comma,
                    ' the whole text is kept.
                    Imposta1toStamp = Mid(ImponIva1, 1, InStr(ImponIva1 & ",", ",") + 1)

                    '----------------------------------------------------------------
                    ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
                    If Split(ImponIva1, ",").GetUpperBound(0) = 1 Then
                        ' Only the amount's text form is tested, so the checks rely on the current
                        ' culture writing decimals with a comma. For 1234,5 the cut is "1234,5",
                        ' the comma sits second from the end, so X = 10. The full text also ends
                        ' in one decimal, so Y = "0", and "1234,50" is drawn at 210 - 30 + 10 =
                        ' 190.
                        If Imposta1toStamp.LastIndexOf(",") = Imposta1toStamp.Length - 2 Then
                            X = 10
                            If CStr(ImponIva1).LastIndexOf(",") = CStr(ImponIva1).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf Imposta1toStamp.LastIndexOf(",") = Imposta1toStamp.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If


                    e.Graphics.DrawString(FIVA1.ToString() & "% " & ComboBox6.Text, Font10, Brushes.Black, 54, 873)
                    ' The taxable amount for each rate is right-aligned near x = 210. The tax
                    ' amount for the same rate is aligned near x = 300 on the same line.
                    e.Graphics.DrawString(ImponIva1.ToString() & Y, Font10, Brushes.Black, 210 - CInt(Imposta1toStamp.ToString().Length) * 5 + X, 873)
                    X = 0
                    Imposta1 = "0,00"
                    e.Graphics.DrawString(Imposta1 & ",00", Font10, Brushes.Black, 300 - CInt(Imposta1.ToString().Length) * 5 + X, 873)

                    Imposta2toStamp = Mid(ImponIva2, 1, InStr(ImponIva2 & ",", ",") + 1)

                    '----------------------------------------------------------------
                    ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
                    If Split(ImponIva2, ",").GetUpperBound(0) = 1 Then
                        If Imposta2toStamp.LastIndexOf(",") = Imposta2toStamp.Length - 2 Then
                            X = 10
                            If CStr(ImponIva2).LastIndexOf(",") = CStr(ImponIva2).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf Imposta2toStamp.LastIndexOf(",") = Imposta2toStamp.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If


                    e.Graphics.DrawString(FIVA2.ToString() & "%", Font10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(ImponIva2.ToString() & Y, Font10, Brushes.Black, 210 - CInt(Imposta2toStamp.ToString().Length) * 5 + X, 895)
                    ' The tax is the rate applied to the bucket's amount minus its summed row
                    ' taxes. For example, with 122 in the bucket, 22 of summed tax and a rate of
                    ' 22, the result is (122 - 22) / 100 * 22 = 22. The next step rounds it to 2
                    ' decimals, with halves rounded away from zero.
                    Imposta2 = ((ImponIva2 - Imposta2tot) / 100) * FIVA2
                    '----------------------------
                    Imposta2 = Round(Imposta2, 2, MidpointRounding.AwayFromZero)
                    '-------------------------

                    Imposta2toStamp = Mid(Imposta2, 1, InStr(Imposta2 & ",", ",") + 1)

                    '----------------------------------------------------------------
                    ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
                    If Split(Imposta2, ",").GetUpperBound(0) = 1 Then
                        If Imposta2toStamp.LastIndexOf(",") = Imposta2toStamp.Length - 2 Then
                            X = 10
                            If CStr(Imposta2).LastIndexOf(",") = CStr(Imposta2).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf Imposta2toStamp.LastIndexOf(",") = Imposta2toStamp.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If

                    ' The formatted tax is drawn on the line of its rate, at y = 895 for FIVA2;
                    ' FIVA3 and FIVA4 use 917 and 939.
                    e.Graphics.DrawString(Imposta2 & Y, Font10, Brushes.Black, 300 - CInt(Imposta2toStamp.ToString().Length) * 5 + X, 895)

                    Imposta3toStamp = Mid(ImponIva3, 1, InStr(ImponIva3 & ",", ",") + 1)

                    '----------------------------------------------------------------
                    ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
                    If Split(ImponIva3, ",").GetUpperBound(0) = 1 Then
                        If Imposta3toStamp.LastIndexOf(",") = Imposta3toStamp.Length - 2 Then
                            X = 10
                            If CStr(ImponIva3).LastIndexOf(",") = CStr(ImponIva3).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf Imposta3toStamp.LastIndexOf(",") = Imposta3toStamp.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA3.ToString() & "%", Font10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(ImponIva3.ToString() & Y, Font10, Brushes.Black, 210 - CInt(Imposta3toStamp.ToString().Length) * 5 + X, 917)
                    ' Same derivation as for FIVA2. It is rounded before formatting, so at most
                    ' two decimals reach the text and the width checks.
                    Imposta3 = ((ImponIva3 - Imposta3tot) / 100) * FIVA3
                    '------------------------------------
                    Imposta3 = Round(Imposta3, 2, MidpointRounding.AwayFromZero)
                    '------------------------------------
                    Imposta3toStamp = Mid(Imposta3, 1, InStr(Imposta3 & ",", ",") + 1)

                    '----------------------------------------------------------------
                    ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
                    If Split(Imposta3, ",").GetUpperBound(0) = 1 Then
                        If Imposta3toStamp.LastIndexOf(",") = Imposta3toStamp.Length - 2 Then
                            X = 10
                            If CStr(Imposta3).LastIndexOf(",") = CStr(Imposta3).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf Imposta3toStamp.LastIndexOf(",") = Imposta3toStamp.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If

                    ' The tax for FIVA3 is drawn on its rate line at y = 917.
                    e.Graphics.DrawString(Imposta3 & Y, Font10, Brushes.Black, 300 - CInt(Imposta3toStamp.ToString().Length) * 5 + X, 917)

                    Imposta4toStamp = Mid(ImponIva4, 1, InStr(ImponIva4 & ",", ",") + 1)

                    '----------------------------------------------------------------
                    ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
                    If Split(Imposta4toStamp, ",").GetUpperBound(0) = 1 Then
                        If Imposta4toStamp.LastIndexOf(",") = Imposta4toStamp.Length - 2 Then
                            X = 10
                            If CStr(ImponIva4).LastIndexOf(",") = CStr(ImponIva4).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf Imposta4toStamp.LastIndexOf(",") = Imposta4toStamp.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA4.ToString() & "%", Font10, Brushes.Black, 90, 939)
                    ' The FIVA4 taxable amount is placed on its rate line at y = 939, using the
                    ' cut text computed above for its width.
                    e.Graphics.DrawString(ImponIva4.ToString() & Y, Font10, Brushes.Black, 210 - CInt(Imposta4toStamp.ToString().Length) * 5 + X, 939)
                    Imposta4 = ((ImponIva4 - Imposta4tot) / 100) * FIVA4
                    '---------------------------
                    Imposta4 = Round(Imposta4, 2, MidpointRounding.AwayFromZero)
                    '----------------------------
                    Imposta4toStamp = Mid(Imposta4, 1, InStr(Imposta4 & ",", ",") + 1)

                    '----------------------------------------------------------------
                    ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
                    If Split(Imposta4, ",").GetUpperBound(0) = 1 Then
                        If Imposta4toStamp.LastIndexOf(",") = Imposta4toStamp.Length - 2 Then
                            X = 10
                            If CStr(Imposta4).LastIndexOf(",") = CStr(Imposta4).Length - 2 Then Y = "0" Else Y = ""
                        ElseIf Imposta4toStamp.LastIndexOf(",") = Imposta4toStamp.Length - 1 Then
                            X = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0
                        Y = ",00"
                    End If

                    ' The FIVA4 tax is drawn on the same line as its taxable amount.
                    e.Graphics.DrawString(Imposta4 & Y, Font10, Brushes.Black, 300 - CInt(Imposta4toStamp.ToString().Length) * 5 + X, 939)


                End If

            Next

            ' Only rows whose rate matched one of the four buckets count in the tax total printed
            ' below.
            TotaleImposte = Imposta1tot + Imposta2tot + Imposta3tot + Imposta4tot


            ' The same integer-plus-one-decimal cut is used here, to measure width for the total
            ' tax drawn near x = 250 at y = 807.
            TotImpos = Mid(TotaleImposte, 1, InStr(TotaleImposte & ",", ",") + 1)


            '----------------------------------------------------------------
            ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
            If Split(TotaleImposte, ",").GetUpperBound(0) = 1 Then
                If TotImpos.LastIndexOf(",") = TotImpos.Length - 2 Then
                    X = 10
                    If CStr(TotaleImposte).LastIndexOf(",") = CStr(TotaleImposte).Length - 2 Then Y = "0" Else Y = ""
                ElseIf TotImpos.LastIndexOf(",") = TotImpos.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If

            ' The total tax shares the y = 807 line with the combined taxable amount on the left
            ' and the goods total on the right.
            e.Graphics.DrawString(TotaleImposte & Y, Font10, Brushes.Black, 250 - CInt(TotImpos.Length) * 5 + X, 807)

            ' TotImponIva is declared as Object and holds the Double sum. Split and Mid then work
            ' on its text form in the current culture.
            TotImponIva = ImponIva1 + ImponIva2 + ImponIva3 + ImponIva4
            TotPagNoIva = Mid(TotImponIva, 1, InStr(TotImponIva & ",", ",") + 1)
            '----------------------------------------------------------------
            ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
            If Split(TotImponIva, ",").GetUpperBound(0) = 1 Then
                If TotPagNoIva.LastIndexOf(",") = TotPagNoIva.Length - 2 Then
                    X = 10
                    If CStr(TotImponIva).LastIndexOf(",") = CStr(TotImponIva).Length - 2 Then Y = "0" Else Y = ""
                ElseIf TotPagNoIva.LastIndexOf(",") = TotPagNoIva.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If

            ' The combined taxable amount is right-aligned near x = 90.
            e.Graphics.DrawString(TotImponIva & Y, Font10, Brushes.Black, 90 - CInt(TotPagNoIva.ToString().Length) * 5 + X, 807)

            'totale merce
            'imponibile
            'trasporto 
            'spese imballo
            Dim TTotMerce As Double = ((TotImponIva - TotaleImposte) + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text * 1)) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text * 1)) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text * 1)))

            ' The goods total is the combined amounts minus the total tax, plus the three charge
            ' boxes. Each empty charge box counts as 0. For example, 1220 - 220 + 15 = 1015 when
            ' only TextBox15 holds 15.
            TotMerce = Mid(TTotMerce, 1, InStr(TTotMerce & ",", ",") + 1)

            '----------------------------------------------------------------
            ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
            If Split(TTotMerce, ",").GetUpperBound(0) = 1 Then
                If TotMerce.LastIndexOf(",") = TotMerce.Length - 2 Then
                    X = 10
                    If CStr(TTotMerce).LastIndexOf(",") = CStr(TTotMerce).Length - 2 Then Y = "0" Else Y = ""
                ElseIf TotMerce.LastIndexOf(",") = TotMerce.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If

            ' The goods total is right-aligned near x = 700 on the y = 807 line.
            e.Graphics.DrawString(TTotMerce & Y, Font10, Brushes.Black, 700 - CInt(TTotMerce.ToString().Length) * 5 + X, 807)


            ' The payable tax is the sum of the four rounded per-rate taxes, as drawn on the rate
            ' lines above.
            Dim TTotPagDaFAT As Double = Imposta1 + Imposta2 + Imposta3 + Imposta4


            TotPagDaFAT = Mid(TTotPagDaFAT, 1, InStr(TTotPagDaFAT & ",", ",") + 1)
            '----------------------------------------------------------------
            ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
            If Split(TTotPagDaFAT, ",").GetUpperBound(0) = 1 Then
                If TotPagDaFAT.LastIndexOf(",") = TotPagDaFAT.Length - 2 Then
                    X = 10
                    If CStr(TTotPagDaFAT).LastIndexOf(",") = CStr(TTotPagDaFAT).Length - 2 Then Y = "0" Else Y = ""
                ElseIf TotPagDaFAT.LastIndexOf(",") = TotPagDaFAT.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If

            ' The payable tax is drawn near x = 595 on the y = 840 line, next to the invoice
            ' total.
            e.Graphics.DrawString(TTotPagDaFAT & Y, Font10, Brushes.Black, 595 - CInt(TTotPagDaFAT.ToString().Length) * 5 + X, 840)

            'totale fattura
            Dim TotFattura As Object
            ' TotFattura is an Object, so the next assignment can hold whatever value type the
            ' grid cell carries. The Split test below then works on its text form.
            TotFattura = TTotMerce + TTotPagDaFAT

            'PER ESEMPIO MIGLIAIO VA NELLA CONTAB
            TotFattura = DataGridView3(1, 0).Value


            '----------------------------------------------------------------
            ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo

            If Split(TotFattura, ",").GetUpperBound(0) = 1 Then
                X = 20
                Y = ""
            Else
                X = 0
                Y = ",00"
            End If
            ' The invoice total is right-aligned near x = 700, using the same single-comma test as
            ' the detail rows.
            e.Graphics.DrawString(TotFattura & Y, Font10, Brushes.Black, 700 - CInt(TotFattura.ToString().Length) * 5 + X, 840)

            '------------------------------------------------------------------------------------
            'Spese e note

            ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
            If Split(TextBox15.Text, ",").GetUpperBound(0) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    X = 10
                    Y = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If
            ' The three charge boxes are printed as typed, at fixed x positions 100, 250 and 430.
            ' Only their decimal padding changes: "5,5" gets "0" and becomes "5,50", and "5" gets
            ' ",00".
            e.Graphics.DrawString(TextBox15.Text & Y, Font10, Brushes.Black, 100, 840)


            '----------------------------------------------------------------
            ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
            If Split(TextBox16.Text, ",").GetUpperBound(0) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    X = 10
                    Y = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If
            ' The second charge box is drawn at x = 250 on the y = 840 line.
            e.Graphics.DrawString(TextBox16.Text & Y, Font10, Brushes.Black, 250, 840)

            '----------------------------------------------------------------
            ' aggiustamento migliaia --> sistema i prezzi unitari troppo lunghi per il modulo
            If Split(TextBox17.Text, ",").GetUpperBound(0) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    X = 10
                    Y = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    X = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0
                Y = ",00"
            End If

            ' The third charge box is drawn at x = 430 on the y = 840 line.
            e.Graphics.DrawString(TextBox17.Text & Y, Font10, Brushes.Black, 430, 840)


            ' Ending the print resets the row window and the page number. NumeroRighe and
            ' NumPagine are then recomputed from the grid, so a new print of the same form starts
            ' correctly.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1

            'RIportare a vuoto per la prox calcolo num pagine


            'Riceve Numero Righe
            NumeroRighe = DataGridView1.Rows.Count
            ' The page count is 20 rows per page, rounded up. For 20 rows, Int(1 + 0.99) = 1; for
            ' 21 rows, Int(1 + 1.04) = 2; for an empty grid, Int(0.99) = 0.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

            RIGHEfatte = 0


        Else
            ' Asking for another page makes PrintPage run again. STARTC and ENDC then advance by
            ' 20 from where this page stopped.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        ' The connection opened at the top is closed here on the normal path, before falling
        ' through to L0.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        'fine loop ad ogni giro
L0:
        ' The normal path also reaches L0. There Err().Number is 0, so only the fonts are
        ' disposed.
        If Err().Number Then
            MsgBox("Unexpected error" & Err().Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Errors are appended to Error.log in the application's startup folder, one line each
            ' with the date, hour and minute, the error number, Erl and the description.
            Dim FileToPrint As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(FileToPrint, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err().Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' The same reset as at the end of a normal last page, so a print that failed mid-page
            ' does not leave the counters pointing into the middle of the rows.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
        End If
        ' The fonts are disposed after L0 so both the normal path and the error path release them.
        Font8.Dispose()
        Font10.Dispose()
        Font11.Dispose()
        Font12.Dispose()
        Font16.Dispose()
        Font7.Dispose()


    End Sub


End Class
