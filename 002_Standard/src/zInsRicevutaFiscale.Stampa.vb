' Prints each page of the receipt from the PrintDocument2 page handler. Each page gets a
' background image, the issuer header from the first DatiFatture row, customer and document fields
' from the form's controls, and up to 20 rows of DataGridView1. The shared fields STARTC, ENDC,
' NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte carry the paging from one call to the
' next, and HasMorePages makes the printer raise the handler again until the last page. Only the
' last page adds the totals block, which groups the grid rows by the four rates in Principale and
' then resets the paging fields for the next print. After setup, any error jumps to one label that
' shows a message, appends to Error.log and always closes the reader and connection and frees the
' fonts.
Imports System.Drawing.Image

Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page. The first page starts at STARTC = ENDC, so ENDC must be 0 and
    ''' NumPagParziale 1 before the first call. The last page restores exactly those values along
    ''' with NumPagine, NumeroRighe and RIGHEfatte.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Until the handler switches to Errore, a failure in opening the connection or drawing the
        ' background is skipped and drawing carries on.
        On Error Resume Next


        ' camponuovo is the extra x shift added to a right-aligned number, chosen by how many
        ' decimals its text already has; it is reassigned before each number is drawn.
        Dim row, colonna, camponuovo As Integer
        Dim text, testo As String
        Dim cmd5 As New MySql.Data.MySqlClient.MySqlCommand
        'Verifichiamo la connessione al db
        If objConnection.State = ConnectionState.Closed Then
            ' The shared connection is opened only if closed, and it is closed again at the end of
            ' the page on both the normal and the error path.
            objConnection.Open()
        End If
        cmd5.Connection = objConnection


        camponuovo = 0

        ' The fonts are created for every page and disposed in the Errore block, which runs on
        ' every path because nothing leaves the method before that label.
        Dim font1 As New Font("Arial", 8)
        Dim font As New Font("Arial", 10)
        Dim font2B As New Font("Arial", 11, FontStyle.Bold)
        Dim font2 As New Font("Arial", 10)
        Dim fontNumbers As New System.Drawing.Font("Arial", 16.0!, FontStyle.Bold)
        Dim fontS As New Font("Arial", 7, FontStyle.Bold)

        'INTESTAZIONE
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        Dim NomeLogo As String


        ' From here any runtime error jumps to Errore, so a failed query or a bad cell value ends
        ' the page early. HasMorePages is then left at its default False, so printing stops.
        On Error GoTo Errore

        Dim sqlDat2 As String = "Select * FROM DatiFatture"
        Dim cmdDat2 As New MySql.Data.MySqlClient.MySqlCommand(sqlDat2, objConnection)
        ' Only the first row of DatiFatture is used. If the table is empty, Read returns False and
        ' the column reads below raise an error that ends at Errore.
        Dim rdrDat2 As MySql.Data.MySqlClient.MySqlDataReader = cmdDat2.ExecuteReader()
        rdrDat2.Read()
        ' Column 10 holds the path of the logo file. Columns 1 to 9 supply the issuer lines below.
        NomeLogo = rdrDat2(10)

        ' With a logo on disk, the issuer lines are set in 7pt bold just under the 100-point-high
        ' logo. Without one, they are printed in 11pt bold from near the top of the page, 25
        ' points apart.
        If IO.File.Exists(NomeLogo) = True Then
            ' Using releases the image file as soon as it has been drawn.
            Using imgLogo As Image = Bitmap.FromFile(NomeLogo)
                e.Graphics.DrawImage(imgLogo, 40, 10, 200, 100) 'LOGO
            End Using
            text = rdrDat2(1).ToString
            e.Graphics.DrawString(text, fontS, Brushes.Black, 40, 111) 'nome
            text = rdrDat2(2).ToString + "   N° " + rdrDat2(3).ToString
            e.Graphics.DrawString(text, fontS, Brushes.Black, 40, 121.0) 'indirizzo-civico
            text = "CAP " + rdrDat2(4).ToString + " - " + rdrDat2(5).ToString + " - " + rdrDat2(6).ToString
            e.Graphics.DrawString(text, fontS, Brushes.Black, 40, 131.0) 'cap-citta-provincia
            text = "Piva " + rdrDat2(7).ToString + " - CF " + rdrDat2(8).ToString
            e.Graphics.DrawString(text, fontS, Brushes.Black, 40, 141.0) 'piva - codfiscale
            text = rdrDat2(9).ToString
            e.Graphics.DrawString(text, fontS, Brushes.Black, 40, 151.0) 'web - mail
        Else
            text = rdrDat2(1).ToString
            e.Graphics.DrawString(text, font2B, Brushes.Black, 40, 20) 'nome
            text = rdrDat2(2).ToString + "   N° " + rdrDat2(3).ToString
            e.Graphics.DrawString(text, font2B, Brushes.Black, 40, 45.0) 'indirizzo-civico
            text = "CAP " + rdrDat2(4).ToString + " - " + rdrDat2(5).ToString + " - " + rdrDat2(6).ToString
            e.Graphics.DrawString(text, font2B, Brushes.Black, 40, 70.0) 'cap-citta-provincia
            text = "Piva " + rdrDat2(7).ToString + " - CF " + rdrDat2(8).ToString
            e.Graphics.DrawString(text, font2B, Brushes.Black, 40, 95.0) 'piva - codfiscale
            text = rdrDat2(9).ToString
            e.Graphics.DrawString(text, font2B, Brushes.Black, 40, 120.0) 'web - mail
        End If


        ' The reader is closed here so the shared connection is free again. If an error skips this
        ' step, the Errore block closes it instead.
        rdrDat2.Close()


        ' The customer block sits at x 450, one line every 20 points from y 40.
        text = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(text, font, Brushes.Black, 450, 40)

        '----Via civico----
        text = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(text, font, Brushes.Black, 450, 60.0)


        text = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(text, font, Brushes.Black, 450, 80.0)

        '-COLONNE--
        '----------Causale---------------
        text = TextBox8.Text
        e.Graphics.DrawString(text, font, Brushes.Black, 505, 175)

        '----------Matricola----------
        text = TextBox9.Text
        e.Graphics.DrawString(text, font1, Brushes.Black, 640, 175)

        ' The document row at y 175 holds this label, the values of TextBox1 and TextBox2, and the
        ' page counter.
        text = "Rivevuta Fiscale"
        e.Graphics.DrawString(text, font, Brushes.Black, 40, 175)
        text = TextBox1.Text
        e.Graphics.DrawString(text, font, Brushes.Black, 210, 175.0)
        text = TextBox2.Text
        e.Graphics.DrawString(text, font, Brushes.Black, 280, 175.0)
        ' This prints the page counter, for example "2/3" on the second of three pages.
        text = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(text, font, Brushes.Black, 375, 175.0)

        text = ComboBox4.Text
        e.Graphics.DrawString(text, font, Brushes.Black, 40, 240)

        ' The TextBox23 line is printed only when the box is not empty.
        If TextBox23.Text <> "" Then
            text = "N° sc: " + TextBox23.Text
            e.Graphics.DrawString(text, font, Brushes.Black, 40, 205)
        End If

        ' The exemption line near the bottom follows the visibility of ComboBox6, not its value.
        If ComboBox6.Visible = True Then
            text = "Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text
            e.Graphics.DrawString(text, font, Brushes.Black, 40, 963)
        End If

        ' Each page takes the next 20 rows, and the last page takes whatever is left. With 45 rows
        ' and NumPagine 3, page 1 prints rows 0–19, page 2 prints rows 20–39, and page 3 sets
        ' STARTC 40 and ENDC 45 and prints rows 40–44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        'righe
        For row = STARTC To ENDC - 1
            ' RIGHEfatte counts the rows already drawn, so no row past NumeroRighe - 1 is drawn
            ' even if ENDC runs beyond it.
            If RIGHEfatte <= NumeroRighe - 1 Then

                ' The y offset subtracts 500 points for each earlier page, so each page's first
                ' row lands at y 280. For example, row 23 on page 2 gives 280 + 575 - 500 = 355,
                ' the fourth line. The x position moves 5 points left per character of column 1,
                ' which roughly right-aligns the text.
                e.Graphics.DrawString(DataGridView1.Rows(row).Cells(0).Value & " " & DataGridView1.Rows(row).Cells(1).Value, font, Brushes.Black, 460 - (Int(DataGridView1.Rows(row).Cells(1).Value.ToString.Length) * 5), 280 + (row * 25) - ((NumPagParziale - 1) * 20 * 25)) 'Codice-Descrizione 
                e.Graphics.DrawString(DataGridView1.Rows(row).Cells(2).Value, font, Brushes.Black, 40.0, 280 + (row * 25) - ((NumPagParziale - 1) * 20 * 25)) 'data
                e.Graphics.DrawString(DataGridView1.Rows(row).Cells(3).Value, font, Brushes.Black, 148, 280 + (row * 25) - ((NumPagParziale - 1) * 20 * 25)) 'quantità
                ' A value with exactly one comma is printed as it is and shifted 20 points right.
                ' Any other value gets ",00" appended, so "15" prints as "15,00".
                If UBound(Split(DataGridView1.Rows(row).Cells(4).Value.ToString, ",", -1)) = 1 Then
                    camponuovo = 20
                    text = ""
                Else
                    camponuovo = 0
                    text = ",00"
                End If
                e.Graphics.DrawString((DataGridView1.Rows(row).Cells(4).Value) & text, font, Brushes.Black, 580 - (Int(DataGridView1.Rows(row).Cells(4).Value.ToString.Length) * 5) + camponuovo, 280 + (row * 25) - ((NumPagParziale - 1) * 20 * 25)) 'prezzo
                If UBound(Split(DataGridView1.Rows(row).Cells(5).Value.ToString, ",", -1)) = 1 Then
                    camponuovo = 20
                    text = ""
                Else
                    camponuovo = 0
                    text = ",00"
                End If
                e.Graphics.DrawString((DataGridView1.Rows(row).Cells(5).Value) & text, font, Brushes.Black, 700 - (Int(DataGridView1.Rows(row).Cells(5).Value.ToString.Length) * 5) + camponuovo, 280 + (row * 25) - ((NumPagParziale - 1) * 20 * 25)) 'Sconto
                ' The field records how far the rows have got, for the guard above.
                RIGHEfatte = row + 1
            End If
        Next

        ' Only the last page draws the totals, and it then ends the document.
        If NumPagParziale >= NumPagine Then


            Dim Iva, Iva2, Iva3, Iva4, importo1, importo2, importo3, importo4 As Double
            Dim iva1, iva22, iva32, iva42 As Double
            Dim imps1, imps2, imps3, imps4 As Double
            Dim imps22, imps32, imps42 As Double
            Dim totaleimpo As Double
            Dim stringamonteo, stringaiva1, stringaiva2, stringaiva3 As String
            iva1 = 0
            iva2 = 0
            iva3 = 0
            iva4 = 0
            imps1 = 0
            imps2 = 0
            imps3 = 0
            imps4 = 0
            importo1 = 0
            importo2 = 0
            importo3 = 0
            importo4 = 0
            totaleimpo = 0
            imps22 = 0
            imps32 = 0
            imps42 = 0
            stringaiva3 = ""
            stringamonteo = ""
            ' Each row is added to the group whose rate text in Principale equals its column 6.
            ' Column 5 goes into ivaN and column 7 into impsN. totaleimpo is recomputed after the
            ' loop from the four groups, so only matching rows count in the printed figure.
            For r = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(r).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        iva1 = iva1 + DataGridView1.Rows(r).Cells(5).Value
                        imps1 = imps1 + DataGridView1.Rows(r).Cells(7).Value
                    Case Principale.IVA2.Text
                        iva2 = iva2 + DataGridView1.Rows(r).Cells(5).Value
                        imps2 = imps2 + DataGridView1.Rows(r).Cells(7).Value
                    Case Principale.IVA3.Text
                        iva3 = iva3 + DataGridView1.Rows(r).Cells(5).Value
                        imps3 = imps3 + DataGridView1.Rows(r).Cells(7).Value
                    Case Principale.IVA4.Text
                        iva4 = iva4 + DataGridView1.Rows(r).Cells(5).Value
                        imps4 = imps4 + DataGridView1.Rows(r).Cells(7).Value
                End Select
                totaleimpo = totaleimpo + DataGridView1.Rows(r).Cells(7).Value

                ' The block is drawn once, when r reaches ENDC - 1, which on the last page is
                ' NumeroRighe - 1. The sums then include every row up to that one.
                If r = ENDC - 1 Then
                    ' stringaiva1 keeps the text up to one digit after the comma, using the comma
                    ' as decimal separator. The suffix then completes two decimals: "12,5" gets
                    ' "0" and a shift of 10, giving "12,50". "12" gets ",00". "12,25" is left as
                    ' it is. If the text has no comma, the Substring keeps only its first
                    ' character.
                    stringaiva1 = iva1.ToString.Substring(0, iva1.ToString.IndexOf(",") + 2)
                    'posizione ','
                    If UBound(Split(iva1, ",")) = 1 Then
                        If iva1.ToString.LastIndexOf(",") = iva1.ToString.Length - 2 Then
                            camponuovo = 10
                            text = "0"
                        ElseIf stringaiva1.LastIndexOf(",") = stringaiva1.Length - 1 Then
                            camponuovo = 20
                            text = "00"
                        Else
                            text = ""
                        End If
                    Else
                        camponuovo = 0
                        text = ",00"
                    End If

                    'valore imponibile
                    e.Graphics.DrawString(Principale.IVA1.Text & "% " & ComboBox6.Text, font, Brushes.Black, 54, 873)
                    ' The x position is 210 minus 5 points per character of the truncated text,
                    ' plus the shift. For "12,5" that is 210 - 20 + 10 = 200.
                    e.Graphics.DrawString(iva1 & text, font, Brushes.Black, 210 - (Int(stringaiva1.ToString.Length) * 5) + camponuovo, 873)

                    camponuovo = 0

                    ' The string converts to 0, so the first rate always shows a tax of 0,00.
                    importo1 = "0,00"
                    'valore iva
                    e.Graphics.DrawString(importo1 & ",00", font, Brushes.Black, 300 - (Int(importo1.ToString.Length) * 5) + camponuovo, 873)
                    stringaiva1 = iva2.ToString.Substring(0, iva2.ToString.IndexOf(",") + 2)
                    'posizione ','
                    If UBound(Split(iva2, ",")) = 1 Then
                        If iva2.ToString.LastIndexOf(",") = iva2.ToString.Length - 2 Then
                            camponuovo = 10
                            text = "0"
                        ElseIf stringaiva1.LastIndexOf(",") = stringaiva1.Length - 1 Then
                            camponuovo = 20
                            text = "00"
                        Else
                            text = ""
                        End If
                    Else
                        camponuovo = 0
                        text = ",00"
                    End If

                    ' The second rate row, at y 895, prints the column 5 total and then its
                    ' computed tax at x 300.
                    e.Graphics.DrawString(Principale.IVA2.Text & "%", font, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(iva2 & text, font, Brushes.Black, 210 - (Int(stringaiva1.ToString.Length) * 5) + camponuovo, 895)
                    ' The tax is the column 5 total minus the column 7 total, times the rate over
                    ' 100. For example, 200 and 50 at rate 22 give 150 / 100 * 22 = 33.
                    imps22 = (iva2 - imps2) / 100 * Principale.IVA2.Text
                    ' Rounding is to cents, away from zero, so 0,125 becomes 0,13.
                    imps22 = Math.Round(imps22, 2, MidpointRounding.AwayFromZero)

                    stringaiva2 = imps22.ToString.Substring(0, imps22.ToString.IndexOf(",") + 2)
                    'posizione ','
                    If UBound(Split(imps22, ",")) = 1 Then
                        If imps22.ToString.LastIndexOf(",") = imps22.ToString.Length - 2 Then
                            camponuovo = 10
                            text = "0"
                        ElseIf stringaiva2.LastIndexOf(",") = stringaiva2.Length - 1 Then
                            camponuovo = 20
                            text = "00"
                        Else
                            text = ""
                        End If
                    Else
                        camponuovo = 0
                        text = ",00"
                    End If

                    e.Graphics.DrawString(imps22 & text, font, Brushes.Black, 300 - (Int(stringaiva2.ToString.Length) * 5) + camponuovo, 895)

                    ' The third rate repeats the second rate's steps on the row at y 917.
                    stringaiva1 = iva3.ToString.Substring(0, iva3.ToString.IndexOf(",") + 2)
                    'posizione ','
                    If UBound(Split(iva3, ",")) = 1 Then
                        If iva3.ToString.LastIndexOf(",") = iva3.ToString.Length - 2 Then
                            camponuovo = 10
                            text = "0"
                        ElseIf stringaiva1.LastIndexOf(",") = stringaiva1.Length - 1 Then
                            camponuovo = 20
                            text = "00"
                        Else
                            text = ""
                        End If
                    Else
                        camponuovo = 0
                        text = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA3.Text & "%", font, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(iva3 & text, font, Brushes.Black, 210 - (Int(stringaiva1.ToString.Length) * 5) + camponuovo, 917)
                    imps32 = (iva3 - imps3) / 100 * Principale.IVA3.Text

                    imps32 = Math.Round(imps32, 2, MidpointRounding.AwayFromZero)

                    stringaiva2 = imps32.ToString.Substring(0, imps32.ToString.IndexOf(",") + 2)
                    'posizione ','
                    If UBound(Split(imps32, ",")) = 1 Then
                        If imps32.ToString.LastIndexOf(",") = imps32.ToString.Length - 2 Then
                            camponuovo = 10
                            text = "0"
                        ElseIf stringaiva2.LastIndexOf(",") = stringaiva2.Length - 1 Then
                            camponuovo = 20
                            text = "00"
                        Else
                            text = ""
                        End If
                    Else
                        camponuovo = 0
                        text = ",00"
                    End If

                    e.Graphics.DrawString(imps32 & text, font, Brushes.Black, 300 - (Int(stringaiva2.ToString.Length) * 5) + camponuovo, 917)

                    ' The fourth rate repeats the same steps on the row at y 939.
                    stringaiva1 = iva4.ToString.Substring(0, iva4.ToString.IndexOf(",") + 2)
                    If UBound(Split(stringaiva1, ",")) = 1 Then
                        If iva4.ToString.LastIndexOf(",") = iva4.ToString.Length - 2 Then
                            camponuovo = 10
                            text = "0"
                        ElseIf stringaiva1.LastIndexOf(",") = stringaiva1.Length - 1 Then
                            camponuovo = 20
                            text = "00"
                        Else
                            text = ""
                        End If
                    Else
                        camponuovo = 0
                        text = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA4.Text & "%", font, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(iva4 & text, font, Brushes.Black, 210 - (Int(stringaiva1.ToString.Length) * 5) + camponuovo, 939)
                    imps42 = (iva4 - imps4) / 100 * Principale.IVA4.Text

                    imps42 = Math.Round(imps42, 2, MidpointRounding.AwayFromZero)

                    stringaiva2 = imps42.ToString.Substring(0, imps42.ToString.IndexOf(",") + 2)
                    'posizione ','
                    If UBound(Split(imps42, ",")) = 1 Then
                        If imps42.ToString.LastIndexOf(",") = imps42.ToString.Length - 2 Then
                            camponuovo = 10
                            text = "0"
                        ElseIf stringaiva2.LastIndexOf(",") = stringaiva2.Length - 1 Then
                            camponuovo = 20
                            text = "00"
                        Else
                            text = ""
                        End If
                    Else
                        camponuovo = 0
                        text = ",00"
                    End If
                    e.Graphics.DrawString(imps42 & text, font, Brushes.Black, 300 - (Int(stringaiva2.ToString.Length) * 5) + camponuovo, 939)

                End If
            Next


            ' This recomputes totaleimpo from the four grouped column 7 sums and prints it at x
            ' 250, y 807.
            totaleimpo = imps1 + imps2 + imps3 + imps4
            stringamonteo = totaleimpo.ToString.Substring(0, totaleimpo.ToString.IndexOf(",") + 2)
            If UBound(Split(totaleimpo, ",")) = 1 Then
                If totaleimpo.ToString.LastIndexOf(",") = totaleimpo.ToString.Length - 2 Then
                    camponuovo = 10
                    text = "0"
                ElseIf stringamonteo.LastIndexOf(",") = stringamonteo.Length - 1 Then
                    camponuovo = 20
                    text = "00"
                Else
                    text = ""
                End If
            Else
                camponuovo = 0
                text = ",00"
            End If
            e.Graphics.DrawString(totaleimpo & text, font, Brushes.Black, 250 - (Int(stringamonteo.ToString.Length) * 5) + camponuovo, 807)

            Dim Da
            ' Da is the sum of the four grouped column 5 totals, declared without a type and
            ' printed at the left of the y 807 row.
            Da = iva1 + iva2 + iva3 + iva4
            stringamonteo = Da.ToString.Substring(0, Da.ToString.IndexOf(",") + 2)
            If UBound(Split(Da, ",")) = 1 Then
                If Da.ToString.LastIndexOf(",") = Da.ToString.Length - 2 Then
                    camponuovo = 10
                    text = "0"
                ElseIf stringamonteo.LastIndexOf(",") = stringamonteo.Length - 1 Then
                    camponuovo = 20
                    text = "00"
                Else
                    text = ""
                End If
            Else
                camponuovo = 0
                text = ",00"
            End If
            e.Graphics.DrawString(Da & text, font, Brushes.Black, 90 - (Int(stringamonteo.ToString.Length) * 5) + camponuovo, 807)

            ' result is Da minus totaleimpo plus the three payment boxes. For example, Da 300,
            ' totaleimpo 50 and boxes 10, empty and 5 give 265.
            Dim result As Double
            ' Multiplying each payment box by 1 forces its text into a number. An empty box
            ' counts as 0; a non-numeric box raises an error, and the page ends at Errore.
            result = Da - totaleimpo + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            stringaiva3 = result.ToString.Substring(0, result.ToString.IndexOf(",") + 2)
            If UBound(Split(result, ",")) = 1 Then
                If result.ToString.LastIndexOf(",") = result.ToString.Length - 2 Then
                    camponuovo = 10
                    text = "0"
                ElseIf stringaiva3.LastIndexOf(",") = stringaiva3.Length - 1 Then
                    camponuovo = 20
                    text = "00"
                Else
                    text = ""
                End If
            Else
                camponuovo = 0
                text = ",00"
            End If
            ' Unlike the other figures, the x position here subtracts 5 points per character of
            ' the full text, not the truncated text.
            e.Graphics.DrawString(result & text, font, Brushes.Black, 700 - (Int(result.ToString.Length) * 5) + camponuovo, 807)

            Dim tota As Double
            ' tota is the total tax. Because importo1 is 0, it equals the sum of the second, third
            ' and fourth rate taxes, printed at x 595, y 840.
            tota = importo1 + imps22 + imps32 + imps42
            Dim toting = tota.ToString.Substring(0, tota.ToString.IndexOf(",") + 2)

            If UBound(Split(tota, ",")) = 1 Then
                If tota.ToString.LastIndexOf(",") = tota.ToString.Length - 2 Then
                    camponuovo = 10
                    text = "0"
                ElseIf toting.LastIndexOf(",") = toting.Length - 1 Then
                    camponuovo = 20
                    text = "00"
                Else
                    text = ""
                End If
            Else
                camponuovo = 0
                text = ",00"
            End If
            e.Graphics.DrawString(tota & text, font, Brushes.Black, 595 - (Int(toting.ToString.Length) * 5) + camponuovo, 840)


            Dim st As Object
            st = result + tota
            ' The figure printed at x 700, y 840 is taken from DataGridView3, column 1 of row 0,
            ' because the indexer takes the column first.
            st = DataGridView3(1, 0).Value
            ' The same one-comma rule as the grid rows decides the suffix and the shift.
            If UBound(Split(st, ",")) = 1 Then
                camponuovo = 20
                text = ""
            Else
                camponuovo = 0
                text = ",00"
            End If
            e.Graphics.DrawString(st & text, font, Brushes.Black, 700 - (Int(st.ToString.Length) * 5) + camponuovo, 840)

            ' The three payment boxes are printed at the fixed x positions 100, 250 and 430. The
            ' shift is computed but does not move them; only the suffix is added, so "10,5" prints
            ' as "10,50".
            If UBound(Split(TextBox15.Text, ",", -1)) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    camponuovo = 10
                    text = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    camponuovo = 20
                    text = "00"
                Else
                    text = ""
                End If
            Else
                camponuovo = 0
                text = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & text, font, Brushes.Black, 100, 840)


            If UBound(Split(TextBox16.Text, ",", -1)) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    camponuovo = 10
                    text = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    camponuovo = 20
                    text = "00"
                Else
                    text = ""
                End If
            Else
                camponuovo = 0
                text = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & text, font, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",", -1)) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    camponuovo = 10
                    text = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    camponuovo = 20
                    text = "00"
                Else
                    text = ""
                End If
            Else
                camponuovo = 0
                text = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & text, font, Brushes.Black, 430, 840)

            ' Ending the document resets the paging fields to first-page values, so a new print
            ' from the same form starts on row 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' The page count is 1 plus the row count over 20, less 0.01, truncated. For example,
            ' 20 rows give Int(1,99) = 1 and 21 rows give Int(2,04) = 2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0

        Else
            ' Asking for another page makes the print system raise this handler again with the
            ' next page number.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' This closes the connection on the normal path; the Errore block checks the connection
        ' again anyway.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


' Both the error jump and normal completion reach this label. Err.Number is 0 on success, so then
' only the cleanup runs.
Errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                      "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line is appended to Error.log in the startup folder, which AppendAllText
            ' creates if needed. It records day/month/year, hour:minute, the error number,
            ' Err.Erl, the form name and the description.
            Dim path As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & _
                                  "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                  " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                                  " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
        ' rdrDat2 can be Nothing or already closed, depending on where the error happened, so it
        ' is checked first.
        If rdrDat2 IsNot Nothing AndAlso Not rdrDat2.IsClosed Then rdrDat2.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Each of the six fonts created for the page is disposed here, whichever path reached the
        ' label.
        font1.Dispose()
        font.Dispose()
        font2B.Dispose()
        font2.Dispose()
        fontNumbers.Dispose()
        fontS.Dispose()

    End Sub
End Class
