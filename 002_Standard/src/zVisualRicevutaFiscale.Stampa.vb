' Prints a multi-page receipt through PrintDocument2: each PrintPage call paints a background
' image, a company header from the first row of DatiFatture, customer and document fields from the
' form's controls, and a block of DataGridView1 rows. Form-level counters (STARTC, ENDC,
' NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte) carry the paging position from one call to
' the next. They must hold a valid start state when printing begins, and they are reset after the
' last page for the next job. Only the last page adds the summary: per-rate sums of the grid's
' amounts, derived taxes, totals and three extra amounts typed in text boxes. Errors after the
' header query go to a handler that reports and logs them and closes the reader and the shared
' MySQL connection.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing

Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per page while HasMorePages is set to True. It reads the row range from ENDC and
    ''' advances it, so an earlier page's call must have run before the next one.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' While this is active, a failure opening the connection, creating a font or drawing the
        ' ArcImg background is skipped and drawing goes on.
        On Error Resume Next

        Dim DataRicevuta As Date
        Dim Col As Integer
        Dim Virgola As String
        Dim Imponibile1, Imponibile2, Imponibile3, Imponibile4 As Double
        Dim Imposta1, Imposta2, Imposta3, Imposta4 As Double
        Dim ImposteTOT, ImposteTOT1, ImponibileTOT2, TOTSCORPORO, ImposteTOT2 As Double
        Dim TOTFATTURA, IMPONIBILETOT As Double
        Dim TOT, Totale As Object
        Dim Str1, Str2, Str3, Str4 As String
        Dim StrImposta2, StrImposta3, StrImposta4 As String
        Dim StrImposte, StrTot, StrTotFattura, StrImponibileTot As String
        Dim ObjCmdT As New MySqlCommand
        ' The page closes objConnection when it ends normally, so every page call reopens it here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ObjCmdT.Connection = objConnection


        Col = 0
        Dim FontNormale As New Font("Arial", 8)
        Dim FontNormale1 As New Font("Arial", 10)
        Dim FontGrassetto As New Font("Arial", 11, FontStyle.Bold)
        Dim FontCorpo As New Font("Arial", 10)
        Dim FontIntestazione As New Font("Arial", 16, FontStyle.Bold)
        Dim FontStampataStretta As New Font("Arial", 7, FontStyle.Bold)

        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        '------------ Prendo i dati del'azienda su cui si lavora

        On Error GoTo Errore:


        ' Only the first row is read, and its columns are taken by position: 1 to 9 are header
        ' text and 10 is the logo path. If the table is empty, Read returns False and reading a
        ' field raises an error that jumps to Errore. This On Error statement also clears any
        ' error left by the Resume Next section, so the handler only sees later failures.
        Dim QUERYA As String = "Select * FROM DatiFatture"
        Dim CommandA As New MySql.Data.MySqlClient.MySqlCommand(QUERYA, objConnection)

        Dim LogoFat As String
        Dim DATAREADER As MySqlDataReader
        DATAREADER = CommandA.ExecuteReader
        DATAREADER.Read()
        LogoFat = DATAREADER(10)


        If System.IO.File.Exists(LogoFat) Then

            ' Image.FromFile holds the file open until the image is disposed. Disposing right
            ' after drawing releases it before the next page loads it again.
            Dim LogoImg As Image = Image.FromFile(LogoFat)
            e.Graphics.DrawImage(LogoImg, 40, 10, 200, 100)
            LogoImg.Dispose()
            Dim tes As String = DATAREADER(1).ToString
            ' The logo covers y 10 to 110, so the header lines start at 111 and are set 10 apart
            ' in the narrow font to fit beneath it.
            e.Graphics.DrawString(tes, FontStampataStretta, Brushes.Black, 40, 20 + 91)
            tes = DATAREADER(2).ToString + "   N° " + DATAREADER(3).ToString
            e.Graphics.DrawString(tes, FontStampataStretta, Brushes.Black, 40, 30 + 91)
            tes = "CAP " + DATAREADER(4).ToString + " - " + DATAREADER(5).ToString + " - " + DATAREADER(6).ToString
            e.Graphics.DrawString(tes, FontStampataStretta, Brushes.Black, 40, 40 + 91)
            tes = "Piva " + DATAREADER(7).ToString + " - CF " + DATAREADER(8).ToString
            e.Graphics.DrawString(tes, FontStampataStretta, Brushes.Black, 40, 50 + 91)
            tes = DATAREADER(9).ToString
            e.Graphics.DrawString(tes, FontStampataStretta, Brushes.Black, 40, 60 + 91)

        Else

            ' With no logo file, the same header fields go at the top left in a larger bold font,
            ' 25 units apart.
            Dim tes As String = DATAREADER(1).ToString
            e.Graphics.DrawString(tes, FontGrassetto, Brushes.Black, 40, 20)
            tes = DATAREADER(2).ToString + "   N° " + DATAREADER(3).ToString
            e.Graphics.DrawString(tes, FontGrassetto, Brushes.Black, 40, 45)
            tes = "CAP " + DATAREADER(4).ToString + " - " + DATAREADER(5).ToString + " - " + DATAREADER(6).ToString
            e.Graphics.DrawString(tes, FontGrassetto, Brushes.Black, 40, 70)
            tes = "Piva " + DATAREADER(7).ToString + " - CF " + DATAREADER(8).ToString
            e.Graphics.DrawString(tes, FontGrassetto, Brushes.Black, 40, 95)
            tes = DATAREADER(9).ToString
            e.Graphics.DrawString(tes, FontGrassetto, Brushes.Black, 40, 120)



        End If


        DATAREADER.Close()


        '------------------------------------------------------------------


        'Vado a prendere i dati del cliente


        '--------------------------- Dati Cliente


        Dim testo As String = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text

        ' Customer lines are drawn in a column at x 450, 20 units apart.
        e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 450, 40 + 0)


        testo = "Via" + " " + TextBox4.Text + " " + "N°" + " " + TextBox5.Text
        e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 450, 40 + 0 + 20)



        testo = TextBox7.Text + " " + "-" + " " + TextBox3.Text + " " + "(" + TextBox22.Text + ")"
        e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 450, 40 + 0 + 40)


        testo = TextBox8.Text
        e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 505, 40 + 0 + 135)


        '--------------------- Data

        testo = TextBox9.Text
        e.Graphics.DrawString(testo, FontNormale, Brushes.Black, 640, 40 + 0 + 135)


        '------------------------------ Numero Ricevuta

        DataRicevuta = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text


        testo = "Ricevuta Fiscale"

        e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 40, 40 + 0 + 135)

        '--------------------- Anno
        testo = ComboBox7.Text
        e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 40 + 170, 40 + 0 + 135)

        '--------------------- Data
        testo = DataRicevuta
        ' DataRicevuta is a Date built from GIORNO and two combo boxes by implicit conversion,
        ' which parses in the current culture. Turning it back into text here prints it in that
        ' culture's date form. Text that cannot be parsed raises an error and jumps to Errore.
        e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 40 + 240, 40 + 0 + 135)

        '--------------------- Num Pag parziale

        testo = NumPagParziale & "/" & NumPagine
        ' Page counter such as "2/3", taken from the shared counters before they are advanced at
        ' the end of this call.
        e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 40 + 335, 40 + 0 + 135)

        'CODICE PAGAMENTO


        testo = ComboBox4.Text
        e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 40, 40 + 200)

        ' The "N° sc" line is printed only when TextBox23 has text. It sits just above the
        ' ComboBox4 line, at y 205 against 240.
        If TextBox23.Text <> "" Then
            testo = "N° sc: " + TextBox23.Text
            e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 40, 40 + 165)
        End If
        ' The exemption line follows the visibility of ComboBox6 and goes near the bottom, at y
        ' 963.
        If ComboBox6.Visible Then
            testo = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(testo, FontNormale1, Brushes.Black, 40, 963)


        End If


        '----------------------------------riporto dop piede


        If NumPagParziale >= NumPagine Then
            ' Rows are taken in blocks of 20 by moving the window [STARTC, ENDC). The last page
            ' runs to NumeroRighe. With 45 rows and NumPagine 3, starting from ENDC 0: page 1
            ' covers 0 to 19, page 2 covers 20 to 39, and page 3 covers 40 to 44.
            STARTC = ENDC
            ENDC = NumeroRighe

        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' The y position subtracts the rows of earlier pages so every page starts at 280. For
        ' example, row 23 on page 2 gives 280 + 575 - 500 = 355, which is the fourth slot.
        For riga1 As Integer = STARTC To ENDC - 1


            ' RIGHEfatte - 1 < NumeroRighe - 1 means fewer rows printed than exist. This keeps a
            ' window that runs past the data from drawing extra rows.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Cells 0 and 1 are joined. The x position moves left 5 units for each character
                ' of cell 1, which roughly right-aligns them at 460.
                e.Graphics.DrawString(DataGridView1.Rows(riga1).Cells(0).Value & " " & DataGridView1.Rows(riga1).Cells(1).Value, FontNormale1, Brushes.Black, 460 - Int(DataGridView1.Rows(riga1).Cells(1).Value.ToString.Length) * 5, 280 + (riga1 * 25) - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(riga1).Cells(2).Value, FontNormale1, Brushes.Black, 40, 280 + (riga1 * 25) - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(riga1).Cells(3).Value, FontNormale1, Brushes.Black, 148, 280 + (riga1 * 25) - (NumPagParziale - 1) * 20 * 25)
                ' A value with exactly one comma is printed as it is and shifted 20 units right.
                ' Any other value gets ",00" added. For example, "15,5" prints at 580 - 20 + 20 =
                ' 580, and "15" prints as "15,00" at 580 - 10 = 570.
                If UBound(Split(DataGridView1.Rows(riga1).Cells(4).Value.ToString, ",")) = 1 Then
                    Col = 20
                    Virgola = ""
                Else
                    Col = 0
                    Virgola = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(riga1).Cells(4).Value & Virgola, FontNormale1, Brushes.Black, 580 - Int(DataGridView1.Rows(riga1).Cells(4).Value.ToString.Length) * 5 + Col, 280 + (riga1 * 25) - (NumPagParziale - 1) * 20 * 25)
                If UBound(Split(DataGridView1.Rows(riga1).Cells(5).Value.ToString, ",")) = 1 Then
                    Col = 20
                    Virgola = ""
                Else
                    Col = 0
                    Virgola = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(riga1).Cells(5).Value & Virgola, FontNormale1, Brushes.Black, 700 - Int(DataGridView1.Rows(riga1).Cells(5).Value.ToString.Length) * 5 + Col, 280 + (riga1 * 25) - (NumPagParziale - 1) * 20 * 25)

                ' Records how many rows have been printed across pages, for the guard above.
                RIGHEfatte = riga1 + 1
            End If
        Next

        '-----------------------metto iva, imponibile e imposta

        If NumPagParziale >= NumPagine Then

            ' The summary block runs only on the last page. Earlier pages print only their rows.
            Imponibile1 = 0
            Imponibile2 = 0
            Imponibile3 = 0
            Imponibile4 = 0

            Imposta1 = 0
            Imposta2 = 0
            Imposta3 = 0
            Imposta4 = 0

            ImposteTOT = 0
            ImposteTOT1 = 0
            ImponibileTOT2 = 0
            TOTSCORPORO = 0
            ImposteTOT2 = 0
            StrTot = ""
            StrTotFattura = ""

            ' Sums cover every row of the grid, not just this page's rows.
            For Cani As Integer = 0 To DataGridView1.RowCount - 1

                ' Cell 6 is compared as text with each of FIVA1 to FIVA4. Cell 5 is added to that
                ' rate's Imponibile, and cell 7 is added to that rate's own accumulator.
                Select Case DataGridView1.Rows(Cani).Cells(6).Value.ToString
                    Case FIVA1

                        Imponibile1 = Imponibile1 + DataGridView1.Rows(Cani).Cells(5).Value
                        ImposteTOT1 = ImposteTOT1 + DataGridView1.Rows(Cani).Cells(7).Value

                    Case FIVA2
                        Imponibile2 = Imponibile2 + DataGridView1.Rows(Cani).Cells(5).Value
                        ImponibileTOT2 = ImponibileTOT2 + DataGridView1.Rows(Cani).Cells(7).Value

                    Case FIVA3
                        Imponibile3 = Imponibile3 + DataGridView1.Rows(Cani).Cells(5).Value
                        TOTSCORPORO = TOTSCORPORO + DataGridView1.Rows(Cani).Cells(7).Value

                    Case FIVA4
                        Imponibile4 = Imponibile4 + DataGridView1.Rows(Cani).Cells(5).Value
                        ImposteTOT2 = ImposteTOT2 + DataGridView1.Rows(Cani).Cells(7).Value

                End Select
                ' This running total is replaced after the loop by the sum of the four per-rate
                ' accumulators. So a row whose cell 6 matches no rate adds nothing to the printed
                ' totals.
                ImposteTOT = ImposteTOT + DataGridView1.Rows(Cani).Cells(7).Value
                ' Drawing waits until the loop reaches row ENDC - 1. On the last page ENDC equals
                ' the row count, so by then all sums are complete and this block runs once.
                If Cani = ENDC - 1 Then
                    ' The formatting assumes the current culture writes decimals with a comma. If
                    ' 120,5 is shown as "120,5", the comma is second from the end, so "0" is added
                    ' and Col becomes 10; it prints "120,50" at 210 - 25 + 10 = 195. If 120 is
                    ' shown as "120", IndexOf gives -1 and Str1 becomes "1"; ",00" is added with
                    ' Col 0, at x 205. Two or more decimals get nothing added.
                    Str1 = Imponibile1.ToString.Substring(0, Imponibile1.ToString.IndexOf(",") + 2)
                    If UBound(Split(Imponibile1, ",")) = 1 Then
                        If Imponibile1.ToString.LastIndexOf(",") = Imponibile1.ToString.Length - 2 Then
                            Col = 10
                            Virgola = "0"
                        ElseIf Str1.LastIndexOf(",") = Str1.Length - 1 Then
                            Col = 20
                            Virgola = "00"
                        Else
                            Virgola = ""
                        End If

                    Else
                        Col = 0
                        Virgola = ",00"
                    End If
                    ' The first rate's label also carries the ComboBox6 text, which is the same
                    ' value printed in the exemption line.
                    e.Graphics.DrawString(FIVA1 & "%" & " " & ComboBox6.Text, FontNormale1, Brushes.Black, 54 + 0, 873)
                    e.Graphics.DrawString(Imponibile1 & Virgola, FontNormale1, Brushes.Black, 210 - Int(Str1.ToString.Length) * 5 + Col, 873)

                    Col = 0
                    ' The first rate's tax is set to zero. It is printed as "0,00" and adds
                    ' nothing to IMPONIBILETOT.
                    Imposta1 = "0,00"
                    e.Graphics.DrawString(Imposta1 & ",00", FontNormale1, Brushes.Black, 300 - Int(Imposta1.ToString.Length) * 5 + Col, 873)


                    Str2 = Imponibile2.ToString.Substring(0, Imponibile2.ToString.IndexOf(",") + 2)
                    If UBound(Split(Imponibile2, ",")) = 1 Then
                        If Imponibile2.ToString.LastIndexOf(",") = Imponibile2.ToString.Length - 2 Then
                            Col = 10
                            Virgola = "0"
                        ElseIf Str2.LastIndexOf(",") = Str2.Length - 1 Then
                            Col = 20
                            Virgola = "00"
                        Else
                            Virgola = ""
                        End If
                    Else
                        Col = 0
                        Virgola = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", FontNormale1, Brushes.Black, 40 + 57, 873 + 22)
                    e.Graphics.DrawString(Imponibile2 & Virgola, FontNormale1, Brushes.Black, 210 - Int(Str2.ToString.Length) * 5 + Col, 873 + 22)

                    ' The tax is taken from the rate's cell-5 sum minus its cell-7 sum. For
                    ' example, with 110 and 10 at FIVA2 = 10, (110 - 10) / 100 * 10 = 10.
                    Imposta2 = (Imponibile2 - ImponibileTOT2) / 100 * FIVA2
                    ' Rounds to cents with halves going away from zero, so 0,125 becomes 0,13.
                    Imposta2 = Math.Round(Imposta2, 2, MidpointRounding.AwayFromZero)

                    StrImposta2 = Imposta2.ToString.Substring(0, Imposta2.ToString.IndexOf(",") + 2)

                    If UBound(Split(Imposta2, ",")) = 1 Then
                        If Imposta2.ToString.LastIndexOf(",") = Imposta2.ToString.Length - 2 Then
                            Col = 10
                            Virgola = "0"
                        ElseIf StrImposta2.LastIndexOf(",") = StrImposta2.Length - 1 Then
                            Col = 20
                            Virgola = "00"
                        Else
                            Virgola = ""
                        End If
                    Else
                        Col = 0
                        Virgola = ",00"
                    End If
                    e.Graphics.DrawString(Imposta2 & Virgola, FontNormale1, Brushes.Black, 300 - Int(StrImposta2.ToString.Length) * 5 + Col, 873 + 22)


                    Str3 = Imponibile3.ToString.Substring(0, Imponibile3.ToString.IndexOf(",") + 2)
                    If UBound(Split(Imponibile3, ",")) = 1 Then
                        If Imponibile3.ToString.LastIndexOf(",") = Imponibile3.ToString.Length - 2 Then
                            Col = 10
                            Virgola = "0"
                        ElseIf Str3.LastIndexOf(",") = Str3.Length - 1 Then
                            Col = 20
                            Virgola = "00"
                        Else
                            Virgola = ""
                        End If
                    Else
                        Col = 0
                        Virgola = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", FontNormale1, Brushes.Black, 40 + 50, 895 + 22)
                    e.Graphics.DrawString(Imponibile3 & Virgola, FontNormale1, Brushes.Black, 210 - Int(Str3.ToString.Length) * 5 + Col, 895 + 22)

                    ' Same derivation as the second rate, using this rate's cell-7 sum
                    ' TOTSCORPORO.
                    Imposta3 = (Imponibile3 - TOTSCORPORO) / 100 * FIVA3
                    Imposta3 = Math.Round(Imposta3, 2, MidpointRounding.AwayFromZero)
                    StrImposta3 = Imposta3.ToString.Substring(0, Imposta3.ToString.IndexOf(",") + 2)
                    If UBound(Split(Imposta3, ",")) = 1 Then
                        If Imposta3.ToString.LastIndexOf(",") = Imposta3.ToString.Length - 2 Then
                            Col = 10
                            Virgola = "0"
                        ElseIf StrImposta3.LastIndexOf(",") = StrImposta3.Length - 1 Then
                            Col = 20
                            Virgola = "00"
                        Else
                            Virgola = ""
                        End If
                    Else
                        Col = 0
                        Virgola = ",00"
                    End If
                    e.Graphics.DrawString(Imposta3 & Virgola, FontNormale1, Brushes.Black, 300 - Int(StrImposta3.ToString.Length) * 5 + Col, 895 + 22)


                    Str4 = Imponibile4.ToString.Substring(0, Imponibile4.ToString.IndexOf(",") + 2)
                    ' Splitting Str4 gives the same count as splitting Imponibile4, because Str4
                    ' keeps the comma and one digit after it.
                    If UBound(Split(Str4, ",")) = 1 Then
                        If Imponibile4.ToString.LastIndexOf(",") = Imponibile4.ToString.Length - 2 Then
                            Col = 10
                            Virgola = "0"
                        ElseIf Str4.LastIndexOf(",") = Str4.Length - 1 Then
                            Col = 20
                            Virgola = "00"
                        Else
                            Virgola = ""
                        End If
                    Else
                        Col = 0
                        Virgola = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", FontNormale1, Brushes.Black, 40 + 50, 917 + 22)
                    e.Graphics.DrawString(Imponibile4 & Virgola, FontNormale1, Brushes.Black, 210 - Int(Str4.ToString.Length) * 5 + Col, 917 + 22)

                    ' Same derivation, using this rate's cell-7 sum ImposteTOT2.
                    Imposta4 = (Imponibile4 - ImposteTOT2) / 100 * FIVA4
                    Imposta4 = Math.Round(Imposta4, 2, MidpointRounding.AwayFromZero)
                    StrImposta4 = Imposta4.ToString.Substring(0, Imposta4.ToString.IndexOf(",") + 2)
                    If UBound(Split(Imposta4, ",")) = 1 Then
                        If Imposta4.ToString.LastIndexOf(",") = Imposta4.ToString.Length - 2 Then
                            Col = 10
                            Virgola = "0"
                        ElseIf StrImposta4.LastIndexOf(",") = StrImposta4.Length - 1 Then
                            Col = 20
                            Virgola = "00"
                        Else
                            Virgola = ""
                        End If
                    Else
                        Col = 0
                        Virgola = ",00"
                    End If
                    e.Graphics.DrawString(Imposta4 & Virgola, FontNormale1, Brushes.Black, 300 - Int(StrImposta4.ToString.Length) * 5 + Col, 917 + 22)

                End If

            Next

            'IMPOSTA TOTALE

            ImposteTOT = ImposteTOT1 + ImponibileTOT2 + TOTSCORPORO + ImposteTOT2

            ' ImposteTOT now holds the four per-rate cell-7 sums only. It is printed at y 807 with
            ' the same padding rule.
            StrImposte = ImposteTOT.ToString.Substring(0, ImposteTOT.ToString.IndexOf(",") + 2)
            If UBound(Split(ImposteTOT, ",")) = 1 Then
                If ImposteTOT.ToString.LastIndexOf(",") = ImposteTOT.ToString.Length - 2 Then
                    Col = 10
                    Virgola = "0"
                ElseIf StrImposte.LastIndexOf(",") = StrImposte.Length - 1 Then
                    Col = 20
                    Virgola = "00"
                Else
                    Virgola = ""
                End If
            Else
                Col = 0
                Virgola = ",00"
            End If
            e.Graphics.DrawString(ImposteTOT & Virgola, FontNormale1, Brushes.Black, 250 - Int(StrImposte.ToString.Length) * 5 + Col, 807)

            ' TOT is the sum of cell 5 across the four rates. It is printed at the left of the
            ' totals line.
            TOT = Imponibile1 + Imponibile2 + Imponibile3 + Imponibile4
            StrTot = TOT.ToString.Substring(0, TOT.ToString.IndexOf(",") + 2)
            If UBound(Split(TOT, ",")) = 1 Then
                If TOT.ToString.LastIndexOf(",") = TOT.ToString.Length - 2 Then
                    Col = 10
                    Virgola = "0"
                ElseIf StrTot.LastIndexOf(",") = StrTot.Length - 1 Then
                    Col = 20
                    Virgola = "00"
                Else
                    Virgola = ""
                End If
            Else
                Col = 0
                Virgola = ",00"
            End If
            e.Graphics.DrawString(TOT & Virgola, FontNormale1, Brushes.Black, 90 - Int(StrTot.ToString.Length) * 5 + Col, 807)


            ' Multiplying by 1 converts the three text boxes to numbers. An empty box counts as 0;
            ' non-numeric text raises an error and jumps to Errore, so nothing after this point is
            ' printed.
            TOTFATTURA = TOT - ImposteTOT + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)

            ' Total after subtracting ImposteTOT and adding the three text-box amounts. Its x
            ' offset uses the full text length, not the shortened string.
            StrTotFattura = TOTFATTURA.ToString.Substring(0, TOTFATTURA.ToString.IndexOf(",") + 2)
            If UBound(Split(TOTFATTURA, ",")) = 1 Then
                If TOTFATTURA.ToString.LastIndexOf(",") = TOTFATTURA.ToString.Length - 2 Then
                    Col = 10
                    Virgola = "0"
                ElseIf StrTotFattura.LastIndexOf(",") = StrTotFattura.Length - 1 Then
                    Col = 20
                    Virgola = "00"
                Else
                    Virgola = ""
                End If
            Else
                Col = 0
                Virgola = ",00"
            End If
            e.Graphics.DrawString(TOTFATTURA & Virgola, FontNormale1, Brushes.Black, 700 - Int(TOTFATTURA.ToString.Length) * 5 + Col, 807)


            ' Sum of the four derived taxes. The first is always zero.
            IMPONIBILETOT = Imposta1 + Imposta2 + Imposta3 + Imposta4
            StrImponibileTot = IMPONIBILETOT.ToString.Substring(0, IMPONIBILETOT.ToString.IndexOf(",") + 2)

            If UBound(Split(IMPONIBILETOT, ",")) = 1 Then
                If IMPONIBILETOT.ToString.LastIndexOf(",") = IMPONIBILETOT.ToString.Length - 2 Then
                    Col = 10
                    Virgola = "0"
                ElseIf StrImponibileTot.LastIndexOf(",") = StrImponibileTot.Length - 1 Then
                    Col = 20
                    Virgola = "00"
                Else
                    Virgola = ""
                End If
            Else
                Col = 0
                Virgola = ",00"
            End If
            e.Graphics.DrawString(IMPONIBILETOT & Virgola, FontNormale1, Brushes.Black, 595 - Int(StrImponibileTot.ToString.Length) * 5 + Col, 840)

            Totale = TOTFATTURA + IMPONIBILETOT
            ' The printed grand total is read from DataGridView3 column 1, row 0. The sum assigned
            ' on the line before is replaced.
            Totale = DataGridView3.Item(1, 0).Value

            ' Same single-comma rule as the grid rows: one comma prints unchanged, otherwise ",00"
            ' is added.
            If UBound(Split(Totale, ",")) = 1 Then
                Col = 20
                Virgola = ""
            Else
                Col = 0
                Virgola = ",00"
            End If

            e.Graphics.DrawString(Totale & Virgola, FontNormale1, Brushes.Black, 700 - Int(Totale.ToString.Length) * 5 + Col, 840)

            ' The three text-box amounts get the same padding, but they are drawn at fixed x
            ' positions (100, 250, 430), so Col does not move them.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Col = 10
                    Virgola = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    Col = 20
                    Virgola = "00"
                Else
                    Virgola = ""
                End If
            Else
                Col = 0
                Virgola = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Virgola, FontNormale1, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Col = 10
                    Virgola = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    Col = 20
                    Virgola = "00"
                Else
                    Virgola = ""
                End If
            Else
                Col = 0
                Virgola = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Virgola, FontNormale1, Brushes.Black, 40 + 210, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Col = 10
                    Virgola = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    Col = 20
                    Virgola = "00"
                Else
                    Virgola = ""
                End If
            Else
                Col = 0
                Virgola = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Virgola, FontNormale1, Brushes.Black, 40 + 390, 840)

            ' Ending the job resets the shared counters so the next print starts from row 0 on
            ' page 1. NumPagine rounds up by 20 rows: 20 rows give Int(1 + 0,99) = 1 and 21 rows
            ' give Int(1 + 1,04) = 2. The 0,01 keeps an exact multiple of 20 from adding a page.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

            RIGHEfatte = 0
        Else
            ' Setting HasMorePages makes PrintDocument2 call this method again for the next block
            ' of rows.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1


        End If

        ' The connection opened at the start is closed here when the page finishes normally.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore:

        ' Normal runs also reach this label, but with Err.Number at zero, so this block only runs
        ' after a jump from an error. HasMorePages stays False in that case, so printing stops.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Const ERROR_LOG_FILE As String = "Error.log"

            ' Each entry goes on its own line: the date as day/month/year, the hour and minute,
            ' the error number, Erl, the form name and the description.
            System.IO.File.AppendAllText(Application.StartupPath & "\" & ERROR_LOG_FILE, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbNewLine)

            ' Closes the reader and connection only if they are still open. An error after the
            ' reader was closed, or before it was created, leaves nothing to close here.
            If DATAREADER IsNot Nothing AndAlso Not DATAREADER.IsClosed Then
                DATAREADER.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        End If
        ' Fonts are disposed on both the normal and the error path, since both reach this point.
        FontNormale.Dispose()
        FontNormale1.Dispose()
        FontGrassetto.Dispose()
        FontCorpo.Dispose()
        FontIntestazione.Dispose()
        FontStampataStretta.Dispose()

    End Sub


End Class
