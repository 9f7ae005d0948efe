' Prints a receipt one page at a time: each PrintPage call draws a background image, then the
' issuer header from the first row of DatiFatture, then customer and document fields taken from
' the form's controls, then a window of at most 20 rows of DataGridView1. The fields STARTC, ENDC,
' NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte carry that window from one call to the
' next, and e.HasMorePages asks for another call. Only the page where NumPagParziale reaches
' NumPagine sums the amounts and taxes of the whole grid by the rates FIVA1 to FIVA4 and prints
' the totals. That page then resets the counters for the next print job. Errors log to Error.log,
' close the reader and connection, and reset the counters in the same way.
Partial Public Class DelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page. Each call draws the rows from STARTC to ENDC - 1 and then
    ''' decides from NumPagParziale whether to request a further call.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage

        ' Until the next On Error, failures are skipped silently. For example, if
        ' ArcImg.PictureBox1.Image has no image, the page prints without a background. If the
        ' connection fails to open, the query below raises the error and goes to Err_Hand instead.
        On Error Resume Next

        Dim cmd2 As New OleDb.OleDbCommand
        ' The connection is opened only if it is closed, and it is closed again at the end of the
        ' page, by Err_Hand after an error.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd2.Connection = objConnection

        ' A horizontal nudge in pixels, added to the x of each right-aligned amount. Each
        ' formatting check below sets it to suit how many decimals it finds.
        Dim punto As Integer = 0
        Dim modello As New Font("Arial", 8)
        Dim mod10 As New Font("Arial", 10)
        Dim mod11 As New Font("Arial", 11, FontStyle.Bold)
        Dim mod1 As New Font("Arial", 10)
        Dim intestazione As New Font("Arial", 16, FontStyle.Bold)
        Dim mod7 As New Font("Arial", 7, FontStyle.Bold)

        ' The background covers the whole 800 by 1200 area and is drawn first, so all the text
        ' lands on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, any error jumps to Err_Hand, which logs it and resets the paging state.
        On Error GoTo Err_Hand

        Dim c As String = "Select * FROM DatiFatture"
        Dim cmd As New OleDb.OleDbCommand(c, objConnection)
        ' Only the first row is read, and its columns are used by position: 1 to 9 are header
        ' lines and 10 is the logo path. An empty table makes rd(10) raise an error, which leads
        ' to Err_Hand.
        Dim rd = cmd.ExecuteReader()
        rd.Read()

        Dim ckimg As String = rd(10)

        ' With a logo, the five header lines shrink to 7pt bold and stack under the 100-high logo
        ' from y 111, 10 apart. Without one, they use 11pt bold from y 20, 25 apart.
        If System.IO.File.Exists(ckimg) Then
            Dim logo As Image = Image.FromFile(ckimg)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' The image is disposed right away, so the logo file is opened and released again on
            ' every page.
            logo.Dispose()

            Dim Ragione As String = rd(1).ToString
            e.Graphics.DrawString(Ragione, mod7, Brushes.Black, 40, 111)
            Ragione = rd(2).ToString & "   " & "N° " & rd(3).ToString
            e.Graphics.DrawString(Ragione, mod7, Brushes.Black, 40, 111 + 10)
            Ragione = "CAP " & rd(4).ToString & " - " & rd(5).ToString & " - " & rd(6).ToString
            e.Graphics.DrawString(Ragione, mod7, Brushes.Black, 40, 111 + 10 + 10)
            Ragione = "Piva " & rd(7).ToString & " - " & "CF " & rd(8).ToString
            e.Graphics.DrawString(Ragione, mod7, Brushes.Black, 40, 111 + 10 + 10 + 10)
            Ragione = rd(9).ToString
            e.Graphics.DrawString(Ragione, mod7, Brushes.Black, 40, 111 + 10 + 10 + 10 + 10)
        Else
            Dim Ragione As String = rd(1).ToString
            e.Graphics.DrawString(Ragione, mod11, Brushes.Black, 40, 20)
            Ragione = rd(2).ToString & "   " & "N° " & rd(3).ToString
            e.Graphics.DrawString(Ragione, mod11, Brushes.Black, 40, 45)
            Ragione = "CAP " & rd(4).ToString & " - " & rd(5).ToString & " - " & rd(6).ToString
            e.Graphics.DrawString(Ragione, mod11, Brushes.Black, 40, 70)
            Ragione = "Piva " & rd(7).ToString & " - " & "CF " & rd(8).ToString
            e.Graphics.DrawString(Ragione, mod11, Brushes.Black, 40, 95)
            Ragione = rd(9).ToString
            e.Graphics.DrawString(Ragione, mod11, Brushes.Black, 40, 120)
        End If

        ' The header is the only database read. Everything after this point comes from form
        ' controls and grids.
        rd.Close()


        ' The customer block sits on the right at x 450, one line at each of y 40, 60 and 80.
        Dim Azienda2 As String = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Azienda2, mod10, Brushes.Black, 450, 40)

        Dim Via2 As String = "Via " & TextBox4.Text & " " & "N° " & TextBox5.Text
        e.Graphics.DrawString(Via2, mod10, Brushes.Black, 450, 60)

        Dim CAP2 As String = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(CAP2, mod10, Brushes.Black, 450, 80)

        Dim Cod_Cliente As String = TextBox8.Text
        e.Graphics.DrawString(Cod_Cliente, mod10, Brushes.Black, 505, 175)
        Dim Tipo_pagamento As String = TextBox9.Text
        e.Graphics.DrawString(Tipo_pagamento, modello, Brushes.Black, 640, 175)
        'gg/mm/aaaa
        Dim Data As Date = CStr(GIORNO) & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        Dim Doc As String = "Ricevuta Fiscale"
        e.Graphics.DrawString(Doc, mod10, Brushes.Black, 40, 175)
        Dim NumeroDocumento = ComboBox7.Text
        e.Graphics.DrawString(NumeroDocumento, mod10, Brushes.Black, 210, 175)
        Dim DataDocumento = Data
        e.Graphics.DrawString(DataDocumento, mod10, Brushes.Black, 280, 175)
        ' Prints as current page over total, for example "2/3".
        Dim Paginazione As String = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Paginazione, mod10, Brushes.Black, 375, 175)

        Dim Documento As String = ComboBox4.Text
        e.Graphics.DrawString(Documento, mod10, Brushes.Black, 40, 240)

        ' The extra number is printed 35 units above the document text, and only when its box is
        ' not empty.
        If TextBox23.Text <> "" Then
            Dim scsc As String = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(scsc, mod10, Brushes.Black, 40, 240 - 35)
        End If

        ' The exemption line is printed only while ComboBox6 is shown.
        If ComboBox6.Visible = True Then
            Dim iv As String = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(iv, mod10, Brushes.Black, 40, 963)
        End If

        ' This moves the row window forward. Each call sets STARTC to the previous ENDC, then
        ' either adds 20 or, on the last page, takes NumeroRighe. For example, with 45 rows and 3
        ' pages starting from ENDC 0, the windows are 0–20, 20–40 and 40–45.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        Dim idc As Integer
        Dim spazio As String

        ' Row y is 280 + idc*25 - (NumPagParziale-1)*500. Row 20 on page 2 therefore lands at 280,
        ' the top line, like row 0 on page 1. The guard reduces to RIGHEfatte < NumeroRighe.
        For idc = STARTC To ENDC - 1
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Cells 0 and 1 are drawn together. Their x moves left by 5 for every character of
                ' cell 1, as a rough right alignment on 460.
                e.Graphics.DrawString(Me.DataGridView1.Rows(idc).Cells(0).Value & " " & Me.DataGridView1.Rows(idc).Cells(1).Value, mod10, Brushes.Black, 460 - Int(Me.DataGridView1.Rows(idc).Cells(1).Value.ToString.Length) * 5, 280 + idc * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(Me.DataGridView1.Rows(idc).Cells(2).Value, mod10, Brushes.Black, 40, 280 + idc * 25 - (NumPagParziale - 1) * 20 * 25)
                ' Descriptions longer than 36 characters switch to the 8pt font so they fit in the
                ' column.
                If Me.DataGridView1.Rows(idc).Cells(3).Value.ToString.Length > 36 Then
                    e.Graphics.DrawString(Me.DataGridView1.Rows(idc).Cells(3).Value, modello, Brushes.Black, 148, 280 + idc * 25 - (NumPagParziale - 1) * 20 * 25)
                Else
                    e.Graphics.DrawString(Me.DataGridView1.Rows(idc).Cells(3).Value, mod10, Brushes.Black, 148, 280 + idc * 25 - (NumPagParziale - 1) * 20 * 25)
                End If
                ' Split finds exactly one comma in a decimal value, which is printed as it is and
                ' shifted 20 to the right. A whole number gets ",00" added, so "12" prints as
                ' "12,00".
                If UBound(Split(Me.DataGridView1.Rows(idc).Cells(4).Value.ToString, ",")) = 1 Then
                    punto = 20
                    spazio = ""
                Else
                    punto = 0
                    spazio = ",00"
                End If
                e.Graphics.DrawString(Me.DataGridView1.Rows(idc).Cells(4).Value & spazio, mod10, Brushes.Black, 580 - Int(Me.DataGridView1.Rows(idc).Cells(4).Value.ToString.Length) * 5 + punto, 280 + idc * 25 - (NumPagParziale - 1) * 20 * 25)
                If UBound(Split(Me.DataGridView1.Rows(idc).Cells(5).Value.ToString, ",")) = 1 Then
                    punto = 20
                    spazio = ""
                Else
                    punto = 0
                    spazio = ",00"
                End If
                e.Graphics.DrawString(Me.DataGridView1.Rows(idc).Cells(5).Value & spazio, mod10, Brushes.Black, 700 - Int(Me.DataGridView1.Rows(idc).Cells(5).Value.ToString.Length) * 5 + punto, 280 + idc * 25 - (NumPagParziale - 1) * 20 * 25)

                RIGHEfatte = idc + 1 'memorizzo le righe fatte
            End If
        Next


        ' Only the last page sums the whole grid, not just its own window, and prints the rate and
        ' total blocks.
        If NumPagParziale >= NumPagine Then
            Dim somma1 As Double = 0
            Dim somma3 As Double = 0
            Dim somma3F As Double = 0
            Dim somma4 As Double = 0
            Dim truet1 As Double = 0
            Dim trueT2 As Double = 0
            Dim truet3 As Double = 0
            Dim truet4 As Double = 0
            Dim imposta1 As Double = 0
            Dim imposta2 As Double = 0
            Dim imposta3 As Double = 0
            Dim imposta4 As Double = 0
            Dim imposta3F As Double = 0

            Dim Totale_daPagare As String = ""
            Dim Totale_daPagare2 As String = ""

            Dim idx As Integer
            ' Cell 6 is the rate, cell 5 the amount and cell 7 the tax. The pairs are FIVA1 with
            ' somma1/imposta2, FIVA2 with somma3/imposta4, FIVA3 with somma3F/imposta3F, and FIVA4
            ' with somma4/imposta3. If two rates are equal, Select Case puts the row only in the
            ' first matching bucket.
            For idx = 0 To DataGridView1.RowCount - 1
                Select Case Me.DataGridView1.Rows(idx).Cells(6).Value.ToString
                    Case FIVA1
                        somma1 = somma1 + Me.DataGridView1.Rows(idx).Cells(5).Value
                        imposta2 = imposta2 + Me.DataGridView1.Rows(idx).Cells(7).Value
                    Case FIVA2
                        somma3 = somma3 + Me.DataGridView1.Rows(idx).Cells(5).Value
                        imposta4 = imposta4 + Me.DataGridView1.Rows(idx).Cells(7).Value
                    Case FIVA3
                        somma3F = somma3F + Me.DataGridView1.Rows(idx).Cells(5).Value
                        imposta3F = imposta3F + Me.DataGridView1.Rows(idx).Cells(7).Value
                    Case FIVA4
                        somma4 = somma4 + Me.DataGridView1.Rows(idx).Cells(5).Value
                        imposta3 = imposta3 + Me.DataGridView1.Rows(idx).Cells(7).Value
                End Select

                ' This running total is replaced after the loop by the sum of the four rate
                ' buckets, so rows with a rate matching none of them drop out of the printed tax.
                imposta1 = imposta1 + Me.DataGridView1.Rows(idx).Cells(7).Value

                ' On the last page ENDC equals NumeroRighe, so this block runs once, after the
                ' last row has been added to the sums.
                If idx = ENDC - 1 Then
                    ' Keeps the text up to one digit after the comma, and is used only to estimate
                    ' the width. For example, 12,75 gives "12,7". A whole number has no comma, so
                    ' IndexOf returns -1 and only its first character is kept.
                    Dim Totale_daPagare4 = somma1.ToString.Substring(0, somma1.ToString.IndexOf(",") + 2)

                    ' The check relies on the current culture writing a comma as the decimal
                    ' separator. 12,5 gets "0" and moves 10, printing "12,50". 12 gets ",00". A
                    ' value with two decimals gets nothing added.
                    If UBound(Split(somma1, ",")) = 1 Then
                        If somma1.ToString.LastIndexOf(",") = somma1.ToString.Length - 2 Then
                            punto = 10
                            spazio = "0"
                        ElseIf Totale_daPagare4.LastIndexOf(",") = Totale_daPagare4.Length - 1 Then
                            punto = 20
                            spazio = "00"
                        Else
                            spazio = ""
                        End If
                    Else
                        punto = 0
                        spazio = ",00"
                    End If
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, mod10, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(somma1 & spazio, mod10, Brushes.Black, 210 - Int(Totale_daPagare4.ToString.Length) * 5 + punto, 873)
                    punto = 0
                    ' The text "0,00" converts to 0. The first rate's tax column therefore prints
                    ' "0,00", and it adds nothing to the tax total below.
                    truet1 = "0,00"
                    e.Graphics.DrawString(truet1 & ",00", mod10, Brushes.Black, 300 - Int(truet1.ToString.Length) * 5 + punto, 873)
                    Dim Totale_daPagare13 = somma3.ToString.Substring(0, somma3.ToString.IndexOf(",") + 2)
                    If UBound(Split(somma3, ",")) = 1 Then
                        If somma3.ToString.LastIndexOf(",") = somma3.ToString.Length - 2 Then
                            punto = 10
                            spazio = "0"
                        ElseIf Totale_daPagare13.LastIndexOf(",") = Totale_daPagare13.Length - 1 Then
                            punto = 20
                            spazio = "00"
                        Else
                            spazio = ""
                        End If
                    Else
                        punto = 0
                        spazio = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", mod10, Brushes.Black, 97, 873 + 22)
                    e.Graphics.DrawString(somma3 & spazio, mod10, Brushes.Black, 210 - Int(Totale_daPagare13.ToString.Length) * 5 + punto, 873 + 22)
                    ' Tax for the second rate is (amount total minus the cell 7 total) / 100 *
                    ' FIVA2, rounded to 2 decimals with halves away from zero. For example, 122 -
                    ' 22 = 100 at rate 22 gives 22.
                    truet3 = CDbl(((somma3 - imposta4) / 100) * FIVA2)
                    truet3 = Math.Round(truet3, 2, MidpointRounding.AwayFromZero)
                    Dim Totale_daPagare5 = truet3.ToString.Substring(0, truet3.ToString.IndexOf(",") + 2)
                    If UBound(Split(truet3, ",")) = 1 Then
                        If truet3.ToString.LastIndexOf(",") = truet3.ToString.Length - 2 Then
                            punto = 10
                            spazio = "0"
                        ElseIf Totale_daPagare5.LastIndexOf(",") = Totale_daPagare5.Length - 1 Then
                            punto = 20
                            spazio = "00"
                        Else
                            spazio = ""
                        End If
                    Else
                        punto = 0
                        spazio = ",00"
                    End If
                    e.Graphics.DrawString(truet3 & spazio, mod10, Brushes.Black, 300 - Int(Totale_daPagare5.ToString.Length) * 5 + punto, 873 + 22)
                    Dim Totale_daPagare3 = somma3F.ToString.Substring(0, somma3F.ToString.IndexOf(",") + 2)
                    If UBound(Split(somma3F, ",")) = 1 Then
                        If somma3F.ToString.LastIndexOf(",") = somma3F.ToString.Length - 2 Then
                            punto = 10
                            spazio = "0"
                        ElseIf Totale_daPagare3.LastIndexOf(",") = Totale_daPagare3.Length - 1 Then
                            punto = 20
                            spazio = "00"
                        Else
                            spazio = ""
                        End If
                    Else
                        punto = 0
                        spazio = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", mod10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(somma3F & spazio, mod10, Brushes.Black, 210 - Int(Totale_daPagare3.ToString.Length) * 5 + punto, 917)
                    ' Same formula for the third rate. The result is printed on the line at y 917
                    ' beside its amount.
                    trueT2 = CDbl(((somma3F - imposta3F) / 100) * FIVA3)
                    trueT2 = Math.Round(trueT2, 2, MidpointRounding.AwayFromZero)
                    Dim Totale_daPagare6 = trueT2.ToString.Substring(0, trueT2.ToString.IndexOf(",") + 2)
                    If UBound(Split(trueT2, ",")) = 1 Then
                        If trueT2.ToString.LastIndexOf(",") = trueT2.ToString.Length - 2 Then
                            punto = 10
                            spazio = "0"
                        ElseIf Totale_daPagare6.LastIndexOf(",") = Totale_daPagare6.Length - 1 Then
                            punto = 20
                            spazio = "00"
                        Else
                            spazio = ""
                        End If
                    Else
                        punto = 0
                        spazio = ",00"
                    End If
                    e.Graphics.DrawString(trueT2 & spazio, mod10, Brushes.Black, 300 - Int(Totale_daPagare6.ToString.Length) * 5 + punto, 917)
                    Dim Totale_daPagare7 = somma4.ToString.Substring(0, somma4.ToString.IndexOf(",") + 2)
                    If UBound(Split(Totale_daPagare7, ",")) = 1 Then
                        If somma4.ToString.LastIndexOf(",") = somma4.ToString.Length - 2 Then
                            punto = 10
                            spazio = "0"
                        ElseIf Totale_daPagare7.LastIndexOf(",") = Totale_daPagare7.Length - 1 Then
                            punto = 20
                            spazio = "00"
                        Else
                            spazio = ""
                        End If
                    Else
                        punto = 0
                        spazio = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", mod10, Brushes.Black, 90, 917 + 22)
                    e.Graphics.DrawString(somma4 & spazio, mod10, Brushes.Black, 210 - Int(Totale_daPagare7.ToString.Length) * 5 + punto, 917 + 22)

                    ' Same formula for the fourth rate, paired with imposta3 by the Select above.
                    ' It prints at y 939.
                    truet4 = CDbl(((somma4 - imposta3) / 100) * FIVA4)
                    truet4 = Math.Round(truet4, 2, MidpointRounding.AwayFromZero)
                    Dim Totale_daPagare8 = truet4.ToString.Substring(0, truet4.ToString.IndexOf(",") + 2)
                    If UBound(Split(truet4, ",")) = 1 Then
                        If truet4.ToString.LastIndexOf(",") = truet4.ToString.Length - 2 Then
                            punto = 10
                            spazio = "0"
                        ElseIf Totale_daPagare8.LastIndexOf(",") = Totale_daPagare8.Length - 1 Then
                            punto = 20
                            spazio = "00"
                        Else
                            spazio = ""
                        End If
                    Else
                        punto = 0
                        spazio = ",00"
                    End If
                    e.Graphics.DrawString(truet4 & spazio, mod10, Brushes.Black, 300 - Int(Totale_daPagare8.ToString.Length) * 5 + punto, 917 + 22)
                End If

            Next
            ' The total tax is rebuilt from the four buckets and printed at x 250 on the totals
            ' line at y 807.
            imposta1 = imposta2 + imposta4 + imposta3F + imposta3
            Dim Totale_daPagare9 = imposta1.ToString.Substring(0, imposta1.ToString.IndexOf(",") + 2)
            If UBound(Split(imposta1, ",")) = 1 Then
                If imposta1.ToString.LastIndexOf(",") = imposta1.ToString.Length - 2 Then
                    punto = 10
                    spazio = "0"
                ElseIf Totale_daPagare9.LastIndexOf(",") = Totale_daPagare9.Length - 1 Then
                    punto = 20
                    spazio = "00"
                Else
                    spazio = ""
                End If
            Else
                punto = 0
                spazio = ",00"
            End If
            e.Graphics.DrawString(imposta1 & spazio, mod10, Brushes.Black, 250 - Int(Totale_daPagare9.ToString.Length) * 5 + punto, 807)
            ' This is the gross amount summed over all four rates. It is kept in an Object and
            ' printed at x 90 on the same line.
            Dim omo As Object = somma1 + somma3 + somma3F + somma4
            Totale_daPagare = omo.ToString.Substring(0, omo.ToString.IndexOf(",") + 2)
            If UBound(Split(omo, ",")) = 1 Then
                If omo.ToString.LastIndexOf(",") = omo.ToString.Length - 2 Then
                    punto = 10
                    spazio = "0"
                ElseIf Totale_daPagare.LastIndexOf(",") = Totale_daPagare.Length - 1 Then
                    punto = 20
                    spazio = "00"
                Else
                    spazio = ""
                End If
            Else
                punto = 0
                spazio = ",00"
            End If
            e.Graphics.DrawString(omo & spazio, mod10, Brushes.Black, 90 - Int(Totale_daPagare.ToString.Length) * 5 + punto, 807)

            ' Multiplying by 1 turns the text of the three extra charges into numbers. An empty
            ' box counts as 0; non-numeric text raises an error and jumps to Err_Hand. For
            ' example, omo 122, imposta1 22 and charges 5, 0, 0 give 105.
            Dim omo2 As Double = CDbl(omo - imposta1 + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1))
            ' This is the net of tax plus the three charges, right-aligned on x 700.
            Totale_daPagare2 = omo2.ToString.Substring(0, omo2.ToString.IndexOf(",") + 2)
            If UBound(Split(omo2, ",")) = 1 Then
                If omo2.ToString.LastIndexOf(",") = omo2.ToString.Length - 2 Then
                    punto = 10
                    spazio = "0"
                ElseIf Totale_daPagare2.LastIndexOf(",") = Totale_daPagare2.Length - 1 Then
                    punto = 20
                    spazio = "00"
                Else
                    spazio = ""
                End If
            Else
                punto = 0
                spazio = ",00"
            End If
            e.Graphics.DrawString(omo2 & spazio, mod10, Brushes.Black, 700 - Int(omo2.ToString.Length) * 5 + punto, 807)

            ' The tax total is the sum of the four computed rate taxes, not of cell 7. It is
            ' printed on the second totals line at y 840.
            Dim Totale_daPagare11 As Double = CDbl(truet1 + truet3 + trueT2 + truet4)
            Dim Totale_daPagare12 = Totale_daPagare11.ToString.Substring(0, Totale_daPagare11.ToString.IndexOf(",") + 2)
            If UBound(Split(Totale_daPagare11, ",")) = 1 Then
                If Totale_daPagare11.ToString.LastIndexOf(",") = Totale_daPagare11.ToString.Length - 2 Then
                    punto = 10
                    spazio = "0"
                ElseIf Totale_daPagare12.LastIndexOf(",") = Totale_daPagare12.Length - 1 Then
                    punto = 20
                    spazio = "00"
                Else
                    spazio = ""
                End If
            Else
                punto = 0
                spazio = ",00"
            End If
            e.Graphics.DrawString(Totale_daPagare11 & spazio, mod10, Brushes.Black, 595 - Int(Totale_daPagare12.ToString.Length) * 5 + punto, 807 + 33)

            Dim Totale_daPagare10 As Object = omo2 + Totale_daPagare11
            ' The figure printed at x 700 on y 840 is row 0, column 1 of DataGridView3, which
            ' replaces the sum assigned just above.
            Totale_daPagare10 = Me.DataGridView3.Item(1, 0).Value
            If UBound(Split(Totale_daPagare10, ",")) = 1 Then
                punto = 20
                spazio = ""
            Else
                punto = 0
                spazio = ",00"
            End If
            e.Graphics.DrawString(Totale_daPagare10 & spazio, mod10, Brushes.Black, 700 - Int(Totale_daPagare10.ToString.Length) * 5 + punto, 807 + 33)
            ' The three charges are printed as typed, at fixed x positions, with only the padding
            ' added. For example, "5" becomes "5,00", "5,5" becomes "5,50" and "5," becomes
            ' "5,00".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    punto = 10
                    spazio = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    punto = 20
                    spazio = "00"
                Else
                    spazio = ""
                End If
            Else
                punto = 0
                spazio = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & spazio, mod10, Brushes.Black, 100, 807 + 33)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    punto = 10
                    spazio = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    punto = 20
                    spazio = "00"
                Else
                    spazio = ""
                End If
            Else
                punto = 0
                spazio = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & spazio, mod10, Brushes.Black, 250, 807 + 33)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    punto = 10
                    spazio = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    punto = 20
                    spazio = "00"
                Else
                    spazio = ""
                End If
            Else
                punto = 0
                spazio = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & spazio, mod10, Brushes.Black, 430, 807 + 33)

            ' After the last page, the window and page counter return to the start. NumeroRighe
            ' and NumPagine are recomputed from the grid so the next print begins at row 0.
            ' NumPagine is Int(1 + rows/20 - 0.01): 20 rows give 1 page, 21 rows give 2, and 0
            ' rows give 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' The next PrintPage call draws the following 20-row window.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' On a normal page the connection is closed here. Control then falls into Err_Hand, where
        ' Err.Number is 0, so only the fonts are disposed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


' This label is reached both by normal flow and by errors. Err.Number tells the two apart.
Err_Hand:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fileErrore As String = Application.StartupPath & "\Error.log"
            ' Each error appends one line to Error.log in the program's start folder. The line
            ' holds the day/month/year, hour:minute, error number, form name and description.
            System.IO.File.AppendAllText(fileErrore, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & CStr(Err.Number) & " Line:" & CStr(Erl()) & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbNewLine)
            ' rd is still Nothing if the error came before the query ran, so it is closed only
            ' when it exists.
            If rd IsNot Nothing Then rd.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Only the window, page counter and row count are reset. NumPagine and NumeroRighe
            ' keep their current values for the next attempt.
            STARTC = 0 : ENDC = 0 : NumPagParziale = 1 : RIGHEfatte = 0
        Else
        End If
        ' The fonts are released on both the normal and the error path, because both end here.
        modello.Dispose()
        mod10.Dispose()
        mod11.Dispose()
        mod1.Dispose()
        intestazione.Dispose()
        mod7.Dispose()

    End Sub

End Class
