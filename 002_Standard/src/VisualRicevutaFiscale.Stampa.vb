' Draws one page of a fiscal receipt over a background image: the merchant header from the first
' row of DatiFatture, the customer and heading fields from form controls, up to 20 item rows from
' DataGridView1 and, on the last page only, a footer of per-VAT-rate sums and totals. The
' form-level fields STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte carry the
' paging between calls. Each call advances them, and the last page resets them. Amounts are drawn
' as text by one repeated check that pads them to two decimals after the comma and shifts their x
' position. The normal path and the error path both end in the same cleanup of reader, connection
' and fonts.
Imports System.IO

Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page. The PrintDocument calls it again while e.HasMorePages is left
    ''' True, so everything below repeats per page, and the paging fields decide which item rows
    ''' each call draws.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        'ATTENZIONE aggiornare con FormRicevutaFiscale
        On Error Resume Next

        Dim objConn1 As New OleDb.OleDbCommand
        ' The connection is opened here if needed and closed again at the end of the method, so
        ' each page opens and closes it on its own.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objConn1.Connection = objConnection
        Dim iX As Integer = 0

        Dim COMANDO As OleDb.OleDbCommand
        Dim REC As OleDb.OleDbDataReader
        Dim iva As String
        Dim iva1 As String
        Dim iva2 As String
        Dim iva3 As String
        Dim ivaT As Double
        Dim tot As Object
        Dim totSomme As Object
        Dim totGen As Double
        Dim Totale As String
        Dim Totale2 As String
        Dim TotaleIva As String
        Dim sottotS As String
        Dim ifiva1 As String
        Dim ifiva2 As String
        Dim ifiva3 As String
        Dim sign As String
        Dim sottot As Double
        Dim sottot20 As Double
        Dim sottot1 As Double
        Dim sottot2 As Double
        Dim sottot3 As Double
        Dim somma20 As Double
        Dim somma1 As Double
        Dim somma2 As Double
        Dim somma3 As Double
        Dim imponib20 As Double
        Dim imponib1 As Double
        Dim imponib2 As Double
        Dim imponib3 As Double

        Dim F, S, T, Q, SF, FS As Font
        F = New Font("Arial", 8)
        S = New Font("Arial", 10)
        T = New Font("Arial", 11, FontStyle.Bold)
        Q = New Font("Arial", 10)
        SF = New Font("Arial", 16, FontStyle.Bold)
        FS = New Font("Arial", 7, FontStyle.Bold)
        ' The background is drawn first, at the origin and 800 by 1200, so every later string is
        ' drawn on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here any runtime error jumps to Errore, which skips the rest of this page's drawing
        ' but still runs the cleanup there.
        On Error GoTo Errore
        'Start Esercente
        COMANDO = New OleDb.OleDbCommand("Select * FROM DatiFatture", objConnection)
        ' Only the first row of DatiFatture is read: column 10 holds the logo path and columns 1
        ' to 9 the header lines.
        REC = COMANDO.ExecuteReader
        REC.Read()
        Dim intestaz As String
        Dim logo As String
        logo = REC(10)
        ' With a logo file present, the header lines go under the image in the 7-point font at y
        ' 111 to 151. Without one, the same lines use the 11-point bold font at y 20 to 120.
        If File.Exists(logo) Then
            Dim ImmagineLogo As Image = Image.FromFile(logo)
            e.Graphics.DrawImage(ImmagineLogo, 40, 10, 200, 100)
            ' Disposing right after drawing releases the file that Image.FromFile keeps open.
            ImmagineLogo.Dispose()
            intestaz = REC(1).ToString
            e.Graphics.DrawString(intestaz, FS, Brushes.Black, 40, 111)
            intestaz = REC(2).ToString & "   N° " & REC(3).ToString
            e.Graphics.DrawString(intestaz, FS, Brushes.Black, 40, 121)
            intestaz = "CAP " & REC(4).ToString & " - " & REC(5).ToString & " - " & REC(6).ToString
            e.Graphics.DrawString(intestaz, FS, Brushes.Black, 40, 131)
            intestaz = "Piva " & REC(7).ToString & " - " & "CF " & REC(8).ToString
            e.Graphics.DrawString(intestaz, FS, Brushes.Black, 40, 141)
            intestaz = REC(9).ToString
            e.Graphics.DrawString(intestaz, FS, Brushes.Black, 40, 151)
        Else
            intestaz = REC(1).ToString
            e.Graphics.DrawString(intestaz, T, Brushes.Black, 40, 20)
            intestaz = REC(2).ToString & "   N° " & REC(3).ToString
            e.Graphics.DrawString(intestaz, T, Brushes.Black, 40, 45)
            intestaz = "CAP " & REC(4).ToString & " - " & REC(5).ToString & " - " & REC(6).ToString
            e.Graphics.DrawString(intestaz, T, Brushes.Black, 40, 70)
            intestaz = "Piva " & REC(7).ToString & " - CF " & REC(8).ToString
            e.Graphics.DrawString(intestaz, T, Brushes.Black, 40, 95)
            intestaz = REC(9).ToString
            e.Graphics.DrawString(intestaz, T, Brushes.Black, 40, 120)
        End If
        'End Esercente
        REC.Close()
        'Start Conto   
        intestaz = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        ' The customer block sits at x 450, one line every 20 points from y 40.
        e.Graphics.DrawString(intestaz, S, Brushes.Black, 450, 40)
        intestaz = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(intestaz, S, Brushes.Black, 450, 60)
        intestaz = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(intestaz, S, Brushes.Black, 450, 80)
        intestaz = TextBox8.Text
        e.Graphics.DrawString(intestaz, S, Brushes.Black, 505, 175)
        intestaz = TextBox9.Text
        e.Graphics.DrawString(intestaz, F, Brushes.Black, 640, 175)
        'End Conto
        Dim DTfa As Date
        ' Assigning the joined day/month/year string to a Date converts it with the current
        ' culture. Text that is not a valid date raises an error that jumps to Errore.
        DTfa = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        'START TESTATA
        intestaz = "Ricevuta Fiscale"
        e.Graphics.DrawString(intestaz, S, Brushes.Black, 40, 175)
        intestaz = ComboBox7.Text
        e.Graphics.DrawString(intestaz, S, Brushes.Black, 210, 175)
        intestaz = DTfa
        e.Graphics.DrawString(intestaz, S, Brushes.Black, 280, 175)
        ' Page counter such as "2/3", from the current page and the page count.
        intestaz = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(intestaz, S, Brushes.Black, 375, 175)
        intestaz = ComboBox4.Text
        e.Graphics.DrawString(intestaz, S, Brushes.Black, 40, 240)
        'END TESTATA
        If TextBox23.Text <> "" Then
            ' The N° sc line is drawn only when TextBox23 has text.
            intestaz = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(intestaz, S, Brushes.Black, 40, 205)
        End If

        'Start Piede Pagina Aliquote iva
        If ComboBox6.Visible = True Then
            ' The exemption line at y 963 is drawn only while ComboBox6 is visible.
            intestaz = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(intestaz, S, Brushes.Black, 40, 963)
        End If
        'End Piede Pagina Aliquote iva
        '---------------------------
        'Start stampa prodotti 
        If NumPagParziale >= NumPagine Then
            ' Each page starts where the previous one stopped. Pages before the last take 20 rows,
            ' and the last page runs to NumeroRighe. Example with 45 rows and 3 pages: page 1
            ' draws rows 0 to 19, page 2 rows 20 to 39, page 3 rows 40 to 44.
            STARTC = ENDC
            'dimeinsione ultimo foglio
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' Row y is 280 + I * 25, less 500 for each earlier page, so every page's first row lands
        ' at y 280. Row 20 on page 2 gives 280 + 500 - 500 = 280, and row 25 gives 405.
        For I As Integer = STARTC To ENDC - 1
            ' A row is drawn only while RIGHEfatte is below NumeroRighe. Cells 0 and 1 are drawn
            ' together, shifted left 5 points per character of cell 1.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                'Barcode
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(0).Value & " " & DataGridView1.Rows(I).Cells(1).Value, S, Brushes.Black, 460 - Int(DataGridView1.Rows(I).Cells(1).Value.ToString.Length) * 5, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)
                'QUANTITA'
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(2).Value, S, Brushes.Black, 40, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)
                'ARTICOLO
                If DataGridView1.Rows(I).Cells(3).Value.ToString.Length > 36 Then
                    ' Descriptions longer than 36 characters switch to the 8-point font to fit the
                    ' column.
                    e.Graphics.DrawString(DataGridView1.Rows(I).Cells(3).Value, F, Brushes.Black, 148, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)
                Else
                    e.Graphics.DrawString(DataGridView1.Rows(I).Cells(3).Value, S, Brushes.Black, 148, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)
                End If
                'PREZZO
                If UBound(Split(DataGridView1.Rows(I).Cells(4).Value.ToString, ",")) = 1 Then
                    iX = 20
                    sign = ""
                Else
                    iX = 0
                    sign = ",00"
                End If
                ' Price x is 580 less 5 per character, plus iX. "12" has no comma, so it prints as
                ' "12,00" at 570. "3,50" has one comma, so it keeps its text and moves to 580 - 20
                ' + 20 = 580.
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(4).Value & sign, S, Brushes.Black, 580 - Int(DataGridView1.Rows(I).Cells(4).Value.ToString.Length) * 5 + iX, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)
                'TOTALE
                If UBound(Split(DataGridView1.Rows(I).Cells(5).Value.ToString, ",")) = 1 Then
                    iX = 20
                    sign = ""
                Else
                    iX = 0
                    sign = ",00"
                End If
                ' The line total follows the same rule as the price, anchored at x 700.
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(5).Value & sign, S, Brushes.Black, 700 - Int(DataGridView1.Rows(I).Cells(5).Value.ToString.Length) * 5 + iX, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)
                ' RIGHEfatte holds the index of the last row drawn plus one, which is what the
                ' guard above compares.
                RIGHEfatte = I + 1
            End If
        Next
        'End stampa prodotti 
        '---------------------------
        'Start  Pie' Pagina Imponibile iva
        If NumPagParziale >= NumPagine Then
            ' The footer totals are reset and rebuilt from every grid row on each last-page call.
            somma20 = 0
            somma1 = 0
            somma2 = 0
            somma3 = 0
            imponib20 = 0
            imponib1 = 0
            imponib2 = 0
            imponib3 = 0
            sottot = 0
            sottot20 = 0
            sottot1 = 0
            sottot2 = 0
            sottot3 = 0

            Totale = ""
            Totale2 = ""
            For I As Integer = 0 To DataGridView1.RowCount - 1
                ' Column 6 is matched as text against FIVA1 to FIVA4. A matching row adds column 5
                ' to that group's somma and column 7 to its sottot. A row matching none of them
                ' joins no group.
                Select Case DataGridView1.Rows(I).Cells(6).Value.ToString
                    Case FIVA1
                        somma20 = somma20 + DataGridView1.Rows(I).Cells(5).Value
                        sottot20 = sottot20 + DataGridView1.Rows(I).Cells(7).Value
                    Case FIVA2
                        somma1 = somma1 + DataGridView1.Rows(I).Cells(5).Value
                        sottot1 = sottot1 + DataGridView1.Rows(I).Cells(7).Value
                    Case FIVA3
                        somma2 = somma2 + DataGridView1.Rows(I).Cells(5).Value
                        sottot2 = sottot2 + DataGridView1.Rows(I).Cells(7).Value
                    Case FIVA4
                        somma3 = somma3 + DataGridView1.Rows(I).Cells(5).Value
                        sottot3 = sottot3 + DataGridView1.Rows(I).Cells(7).Value
                End Select
                ' This running sottot is replaced after the loop by the sum of the four group
                ' values, so rows outside the groups do not reach the printed subtotal.
                sottot = sottot + DataGridView1.Rows(I).Cells(7).Value
                ' The rate lines are drawn once, on the iteration for row ENDC - 1. On the last
                ' page ENDC equals NumeroRighe, so the sums then cover rows 0 to ENDC - 1.
                If I = ENDC - 1 Then
                    ' iva keeps the text up to one digit after the comma, and the checks expect
                    ' Double.ToString to use a comma as the decimal separator. One decimal digit,
                    ' as in "12,5", adds "0" with iX 10, printing "12,50" at 210 - 20 + 10 = 200.
                    ' No comma adds ",00" with iX 0. Two or more decimals add nothing.
                    iva = somma20.ToString.Substring(0, somma20.ToString.IndexOf(",") + 2)
                    If UBound(Split(somma20, ",")) = 1 Then
                        If somma20.ToString.LastIndexOf(",") = somma20.ToString.Length - 2 Then
                            iX = 10
                            sign = "0"
                        ElseIf iva.LastIndexOf(",") = iva.Length - 1 Then
                            iX = 20
                            sign = "00"
                        Else
                            sign = ""
                        End If
                    Else
                        iX = 0
                        sign = ",00"
                    End If

                    ' The first rate line also carries the ComboBox6 text, and the rate lines sit
                    ' 22 points apart, from y 873 to y 939.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, S, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(somma20 & sign, S, Brushes.Black, 210 - Int(iva.ToString.Length) * 5 + iX, 873)
                    iX = 0
                    ' The first rate's tax is always zero and prints as "0,00" at x 295.
                    imponib20 = "0,00"
                    e.Graphics.DrawString(imponib20 & ",00", S, Brushes.Black, 300 - Int(imponib20.ToString.Length) * 5 + iX, 873)

                    iva1 = somma1.ToString.Substring(0, somma1.ToString.IndexOf(",") + 2)
                    If UBound(Split(somma1, ",")) = 1 Then
                        If somma1.ToString.LastIndexOf(",") = somma1.ToString.Length - 2 Then
                            iX = 10
                            sign = "0"
                        ElseIf iva1.LastIndexOf(",") = iva1.Length - 1 Then
                            iX = 20
                            sign = "00"
                        Else
                            sign = ""
                        End If
                    Else
                        iX = 0
                        sign = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", S, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(somma1 & sign, S, Brushes.Black, 210 - Int(iva1.ToString.Length) * 5 + iX, 895)

                    ' Tax is the group's column 5 sum minus its column 7 sum, divided by 100 and
                    ' times the rate, then rounded to two decimals with halves away from zero.
                    ' Example: somma1 150, sottot1 50 and FIVA2 10 give 10.
                    imponib1 = ((somma1) - sottot1) / 100 * FIVA2
                    imponib1 = Math.Round(imponib1, 2, MidpointRounding.AwayFromZero)
                    ifiva1 = imponib1.ToString.Substring(0, imponib1.ToString.IndexOf(",") + 2)
                    If UBound(Split(imponib1, ",")) = 1 Then
                        If imponib1.ToString.LastIndexOf(",") = imponib1.ToString.Length - 2 Then
                            iX = 10
                            sign = "0"
                        ElseIf ifiva1.LastIndexOf(",") = ifiva1.Length - 1 Then
                            iX = 20
                            sign = "00"
                        Else
                            sign = ""
                        End If
                    Else
                        iX = 0
                        sign = ",00"
                    End If
                    e.Graphics.DrawString(imponib1 & sign, S, Brushes.Black, 300 - Int(ifiva1.ToString.Length) * 5 + iX, 895)

                    iva2 = somma2.ToString.Substring(0, somma2.ToString.IndexOf(",") + 2)
                    If UBound(Split(somma2, ",")) = 1 Then
                        If somma2.ToString.LastIndexOf(",") = somma2.ToString.Length - 2 Then
                            iX = 10
                            sign = "0"
                        ElseIf iva2.LastIndexOf(",") = iva2.Length - 1 Then
                            iX = 20
                            sign = "00"
                        Else
                            sign = ""
                        End If
                    Else
                        iX = 0
                        sign = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", S, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(somma2 & sign, S, Brushes.Black, 210 - Int(iva2.ToString.Length) * 5 + iX, 917)
                    ' Same tax formula for the third rate, drawn on the y 917 line.
                    imponib2 = ((somma2) - sottot2) / 100 * FIVA3
                    imponib2 = Math.Round(imponib2, 2, MidpointRounding.AwayFromZero)
                    ifiva2 = imponib2.ToString.Substring(0, imponib2.ToString.IndexOf(",") + 2)
                    If UBound(Split(imponib2, ",")) = 1 Then
                        If imponib2.ToString.LastIndexOf(",") = imponib2.ToString.Length - 2 Then
                            iX = 10
                            sign = "0"
                        ElseIf ifiva2.LastIndexOf(",") = ifiva2.Length - 1 Then
                            iX = 20
                            sign = "00"
                        Else
                            sign = ""
                        End If
                    Else
                        iX = 0
                        sign = ",00"
                    End If
                    e.Graphics.DrawString(imponib2 & sign, S, Brushes.Black, 300 - Int(ifiva2.ToString.Length) * 5 + iX, 917)

                    iva3 = somma3.ToString.Substring(0, somma3.ToString.IndexOf(",") + 2)
                    If UBound(Split(iva3, ",")) = 1 Then
                        If somma3.ToString.LastIndexOf(",") = somma3.ToString.Length - 2 Then
                            iX = 10
                            sign = "0"
                        ElseIf iva3.LastIndexOf(",") = iva3.Length - 1 Then
                            iX = 20
                            sign = "00"
                        Else
                            sign = ""
                        End If
                    Else
                        iX = 0
                        sign = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", S, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(somma3 & sign, S, Brushes.Black, 210 - Int(iva3.ToString.Length) * 5 + iX, 939)

                    ' Same tax formula for the fourth rate, drawn on the y 939 line.
                    imponib3 = ((somma3) - sottot3) / 100 * FIVA4
                    imponib3 = Math.Round(imponib3, 2, MidpointRounding.AwayFromZero)
                    ifiva3 = imponib3.ToString.Substring(0, imponib3.ToString.IndexOf(",") + 2)
                    If UBound(Split(imponib3, ",")) = 1 Then
                        If imponib3.ToString.LastIndexOf(",") = imponib3.ToString.Length - 2 Then
                            iX = 10
                            sign = "0"
                        ElseIf ifiva3.LastIndexOf(",") = ifiva3.Length - 1 Then
                            iX = 20
                            sign = "00"
                        Else
                            sign = ""
                        End If
                    Else
                        iX = 0
                        sign = ",00"
                    End If
                    e.Graphics.DrawString(imponib3 & sign, S, Brushes.Black, 300 - Int(ifiva3.ToString.Length) * 5 + iX, 939)
                End If
            Next
            ' Subtotal of the column 7 group sums, drawn at y 807 and anchored near x 250.
            sottot = sottot20 + sottot1 + sottot2 + sottot3
            sottotS = sottot.ToString.Substring(0, sottot.ToString.IndexOf(",") + 2)
            If UBound(Split(sottot, ",")) = 1 Then
                If sottot.ToString.LastIndexOf(",") = sottot.ToString.Length - 2 Then
                    iX = 10
                    sign = "0"
                ElseIf sottotS.LastIndexOf(",") = sottotS.Length - 1 Then
                    iX = 20
                    sign = "00"
                Else
                    sign = ""
                End If
            Else
                iX = 0
                sign = ",00"
            End If
            e.Graphics.DrawString(sottot & sign, S, Brushes.Black, 250 - Int(sottotS.ToString.Length) * 5 + iX, 807)
            'SOTTOTOTALE
            totSomme = somma20 + somma1 + somma2 + somma3
            ' Sum of the four column 5 group sums, drawn at y 807 and anchored near x 90.
            Totale = totSomme.ToString.Substring(0, totSomme.ToString.IndexOf(",") + 2)
            If UBound(Split(totSomme, ",")) = 1 Then
                If totSomme.ToString.LastIndexOf(",") = totSomme.ToString.Length - 2 Then
                    iX = 10
                    sign = "0"
                ElseIf Totale.LastIndexOf(",") = Totale.Length - 1 Then
                    iX = 20
                    sign = "00"
                Else
                    sign = ""
                End If
            Else
                iX = 0
                sign = ",00"
            End If
            e.Graphics.DrawString(totSomme & sign, S, Brushes.Black, 90 - Int(Totale.ToString.Length) * 5 + iX, 807)
            'TOTALE
            '-------------------------------------------------------------------

            totGen = totSomme - sottot + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text * 1)) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text * 1)) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text * 1))
            ' totGen, built just above, is that sum minus sottot plus the amounts in TextBox15 to
            ' TextBox17, with an empty box counting as 0. Example: 150 - 50 with TextBox15 at "5"
            ' and the others empty gives 105.
            Totale2 = totGen.ToString.Substring(0, totGen.ToString.IndexOf(",") + 2)
            If UBound(Split(totGen, ",")) = 1 Then
                If totGen.ToString.LastIndexOf(",") = totGen.ToString.Length - 2 Then
                    iX = 10
                    sign = "0"
                ElseIf Totale2.LastIndexOf(",") = Totale2.Length - 1 Then
                    iX = 20
                    sign = "00"
                Else
                    sign = ""
                End If
            Else
                iX = 0
                sign = ",00"
            End If
            e.Graphics.DrawString(totGen & sign, S, Brushes.Black, 700 - Int(totGen.ToString.Length) * 5 + iX, 807)

            ' The tax total includes imponib20, which is always zero, so only the second to fourth
            ' rates contribute.
            ivaT = imponib20 + imponib1 + imponib2 + imponib3
            TotaleIva = ivaT.ToString.Substring(0, ivaT.ToString.IndexOf(",") + 2)
            If UBound(Split(ivaT, ",")) = 1 Then
                If ivaT.ToString.LastIndexOf(",") = ivaT.ToString.Length - 2 Then
                    iX = 10
                    sign = "0"
                ElseIf TotaleIva.LastIndexOf(",") = TotaleIva.Length - 1 Then
                    iX = 20
                    sign = "00"
                Else
                    sign = ""
                End If
            Else
                iX = 0
                sign = ",00"
            End If
            e.Graphics.DrawString(ivaT & sign, S, Brushes.Black, 595 - Int(TotaleIva.ToString.Length) * 5 + iX, 840)

            ' The totGen + ivaT sum is replaced on the next statement; the amount printed at x
            ' 700, y 840 is the value in column 1, row 0 of DataGridView3.
            tot = totGen + ivaT
            '-------------------------------------------------------------------

            tot = DataGridView3(1, 0).Value
            'SOMMA TOTALE
            If UBound(Split(tot, ",")) = 1 Then
                ' One comma keeps the text and adds 20 to x; otherwise ",00" is appended.
                iX = 20
                sign = ""
            Else
                iX = 0
                sign = ",00"
            End If
            e.Graphics.DrawString(tot & sign, S, Brushes.Black, 700 - Int(tot.ToString.Length) * 5 + iX, 840)

            '=======================================================================================================

            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                ' Extra amounts print at fixed x 100, 250 and 430, padded so that "12" becomes
                ' "12,00", "12,5" becomes "12,50" and "12," becomes "12,00".
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    iX = 10
                    sign = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    iX = 20
                    sign = "00"
                Else
                    sign = ""
                End If
            Else
                iX = 0
                sign = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & sign, S, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    iX = 10
                    sign = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    iX = 20
                    sign = "00"
                Else
                    sign = ""
                End If
            Else
                iX = 0
                sign = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & sign, S, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    iX = 10
                    sign = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    iX = 20
                    sign = "00"
                Else
                    sign = ""
                End If
            Else
                iX = 0
                sign = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & sign, S, Brushes.Black, 430, 840)

            'End  Pie' Pagina Imponibile iva
            '---------------------------
            e.HasMorePages = False
            ' The next print run's first page relies on ENDC 0 and NumPagParziale 1 so that it
            ' starts at row 0.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' 20 rows per page: 20 rows give Int(1.99) = 1, 21 rows give Int(2.04) = 2, 40 rows
            ' give 2, and 0 rows give Int(0.99) = 0.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
            'END RICEVUTA PER TUTTO
            '-------------------------------------------
        Else
            ' Asks the PrintDocument for another call, which draws the next 20 rows as the next
            ' page number.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        '-------------------------------------------
        'End Ciclo ripetizione pagina

        'DISCONNETTE DATABASE
        If objConnection.State = ConnectionState.Open Then
            ' Closes the connection on the normal path before the shared cleanup below.
            objConnection.Close()
        End If
' Normal completion also falls through to this label with Err.Number still 0, so only the cleanup
' runs.
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim errore As String
            errore = Application.StartupPath & "\" & "Error.log"
            ' Appends one line per error to Error.log in the application folder, with the
            ' day/month/year, hour:minute, error number, Erl value, form name and description.
            File.AppendAllText(errore, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
        ' An error raised while the DatiFatture reader was open jumps here before REC.Close, so
        ' the reader is closed here in that case.
        If REC IsNot Nothing AndAlso Not REC.IsClosed Then
            REC.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The six fonts are created on every call, so every call disposes them here, whether it
        ' ended normally or through the error path.
        F.Dispose()
        S.Dispose()
        T.Dispose()
        Q.Dispose()
        SF.Dispose()
        FS.Dispose()
        'END RICEVUTA FISCALE
    End Sub
End Class
