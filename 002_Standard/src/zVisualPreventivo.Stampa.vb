' Draws one page of a quote (preventivo) each time PrintDocument1 asks for a page. It builds the
' page from the company row in DatiPreventivi, the form's text and combo boxes, and the rows of
' DataGridView1. Pagination state lives in shared fields (STARTC, ENDC, NumPagParziale, NumPagine,
' NumeroRighe, RIGHEfatte): pages before the last print 20 grid rows each, and the last page
' prints what remains and adds the per-rate tax summary and document totals. Money is formatted by
' looking for a comma in each number's text, so the layout expects a culture that writes decimals
' with a comma. Any error after setup jumps to EsciDati, which resets the counters, shows a
' message and appends a line to Error.log.
Imports MySql.Data.MySqlClient

Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called once per page within one print job. The page number and row window are carried
    ''' between calls in the form's fields, so pages must be requested in order and the first call
    ''' relies on those fields already holding their start values.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Until the handler switches to GoTo EsciDati, any error in setup or in drawing the
        ' background is skipped and execution continues with the next line.
        On Error Resume Next

        Dim cmdTemp As New MySqlCommand

        Dim data As Date

        Dim i, x As Integer

        Dim z As String
        Dim y As String

        ' The form's shared connection is opened here if closed, and closed again before the
        ' handler returns, on both the normal path and the error path.
        If (objConnection.State = ConnectionState.Closed) Then objConnection.Open()
        cmdTemp.Connection = objConnection

        x = 0

        Dim newFont As Font
        newFont = New Font("Arial", 8)
        Dim newFont1 As Font
        newFont1 = New Font("Arial", 10)
        Dim newFont2 As Font
        newFont2 = New Font("Arial", 11, FontStyle.Bold)
        Dim newFont3 As Font
        newFont3 = New Font("Arial", 10)
        Dim newFont4 As Font
        newFont4 = New Font("Arial", 16, FontStyle.Bold)
        Dim newFont5 As Font
        newFont5 = New Font("Arial", 7, FontStyle.Bold)

        'BACKGROUND
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)


        ' From here on, any runtime error abandons the page and goes to EsciDati. HasMorePages is
        ' then left false, so printing stops after this page.
        On Error GoTo EsciDati

        Dim sqlText As String = "Select * FROM DatiPreventivi"

        Dim objSQLComand As New MySqlCommand(sqlText, objConnection)
        Dim objSQLRead As MySqlDataReader = objSQLComand.ExecuteReader
        ' Only the first returned row is used. If the table is empty, reading column 10 raises an
        ' error and the page ends at EsciDati.
        objSQLRead.Read()

        Dim nomelogo As String
        ' Column 10 holds a file path for the logo. Columns 1 to 9 supply the header lines printed
        ' below it.
        nomelogo = CStr(objSQLRead.Item(10))

        If System.IO.File.Exists(nomelogo) = True Then

            Dim logo As Image = Image.FromFile(nomelogo)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' Disposing right after drawing releases the image file, which Image.FromFile keeps
            ' open while the image is alive.
            logo.Dispose()

            z = objSQLRead.Item(1).ToString
            e.Graphics.DrawString(z, newFont5, Brushes.Black, 40, 111)

            z = objSQLRead.Item(2).ToString + "   N° " + objSQLRead.Item(3).ToString

            e.Graphics.DrawString(z, newFont5, Brushes.Black, 40, 121)

            z = "CAP " + objSQLRead.Item(4).ToString + " - " + objSQLRead.Item(5).ToString + " - " + objSQLRead.Item(6).ToString

            e.Graphics.DrawString(z, newFont5, Brushes.Black, 40, 131)

            z = "Piva " + objSQLRead.Item(7).ToString + " - CF " + objSQLRead.Item(8).ToString
            e.Graphics.DrawString(z, newFont5, Brushes.Black, 40, 141)

            z = objSQLRead.Item(9).ToString

            e.Graphics.DrawString(z, newFont5, Brushes.Black, 40, 151)

        Else

            z = objSQLRead.Item(1).ToString
            e.Graphics.DrawString(z, newFont2, Brushes.Black, 40, 20)

            z = objSQLRead.Item(2).ToString + "   N° " + objSQLRead.Item(3).ToString

            e.Graphics.DrawString(z, newFont2, Brushes.Black, 40, 45)

            z = "CAP " + objSQLRead.Item(4).ToString + " - " + objSQLRead.Item(5).ToString + " - " + objSQLRead.Item(6).ToString
            e.Graphics.DrawString(z, newFont2, Brushes.Black, 40, 70)

            z = "Piva " + objSQLRead.Item(7).ToString + " - CF " + objSQLRead.Item(8).ToString
            e.Graphics.DrawString(z, newFont2, Brushes.Black, 40, 95)

            z = objSQLRead.Item(9).ToString

            e.Graphics.DrawString(z, newFont2, Brushes.Black, 40, 120)

        End If

        'Chiudo il reader
        objSQLRead.Close()

        ' Recipient block on the right, built from the form's name and address boxes.
        z = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(z, newFont1, Brushes.Black, 450, 40)

        z = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(z, newFont1, Brushes.Black, 450, 60)

        z = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(z, newFont1, Brushes.Black, 450, 80)


        z = TextBox8.Text
        e.Graphics.DrawString(z, newFont1, Brushes.Black, 505, 175)

        z = TextBox9.Text
        e.Graphics.DrawString(z, newFont, Brushes.Black, 640, 175)

        ' The assembled string is converted to a Date using the current culture. A combination
        ' that is not a valid date raises an error and jumps to EsciDati.
        data = CStr(GIORNO) & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        z = "Preventivo"
        e.Graphics.DrawString(z, newFont1, Brushes.Black, 40, 175)
        z = ComboBox7.Text

        e.Graphics.DrawString(z, newFont1, Brushes.Black, 210, 175)
        z = CStr(data)

        e.Graphics.DrawString(z, newFont1, Brushes.Black, 280, 175)

        ' Page counter such as "2/3", taken from the shared page fields.
        z = NumPagParziale & "/" & NumPagine

        e.Graphics.DrawString(z, newFont1, Brushes.Black, 375, 175)


        'adesso stampo i vari campi:
        'Spettabile
        'Validita
        z = ComboBox4.Text
        e.Graphics.DrawString(z, newFont1, Brushes.Black, 40, 240)

        ' The validity line is printed only when a value has been entered.
        If TextBox23.Text <> "" Then
            z = "Validità " + TextBox23.Text
            e.Graphics.DrawString(z, newFont1, Brushes.Black, 40, 205)
        End If

        ' The exemption note appears only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            z = "Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text
            e.Graphics.DrawString(z, newFont1, Brushes.Black, 40, 963)
        End If

        'controllo se siamo sull'ultima pagina del documento
        If NumPagParziale >= NumPagine Then
            ' Last page: the window runs from where the previous page stopped to the final row.
            ' Example: with 45 rows, pages 1 and 2 cover rows 0-19 and 20-39, and page 3 sets
            ' STARTC to 40 and ENDC to 45.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            'Qui calcolo dove inizia e finisce i ciclo sul datagridview
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' Each row is drawn 25 units below the previous one. Subtracting (page-1)*20*25 restarts
        ' the list at y=280 on every page; for example, row 20 on page 2 lands at 280+500-500 =
        ' 280.
        For i = STARTC To ENDC - 1

            ' Equivalent to RIGHEfatte < NumeroRighe: once every row has been printed, any
            ' remaining indices draw nothing.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Cells 0 and 1 are joined into one string. The x position moves left 5 units per
                ' character of cell 1, so the text ends roughly at x=460.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, newFont1, Brushes.Black, 460 - Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, newFont1, Brushes.Black, 40, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)

                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, newFont1, Brushes.Black, 148, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)
                ' Amounts containing one comma are printed as entered and shifted 20 units right.
                ' Any other text gets ",00" appended, so "15" prints as "15,00" and "12,5" prints
                ' unchanged.
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString(), ",")) = 1 Then
                    x = 20
                    y = ""
                Else
                    x = 0
                    y = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & y, newFont1, Brushes.Black, 580 - Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5 + x, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)

                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString(), ",")) = 1 Then
                    x = 20
                    y = ""
                Else
                    x = 0
                    y = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & y, newFont1, Brushes.Black, 700 - Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5 + x, 280 + i * 25 - (NumPagParziale - 1) * 20 * 25)

                ' Records how many rows have been drawn, which the test above uses to skip indices
                ' past the last row.
                RIGHEfatte = i + 1
            End If

        Next

        'i totali vanno scritti solo nell'ultima pagina
        If NumPagParziale >= NumPagine Then

            Dim totIva1, totIva2, totIva3, totIva4 As Double
            Dim K As Integer
            Dim iva1, iva2, iva3, iva4, Arr1, Arr2, Arr3, Arr4 As Double
            Dim S As String
            Dim Tot, Tota As String
            Dim Arr0, TotDoc, vIVA As Double
            Dim ris, totIMPoIVA As Object
            Dim Tota1, Tota2, Tota3, Tota4, Tota5, RisTot, TotV, A As String

            iva1 = 0
            iva2 = 0
            iva3 = 0
            iva4 = 0
            totIva1 = 0
            totIva2 = 0
            totIva3 = 0
            totIva4 = 0
            Arr0 = 0
            Arr1 = 0
            Arr2 = 0
            Arr3 = 0
            Arr4 = 0
            A = ""
            S = ""


            ' Walks every grid row, not just this page's window. Cell 5 amounts and cell 7 values
            ' are grouped by the rate text in cell 6, and rows matching none of FIVA1 to FIVA4
            ' stay out of the per-rate sums.
            For K = 0 To DataGridView1.RowCount - 1

                'inomi della iva da modificarsecondo contenuti nel menu delle varie opzioni
                'del programma

                Select Case DataGridView1.Rows(K).Cells(6).Value.ToString

                    Case FIVA1
                        iva1 = iva1 + DataGridView1.Rows(K).Cells(5).Value
                        Arr1 = Arr1 + DataGridView1.Rows(K).Cells(7).Value

                    Case FIVA2
                        iva2 = iva2 + DataGridView1.Rows(K).Cells(5).Value
                        Arr2 = Arr2 + DataGridView1.Rows(K).Cells(7).Value

                    Case FIVA3
                        iva3 = iva3 + DataGridView1.Rows(K).Cells(5).Value
                        Arr3 = Arr3 + DataGridView1.Rows(K).Cells(7).Value

                    Case FIVA4

                        iva4 = iva4 + DataGridView1.Rows(K).Cells(5).Value
                        Arr4 = Arr4 + DataGridView1.Rows(K).Cells(7).Value

                End Select

                ' After the loop, Arr0 is replaced by the sum of the four per-rate totals, so this
                ' running value never reaches the printout.
                Arr0 = Arr0 + DataGridView1.Rows(K).Cells(7).Value

                ' The summary is drawn once, while handling row ENDC-1. On the last page that is
                ' the final grid row, so the sums are complete when printed.
                If K = ENDC - 1 Then

                    ' Keeps the text up to one digit after the comma, only to measure width; with
                    ' no comma, IndexOf gives -1 and just the first character is kept. Example:
                    ' 1234,5 gives Tot "1234,5", sets y to "0" and x to 10, and prints "1234,50".
                    ' 1234 gives Tot "1", sets y to ",00" and prints "1234,00" at 210-5.
                    Tot = iva1.ToString.Substring(0, iva1.ToString.IndexOf(",") + 2)

                    If UBound(Split(iva1, ",")) = 1 Then
                        If iva1.ToString.LastIndexOf(",") = iva1.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf Tot.LastIndexOf(",") = Tot.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    ' The first rate's label line also carries the text of ComboBox6.
                    e.Graphics.DrawString(FIVA1 & "% " + ComboBox6.Text, newFont1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(iva1 & y, newFont1, Brushes.Black, 210 - Int(Tot.ToString.Length) * 5 + x, 873)

                    x = 0
                    ' The tax for the first rate is fixed at zero and printed as "0,00".
                    totIva1 = "0,00"

                    e.Graphics.DrawString(totIva1 & ",00", newFont1, Brushes.Black, 300 - Int(totIva1.ToString.Length) * 5 + x, 873)

                    Tota = iva2.ToString.Substring(0, iva2.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva2, ",")) = 1 Then
                        If iva2.ToString.LastIndexOf(",") = iva2.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf Tota.LastIndexOf(",") = Tota.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", newFont1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(iva2 & y, newFont1, Brushes.Black, 210 - Int(Tota.ToString.Length) * 5 + x, 895)

                    'qui non deve piu sommare gli sconti
                    totIva2 = (iva2 - Arr2) / 100 * FIVA2

                    ' The tax is (rate base minus the cell 7 total) times the rate as a percent,
                    ' rounded to cents with halves away from zero. Example: if iva2 were 1000,
                    ' Arr2 50 and FIVA2 10, the tax is 95, printed as "95,00".
                    totIva2 = Math.Round(totIva2, 2, MidpointRounding.AwayFromZero)


                    Tota1 = totIva2.ToString.Substring(0, totIva2.ToString.IndexOf(",") + 2)
                    If UBound(Split(totIva2, ",")) = 1 Then
                        If totIva2.ToString.LastIndexOf(",") = totIva2.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf Tota1.LastIndexOf(",") = Tota1.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(totIva2 & y, newFont1, Brushes.Black, 300 - Int(Tota1.ToString.Length) * 5 + x, 895)

                    Tota4 = iva3.ToString.Substring(0, iva3.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva3, ",")) = 1 Then
                        If iva3.ToString.LastIndexOf(",") = iva3.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf Tota4.LastIndexOf(",") = Tota4.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    ' The third and fourth rate lines repeat the second rate's pattern, each 22
                    ' units lower than the one before.
                    e.Graphics.DrawString(FIVA3 & "%", newFont1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(iva3 & y, newFont1, Brushes.Black, 210 - Int(Tota4.ToString.Length) * 5 + x, 917)

                    'qui non deve piu' sommare gli sconti
                    totIva3 = (iva3 - Arr3) / 100 * FIVA3

                    totIva3 = Math.Round(totIva3, 2, MidpointRounding.AwayFromZero)


                    Tota2 = totIva3.ToString.Substring(0, totIva3.ToString.IndexOf(",") + 2)
                    If UBound(Split(totIva3, ",")) = 1 Then
                        If totIva3.ToString.LastIndexOf(",") = totIva3.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf Tota2.LastIndexOf(",") = Tota2.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(totIva3 & y, newFont1, Brushes.Black, 300 - Int(Tota2.ToString.Length) * 5 + x, 917)

                    Tota3 = iva4.ToString.Substring(0, iva4.ToString.IndexOf(",") + 2)


                    If UBound(Split(Tota3, ",")) = 1 Then
                        If iva4.ToString.LastIndexOf(",") = iva4.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf Tota3.LastIndexOf(",") = Tota3.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA4 & "%", newFont1, Brushes.Black, 90, 939)

                    e.Graphics.DrawString(iva4 & y, newFont1, Brushes.Black, 210 - Int(Tota3.ToString.Length) * 5 + x, 939)

                    'qui non deve piu sommare gli sconti
                    totIva4 = (iva4 - Arr4) / 100 * FIVA4

                    totIva4 = Math.Round(totIva4, 2, MidpointRounding.AwayFromZero)

                    Tota5 = totIva4.ToString.Substring(0, totIva4.ToString.IndexOf(",") + 2)
                    If UBound(Split(totIva4, ",")) = 1 Then
                        If totIva4.ToString.LastIndexOf(",") = totIva4.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf Tota5.LastIndexOf(",") = Tota5.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(totIva4 & y, newFont1, Brushes.Black, 300 - Int(Tota5.ToString.Length) * 5 + x, 939)


                End If

            Next

            ' Only cell 7 values from rows carrying one of the four rates count toward this total.
            Arr0 = Arr1 + Arr2 + Arr3 + Arr4

            RisTot = Arr0.ToString.Substring(0, Arr0.ToString.IndexOf(",") + 2)
            If UBound(Split(Arr0, ",")) = 1 Then
                If Arr0.ToString.LastIndexOf(",") = Arr0.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf RisTot.LastIndexOf(",") = RisTot.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(Arr0 & y, newFont1, Brushes.Black, 250 - Int(RisTot.ToString.Length) * 5 + x, 807)


            ' The sum of the four rate bases, printed at the left of the totals line.
            ris = (iva1 + iva2 + iva3 + iva4)
            A = ris.ToString.Substring(0, ris.ToString.IndexOf(",") + 2)

            If UBound(Split(ris, ",")) = 1 Then
                If ris.ToString.LastIndexOf(",") = ris.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf A.LastIndexOf(",") = A.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"

            End If


            e.Graphics.DrawString(ris & y, newFont1, Brushes.Black, 90 - Int(A.ToString.Length) * 5 + x, 807)

            ' Multiplying by 1 forces the text of each box into a number. An empty box counts
            ' as 0; a non-numeric box raises an error, which jumps to EsciDati.
            TotDoc = (ris - Arr0) + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)

            ' Example: bases of 1000, Arr0 of 50 and boxes holding 10, empty and 5 give TotDoc
            ' 965, printed as "965,00" ending near x=700.
            S = TotDoc.ToString.Substring(0, TotDoc.ToString.IndexOf(",") + 2)

            If UBound(Split(TotDoc, ",")) = 1 Then
                If TotDoc.ToString.LastIndexOf(",") = TotDoc.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf S.LastIndexOf(",") = S.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"

            End If


            e.Graphics.DrawString(TotDoc & y, newFont1, Brushes.Black, 700 - Int(TotDoc.ToString.Length) * 5 + x, 807)


            vIVA = totIva1 + totIva2 + totIva3 + totIva4


            TotV = vIVA.ToString.Substring(0, vIVA.ToString.IndexOf(",") + 2)

            If UBound(Split(vIVA, ",")) = 1 Then
                If vIVA.ToString.LastIndexOf(",") = vIVA.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TotV.LastIndexOf(",") = TotV.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(vIVA & y, newFont1, Brushes.Black, 595 - Int(TotV.ToString.Length) * 5 + x, 840)

            totIMPoIVA = TotDoc + vIVA

            ' The grand total printed at (700, 840) is read from the first row, column 1 of
            ' DataGridView3, replacing the sum just computed.
            totIMPoIVA = DataGridView3.Item(1, 0).Value

            If UBound(Split(totIMPoIVA, ",")) = 1 Then
                x = 20
                y = ""
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString(totIMPoIVA & y, newFont1, Brushes.Black, 700 - Int(totIMPoIVA.ToString.Length) * 5 + x, 840)


            ' The three extra amounts are echoed as typed and padded to two decimals by the same
            ' comma test. Their x positions are fixed, so the x set here does not move them.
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
            e.Graphics.DrawString(TextBox15.Text & y, newFont1, Brushes.Black, 100, 840)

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
            e.Graphics.DrawString(TextBox16.Text & y, newFont1, Brushes.Black, 250, 840)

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
            e.Graphics.DrawString(TextBox17.Text & y, newFont1, Brushes.Black, 430, 840)

            ' Last page: end the job and restore the pagination fields so the next print starts at
            ' page 1 with a fresh row window.
            e.HasMorePages = False


            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages of 20 rows, rounded up: 20 rows give Int(1.99) = 1 page, 21 rows give
            ' Int(2.04) = 2, and an empty grid gives 0.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0


        Else
            ' More rows remain: request another page and advance the counter used for the y offset
            ' and the page label.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        ' Closes the connection before falling into EsciDati. With no error, the block below only
        ' performs cleanup.
        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()

EsciDati:
        ' Resets the row window and page counter so a new print starts from page 1. NumPagine and
        ' NumeroRighe keep their current values.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim fileProvaAssenza As String
            ' Errors are appended to Error.log in the application's startup folder, one line each
            ' with the date, time, error number, Erl and description.
            fileProvaAssenza = Application.StartupPath & "\Error.log"

            REM scrivi riga errore

            System.IO.File.AppendAllText(fileProvaAssenza, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)

            REM fine della scrittura della riga di errore

        End If

        ' Reached on both paths. The reader is closed here if an error skipped the earlier Close.
        If objSQLRead IsNot Nothing AndAlso Not objSQLRead.IsClosed Then objSQLRead.Close()
        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()

        ' The fonts are created anew for each page, so each one is disposed before the handler
        ' returns.
        If newFont IsNot Nothing Then newFont.Dispose()
        If newFont1 IsNot Nothing Then newFont1.Dispose()
        If newFont2 IsNot Nothing Then newFont2.Dispose()
        If newFont3 IsNot Nothing Then newFont3.Dispose()
        If newFont4 IsNot Nothing Then newFont4.Dispose()
        If newFont5 IsNot Nothing Then newFont5.Dispose()

    End Sub


End Class
