' Draws a receipt one printed page per call: a background image, the firm's header from the first
' row of DatiFatture, recipient and document fields from the form's controls, up to 20 rows of
' DataGridView1, and, on the last page only, the per-rate VAT summary and the totals. Paging state
' is kept in the shared fields STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe and
' RIGHEfatte, which each call advances before setting HasMorePages so the print system calls
' again. After the last page, or after any error, those fields are reset from the grid's row count
' so the next print starts from page one. Every failure after the header query jumps to one
' handler that disposes the fonts, closes the reader and connection, shows a message and appends a
' line to Error.log in the startup folder.
Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per page. The first page expects STARTC = ENDC = 0, NumPagParziale = 1, RIGHEfatte
    ''' = 0 and NumPagine and NumeroRighe taken from the grid, which are the values the reset at the
    ''' end writes back.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Until the handler is switched on further down, a failure opening the connection or
        ' drawing the background is skipped and drawing carries on.
        On Error Resume Next

        Dim rs As New MySql.Data.MySqlClient.MySqlCommand
        ' The connection is opened only when it is closed. It is closed again at the end of each
        ' page, so every page opens its own.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        rs.Connection = objConnection

        Dim x As Integer = 0
        Dim y As String
        Dim d As Date
        Dim rscassa As MySql.Data.MySqlClient.MySqlCommand
        Dim rstcassa As MySql.Data.MySqlClient.MySqlDataReader

        Dim f As New Font("Arial", 8)
        Dim f1 As New Font("Arial", 10)
        Dim f11 As New Font("Arial", 11, FontStyle.Bold)
        Dim f2 As New Font("Arial", 10)
        Dim f3 As New Font("Arial", 16, FontStyle.Bold)
        Dim fdati As New Font("Arial", 7, FontStyle.Bold)

        ' The 800x1200 background is drawn first so that all text drawn afterwards sits on top of
        ' it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        'DATI DITTA-------------------------------------------------------------
        On Error GoTo ErrorHandler

        ' Only the first row is read, and its columns are taken by position: 10 is the logo file
        ' path and 1 to 9 fill the header lines. If there is no row, the first item access raises
        ' and the page ends at ErrorHandler.
        Dim strd As String = "Select * FROM DatiFatture"
        rscassa = New MySql.Data.MySqlClient.MySqlCommand(strd, objConnection)
        rstcassa = rscassa.ExecuteReader
        rstcassa.Read()

        Dim imglogoFat As String = rstcassa(10)
        ' With a logo on disk, the header is drawn in small 7 pt bold under the 200x100 logo, in
        ' 10-unit steps from y 111. Without one, it is drawn in 11 pt bold from y 20 in 25-unit
        ' steps.
        If System.IO.File.Exists(imglogoFat) Then
            Dim imgLogo As Image = Image.FromFile(imglogoFat)
            e.Graphics.DrawImage(imgLogo, 40, 10, 200, 100)
            ' Image.FromFile keeps the file locked until the image is disposed, so disposing it
            ' here frees the file before the next page loads it again.
            imgLogo.Dispose()
            Dim strIstituto As String = rstcassa.Item(1).ToString
            e.Graphics.DrawString(strIstituto, fdati, Brushes.Black, 40, 111)
            Dim straddress As String = rstcassa.Item(2).ToString + "   N° " + rstcassa.Item(3).ToString
            e.Graphics.DrawString(straddress, fdati, Brushes.Black, 40, 121)
            Dim strICap As String = "CAP " + rstcassa.Item(4).ToString + " - " + rstcassa.Item(5).ToString + " - " + rstcassa.Item(6).ToString
            e.Graphics.DrawString(strICap, fdati, Brushes.Black, 40, 131)
            Dim strITelefono As String = "Piva " + rstcassa.Item(7).ToString + " - CF " + rstcassa.Item(8).ToString
            e.Graphics.DrawString(strITelefono, fdati, Brushes.Black, 40, 141)
            Dim strIDocente As String = rstcassa.Item(9).ToString
            e.Graphics.DrawString(strIDocente, fdati, Brushes.Black, 40, 151)
        Else
            Dim strIstituto As String = rstcassa.Item(1).ToString
            e.Graphics.DrawString(strIstituto, f11, Brushes.Black, 40, 20)
            Dim straddress As String = rstcassa.Item(2).ToString + "   N° " + rstcassa.Item(3).ToString
            e.Graphics.DrawString(straddress, f11, Brushes.Black, 40, 45)
            Dim strICap As String = "CAP " + rstcassa.Item(4).ToString + " - " + rstcassa.Item(5).ToString + " - " + rstcassa.Item(6).ToString
            e.Graphics.DrawString(strICap, f11, Brushes.Black, 40, 70)
            Dim strITelefono As String = "Piva " + rstcassa.Item(7).ToString + " - CF " + rstcassa.Item(8).ToString
            e.Graphics.DrawString(strITelefono, f11, Brushes.Black, 40, 95)
            Dim strIDocente As String = rstcassa.Item(9).ToString
            e.Graphics.DrawString(strIDocente, f11, Brushes.Black, 40, 120)
        End If
        ' MySql.Data allows only one open reader per connection, so this one is closed before the
        ' code goes on.
        rstcassa.Close()
        'DATI FATTURA----------------

        Dim strVeterinario As String = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        ' The recipient block sits at x 450: full name, street line, then city with the province
        ' in brackets.
        e.Graphics.DrawString(strVeterinario, f1, Brushes.Black, 450, 40)
        Dim strIndirizzoFAttura As String = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(strIndirizzoFAttura, f1, Brushes.Black, 450, 60)
        Dim strCittaFattura As String = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(strCittaFattura, f1, Brushes.Black, 450, 80)


        Dim strNumFatt As String = TextBox8.Text
        e.Graphics.DrawString(strNumFatt, f1, Brushes.Black, 505, 175)
        Dim strCodFatt As String = TextBox9.Text
        e.Graphics.DrawString(strCodFatt, f, Brushes.Black, 640, 175)

        ' An invalid day, month or year makes the conversion fail and the page end at
        ' ErrorHandler. The string is read in the current culture's date order.
        On Error Resume Next
        d = CStr(GIORNO) + "/" + ComboBox9.Text + "/" + ComboBox1.Text
        If Err.Number <> 0 Then GoTo ErrorHandler
        On Error GoTo ErrorHandler

        Dim strTipoFattura As String = "Ricevuta Fiscale"
        e.Graphics.DrawString(strTipoFattura, f1, Brushes.Black, 40, 175)
        Dim strPagamento As String = ComboBox7.Text
        e.Graphics.DrawString(strPagamento, f1, Brushes.Black, 210, 175)
        ' Assigning the Date to a String formats it in the current culture's short date pattern.
        Dim strdata As String = d
        e.Graphics.DrawString(strdata, f1, Brushes.Black, 280, 175)
        ' Prints the page label, for example "2/3" on the second of three pages.
        Dim strpag As String = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(strpag, f1, Brushes.Black, 375, 175)
        'AREA DESTINATARIO FATTURA

        Dim strParente As String = ComboBox4.Text
        ' The recipient relation text goes at y 240, below the optional "N° sc" line at y 205.
        e.Graphics.DrawString(strParente, f1, Brushes.Black, 40, 240)
        'NUMERO SC
        If TextBox23.Text <> "" Then
            Dim strsc As String = "N° sc: " + TextBox23.Text
            e.Graphics.DrawString(strsc, f1, Brushes.Black, 40, 205)
        End If
        ' The exemption line is printed only while ComboBox6 is visible, at y 963 below the VAT
        ' summary rows.
        If ComboBox6.Visible = True Then
            Dim strIvaEsente As String = "Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text
            e.Graphics.DrawString(strIvaEsente, f1, Brushes.Black, 40, 963)

        End If

        ' Picks the slice of grid rows for this page. Example with 45 rows and NumPagine = 3: page
        ' 1 covers 0 to 20, page 2 covers 20 to 40, and page 3, the last, covers 40 to NumeroRighe
        ' = 45.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20

        End If

        'Ciclo DI Stampa
        Dim I As Integer
        ' Draws the rows STARTC to ENDC - 1. Each cell is converted to text by & or by .Value, so
        ' an empty cell in columns 1, 4 or 5 makes ToString raise and sends the page to
        ' ErrorHandler.
        For I = STARTC To ENDC - 1
            ' This reduces to RIGHEfatte < NumeroRighe. Because RIGHEfatte is set to one past the
            ' last row drawn, drawing stops once every counted row is on paper.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The row's y is 280 + I*25 - (page - 1)*500, so the first row of every page lands
                ' at 280. For example I = 20 on page 2 gives 280 + 500 - 500 = 280. Cells 0 and 1
                ' start 5 units further left for each character of cell 1, which roughly
                ' right-aligns them at 460.
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(0).Value & " " & DataGridView1.Rows(I).Cells(1).Value, f1, Brushes.Black, 460 - Int(DataGridView1.Rows(I).Cells(1).Value.ToString.Length) * 5, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(2).Value, f1, Brushes.Black, 40, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(3).Value, f1, Brushes.Black, 148, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' The amount cell is checked for exactly one comma. If it has one, it already
                ' shows decimals and is printed as it is, 20 units further right. If not, ",00" is
                ' appended. For example, "12" prints as "12,00" at x 570, and "12,5" prints as
                ' "12,5" at x 580.
                If UBound(Split(DataGridView1.Rows(I).Cells(4).Value.ToString, ",")) = 1 Then
                    x = 20
                    y = ""
                Else
                    x = 0
                    y = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(4).Value & y, f1, Brushes.Black, 580 - Int(DataGridView1.Rows(I).Cells(4).Value.ToString.Length) * 5 + x, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25))
                If UBound(Split(DataGridView1.Rows(I).Cells(5).Value.ToString, ",")) = 1 Then
                    x = 20
                    y = ""
                Else
                    x = 0
                    y = ",00"
                End If
                ' The second amount column follows the same rule, anchored at 700 instead of 580.
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(5).Value & y, f1, Brushes.Black, 700 - Int(DataGridView1.Rows(I).Cells(5).Value.ToString.Length) * 5 + x, 280 + (I * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' RIGHEfatte holds the index one past the last row drawn. The guard above and the
                ' resets below depend on it.
                RIGHEfatte = I + 1
            End If
        Next


        'AREA DEI PAGAMENTI
        If NumPagParziale >= NumPagine Then
            ' Every grid row, on every page, is summed here, so the totals do not depend on how
            ' the rows were split across pages.
            Dim iprezzo As Double = 0
            Dim totiva As Double = 0
            Dim iprezzo2 As Double = 0
            Dim iprezzo3 As Double = 0
            Dim iprezzo4 As Double = 0
            Dim sommaiva1 As Double = 0
            Dim sommaiva2 As Double = 0
            Dim sommaiva3 As Double = 0
            Dim totale1 As Double = 0
            Dim iprezzototFiva1 As Double = 0
            Dim iprezzototFiva2 As Double = 0
            Dim iprezzototFiva3 As Double = 0
            Dim iprezzototFiva4 As Double = 0

            Dim totpagamento As Double = 0
            Dim Y1 As String = ""
            Dim Y2 As String = ""

            Dim A As Integer
            For A = 0 To DataGridView1.RowCount - 1
                ' Groups each row by the text of cell 6 against FIVA1 to FIVA4. For each rate,
                ' cell 5 adds to iprezzo... and cell 7 adds to iprezzototFiva... If two rates are
                ' equal, the first matching Case takes the row. A row matching no rate counts only
                ' in totale1.
                Select Case DataGridView1.Rows(A).Cells(6).Value.ToString
                    Case FIVA1
                        iprezzo = iprezzo + DataGridView1.Rows(A).Cells(5).Value
                        iprezzototFiva1 = iprezzototFiva1 + DataGridView1.Rows(A).Cells(7).Value
                    Case FIVA2
                        iprezzo2 = iprezzo2 + DataGridView1.Rows(A).Cells(5).Value
                        iprezzototFiva2 = iprezzototFiva2 + DataGridView1.Rows(A).Cells(7).Value
                    Case FIVA3
                        iprezzo3 = iprezzo3 + DataGridView1.Rows(A).Cells(5).Value
                        iprezzototFiva3 = iprezzototFiva3 + DataGridView1.Rows(A).Cells(7).Value
                    Case FIVA4
                        iprezzo4 = iprezzo4 + DataGridView1.Rows(A).Cells(5).Value
                        iprezzototFiva4 = iprezzototFiva4 + DataGridView1.Rows(A).Cells(7).Value
                End Select
                totale1 = totale1 + DataGridView1.Rows(A).Cells(7).Value
                ' On the last page ENDC equals NumeroRighe. When that matches the grid's row
                ' count, this branch runs on the final iteration, after every band sum is
                ' complete.
                If A = ENDC - 1 Then

                    'IVA PER SINGOLO IMPONIBILE
                    Dim arrottamentoiva1 As String = iprezzo.ToString.Substring(0, If(iprezzo.ToString.IndexOf(",") < 0, iprezzo.ToString.Length, iprezzo.ToString.IndexOf(",") + 2))
                    If UBound(Split(iprezzo, ",")) = 1 Then
                        If iprezzo.ToString.LastIndexOf(",") = iprezzo.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf arrottamentoiva1.LastIndexOf(",") = arrottamentoiva1.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    ' The first band row at y 873 is labelled with FIVA1 and the ComboBox6 text.
                    ' Its taxable sum is right-aligned near x 210.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, f1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(iprezzo & y, f1, Brushes.Black, 210 - Int(arrottamentoiva1.ToString.Length) * 5 + x, 873)

                    x = 0

                    'IVA SINGOLA IVA
                    totiva = "0,00"
                    ' The tax column of the first band always shows 0,00. totiva stays zero, so it
                    ' adds nothing to totnetto.
                    e.Graphics.DrawString(totiva & ",00", f1, Brushes.Black, 300 - Int(totiva.ToString.Length) * 5 + x, 873)

                    'CASO 2
                    Dim arrottamentoiva2 As String = iprezzo2.ToString.Substring(0, If(iprezzo2.ToString.IndexOf(",") < 0, iprezzo2.ToString.Length, iprezzo2.ToString.IndexOf(",") + 2))
                    If UBound(Split(iprezzo2, ",")) = 1 Then
                        If iprezzo2.ToString.LastIndexOf(",") = iprezzo2.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf arrottamentoiva2.LastIndexOf(",") = arrottamentoiva2.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    ' The bands for FIVA2, FIVA3 and FIVA4 are printed 22 units apart, at y 895,
                    ' 917 and 939, each with its taxable sum near x 210 and its tax near x 300.
                    e.Graphics.DrawString(FIVA2 & "%", f1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(iprezzo2 & y, f1, Brushes.Black, 210 - Int(arrottamentoiva2.ToString.Length) * 5 + x, 895)

                    ' Tax is (cell 5 sum minus cell 7 sum) / 100 * rate, rounded to cents with
                    ' halves away from zero. For example, 110 - 10 at 10% gives 100 / 100 * 10 =
                    ' 10.
                    sommaiva1 = (iprezzo2 - iprezzototFiva2) / 100 * FIVA2
                    sommaiva1 = Math.Round(sommaiva1, 2, MidpointRounding.AwayFromZero)

                    Dim arrottamentoiva3 As String = sommaiva1.ToString.Substring(0, If(sommaiva1.ToString.IndexOf(",") < 0, sommaiva1.ToString.Length, sommaiva1.ToString.IndexOf(",") + 2))
                    If UBound(Split(sommaiva1, ",")) = 1 Then
                        If sommaiva1.ToString.LastIndexOf(",") = sommaiva1.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf arrottamentoiva3.LastIndexOf(",") = arrottamentoiva3.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(sommaiva1 & y, f1, Brushes.Black, 300 - Int(arrottamentoiva3.ToString.Length) * 5 + x, 895)

                    'CASO 3
                    Dim arrottamentoiva5 As String = iprezzo3.ToString.Substring(0, If(iprezzo3.ToString.IndexOf(",") < 0, iprezzo3.ToString.Length, iprezzo3.ToString.IndexOf(",") + 2))
                    If UBound(Split(iprezzo3, ",")) = 1 Then
                        If iprezzo3.ToString.LastIndexOf(",") = iprezzo3.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf arrottamentoiva5.LastIndexOf(",") = arrottamentoiva5.Length - 1 Then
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
                    e.Graphics.DrawString(iprezzo3 & y, f1, Brushes.Black, 210 - Int(arrottamentoiva5.ToString.Length) * 5 + x, 917)

                    ' The same formula for the FIVA3 band: its cell 7 sum is subtracted before the
                    ' rate is applied.
                    sommaiva2 = (iprezzo3 - iprezzototFiva3) / 100 * FIVA3
                    sommaiva2 = Math.Round(sommaiva2, 2, MidpointRounding.AwayFromZero)

                    Dim arrottamentoiva6 As String = sommaiva2.ToString.Substring(0, If(sommaiva2.ToString.IndexOf(",") < 0, sommaiva2.ToString.Length, sommaiva2.ToString.IndexOf(",") + 2))
                    If UBound(Split(sommaiva2, ",")) = 1 Then
                        If sommaiva2.ToString.LastIndexOf(",") = sommaiva2.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf arrottamentoiva6.LastIndexOf(",") = arrottamentoiva6.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(sommaiva2 & y, f1, Brushes.Black, 300 - Int(arrottamentoiva6.ToString.Length) * 5 + x, 917)

                    'CASO 4
                    Dim arrottamentoiva7 As String = iprezzo4.ToString.Substring(0, If(iprezzo4.ToString.IndexOf(",") < 0, iprezzo4.ToString.Length, iprezzo4.ToString.IndexOf(",") + 2))
                    ' The trimmed text is split here instead of iprezzo4. It holds the same number
                    ' of commas, so the result of the check is the same.
                    If UBound(Split(arrottamentoiva7, ",")) = 1 Then
                        If iprezzo4.ToString.LastIndexOf(",") = iprezzo4.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf arrottamentoiva7.LastIndexOf(",") = arrottamentoiva7.Length - 1 Then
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
                    e.Graphics.DrawString(iprezzo4 & y, f1, Brushes.Black, 210 - Int(arrottamentoiva7.ToString.Length) * 5 + x, 939)

                    ' The FIVA4 band's tax uses the same formula and rounding as the other bands.
                    sommaiva3 = (iprezzo4 - iprezzototFiva4) / 100 * FIVA4
                    sommaiva3 = Math.Round(sommaiva3, 2, MidpointRounding.AwayFromZero)

                    Dim arrottamentoiva8 As String = sommaiva3.ToString.Substring(0, If(sommaiva3.ToString.IndexOf(",") < 0, sommaiva3.ToString.Length, sommaiva3.ToString.IndexOf(",") + 2))
                    If UBound(Split(sommaiva3, ",")) = 1 Then
                        If sommaiva3.ToString.LastIndexOf(",") = sommaiva3.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf arrottamentoiva8.LastIndexOf(",") = arrottamentoiva8.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(sommaiva3 & y, f1, Brushes.Black, 300 - Int(arrottamentoiva8.ToString.Length) * 5 + x, 939)


                End If

            Next A

            'somma iva P1
            totpagamento = iprezzototFiva1 + iprezzototFiva2 + iprezzototFiva3 + iprezzototFiva4
            ' totpagamento adds the cell 7 sums of the four bands and is drawn near x 250 on the
            ' totals line at y 807.
            Dim arrottamentoiva10 As String = totpagamento.ToString.Substring(0, If(totpagamento.ToString.IndexOf(",") < 0, totpagamento.ToString.Length, totpagamento.ToString.IndexOf(",") + 2))
            If UBound(Split(totpagamento, ",")) = 1 Then
                If totpagamento.ToString.LastIndexOf(",") = totpagamento.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf arrottamentoiva10.LastIndexOf(",") = arrottamentoiva10.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(totpagamento & y, f1, Brushes.Black, 250 - Int(arrottamentoiva10.ToString.Length) * 5 + x, 807)


            'IVA TOTALE
            Dim imponibile As Object = iprezzo + iprezzo2 + iprezzo3 + iprezzo4
            ' The taxable total adds the four band sums of cell 5 and is drawn near x 90 on the
            ' same line.
            Y1 = imponibile.ToString.Substring(0, If(imponibile.ToString.IndexOf(",") < 0, imponibile.ToString.Length, imponibile.ToString.IndexOf(",") + 2))
            If UBound(Split(imponibile, ",")) = 1 Then
                If imponibile.ToString.LastIndexOf(",") = imponibile.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf Y1.LastIndexOf(",") = Y1.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(imponibile & y, f1, Brushes.Black, 90 - Int(Y1.ToString.Length) * 5 + x, 807)

            'scritta totale
            Dim totefat1 As Double
            ' Multiplying by 1 forces each text box to convert to a number. An empty or
            ' non-numeric box raises, so the page ends at ErrorHandler. For example, 200 - 20 + 0
            ' + 0 + 5 gives 185.
            totefat1 = imponibile - totpagamento + ((TextBox15.Text) * 1) + ((TextBox16.Text) * 1) + ((TextBox17.Text) * 1)
            Y2 = (totefat1).ToString.Substring(0, If(totefat1.ToString.IndexOf(",") < 0, totefat1.ToString.Length, totefat1.ToString.IndexOf(",") + 2))
            If UBound(Split(totefat1, ",")) = 1 Then
                If totefat1.ToString.LastIndexOf(",") = totefat1.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf Y2.LastIndexOf(",") = Y2.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            ' Unlike the other totals, the shift here is sized from the full text of totefat1
            ' rather than from the trimmed text.
            e.Graphics.DrawString(totefat1 & y, f1, Brushes.Black, 700 - Int(totefat1.ToString.Length) * 5 + x, 807)

            'NETTO A PAGARE
            Dim totnetto As Double
            ' The tax total adds the three computed band taxes to totiva, which is zero. It is
            ' drawn near x 595 at y 840.
            totnetto = totiva + sommaiva1 + sommaiva2 + sommaiva3

            Dim totnetto1 As String = totnetto.ToString.Substring(0, If(totnetto.ToString.IndexOf(",") < 0, totnetto.ToString.Length, totnetto.ToString.IndexOf(",") + 2))
            If UBound(Split(totnetto, ",")) = 1 Then
                If totnetto.ToString.LastIndexOf(",") = totnetto.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf totnetto1.LastIndexOf(",") = totnetto1.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(totnetto & y, f1, Brushes.Black, 595 - Int(totnetto1.ToString.Length) * 5 + x, 840)

            Dim prezzofatt As Object
            prezzofatt = totefat1 + totnetto
            ' The amount drawn at the right of y 840 is column 1 of row 0 of DataGridView3. It
            ' replaces the sum assigned on the line above.
            prezzofatt = DataGridView3.Item(1, 0).Value
            If UBound(Split(prezzofatt, ",")) = 1 Then
                x = 20
                y = ""
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(prezzofatt & y, f1, Brushes.Black, 700 - Int(prezzofatt.ToString.Length) * 5 + x, 840)

            'Stampo Rate
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                ' The three text boxes get the same comma padding. They are drawn at fixed x 100,
                ' 250 and 430, so only the padding text y affects their output.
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

            e.Graphics.DrawString(TextBox15.Text + y, f1, Brushes.Black, 100, 840)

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
            e.Graphics.DrawString(TextBox16.Text + y, f1, Brushes.Black, 250, 840)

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
            e.Graphics.DrawString(TextBox17.Text + y, f1, Brushes.Black, 430, 840)


            ' Last page: no further PrintPage call follows, and the paging fields go back to their
            ' first-page values for the next print.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages of 20 rows: Int(1 + rows/20 - 0.01). For example, 40 rows give Int(2.99) = 2
            ' and 45 rows give Int(3.24) = 3. An empty grid gives Int(0.99) = 0.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))

            RIGHEfatte = 0
        Else
            ' Pages remain: the next call starts at the current ENDC with the page counter
            ' advanced.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' On the normal path the connection is closed here, and the code then falls through the
        ' label so the fonts are still disposed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ErrorHandler:
        ' Both the normal path and the error path pass through here, so the fonts are released
        ' once per page either way.
        f.Dispose() : f1.Dispose() : f11.Dispose() : f2.Dispose() : f3.Dispose() : fdati.Dispose()
        'ERROR HANDLING 
        If Err.Number <> 0 Then
            ' On the error path the reader may still be open if the failure hit while the header
            ' was being read, and the paging fields are reset so the next print starts from page
            ' one.
            If rstcassa IsNot Nothing AndAlso Not rstcassa.IsClosed Then rstcassa.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0
            ' The message shows the VB error number and the form name.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Inserisci in un file di log
            Dim percorso As String = Application.StartupPath & "\Error.log"
            ' Each failure adds one line to Error.log with day/month/year and hour:minute. Err.Erl
            ' reports the last numbered line label, so it is 0 when the code has none.
            IO.File.AppendAllText(percorso, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            ' Without an error the method ends here and nothing is shown or logged.
            Exit Sub
        End If

    End Sub
End Class
