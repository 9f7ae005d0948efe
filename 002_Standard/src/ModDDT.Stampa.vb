' Prints a delivery document (DDT) one page per PrintPage event. Each page gets a background
' image, the issuing company's header from the first row of the DatiDDT table, the customer and
' transport fields from the form's controls, and up to 20 rows of DataGridView1. Paging relies on
' form-level state that persists between events: STARTC and ENDC bound the current page's rows,
' NumPagParziale counts pages, NumPagine and NumeroRighe decide which page is last, and RIGHEfatte
' counts the rows drawn. The last page adds per-rate VAT totals and order totals, then resets that
' state so the next print run starts from row zero; an error resets it too. Amounts are handled as
' text with a comma as the decimal separator, and typed characters in ComboBox3 are discarded.
Imports System.Data.OleDb

Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Windows Forms calls this once per page for as long as the previous call left HasMorePages
    ''' True, so each call draws exactly one page and advances the shared paging fields.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the switch to GoTo errore below, failures while opening the connection, creating
        ' fonts or drawing the background are skipped silently, so the page still prints without
        ' its background.
        On Error Resume Next
        Dim cmd As New OleDbCommand
        Dim d As DateTime
        Dim i As Integer
        Dim riga As Integer
        Dim int As Integer

        Dim stringcent As String

        Dim lettori As OleDbDataReader
        Dim comando As OleDbCommand
        Dim myFont As Font
        Dim myFont1 As Font
        Dim myFont2 As Font
        Dim myFont3 As Font
        Dim myFont4 As Font
        Dim myFont5 As Font

        Dim stringa As String
        Dim TOTALECOMPLESSIVO As Object
        Dim Percent10 As Double
        Dim Percent20 As Double
        Dim Percent4 As Double
        Dim Percent3 As Double

        Dim stringavuota As String
        Dim stringaDDT As String

        Dim Esente As Double
        Dim quattro As Double
        Dim dieci As Double
        Dim venti As Double

        Dim SommatoriaVendita As Double

        Dim Sconto10 As Double
        Dim Sconto4 As Double
        Dim Sconto20 As Double
        Dim Sconto3 As Double

        Dim ImponibiledelDDT As Double
        Dim stringaquattro As String
        Dim stringadieci As String
        Dim string10 As String
        Dim string20 As String
        Dim stringPercent4 As String
        Dim stringPercent20 As String

        Dim stringaSommaVendita As String
        Dim stringVenditaTotale As String

        Dim stringaVoce As String

        ' Opened only when closed; it is closed again after the page is drawn and once more in the
        ' cleanup after errore.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection

        int = 0

        myFont = New Font("Arial", 8)
        myFont1 = New Font("Arial", 10)
        myFont2 = New Font("Arial", 11, FontStyle.Bold)
        myFont3 = New Font("Arial", 10)
        myFont4 = New Font("Arial", 16, FontStyle.Bold)
        myFont5 = New Font("Arial", 7, FontStyle.Bold)
        ' The background is stretched to 800 x 1200 page units from the origin and drawn first, so
        ' every later string lands on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, any runtime error jumps to errore, which shows a message, logs it and
        ' resets the paging state.
        On Error GoTo errore
        Dim SelectStringDDT As String = "Select * FROM DatiDDT"
        comando = New OleDbCommand(SelectStringDDT, objConnection)
        lettori = comando.ExecuteReader

        ' Only the first row of DatiDDT is used: columns 1 to 9 hold the company text and column
        ' 10 the path of the logo file.
        lettori.Read()
        Dim Percorso As String

        Percorso = lettori(10)
        ' With a logo, the company lines use the 7-point bold font under the 200 x 100 image at
        ' 10-unit spacing; without one they use the 11-point bold font from the top at 25-unit
        ' spacing.
        If System.IO.File.Exists(Percorso) Then
            Dim logo As Image = Image.FromFile(Percorso)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' Image.FromFile keeps the file locked until the image is disposed, so it is released
            ' right after drawing.
            logo.Dispose()
            stringa = lettori(1).ToString
            e.Graphics.DrawString(stringa, myFont5, Brushes.Black, 40, 111)
            stringa = lettori(2).ToString & "   N° " & lettori(3).ToString
            e.Graphics.DrawString(stringa, myFont5, Brushes.Black, 40, 121)
            stringa = "CAP " & lettori(4).ToString & " - " & lettori(5).ToString & " - " & lettori(6).ToString
            e.Graphics.DrawString(stringa, myFont5, Brushes.Black, 40, 131)
            stringa = "Piva " & lettori(7).ToString & " - CF " & lettori(8).ToString
            e.Graphics.DrawString(stringa, myFont5, Brushes.Black, 40, 141)
            stringa = "Reg. Sanità N° " & lettori(9).ToString
            e.Graphics.DrawString(stringa, myFont5, Brushes.Black, 40, 151)

        Else
            stringa = lettori(1).ToString
            e.Graphics.DrawString(stringa, myFont2, Brushes.Black, 40, 20)
            stringa = lettori(2).ToString & "   N° " & lettori(3).ToString
            e.Graphics.DrawString(stringa, myFont2, Brushes.Black, 40, 45)
            stringa = "CAP " & lettori(4).ToString & " - " & lettori(5).ToString & " - " & lettori(6).ToString
            e.Graphics.DrawString(stringa, myFont2, Brushes.Black, 40, 70)
            stringa = "Piva " & lettori(7).ToString & " - CF " & lettori(8).ToString
            e.Graphics.DrawString(stringa, myFont2, Brushes.Black, 40, 95)
            stringa = "Reg. Sanità N° " & lettori(9).ToString
            e.Graphics.DrawString(stringa, myFont2, Brushes.Black, 40, 120)
        End If
        ' Closed before the grid loops; the cleanup at the end closes it too when a jump to errore
        ' skipped this line.
        lettori.Close()

        ' The recipient block sits at x 450, while the fiscal code and VAT number share the y 175
        ' line with the DDT number, date and page indicator.
        stringa = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(stringa, myFont1, Brushes.Black, 450, 40)
        stringa = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(stringa, myFont1, Brushes.Black, 450, 60)
        stringa = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(stringa, myFont1, Brushes.Black, 450, 80)
        stringa = TextBox8.Text 'Codice Fiscale 
        e.Graphics.DrawString(stringa, myFont1, Brushes.Black, 505, 175)
        stringa = TextBox9.Text 'Partita iva
        e.Graphics.DrawString(stringa, myFont, Brushes.Black, 640, 175)

        ' The day, month and year texts are joined with slashes and converted to DateTime by the
        ' culture-dependent Visual Basic conversion; a combination that is not a valid date raises
        ' an error handled at errore.
        d = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        stringa = "DDT"
        e.Graphics.DrawString(stringa, myFont1, Brushes.Black, 40, 175)
        stringa = ComboBox7.Text & " " & ComboBox10.Text ' Numero ddt
        e.Graphics.DrawString(stringa, myFont1, Brushes.Black, 210, 175)
        ' The date goes back to text in the current culture's short date format.
        stringa = d 'Data ddt
        e.Graphics.DrawString(stringa, myFont1, Brushes.Black, 280, 175)
        ' Page indicator, for example "2/3" on the second of three pages.
        stringa = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(stringa, myFont1, Brushes.Black, 375, 175)

        stringa = "Motivo del DDT : " & TextBox23.Text 'Motivo Del DDT
        e.Graphics.DrawString(stringa, myFont1, Brushes.Black, 280, 235)

        stringa = "Vettore : " & TextBox26.Text ' Vettore
        e.Graphics.DrawString(stringa, myFont, Brushes.Black, 40, 205)
        stringa = "Porto : " & TextBox25.Text 'Porto
        e.Graphics.DrawString(stringa, myFont, Brushes.Black, 280, 205)
        stringa = "Destinazione : " & TextBox24.Text 'Destinazione
        e.Graphics.DrawString(stringa, myFont, Brushes.Black, 505, 205)

        ' Built from the numeric parts, so the day and month print without leading zeros, for
        ' example 5/3 followed by the year.
        stringa = "Inizio Trasporto : " & DateTimePicker1.Value.Date.Day.ToString & "/" & DateTimePicker1.Value.Date.Month.ToString & "/" & DateTimePicker1.Value.Date.Year.ToString
        e.Graphics.DrawString(stringa, myFont, Brushes.Black, 40, 240)

        stringa = "Timbro e Firma"
        e.Graphics.DrawString(stringa, myFont, Brushes.Black, 390, 860)

        ' Each page takes the 20 rows after the previous page's ENDC, and the last page takes the
        ' rest up to NumeroRighe. With 45 rows and 3 pages: page 1 covers rows 0-19, page 2 rows
        ' 20-39, page 3 rows 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' The y position subtracts the 500 units used by earlier pages. Row 23 on page 2 gives 280
        ' + 575 - 500 = 355, the fourth 25-unit slot of that page.
        For i = STARTC To ENDC - 1

            ' Equivalent to RIGHEfatte < NumeroRighe, so no row is drawn once all rows have been
            ' drawn.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' Cells 0 and 1 are printed together, and x moves left 5 units per character of
                ' cell 1 as a rough right alignment; a 4-character value starts at x 440.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, myFont1, Brushes.Black, 460 - Conversion.Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5, 280 + (i * 25 - ((NumPagParziale - 1) * 20 * 25)))

                ' Cell 2 goes at the left margin and cell 3 at x 148.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, myFont1, Brushes.Black, 40, 280 + (i * 25 - ((NumPagParziale - 1) * 20 * 25)))

                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, myFont1, Brushes.Black, 148, 280 + (i * 25 - ((NumPagParziale - 1) * 20 * 25)))

                ' Exactly one comma means the amount already has decimals, so it is printed as is
                ' and shifted right by 20; otherwise ",00" is appended. "12,5" prints unchanged at
                ' 580 - 20 + 20 = 580, and "12" prints "12,00" at 580 - 10 = 570. The same rule
                ' repeats for every amount below.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    int = 20
                    stringcent = ""
                Else
                    int = 0
                    stringcent = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & stringcent, myFont1, Brushes.Black, 580 - Conversion.Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5 + int, 280 + (i * 25 - ((NumPagParziale - 1) * 20 * 25)))

                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    int = 20
                    stringcent = ""
                Else
                    int = 0
                    stringcent = ",00"
                End If
                ' Cell 5 follows the same rule in the column ending near x 700.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & stringcent, myFont1, Brushes.Black, 700 - Conversion.Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5 + int, 280 + (i * 25 - ((NumPagParziale - 1) * 20 * 25)))

                ' Counts the rows drawn so far; the guard above compares it with NumeroRighe.
                RIGHEfatte = i + 1

            End If
        Next

        ' Only the last page gets the totals block and the reset; earlier pages just request
        ' another page.
        If NumPagParziale >= NumPagine Then

            Esente = 0
            quattro = 0
            dieci = 0
            venti = 0
            Percent10 = 0
            Percent4 = 0
            Percent3 = 0
            Percent20 = 0

            SommatoriaVendita = 0
            Sconto10 = 0
            Sconto4 = 0
            Sconto3 = 0
            Sconto20 = 0

            stringaSommaVendita = ""
            stringaDDT = ""

            ' Sums every grid row, not only this page's. Cell 6 picks the VAT bucket for cell 5,
            ' and cell 7 goes into a matching Sconto bucket. "0" and "Esente" share Esente and
            ' Sconto10, and rate "10" fills dieci and Sconto3. Rows with any other cell 6 text add
            ' to no bucket.
            For riga = 0 To DataGridView1.RowCount - 1

                Select Case DataGridView1.Rows(riga).Cells(6).Value.ToString

                    Case "0"
                        Esente = Esente + DataGridView1.Rows(riga).Cells(5).Value
                        Sconto10 = Sconto10 + DataGridView1.Rows(riga).Cells(7).Value

                    Case "Esente"
                        Esente = Esente + DataGridView1.Rows(riga).Cells(5).Value
                        Sconto10 = Sconto10 + DataGridView1.Rows(riga).Cells(7).Value

                    Case "4"
                        quattro = quattro + DataGridView1.Rows(riga).Cells(5).Value
                        Sconto4 = Sconto4 + DataGridView1.Rows(riga).Cells(7).Value

                    Case "10"
                        dieci = dieci + DataGridView1.Rows(riga).Cells(5).Value
                        Sconto3 = Sconto3 + DataGridView1.Rows(riga).Cells(7).Value

                    Case "20"
                        venti = venti + DataGridView1.Rows(riga).Cells(5).Value
                        Sconto20 = Sconto20 + DataGridView1.Rows(riga).Cells(7).Value

                End Select
                ' This running sum of cell 7 is replaced after the loop by the sum of the four
                ' Sconto buckets, so the printed figure counts only rows with a recognised cell 6.
                SommatoriaVendita = SommatoriaVendita + DataGridView1.Rows(riga).Cells(7).Value

                ' The rate summary is drawn inside the loop when riga reaches ENDC - 1. That is
                ' the last grid row when NumeroRighe equals the row count, so every bucket is
                ' complete by then.
                If riga = (ENDC - 1) Then

                    ' The substring keeps the text up to one digit after the comma and only feeds
                    ' the x offset: "123,45" gives "123,4" (5 characters), and with no comma
                    ' IndexOf returns -1, so only the first character is kept.
                    stringaVoce = Esente.ToString.Substring(0, Esente.ToString.IndexOf(",") + 2)
                    'Imponibile totale solo dell'esente 
                    If UBound(Split(Esente, ",")) = 1 Then
                        int = 20
                        stringcent = ""
                    Else
                        int = 0
                        stringcent = ",00"
                    End If

                    e.Graphics.DrawString("Esente " & ComboBox6.Text, myFont1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(Esente & stringcent, myFont1, Brushes.Black, 210 - Conversion.Int((stringaVoce.ToString.Length) * 5) + int, 873)

                    int = 0
                    ' sconto per la percentuale e il rispettivo imponibile 
                    Percent10 = "0,00"
                    e.Graphics.DrawString(Percent10 & ",00", myFont1, Brushes.Black, 300 - Conversion.Int((Percent10.ToString.Length) * 5) + int, 873)

                    stringaquattro = quattro.ToString.Substring(0, quattro.ToString.IndexOf(",") + 2)
                    If UBound(Split(quattro, ",")) = 1 Then
                        int = 20
                        stringcent = ""
                    Else
                        int = 0
                        stringcent = ",00"
                    End If

                    e.Graphics.DrawString("4%", myFont1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(quattro & stringcent, myFont1, Brushes.Black, 210 - Conversion.Int((stringaquattro.ToString.Length) * 5) + int, 895)

                    ' The 4% VAT is taken on the bucket net of its Sconto bucket and rounded to
                    ' cents, with halves rounded away from zero. quattro 150 and Sconto4 50 give
                    ' 100 / 100 * 4 = 4, printed as "4,00".
                    Percent4 = (quattro - Sconto4) / 100 * 4
                    Percent4 = Math.Round(Percent4, 2, MidpointRounding.AwayFromZero)

                    stringPercent4 = Percent4.ToString.Substring(0, Percent4.ToString.IndexOf(",") + 2)

                    If UBound(Split(Percent4, ",")) = 1 Then
                        int = 20
                        stringcent = ""
                    Else
                        int = 0
                        stringcent = ",00"
                    End If

                    e.Graphics.DrawString(Percent4 & stringcent, myFont1, Brushes.Black, 300 - Conversion.Int((stringPercent4.ToString.Length) * 5) + int, 895)

                    stringadieci = dieci.ToString.Substring(0, dieci.ToString.IndexOf(",") + 2)

                    If UBound(Split(dieci, ",")) = 1 Then
                        int = 20
                        stringcent = ""
                    Else
                        int = 0
                        stringcent = ",00"
                    End If

                    e.Graphics.DrawString("10%", myFont1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(dieci & stringcent, myFont1, Brushes.Black, 210 - Conversion.Int((stringadieci.ToString.Length) * 5) + int, 917)
                    ' The 10% rate works the same way, with the result kept in Percent3: dieci 80
                    ' and Sconto3 30 give 5.
                    Percent3 = (dieci - Sconto3) / 100 * 10
                    Percent3 = Math.Round(Percent3, 2, MidpointRounding.AwayFromZero)
                    string10 = Percent3.ToString.Substring(0, Percent3.ToString.IndexOf(",") + 2)

                    If UBound(Split(Percent3, ",")) = 1 Then
                        int = 20
                        stringcent = ""
                    Else
                        int = 0
                        stringcent = ",00"
                    End If

                    e.Graphics.DrawString(Percent3 & stringcent, myFont1, Brushes.Black, 300 - Conversion.Int((string10.ToString.Length) * 5) + int, 917)

                    string20 = venti.ToString.Substring(0, venti.ToString.IndexOf(",") + 2)

                    ' Tested on the truncated string20, which still contains the comma whenever
                    ' venti has decimals.
                    If UBound(Split(string20, ",")) = 1 Then
                        int = 20
                        stringcent = ""
                    Else
                        int = 0
                        stringcent = ",00"
                    End If

                    e.Graphics.DrawString("20%", myFont1, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(venti & stringcent, myFont1, Brushes.Black, 210 - Conversion.Int((string20.ToString.Length) * 5) + int, 939)
                    ' The 20% rate works the same way on venti net of Sconto20.
                    Percent20 = (venti - Sconto20) / 100 * 20
                    Percent20 = Math.Round(Percent20, 2, MidpointRounding.AwayFromZero)
                    stringPercent20 = Percent20.ToString.Substring(0, Percent20.ToString.IndexOf(",") + 2)

                    If UBound(Split(Percent20, ",")) = 1 Then
                        int = 20
                        stringcent = ""
                    Else
                        int = 0
                        stringcent = ",00"
                    End If

                    e.Graphics.DrawString(Percent20 & stringcent, myFont1, Brushes.Black, 300 - Conversion.Int((stringPercent20.ToString.Length) * 5) + int, 939)

                End If

            Next

            ' Totale Imponibile 
            SommatoriaVendita = Sconto10 + Sconto4 + Sconto3 + Sconto20

            ' The taxable total printed at y 807 around x 250 is the sum of the four Sconto
            ' buckets.
            stringavuota = SommatoriaVendita.ToString.Substring(0, SommatoriaVendita.ToString.IndexOf(",") + 2)
            If UBound(Split(SommatoriaVendita, ",")) = 1 Then
                int = 20
                stringcent = ""
            Else
                int = 0
                stringcent = ",00"
            End If

            e.Graphics.DrawString(SommatoriaVendita & stringcent, myFont1, Brushes.Black, 250 - Conversion.Int((stringavuota.ToString.Length) * 5) + int, 807)

            'totale ordine

            TOTALECOMPLESSIVO = Esente + quattro + dieci + venti
            ' The sum of the four rate buckets (the cell 5 totals) is printed on the same line,
            ' near x 90.
            stringaSommaVendita = TOTALECOMPLESSIVO.ToString.Substring(0, TOTALECOMPLESSIVO.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTALECOMPLESSIVO, ",")) = 1 Then
                int = 20
                stringcent = ""
            Else
                int = 0
                stringcent = ",00"
            End If

            e.Graphics.DrawString(TOTALECOMPLESSIVO & stringcent, myFont1, Brushes.Black, 90 - Conversion.Int((stringaSommaVendita.ToString.Length) * 5) + int, 807)

            'Imponibile DDT
            ImponibiledelDDT = TOTALECOMPLESSIVO - SommatoriaVendita + (CDbl(TextBox15.Text) * 1) + (CDbl(TextBox16.Text) * 1) + (CDbl(TextBox17.Text) * 1)
            ' ImponibiledelDDT is the rate total minus the Sconto total plus the three amounts in
            ' TextBox15 to TextBox17. For example, 1000 - 200 + 10 + 5 + 0 gives 815. CDbl raises
            ' an error, handled at errore, when any of those texts is not numeric.
            stringaDDT = ImponibiledelDDT.ToString.Substring(0, stringaDDT.ToString.IndexOf(",") + 2)
            If UBound(Split(ImponibiledelDDT, ",")) = 1 Then
                int = 20
                stringcent = ""
            Else
                int = 0
                stringcent = ",00"
            End If

            ' The x offset here uses the full length of ImponibiledelDDT's own text.
            e.Graphics.DrawString(ImponibiledelDDT & stringcent, myFont1, Brushes.Black, 700 - Conversion.Int((ImponibiledelDDT.ToString.Length) * 5) + int, 807)

            ' Totale imponibile IVA
            Dim ImponibileTotale As Double

            ' Total VAT across the rates; the exempt part (Percent10) contributes 0.
            ImponibileTotale = Percent10 + Percent4 + Percent3 + Percent20
            stringVenditaTotale = ImponibileTotale.ToString.Substring(0, ImponibileTotale.ToString.IndexOf(",") + 2)
            If UBound(Split(ImponibileTotale, ",")) = 1 Then
                int = 20
                stringcent = ""
            Else
                int = 0
                stringcent = ",00"
            End If

            e.Graphics.DrawString(ImponibileTotale & stringcent, myFont1, Brushes.Black, 595 - Conversion.Int((stringVenditaTotale.ToString.Length) * 5) + int, 840)

            Dim TotalOrdine As Object = ImponibiledelDDT + ImponibileTotale
            ' The printed order total comes from DataGridView3, row 0, column 1, replacing the sum
            ' computed on the line above.
            TotalOrdine = DataGridView3.Item(1, 0).Value

            If UBound(Split(TotalOrdine, ",")) = 1 Then
                int = 20
                stringcent = ""
            Else
                int = 0
                stringcent = ",00"
            End If

            e.Graphics.DrawString(TotalOrdine & stringcent, myFont1, Brushes.Black, 700 - Conversion.Int((TotalOrdine.ToString.Length) * 5) + int, 840)

            ' The three extra amounts print at fixed x positions 100, 250 and 430, so only the
            ' ",00" suffix part of the rule applies.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                int = 20
                stringcent = ""
            Else
                int = 0
                stringcent = ",00"
            End If

            e.Graphics.DrawString(TextBox15.Text & stringcent, myFont1, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                int = 20
                stringcent = ""
            Else
                int = 0
                stringcent = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & stringcent, myFont1, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                int = 20
                stringcent = ""
            Else
                int = 0
                stringcent = ",00"
            End If

            e.Graphics.DrawString(TextBox17.Text & stringcent, myFont1, Brushes.Black, 430, 840)

            ' No more pages. The reset below means a later print or preview starts again on page 1
            ' at row 0.
            e.HasMorePages = False

            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Assumes 20 rows per page; subtracting 0.01 keeps exact multiples from adding an
            ' empty page. 40 rows give Int(2.99) = 2, and 41 rows give Int(3.04) = 3.
            NumPagine = Conversion.Int(1 + (DataGridView1.Rows.Count / 20# - 0.01))
            RIGHEfatte = 0

        Else
            ' The print engine calls this handler again for the next page, with NumPagParziale
            ' already advanced.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Reached both after normal completion, with Err.Number 0, and after a jump from any error.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the application folder, with the time,
            ' error number, Erl and description.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' The paging state is reset so a retry starts from the first page; NumeroRighe and
            ' NumPagine are not recomputed here.
            STARTC = 0 : ENDC = 0 : NumPagParziale = 1 : RIGHEfatte = 0
        Else
            'No error occured... Proceed as normal
        End If

        ' Runs on both paths, closing the reader and connection if the jump to errore skipped the
        ' normal close.
        If lettori IsNot Nothing AndAlso Not lettori.IsClosed Then lettori.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' The fonts are created anew on every page call and disposed here each time.
        If myFont IsNot Nothing Then myFont.Dispose()
        If myFont1 IsNot Nothing Then myFont1.Dispose()
        If myFont2 IsNot Nothing Then myFont2.Dispose()
        If myFont3 IsNot Nothing Then myFont3.Dispose()
        If myFont4 IsNot Nothing Then myFont4.Dispose()
        If myFont5 IsNot Nothing Then myFont5.Dispose()

    End Sub

    ''' <summary>
    ''' Marking every KeyPress as handled discards typed characters, so ComboBox3's text changes
    ''' only by choosing from its list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

End Class
