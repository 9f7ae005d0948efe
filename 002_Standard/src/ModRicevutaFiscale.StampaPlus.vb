' Prints a receipt from the form's current contents. Each PrintPage call draws the background
' image, the letterhead from the first row of DatiFatture, and the customer and header fields from
' the form's controls. It then draws the next run of description slots from DataGridView1, where a
' grid row takes one 25-unit slot per 35 characters of its description and STARTC and ENDC mark
' the window of slots for the page. On the page where NumPagParziale reaches NumPagine the VAT
' band and totals are added, HasMorePages is cleared and the paging fields are put back to their
' start values, which the first page of the next job expects. Amounts are padded by looking for a
' comma in their text.
Imports System.Data.OleDb
Imports System.IO.File
Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page per call. Page state lives in form fields (STARTC, ENDC, NumPagParziale,
    ''' NumPagine, RigaI, RIGHEfatte, NumeroRighe) between calls. Totals are drawn only when
    ''' NumPagParziale reaches NumPagine.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Setup runs under Resume Next, so a failure while drawing the background image is passed
        ' over and the page goes on without it.
        On Error Resume Next
        Dim objConncamComm As New OleDbCommand
        ' The connection is opened for each page and closed again at the end of the page, so every
        ' call reads DatiFatture afresh.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objConncamComm.Connection = objConnection
        Dim DataI As Date
        Dim i, x As Integer
        Dim SQ, Testo As String
        Dim Y As String
        x = 0
        Dim TestFont As New Font("Arial", 8)
        Dim TestFont9 As New Font("Arial", 10)
        Dim StileCampiGrassetto As New Font("Arial", 11, FontStyle.Bold)
        Dim StileTesto As New Font("Arial", 10)
        Dim STileTitolo As New Font("Arial", 16, FontStyle.Bold)
        Dim StileNonGrasseto As New Font("Arial", 7, FontStyle.Bold)
        ' The background fills an 800 by 1200 area from the top-left corner, and everything else
        ' is drawn over it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on any error leaves the normal path for Errore, which also resets the paging
        ' fields.
        On Error GoTo Errore

        SQ = "Select * FROM DatiFatture"
        Dim objCommand As New System.Data.OleDb.OleDbCommand(SQ, objConnection)
        Dim drParameters As System.Data.OleDb.OleDbDataReader
        drParameters = objCommand.ExecuteReader()
        ' Only the first row is read. With an empty table, the field access below raises an error
        ' and the page ends at Errore.
        drParameters.Read()

        ' Fields are taken by position: column 10 is the logo path and columns 1 to 9 the
        ' letterhead text, so the column order of DatiFatture matters. A null path raises an error
        ' here.
        Dim PathLogo As String = drParameters(10)

        ' With a logo file, the letterhead goes under the logo in 7-point bold at 10-unit steps
        ' from y 111. Without one, it starts at y 20 in 11-point bold at 25-unit steps.
        If Exists(PathLogo) Then
            Dim imgLogo As Image = Image.FromFile(PathLogo)
            e.Graphics.DrawImage(imgLogo, 40, 10, 200, 100)
            ' The image is disposed right after drawing, so the file is not held open between
            ' pages.
            imgLogo.Dispose()
            Testo = drParameters(1).ToString
            e.Graphics.DrawString(Testo, StileNonGrasseto, Brushes.Black, 40, 111)
            Testo = drParameters(2).ToString & "   N° " & drParameters(3).ToString
            e.Graphics.DrawString(Testo, StileNonGrasseto, Brushes.Black, 40, 121)
            Testo = "CAP " & drParameters(4).ToString & " - " & drParameters(5).ToString & " - " & drParameters(6).ToString
            e.Graphics.DrawString(Testo, StileNonGrasseto, Brushes.Black, 40, 131)
            Testo = "Piva " & drParameters(7).ToString & " - CF " & drParameters(8).ToString
            e.Graphics.DrawString(Testo, StileNonGrasseto, Brushes.Black, 40, 141)
            Testo = drParameters(9).ToString
            e.Graphics.DrawString(Testo, StileNonGrasseto, Brushes.Black, 40, 151)
        Else
            Testo = drParameters(1).ToString
            e.Graphics.DrawString(Testo, StileCampiGrassetto, Brushes.Black, 40, 20)
            Testo = drParameters(2).ToString & "   N° " & drParameters(3).ToString
            e.Graphics.DrawString(Testo, StileCampiGrassetto, Brushes.Black, 40, 45)
            Testo = "CAP " & drParameters(4).ToString & " - " & drParameters(5).ToString & " - " & drParameters(6).ToString
            e.Graphics.DrawString(Testo, StileCampiGrassetto, Brushes.Black, 40, 70)
            Testo = "Piva " & drParameters(7).ToString & " - CF " & drParameters(8).ToString
            e.Graphics.DrawString(Testo, StileCampiGrassetto, Brushes.Black, 40, 95)
            Testo = drParameters(9).ToString
            e.Graphics.DrawString(Testo, StileCampiGrassetto, Brushes.Black, 40, 120)
        End If
        ' The reader is closed before the rest of the page is drawn; Errore closes it too if an
        ' error comes first.
        drParameters.Close()

        Testo = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 450, 40)
        Testo = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 450, 60)
        Testo = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 450, 80)

        Testo = TextBox8.Text
        e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 505, 175)
        Testo = TextBox9.Text
        e.Graphics.DrawString(Testo, TestFont, Brushes.Black, 640, 175)

        On Error Resume Next
        ' Day, month and year are joined as d/m/y text. If the conversion fails the page ends at
        ' Errore.
        DataI = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        If Err.Number <> 0 Then GoTo Errore
        On Error GoTo Errore


        Testo = "Ricevuta Fiscale"
        e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 40, 175)
        Testo = ComboBox7.Text
        e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 210, 175)
        ' DataI is the date parsed above, turned back into text in the current culture's short
        ' date form.
        Testo = DataI
        e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 280, 175)
        ' The page position is printed as current/total, for example 2/3.
        Testo = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 375, 175)

        Testo = ComboBox4.Text
        e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 40, 240)

        ' This line is printed only when TextBox23 holds text.
        If TextBox23.Text <> "" Then
            Testo = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 40, 205)
        End If

        ' Whether the exemption line near the foot of the page appears depends on ComboBox6 being
        ' visible, not on its text.
        If ComboBox6.Visible = True Then
            Testo = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Testo, StileTesto, Brushes.Black, 40, 963)
        End If

        ' Each call moves the slot window on: STARTC takes the old ENDC. ENDC grows by
        ' RigheAssegnatePerPagina, except on the last page, where it is set to NumeroRighe so the
        ' window stops at the last slot. Example with 20 per page and 45 slots over 3 pages: page
        ' 1 covers slots 0-19, page 2 covers 20-39 and page 3 covers 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        ' i counts slots, not grid rows, and RigaI is the grid row being drawn. The vertical
        ' position is 280 plus 25 per slot, minus the slots of earlier pages. With 20 per page,
        ' slot 23 on page 2 sits at 280 + 575 - 500 = 355, the fourth line of that page.
        For i = STARTC To ENDC - 1
            ' Drawing stops once RIGHEfatte, the slots already drawn, reaches NumeroRighe, the
            ' slots in the whole grid. RigaI still advances below.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, StileTesto, Brushes.Black, 40, 280 + (i * 25) - (((NumPagParziale - 1)) * (RigheAssegnatePerPagina) * 25))
                ' Descriptions under 35 characters fit in one slot; longer ones go to the wrapping
                ' branch.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, StileTesto, Brushes.Black, 148, 280 + (i * 25) - (((NumPagParziale - 1)) * (RigheAssegnatePerPagina) * 25))
                    ' If the cell 4 text has exactly one comma, it is printed as it is and shifted
                    ' 20 units right; any other text gets ,00 appended. The left edge is 580 minus
                    ' 5 per character, which roughly lines up the right ends. For example, 12
                    ' prints as 12,00 starting at 570, and 3,5 prints as 3,5 starting at 585.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ","), 1) = 1 Then
                        x = 20
                        Y = ""
                    Else
                        x = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Y, StileTesto, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + (x), 280 + (i * 25) - (((NumPagParziale - 1)) * (RigheAssegnatePerPagina) * 25))
                    ' Cell 5 is padded by the same rule but right-aligned on 700 instead of 580.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ","), 1) = 1 Then
                        x = 20
                        Y = ""
                    Else
                        x = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Y, StileTesto, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + (x), 280 + (i * 25) - (((NumPagParziale - 1)) * (RigheAssegnatePerPagina) * 25))
                    ' A one-line row uses exactly one slot.
                    RIGHEfatte = RIGHEfatte + 1
                Else
                    Dim IloopCounter, j, K As Integer
                    Dim NumeroRigheRelativeAllaDescrizione As Integer
                    ' Long descriptions are cut into 35-character chunks. Example: 80 characters
                    ' gives Int(80/35)+1 = 3 lines, of 35, 35 and 10 characters.
                    NumeroRigheRelativeAllaDescrizione = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    IloopCounter = 0
                    ' Each pass draws one 35-character chunk at slot i. Every chunk but the last
                    ' moves i on by one, and that also moves the For loop's own counter. So the
                    ' next grid row starts below the last chunk, and the loop makes one pass fewer
                    ' for each extra line.
                    For j = 0 To NumeroRigheRelativeAllaDescrizione - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (j + 1) * 35 Then
                            IloopCounter = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * j, IloopCounter), StileTesto, Brushes.Black, 148, 280 + (i * 25) - (((NumPagParziale - 1)) * (RigheAssegnatePerPagina) * 25))
                            ' After the loop, i rests on the slot of the final chunk, where the
                            ' prices and codes of this row are drawn on the same line.
                            i = i + 1
                        Else
                            IloopCounter = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (j * 35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * j, IloopCounter), StileTesto, Brushes.Black, 148, 280 + (i * 25) - (((NumPagParziale - 1)) * (RigheAssegnatePerPagina) * 25))
                        End If
                    Next
                    ' The row counts as many slots as it has chunks, which matches the per-row
                    ' count used when NumeroRighe is rebuilt on the last page.
                    RIGHEfatte = RIGHEfatte + NumeroRigheRelativeAllaDescrizione

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ","), 1) = 1 Then
                        x = 20
                        Y = ""
                    Else
                        x = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Y, StileTesto, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + (x), 280 + (i * 25) - (((NumPagParziale - 1)) * (RigheAssegnatePerPagina) * 25))
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ","), 1) = 1 Then
                        x = 20
                        Y = ""
                    Else
                        x = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Y, StileTesto, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + (x), 280 + (i * 25) - (((NumPagParziale - 1)) * (RigheAssegnatePerPagina) * 25))


                End If

                ' Cells 0 and 1 are drawn on the row's last slot, right-aligned on 460 by the
                ' length of cell 1 alone.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, StileTesto, Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + (i * 25) - (((NumPagParziale - 1)) * (RigheAssegnatePerPagina) * 25))
            End If
            ' RigaI advances once per pass. Since multi-line rows use up their extra slots by
            ' moving i, each pass covers one grid row.
            RigaI = RigaI + 1
        Next


        ' Only the last page gets the VAT band and totals; earlier pages end after their rows.
        If NumPagParziale >= NumPagine Then
            Dim X1, X2, X3, X4 As Double
            Dim I1, I2, I3, I4, TOTIVA As Double
            Dim TOTIMP As Object
            Dim STRI1, STRI2, STRI3, STRI4 As Double
            X1 = 0 : X2 = 0 : X3 = 0 : X4 = 0
            STRI1 = 0 : STRI2 = 0 : STRI3 = 0 : STRI4 = 0
            TOTIVA = 0 : I1 = 0 : I2 = 0 : I3 = 0 : I4 = 0
            Dim totimpB As String = ""
            Dim ntotdap As String = ""

            ' Every grid row is summed, not only this page's rows. Cell 5 goes into X1 to X4 and
            ' cell 7 into I1 to I4, chosen by matching the text of cell 6 to the rates FIVA1 to
            ' FIVA4. A row whose rate text matches none of them stays out of these sums and the
            ' totals built from them.
            For j As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(j).Cells(6).Value.ToString
                    Case FIVA1
                        X1 = X1 + DataGridView1.Rows(j).Cells(5).Value
                        I1 = I1 + DataGridView1.Rows(j).Cells(7).Value
                    Case FIVA2
                        X2 = X2 + DataGridView1.Rows(j).Cells(5).Value
                        I2 = I2 + DataGridView1.Rows(j).Cells(7).Value
                    Case FIVA3
                        X3 = X3 + DataGridView1.Rows(j).Cells(5).Value
                        I3 = I3 + DataGridView1.Rows(j).Cells(7).Value
                    Case FIVA4
                        X4 = X4 + DataGridView1.Rows(j).Cells(5).Value
                        I4 = I4 + DataGridView1.Rows(j).Cells(7).Value
                End Select
                TOTIVA = TOTIVA + DataGridView1.Rows(j).Cells(7).Value
                ' The band is drawn inside the loop, on its final pass, once every sum is
                ' complete.
                If j = DataGridView1.RowCount - 1 Then
                    ' TotStr keeps the text up to one digit past the comma (all of it without a
                    ' comma) and only sets the alignment width. X1 & Y is what gets printed.
                    Dim TotStr As String = X1.ToString().Substring(0, If(X1.ToString().IndexOf(",") < 0, X1.ToString().Length, X1.ToString().IndexOf(",") + 2))

                    ' Padding rule for a total: one decimal digit gets a 0 and shifts 10 right
                    ' (12,5 becomes 12,50), and no comma gets ,00 (12 becomes 12,00). Two or more
                    ' decimals are printed as they are.
                    If UBound(Split(X1, ","), 1) = 1 Then
                        If X1.ToString().LastIndexOf(",") = X1.ToString().Length - 2 Then
                            x = 10
                            Y = "0"
                        ElseIf TotStr.LastIndexOf(",") = TotStr.Length - 1 Then
                            x = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        x = 0
                        Y = ",00"
                    End If

                    ' The first rate row is at y 873, labelled with FIVA1 and the text of
                    ' ComboBox6. The other rate rows sit 22 units apart at 895, 917 and 939, with
                    ' the taxable amount right-aligned on 210 and the tax on 300.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, StileTesto, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(X1 & Y, StileTesto, Brushes.Black, 210 - (Int(TotStr.ToString.Length) * 5) + (x), 873)
                    x = 0
                    ' STRI1 is set to zero, so the first rate's tax cell reads 0,00 and adds
                    ' nothing to TOTSCO.
                    STRI1 = "0,00"
                    e.Graphics.DrawString(STRI1 & ",00", StileTesto, Brushes.Black, 300 - (Int(STRI1.ToString.Length) * 5) + (x), 873)
                    Dim TotIvaStr As String = X2.ToString().Substring(0, If(X2.ToString().IndexOf(",") < 0, X2.ToString().Length, X2.ToString().IndexOf(",") + 2))
                    If UBound(Split(X2, ","), 1) = 1 Then
                        If X2.ToString().LastIndexOf(",") = X2.ToString().Length - 2 Then
                            x = 10
                            Y = "0"
                        ElseIf TotIvaStr.LastIndexOf(",") = TotIvaStr.Length - 1 Then
                            x = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        x = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", StileTesto, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(X2 & Y, StileTesto, Brushes.Black, 210 - (Int(TotIvaStr.ToString.Length) * 5) + (x), 895)

                    ' The tax for a rate is (taxable sum minus the cell 7 sum) / 100 * rate,
                    ' rounded half away from zero to two decimals. Example: X2 = 110, I2 = 10 and
                    ' FIVA2 = 10 give 100 / 100 * 10 = 10, printed as 10,00.
                    STRI2 = ((X2 - I2) / 100) * FIVA2
                    STRI2 = Math.Round(STRI2, 2, MidpointRounding.AwayFromZero)
                    Dim TotStrI2 As String = STRI2.ToString().Substring(0, If(STRI2.ToString().IndexOf(",") < 0, STRI2.ToString().Length, STRI2.ToString().IndexOf(",") + 2))
                    If UBound(Split(STRI2, ","), 1) = 1 Then
                        If STRI2.ToString().LastIndexOf(",") = STRI2.ToString().Length - 2 Then
                            x = 10
                            Y = "0"
                        ElseIf TotStrI2.LastIndexOf(",") = TotStrI2.Length - 1 Then
                            x = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        x = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(STRI2 & Y, StileTesto, Brushes.Black, 300 - (Int(TotStrI2.ToString.Length) * 5) + (x), 895)
                    Dim TotIvaStr3 As String = X3.ToString().Substring(0, If(X3.ToString().IndexOf(",") < 0, X3.ToString().Length, X3.ToString().IndexOf(",") + 2))
                    If UBound(Split(X3, ","), 1) = 1 Then
                        If X3.ToString().LastIndexOf(",") = X3.ToString().Length - 2 Then
                            x = 10
                            Y = "0"
                        ElseIf TotIvaStr3.LastIndexOf(",") = TotIvaStr3.Length - 1 Then
                            x = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        x = 0
                        Y = ",00"
                    End If


                    e.Graphics.DrawString(FIVA3 & "%", StileTesto, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(X3 & Y, StileTesto, Brushes.Black, 210 - (Int(TotIvaStr3.ToString.Length) * 5) + (x), 917)

                    ' The third rate's tax is worked out the same way from X3, I3 and FIVA3.
                    STRI3 = ((X3 - I3) / 100) * FIVA3
                    STRI3 = Math.Round(STRI3, 2, MidpointRounding.AwayFromZero)
                    Dim TotStr3 As String = STRI3.ToString().Substring(0, If(STRI3.ToString().IndexOf(",") < 0, STRI3.ToString().Length, STRI3.ToString().IndexOf(",") + 2))
                    If UBound(Split(STRI3, ","), 1) = 1 Then
                        If STRI3.ToString().LastIndexOf(",") = STRI3.ToString().Length - 2 Then
                            x = 10
                            Y = "0"
                        ElseIf TotStr3.LastIndexOf(",") = TotStr3.Length - 1 Then
                            x = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        x = 0
                        Y = ",00"
                    End If

                    e.Graphics.DrawString(STRI3 & Y, StileTesto, Brushes.Black, 300 - (Int(TotStr3.ToString.Length) * 5) + (x), 917)

                    ' The fourth rate, at y 939, is padded and computed like the second and third.
                    Dim TotIvaStr4 As String = X4.ToString().Substring(0, If(X4.ToString().IndexOf(",") < 0, X4.ToString().Length, X4.ToString().IndexOf(",") + 2))
                    If UBound(Split(TotIvaStr4, ","), 1) = 1 Then
                        If X4.ToString().LastIndexOf(",") = X4.ToString().Length - 2 Then
                            x = 10
                            Y = "0"
                        ElseIf TotIvaStr4.LastIndexOf(",") = TotIvaStr4.Length - 1 Then
                            x = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        x = 0
                        Y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA4 & "%", StileTesto, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(X4 & Y, StileTesto, Brushes.Black, 210 - (Int(TotIvaStr4.ToString.Length) * 5) + (x), 939)

                    STRI4 = ((X4 - I4) / 100) * FIVA4
                    STRI4 = Math.Round(STRI4, 2, MidpointRounding.AwayFromZero)
                    Dim TotStr4 As String = STRI4.ToString().Substring(0, If(STRI4.ToString().IndexOf(",") < 0, STRI4.ToString().Length, STRI4.ToString().IndexOf(",") + 2))
                    If UBound(Split(STRI4, ","), 1) = 1 Then
                        If STRI4.ToString().LastIndexOf(",") = STRI4.ToString().Length - 2 Then
                            x = 10
                            Y = "0"
                        ElseIf TotStr4.LastIndexOf(",") = TotStr4.Length - 1 Then
                            x = 20
                            Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        x = 0
                        Y = ",00"
                    End If
                    e.Graphics.DrawString(STRI4 & Y, StileTesto, Brushes.Black, 300 - (Int(TotStr4.ToString.Length) * 5) + (x), 939)
                End If

            Next
            ' TOTIVA is rebuilt from the four rate sums, replacing the running total kept in the
            ' loop.
            TOTIVA = I1 + I2 + I3 + I4
            Dim TotIvaB As String = TOTIVA.ToString().Substring(0, If(TOTIVA.ToString().IndexOf(",") < 0, TOTIVA.ToString().Length, TOTIVA.ToString().IndexOf(",") + 2))
            If UBound(Split(TOTIVA, ","), 1) = 1 Then
                If TOTIVA.ToString().LastIndexOf(",") = TOTIVA.ToString().Length - 2 Then
                    x = 10
                    Y = "0"
                ElseIf TotIvaB.LastIndexOf(",") = TotIvaB.Length - 1 Then
                    x = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                x = 0
                Y = ",00"
            End If

            ' This totals line is at y 807: the cell 7 total is right-aligned on 250, the taxable
            ' total on 90 and the amount due on 700.
            e.Graphics.DrawString(TOTIVA & Y, StileTesto, Brushes.Black, 250 - (Int(TotIvaB.ToString.Length) * 5) + (x), 807)

            ' TOTIMP holds the sum of the four taxable sums as a boxed Double, padded like the
            ' other totals.
            TOTIMP = X1 + X2 + X3 + X4

            totimpB = TOTIMP.ToString().Substring(0, If(TOTIMP.ToString().IndexOf(",") < 0, TOTIMP.ToString().Length, TOTIMP.ToString().IndexOf(",") + 2))
            If UBound(Split(TOTIMP, ","), 1) = 1 Then
                If TOTIMP.ToString().LastIndexOf(",") = TOTIMP.ToString().Length - 2 Then
                    x = 10
                    Y = "0"
                ElseIf totimpB.LastIndexOf(",") = totimpB.Length - 1 Then
                    x = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                x = 0
                Y = ",00"
            End If

            e.Graphics.DrawString(TOTIMP & Y, StileTesto, Brushes.Black, 90 - (Int(totimpB.ToString.Length) * 5) + (x), 807)
            Dim TotDaPag As Double
            ' Multiplying by 1 converts the text boxes to numbers through the current culture.
            ' An empty box counts as 0; non-numeric text raises an error and jumps to Errore.
            TotDaPag = TOTIMP - TOTIVA + If(TextBox15.Text = "", 0, TextBox15.Text * (1)) + If(TextBox16.Text = "", 0, TextBox16.Text * (1)) + If(TextBox17.Text = "", 0, TextBox17.Text * (1))

            ' Example: with a taxable total of 110, a TOTIVA of 10, 5 in TextBox15 and the other
            ' two boxes empty, TotDaPag is 105, printed as 105,00 right-aligned on 700.
            ntotdap = TotDaPag.ToString()
            If UBound(Split(TotDaPag, ","), 1) = 1 Then
                If ntotdap.LastIndexOf(",") = ntotdap.Length - 2 Then
                    x = 10
                    Y = "0"
                ElseIf ntotdap.LastIndexOf(",") = ntotdap.Length - 1 Then
                    x = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                x = 0
                Y = ",00"
            End If
            e.Graphics.DrawString(TotDaPag & Y, StileTesto, Brushes.Black, 700 - (Int(TotDaPag.ToString.Length) * 5) + (x), 807)
            Dim TOTSCO As Double
            ' TOTSCO adds the per-rate taxes, with STRI1 at zero, and is printed on the y 840 line
            ' right-aligned on 595.
            TOTSCO = STRI1 + STRI2 + STRI3 + STRI4
            Dim TotScoStr As String = TOTSCO.ToString().Substring(0, If(TOTSCO.ToString().IndexOf(",") < 0, TOTSCO.ToString().Length, TOTSCO.ToString().IndexOf(",") + 2))
            If UBound(Split(TOTSCO, ","), 1) = 1 Then
                If TOTSCO.ToString().LastIndexOf(",") = TOTSCO.ToString().Length - 2 Then
                    x = 10
                    Y = "0"
                ElseIf TotScoStr.LastIndexOf(",") = TotScoStr.Length - 1 Then
                    x = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                x = 0
                Y = ",00"
            End If
            e.Graphics.DrawString(TOTSCO & Y, StileTesto, Brushes.Black, 595 - (Int(TotScoStr.ToString.Length) * 5) + (x), 840)


            Dim ImpOrd As Object
            ImpOrd = TotDaPag + TOTSCO
            ' The amount printed at 700 on the y 840 line is read from column 1 of the first row
            ' of DataGridView3. It is padded by the single-comma rule used for grid cells.
            ImpOrd = DataGridView3.Item(1, 0).Value
            If UBound(Split(ImpOrd, ","), 1) = 1 Then
                x = 20
                Y = ""
            Else
                x = 0
                Y = ",00"
            End If

            e.Graphics.DrawString(ImpOrd & Y, StileTesto, Brushes.Black, 700 - (Int(ImpOrd.ToString.Length) * 5) + (x), 840)
            ' The three text boxes that enter the amount due are printed as typed, at fixed left
            ' positions 100, 250 and 430 on y 840, with the same 0 or ,00 padding.
            If UBound(Split(TextBox15.Text, ","), 1) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    x = 10
                    Y = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    x = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                x = 0
                Y = ",00"
            End If

            e.Graphics.DrawString(TextBox15.Text & Y, StileTesto, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ","), 1) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    x = 10
                    Y = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    x = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                x = 0
                Y = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Y, StileTesto, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ","), 1) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    x = 10
                    Y = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    x = 20
                    Y = "00"
                Else
                    Y = ""
                End If
            Else
                x = 0
                Y = ",00"
            End If

            e.Graphics.DrawString(TextBox17.Text & Y, StileTesto, Brushes.Black, 430, 840)
            ' On the last page the job ends here, and the paging fields go back to their start
            ' values for the next print.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            ' NumeroRighe is rebuilt from the grid as the total number of description slots.
            For IndiceRiga As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Each grid row needs (length - 1) \ 35 + 1 slots for its description.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(IndiceRiga).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next
            ' The page count is Int(1 + slots / per page - 0.01). With 20 per page, 40 slots give
            ' Int(2.99) = 2, 41 slots give Int(3.04) = 3, and an empty grid gives 0.
            NumPagine = Int(1 + ((NumeroRighe / (RigheAssegnatePerPagina)) - 0.01))
            RIGHEfatte = 0
        Else
            ' When this is not the last page, another call is requested and the page number
            ' advanced, while STARTC, ENDC, RigaI and RIGHEfatte carry over to it.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' The connection is closed on every page, and the next call reopens it at the top.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        TestFont.Dispose() : TestFont9.Dispose() : StileCampiGrassetto.Dispose() : StileTesto.Dispose() : STileTitolo.Dispose() : StileNonGrasseto.Dispose()

        ' Exit Sub keeps the normal path out of the Errore block.
        Exit Sub
Errore:
        ' HasMorePages is not set on this path, so unless it was already set true the job ends
        ' with this page. The reader and connection are closed and the paging state is reset.
        ' The error is shown and a dated line is appended to Error.log in the startup folder.
        If Err.Number <> 0 Then
            If drParameters IsNot Nothing AndAlso Not drParameters.IsClosed Then drParameters.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        ' The fonts are disposed on the error path as well, just as the normal path disposes them
        ' before Exit Sub.
        TestFont.Dispose() : TestFont9.Dispose() : StileCampiGrassetto.Dispose() : StileTesto.Dispose() : STileTitolo.Dispose() : StileNonGrasseto.Dispose()

    End Sub
End Class
