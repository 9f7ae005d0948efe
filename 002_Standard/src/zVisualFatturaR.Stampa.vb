' Draws one page of a printed invoice each time PrintDocument2 raises PrintPage. The page is built
' from a background image, header fields read from MySQL, customer fields from the form's text
' boxes, and item rows from DataGridView1. Paging state is shared across calls: STARTC and ENDC
' bound the rows for the current page, NumPagParziale counts pages against NumPagine, and
' RIGHEfatte records how many rows have been drawn. Each page before the last draws 20 rows and
' asks for another page. The last page draws the remaining rows plus totals per VAT rate, then
' resets the shared state for the next print; an error resets it too.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Net.Mail
Imports Microsoft.Office.Interop

Imports System.Data.OleDb
Imports System.Math
Imports System.IO.Compression

Partial Public Class zVisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per page. On the first page it expects STARTC and ENDC at 0, NumPagParziale at 1,
    ''' and NumPagine and NumeroRighe taken from the grid. The last page and the error path both
    ''' leave exactly that state behind, so the next print starts clean.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Until On Error GoTo below, a failure in opening the connection, creating fonts or
        ' drawing the background is skipped, and the page still goes on.
        On Error Resume Next
        Dim ds As DateTime
        Dim icx As Integer
        Dim kx As Integer
        Dim RSI As String
        Dim RS As String
        Dim Sconto As String
        Dim Q As String
        Dim qincr As Integer
        Dim voce As String
        Dim voce2 As String
        Dim boldFont8 As Font
        Dim PROGRESSIVO As Integer
        Dim objCommand As New MySqlCommand
        ' The connection is closed at the end of every page, so it has to be reopened here on each
        ' call.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        icx = 0
        boldFont8 = New Font("Arial", 8)
        Dim boldFont10 As Font
        Dim boldFont11 As Font
        Dim boldFont9 As Font
        boldFont10 = New Font("Arial", 10)
        boldFont11 = New Font("Arial", 11, FontStyle.Bold)
        boldFont9 = New Font("Arial", 10)
        Dim boldFont16 As Font
        Dim boldFont7 As Font
        boldFont16 = New Font("Arial", 16, FontStyle.Bold)
        boldFont7 = New Font("Arial", 7, FontStyle.Bold)
        ' All later coordinates assume this 800 by 1200 layout, so text lands on the printed
        ' form's boxes.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on, any runtime error jumps to Errore, which logs it and resets the paging
        ' state.
        On Error GoTo Errore

        Dim Qc, Qc1, situa, situa1, situa2 As String
        Dim c, c1, pagamento As Integer

        Dim Qticors As String
        Dim CA4, ICa4, CA00, CA10, CA20, Icon, Isit, SITUAZIONE1, situazione2, situazione3 As String
        Dim largetxt As Object
        Dim p, esenz, nden As Double
        Dim pz, sc2, t1, t2 As Double
        Dim CODart, prz, iva2, FIVA1V, FIVA2V As String

        Dim I As Integer
        Dim IMPORTOT, IPa, IPb, IPc, IPd, IPe As Double
        Dim Cmd, CmdP As MySqlCommand
        Dim DtR, DtRP As MySqlDataReader

        ' Only invoices whose Numerazione is empty are matched. If no row is found, Read returns
        ' False and DtRP(0) raises, which ends the page through Errore.
        Q = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        CmdP = New MySqlCommand(Q, objConnection)
        CmdP.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        CmdP.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        DtRP = CmdP.ExecuteReader
        DtRP.Read()
        PROGRESSIVO = DtRP(0)
        ' A MySqlConnection allows only one open reader at a time, so this reader must be closed
        ' before the header query runs.
        DtRP.Close()

        ' Header fields are read by column position 1 to 9. Reordering the table's columns would
        ' move text to the wrong boxes.
        Q = "Select * FROM IntestazioneFatturaR Where Fattura=" & PROGRESSIVO
        Cmd = New MySqlCommand(Q, objConnection)
        DtR = Cmd.ExecuteReader
        DtR.Read()
        RS = DtR(1).ToString
        e.Graphics.DrawString(RS, boldFont11, Brushes.Black, 450, 40)
        RS = "Via " & DtR(2).ToString & " N° " & DtR(3).ToString
        e.Graphics.DrawString(RS, boldFont11, Brushes.Black, 450, 60)
        RS = "CAP " & DtR(4).ToString & " - " & DtR(5).ToString & " - " & DtR(6).ToString
        e.Graphics.DrawString(RS, boldFont11, Brushes.Black, 450, 80)
        RS = DtR(7).ToString
        e.Graphics.DrawString(RS, boldFont10, Brushes.Black, 505, 175)
        RS = DtR(8).ToString
        e.Graphics.DrawString(RS, boldFont8, Brushes.Black, 640, 175)

        ' The registration line is printed only when column 9 holds text.
        If DtR(9).ToString <> "" Then
            RS = "Reg. Sanità N° " & DtR(9).ToString
            e.Graphics.DrawString(RS, boldFont11, Brushes.Black, 450, 100)
        End If
        DtR.Close()

        RS = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(RS, boldFont10, Brushes.Black, 40, 20)
        RS = TextBox4.Text & "   N° " & TextBox5.Text
        e.Graphics.DrawString(RS, boldFont10, Brushes.Black, 40, 45)
        RS = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(RS, boldFont10, Brushes.Black, 40, 70)
        RS = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text
        e.Graphics.DrawString(RS, boldFont10, Brushes.Black, 40, 95)

        ' The date is built from GIORNO and the two combo boxes, then parsed by CDate under the
        ' current culture. An invalid day/month/year goes to Errore.
        ds = CDate(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)

        RS = "Fattura"
        e.Graphics.DrawString(RS, boldFont10, Brushes.Black, 40, 175)

        ' Only a single space suppresses the suffix. Any other text, including an empty box, is
        ' appended after a slash.
        If ComboBox11.Text <> " " Then
            RS = TextBox24.Text & "/" & ComboBox11.Text
        Else
            RS = TextBox24.Text
        End If
        ' Roughly right-aligns the number at x=210, allowing 5 units per character of TextBox24.
        ' For example, "125" starts at 210-15=195.
        e.Graphics.DrawString(RS, boldFont10, Brushes.Black, 210 - (TextBox24.Text.Length * 5), 175)
        RS = ds
        e.Graphics.DrawString(RS, boldFont10, Brushes.Black, 280, 175)
        ' Prints the page counter as current/total, e.g. "2/3".
        RS = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(RS, boldFont10, Brushes.Black, 375, 175)

        RS = ComboBox4.Text
        e.Graphics.DrawString(RS, boldFont10, Brushes.Black, 40, 240)

        If TextBox23.Text <> "" Then

        End If

        If ComboBox6.Visible = True Then
        Else
        End If

        ' Picks the row range for this page. With 45 rows and NumPagine 3, page 1 gets rows 0-19,
        ' page 2 gets 20-39, and page 3 gets 40 up to NumeroRighe, i.e. rows 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        Dim esValVariabileNew As Integer
        Dim argomento As String
        ' Each row is 25 units below the previous one. Subtracting 500 for every earlier page
        ' restarts the list at y=280; row 41 on page 3 prints at 280+1025-1000=305.
        For qincr = STARTC To ENDC - 1
            ' Equivalent to RIGHEfatte < NumeroRighe, so rows past the counted total are never
            ' drawn even if ENDC is larger.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                e.Graphics.DrawString(DataGridView1.Rows(qincr).Cells(0).Value & " " & DataGridView1.Rows(qincr).Cells(1).Value, boldFont10, Brushes.Black, 460 - Int(DataGridView1.Rows(qincr).Cells(1).Value.ToString.Length * 5), 280 + (qincr * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(qincr).Cells(2).Value, boldFont10, Brushes.Black, 40, 280 + (qincr * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(qincr).Cells(3).Value, boldFont10, Brushes.Black, 148, 280 + (qincr * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' A value with exactly one comma is treated as already carrying decimals and is
                ' shifted right by 20. Otherwise ",00" is appended, so "12" prints as "12,00" with
                ' no shift.
                If UBound(Split(DataGridView1.Rows(qincr).Cells(4).Value.ToString, ",")) = 1 Then
                    esValVariabileNew = 20
                    argomento = ""
                Else
                    esValVariabileNew = 0
                    argomento = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(qincr).Cells(4).Value & argomento, boldFont10, Brushes.Black, 580 - Int(DataGridView1.Rows(qincr).Cells(4).Value.ToString.Length * 5) + esValVariabileNew, 280 + (qincr * 25) - ((NumPagParziale - 1) * 20 * 25))

                If UBound(Split(DataGridView1.Rows(qincr).Cells(5).Value.ToString, ",")) = 1 Then
                    esValVariabileNew = 20
                    argomento = ""
                Else
                    esValVariabileNew = 0
                    argomento = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(qincr).Cells(5).Value & argomento, boldFont10, Brushes.Black, 700 - Int(DataGridView1.Rows(qincr).Cells(5).Value.ToString.Length * 5) + esValVariabileNew, 280 + (qincr * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Tracks the last row drawn so far; the guard above reads it on later pages.
                RIGHEfatte = qincr + 1
            End If
        Next qincr

        'TOTALI
        If NumPagParziale >= NumPagine Then
            Dim tAA As Double
            Dim tAB As Double
            Dim tAC As Double
            Dim tAD As Double
            Dim tBA As Double
            Dim tBB As Double
            Dim tBC As Double
            Dim tBD As Double
            Dim tTT As Double
            Dim tESA, tESB, tESC, tESD As Double
            Dim tBT As Double

            tAA = 0
            tAB = 0
            tAC = 0
            tAD = 0
            tESA = 0
            tESB = 0
            tESC = 0
            tESD = 0
            tTT = 0
            tBA = 0
            tBB = 0
            tBC = 0
            tBD = 0

            Dim imposta0, imposta1, imposta2, imposta3, imposta4 As Double

            situa1 = ""
            situa2 = ""
            SITUAZIONE1 = ""

            ' The totals loop covers every grid row, not only those on this page. Column 6 picks
            ' one of four rate buckets, column 5 adds to the tA sums and column 7 adds to the tB
            ' sums.
            For I = 0 To DataGridView1.RowCount - 1
                ' The match compares the rate cell as text against FIVA1 to FIVA4. A row with any
                ' other rate is counted only in tTT.
                Select Case DataGridView1.Rows(I).Cells(6).Value.ToString
                    Case FIVA1
                        tAA = tAA + DataGridView1.Rows(I).Cells(5).Value
                        tBA = tBA + DataGridView1.Rows(I).Cells(7).Value
                    Case FIVA2
                        tAB = tAB + DataGridView1.Rows(I).Cells(5).Value
                        tBB = tBB + DataGridView1.Rows(I).Cells(7).Value
                    Case FIVA3
                        tAC = tAC + DataGridView1.Rows(I).Cells(5).Value
                        tBC = tBC + DataGridView1.Rows(I).Cells(7).Value
                    Case FIVA4
                        tAD = tAD + DataGridView1.Rows(I).Cells(5).Value
                        tBD = tBD + DataGridView1.Rows(I).Cells(7).Value
                End Select

                tTT = tTT + DataGridView1.Rows(I).Cells(7).Value

                ' On the last page ENDC equals NumeroRighe, so the summary block is drawn once,
                ' when the loop reaches that final row. At that point the sums include all rows up
                ' to it.
                If I = ENDC - 1 Then
                    ' The full text sets the alignment. For example, 12,5 gets "0" appended so it
                    ' prints as "12,50". With no comma, ",00" is appended.
                    Icon = tAA.ToString
                    If UBound(Split(tAA, ",")) = 1 Then
                        If tAA.ToString.LastIndexOf(",") = tAA.ToString.Length - 2 Then
                            esValVariabileNew = 10
                            argomento = "0"
                        Else
                            If Icon.LastIndexOf(",") = Icon.Length - 1 Then
                                esValVariabileNew = 20
                                argomento = "00"
                            Else
                                esValVariabileNew = 15
                                argomento = ""
                            End If
                        End If
                    Else
                        esValVariabileNew = 0
                        argomento = ",00"
                    End If
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, boldFont10, Brushes.Black, 54, 873)
                    ' The offset makes up for the characters added by argomento. For "12,5" the
                    ' text is "12,50" and starts at 210-20+10=200.
                    e.Graphics.DrawString(tAA & argomento, boldFont10, Brushes.Black, 210 - Int(Icon.ToString.Length * 5) + esValVariabileNew, 873)


                    ' The first rate's tax is not computed from tAA and tBA. tESA is set from this
                    ' literal and printed with ",00" appended.
                    esValVariabileNew = 0
                    tESA = "0,00"

                    e.Graphics.DrawString(tESA & ",00", boldFont10, Brushes.Black, 300 - Int(tESA.ToString.Length * 5) + esValVariabileNew, 873)
                    Isit = tAB.ToString
                    If UBound(Split(tAB, ",")) = 1 Then
                        If tAB.ToString.LastIndexOf(",") = tAB.ToString.Length - 2 Then
                            esValVariabileNew = 10
                            argomento = "0"
                        Else
                            If Isit.LastIndexOf(",") = Isit.Length - 1 Then
                                esValVariabileNew = 20
                                argomento = "00"
                            Else
                                esValVariabileNew = 15
                                argomento = ""
                            End If
                        End If
                    Else
                        esValVariabileNew = 0
                        argomento = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", boldFont10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(tAB & argomento, boldFont10, Brushes.Black, 210 - Int(Isit.ToString.Length * 5) + esValVariabileNew, 895)

                    ' The tax is the bucket's column-5 sum minus its column-7 sum, times the rate
                    ' percentage, rounded half away from zero to 2 decimals. With tAB 100, tBB 10
                    ' and a rate of 22, this gives 90/100*22=19,8, printed as "19,80".
                    tESB = (tAB - tBB) / 100 * (FIVA2)
                    tESB = Math.Round(tESB, 2, MidpointRounding.AwayFromZero)
                    Sconto = tESB.ToString

                    If UBound(Split(tESB, ",")) = 1 Then
                        If tESB.ToString.LastIndexOf(",") = tESB.ToString.Length - 2 Then
                            esValVariabileNew = 10
                            argomento = "0"
                        Else
                            If Sconto.LastIndexOf(",") = Sconto.Length - 1 Then
                                esValVariabileNew = 20
                                argomento = "00"
                            Else
                                esValVariabileNew = 15
                                argomento = ""
                            End If
                        End If
                    Else
                        esValVariabileNew = 0
                        argomento = ",00"
                    End If

                    e.Graphics.DrawString(tESB & argomento, boldFont10, Brushes.Black, 300 - Int(Sconto.ToString.Length * 5) + esValVariabileNew, 895)

                    Isit = tAC.ToString
                    If UBound(Split(tAC, ",")) = 1 Then
                        If tAC.ToString.LastIndexOf(",") = tAC.ToString.Length - 2 Then
                            esValVariabileNew = 10
                            argomento = "0"
                        Else
                            If Isit.LastIndexOf(",") = Isit.Length - 1 Then
                                esValVariabileNew = 20
                                argomento = "00"
                            Else
                                esValVariabileNew = 15
                                argomento = ""
                            End If
                        End If
                    Else
                        esValVariabileNew = 0
                        argomento = ",00"
                    End If

                    e.Graphics.DrawString(FIVA3 & "%", boldFont10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(tAC & argomento, boldFont10, Brushes.Black, 210 - Int(Isit.ToString.Length * 5) + esValVariabileNew, 917)

                    tESC = (tAC - tBC) / 100 * (FIVA3)
                    tESC = Math.Round(tESC, 2, MidpointRounding.AwayFromZero)
                    Sconto = tESC.ToString

                    If UBound(Split(tESC, ",")) = 1 Then
                        If tESC.ToString.LastIndexOf(",") = tESC.ToString.Length - 2 Then
                            esValVariabileNew = 10
                            argomento = "0"
                        Else
                            If Sconto.LastIndexOf(",") = Sconto.Length - 1 Then
                                esValVariabileNew = 20
                                argomento = "00"
                            Else
                                esValVariabileNew = 15
                                argomento = ""
                            End If
                        End If
                    Else
                        esValVariabileNew = 0
                        argomento = ",00"
                    End If

                    e.Graphics.DrawString(tESC & argomento, boldFont10, Brushes.Black, 300 - Int(Sconto.ToString.Length * 5) + esValVariabileNew, 917)

                    Isit = tAD.ToString
                    If UBound(Split(Isit, ",")) = 1 Then
                        If tAD.ToString.LastIndexOf(",") = tAD.ToString.Length - 2 Then
                            esValVariabileNew = 10
                            argomento = "0"
                        Else
                            If Isit.LastIndexOf(",") = Isit.Length - 1 Then
                                esValVariabileNew = 20
                                argomento = "00"
                            Else
                                esValVariabileNew = 15
                                argomento = ""
                            End If
                        End If
                    Else
                        esValVariabileNew = 0
                        argomento = ",00"
                    End If


                    e.Graphics.DrawString(FIVA4 & "%", boldFont10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(tAD & argomento, boldFont10, Brushes.Black, 210 - Int(Isit.ToString.Length * 5) + esValVariabileNew, 939)


                    tESD = (tAD - tBD) / 100 * (FIVA4)
                    tESD = Math.Round(tESD, 2, MidpointRounding.AwayFromZero)
                    Sconto = tESD.ToString

                    If UBound(Split(tESD, ",")) = 1 Then
                        If tESD.ToString.LastIndexOf(",") = tESD.ToString.Length - 2 Then
                            esValVariabileNew = 10
                            argomento = "0"
                        Else
                            If Sconto.LastIndexOf(",") = Sconto.Length - 1 Then
                                esValVariabileNew = 20
                                argomento = "00"
                            Else
                                esValVariabileNew = 15
                                argomento = ""
                            End If
                        End If
                    Else
                        esValVariabileNew = 0
                        argomento = ",00"
                    End If

                    e.Graphics.DrawString(tESD & argomento, boldFont10, Brushes.Black, 300 - Int(Sconto.ToString.Length * 5) + esValVariabileNew, 939)

                End If
            Next

            ' tBT sums column 7 only for rows in the four rate buckets, which can differ from tTT.
            tBT = tBA + tBB + tBC + tBD
            situa = tBT.ToString
            If UBound(Split(tBT, ",")) = 1 Then
                If tBT.ToString.LastIndexOf(",") = tBT.ToString.Length - 2 Then
                    esValVariabileNew = 10
                    argomento = "0"
                Else
                    If situa.LastIndexOf(",") = situa.Length - 1 Then
                        esValVariabileNew = 20
                        argomento = "00"
                    Else
                        esValVariabileNew = 15
                        argomento = ""
                    End If
                End If
            Else
                esValVariabileNew = 0
                argomento = ",00"
            End If

            e.Graphics.DrawString(tBT & argomento, boldFont10, Brushes.Black, 250 - Int(situa.ToString.Length * 5) + esValVariabileNew, 807)

            Dim imp As Object
            ' imp is the taxable total of the four buckets. It is declared as Object, so the comma
            ' checks below work on its converted text.
            imp = tAA + tAB + tAC + tAD


            situa1 = imp.ToString
            If UBound(Split(imp, ",")) = 1 Then
                If imp.ToString.LastIndexOf(",") = imp.ToString.Length - 2 Then
                    esValVariabileNew = 10
                    argomento = "0"
                Else
                    If situa1.LastIndexOf(",") = situa1.Length - 1 Then
                        esValVariabileNew = 20
                        argomento = "00"
                    Else
                        esValVariabileNew = 15
                        argomento = ""
                    End If
                End If
            Else
                esValVariabileNew = 0
                argomento = ",00"
            End If

            e.Graphics.DrawString(imp & argomento, boldFont10, Brushes.Black, 90 - Int(situa1.ToString.Length * 5) + esValVariabileNew, 807)

            Dim redd As Double
            ' Taxable total minus tBT, plus the three amounts typed in TextBox15 to TextBox17.
            ' An empty box counts as 0; CDbl raises on non-numeric text, which goes to Errore.
            redd = (imp - tBT) + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1)

            Dim docum As Double
            situa2 = redd.ToString
            If UBound(Split(redd, ",")) = 1 Then
                If redd.ToString.LastIndexOf(",") = redd.ToString.Length - 2 Then
                    esValVariabileNew = 10
                    argomento = "0"
                Else
                    If situa2.LastIndexOf(",") = situa2.Length - 1 Then
                        esValVariabileNew = 20
                        argomento = "00"
                    Else
                        esValVariabileNew = 15
                        argomento = ""
                    End If
                End If
            Else
                esValVariabileNew = 0
                argomento = ",00"
            End If

            ' Right-aligned at x=700 on the same line as imp and tBT.
            e.Graphics.DrawString(redd & argomento, boldFont10, Brushes.Black, 700 - Int(redd.ToString.Length * 5) + esValVariabileNew, 807)

            ' The tax total is the sum of the four bucket taxes, so the first bucket adds only the
            ' fixed tESA value.
            docum = tESA + tESB + tESC + tESD


            situazione2 = docum.ToString
            If UBound(Split(docum, ",")) = 1 Then
                If docum.ToString.LastIndexOf(",") = docum.ToString.Length - 2 Then
                    esValVariabileNew = 10
                    argomento = "0"
                Else
                    If situazione2.LastIndexOf(",") = situazione2.Length - 1 Then
                        esValVariabileNew = 20
                        argomento = "00"
                    Else
                        esValVariabileNew = 15
                        argomento = ""
                    End If
                End If
            Else
                esValVariabileNew = 0
                argomento = ",00"
            End If

            e.Graphics.DrawString(docum & argomento, boldFont10, Brushes.Black, 595 - Int(situazione2.ToString.Length * 5) + esValVariabileNew, 840)
            ' The amount printed in the box at x=700, y=840 is the value in column 1, row 0 of
            ' DataGridView3.
            largetxt = (redd + docum)
            largetxt = DataGridView3(1, 0).Value


            If UBound(Split(largetxt, ",")) = 1 Then
                esValVariabileNew = 20
                argomento = ""
            Else
                esValVariabileNew = 0
                argomento = ",00"
            End If


            e.Graphics.DrawString(largetxt & argomento, boldFont10, Brushes.Black, 700 - Int(largetxt.ToString.Length * 5) + esValVariabileNew, 840)


            ' The three typed amounts are printed at fixed x positions, so only the appended
            ' suffix matters here. For example, "5" prints as "5,00" and "5,5" prints as "5,50".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    esValVariabileNew = 10
                    argomento = "0"
                Else
                    If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                        esValVariabileNew = 20
                        argomento = "00"
                    Else
                        argomento = ""
                    End If
                End If
            Else
                esValVariabileNew = 0
                argomento = ",00"
            End If

            e.Graphics.DrawString(TextBox15.Text & argomento, boldFont10, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    esValVariabileNew = 10
                    argomento = "0"
                Else
                    If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                        esValVariabileNew = 20
                        argomento = "00"
                    Else
                        argomento = ""
                    End If
                End If
            Else
                esValVariabileNew = 0
                argomento = ",00"
            End If

            e.Graphics.DrawString(TextBox16.Text & argomento, boldFont10, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    esValVariabileNew = 10
                    argomento = "0"
                Else
                    If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                        esValVariabileNew = 20
                        argomento = "00"
                    Else
                        argomento = ""
                    End If
                End If
            Else
                esValVariabileNew = 0
                argomento = ",00"
            End If

            e.Graphics.DrawString(TextBox17.Text & argomento, boldFont10, Brushes.Black, 430, 840)

            ' Last page: stop printing and set the shared state for the next job. NumPagine is
            ' Int(1 + rows/20 - 0.01): 20 rows give 1 page, 21 rows give 2, and 0 rows give 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))

            RIGHEfatte = 0

        Else
            ' Asks the print system for another page; the next call advances STARTC and ENDC by
            ' 20.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' Normal flow then falls through into the Errore block, where Err.Number is 0 and no
        ' message is shown.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Reached both after an error and at the normal end of the page, so the cleanup below runs in
' either case.
Errore:
        If Err.Number <> 0 Then
            ' HasMorePages stays at its default False on this path, so printing stops. Resetting
            ' the counters lets the next print start from page 1.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the application's startup folder, with
            ' the date, time, error number and description.
            File.AppendAllText(Application.StartupPath & "\Error.log", "" & Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & (Err.Number) & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
        ' An error can leave either reader open, which would block later commands on the shared
        ' connection.
        If DtRP IsNot Nothing AndAlso Not DtRP.IsClosed Then DtRP.Close()
        If DtR IsNot Nothing AndAlso Not DtR.IsClosed Then DtR.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The fonts are created on every page, so they are disposed on every page.
        If boldFont8 IsNot Nothing Then boldFont8.Dispose()
        If boldFont10 IsNot Nothing Then boldFont10.Dispose()
        If boldFont11 IsNot Nothing Then boldFont11.Dispose()
        If boldFont9 IsNot Nothing Then boldFont9.Dispose()
        If boldFont16 IsNot Nothing Then boldFont16.Dispose()
        If boldFont7 IsNot Nothing Then boldFont7.Dispose()
    End Sub
End Class
