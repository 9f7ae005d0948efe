' Draws one page of a document titled "Preventivo" each time PrintDocument1 raises PrintPage. Each
' page gets a background image, a company header from the first DatiPreventivi row, customer and
' document fields from the form's controls, and up to 20 rows of DataGridView1. Only the final
' page also gets per-VAT-rate and overall totals. Paging state lives in form-level fields (STARTC,
' ENDC, NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte) that carry over between calls, and the
' last page or any error resets them for the next print run. Amounts are padded to two decimals by
' splitting their text on a comma, so the layout assumes a culture whose decimal separator is a
' comma.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zDelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The printing engine calls this handler once per page and keeps calling while e.HasMorePages
    ''' is True. NumeroRighe and NumPagine must already hold the grid's row count and page count
    ''' when the first page is printed.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the later On Error GoTo, any failure is skipped silently, including a missing
        ' background image at the DrawImage below.
        On Error Resume Next
        Dim NCNF As New MySqlCommand
        Dim xzz As MySqlDataReader
        ' The connection is opened only when closed, and it is closed again on both the normal
        ' path and the error path at the end.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        NCNF.Connection = objConnection
        Dim x As Integer
        x = 0
        Dim Ivato As String
        Dim Settore As Date
        Dim Verde As Font = New Font("Arial", 8)
        Dim Azzurro As Font = New Font("Arial", 10)
        Dim Grande As Font = New Font("Arial", 11, FontStyle.Bold)
        Dim Champion As Font = New Font("Arial", 10)
        Dim Customer As Font = New Font("Arial", 16, FontStyle.Bold)
        Dim Piccolo As Font = New Font("Arial", 7, FontStyle.Bold)
        Dim Logo As String
        ' Paints the image held by ArcImg.PictureBox1 across the whole page as a background,
        ' before any text is drawn over it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on, any error jumps to Err900, which closes the reader and connection, resets
        ' the paging fields and logs the error.
        On Error GoTo Err900
        Dim Query As String = "Select * FROM DatiPreventivi"
        Dim comando As New MySqlCommand(Query, objConnection)
        xzz = comando.ExecuteReader()
        ' Only the first row of DatiPreventivi is used. If the table is empty, Read returns False
        ' and reading a column raises an error that goes to Err900.
        xzz.Read()

        ' Column 10 holds a file path for a logo. Columns 1 to 9 hold the header lines printed
        ' below.
        Logo = CType(xzz(10), String)

        Dim MyStri As String
        ' With a logo, the header text is drawn small under the 200x100 image. Without one, the
        ' same text is drawn larger from the top of the page, so the layout adapts to whether the
        ' file exists.
        If File.Exists(Logo) = True Then
            Dim LogoImg As System.Drawing.Image = System.Drawing.Image.FromFile(Logo)
            e.Graphics.DrawImage(LogoImg, 40, 10, 200, 100)
            ' The image is disposed as soon as it is drawn, so the logo file is not held open
            ' after this page.
            LogoImg.Dispose()

            MyStri = xzz(1).ToString
            e.Graphics.DrawString(MyStri, Piccolo, Brushes.Black, 40, 111)
            MyStri = xzz(2).ToString & "   N° " & xzz(3).ToString
            e.Graphics.DrawString(MyStri, Piccolo, Brushes.Black, 40, 121)
            MyStri = "CAP " & xzz(4).ToString & " - " & xzz(5).ToString & " - " & xzz(6).ToString
            e.Graphics.DrawString(MyStri, Piccolo, Brushes.Black, 40, 131)
            MyStri = "Piva " & xzz(7).ToString & " - CF " & xzz(8).ToString
            e.Graphics.DrawString(MyStri, Piccolo, Brushes.Black, 40, 141)
            MyStri = xzz(9).ToString
            e.Graphics.DrawString(MyStri, Piccolo, Brushes.Black, 40, 151)
        Else
            MyStri = xzz(1).ToString
            e.Graphics.DrawString(MyStri, Grande, Brushes.Black, 40, 20)
            MyStri = xzz(2).ToString & "   N° " & xzz(3).ToString
            e.Graphics.DrawString(MyStri, Grande, Brushes.Black, 40, 45)
            MyStri = "CAP " & xzz(4).ToString & " - " & xzz(5).ToString & " - " & xzz(6).ToString
            e.Graphics.DrawString(MyStri, Grande, Brushes.Black, 40, 70)
            MyStri = "Piva " & xzz(7).ToString & " - CF " & xzz(8).ToString
            e.Graphics.DrawString(MyStri, Grande, Brushes.Black, 40, 95)
            MyStri = xzz(9).ToString
            e.Graphics.DrawString(MyStri, Grande, Brushes.Black, 40, 120)
        End If
        ' The reader must be closed before the connection is used again or closed at the end.
        xzz.Close()

        MyStri = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 450, 40)
        MyStri = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 450, 60)
        MyStri = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 450, 80)

        MyStri = TextBox8.Text
        e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 505, 175)
        MyStri = TextBox9.Text
        e.Graphics.DrawString(MyStri, Verde, Brushes.Black, 640, 175)

        ' Builds the document date from GIORNO plus the month and year combo boxes in
        ' day/month/year order. CDate parses it with the current culture, and an invalid date
        ' raises an error that goes to Err900.
        Settore = CDate(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)
        MyStri = "Preventivo"
        e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 40, 175)
        MyStri = ComboBox7.Text
        e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 210, 175)
        MyStri = CStr(Settore)
        e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 280, 175)
        ' Prints the page counter, for example "2/3" on the second of three pages.
        MyStri = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 375, 175)

        MyStri = ComboBox4.Text
        e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then
            MyStri = "Validità " & TextBox23.Text
            e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 40, 205)
        End If

        ' The exemption line appears only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            MyStri = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(MyStri, Azzurro, Brushes.Black, 40, 963)
        End If

        ' Sets this page's row range [STARTC, ENDC). A middle page takes the next 20 rows, and the
        ' last page runs to NumeroRighe. Example: with 45 rows, the pages cover rows 0–19, 20–39
        ' and 40–44.
        If NumPagParziale = NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        For I As Integer = STARTC To ENDC - 1
            ' This is the same as RIGHEfatte < NumeroRighe. RIGHEfatte counts the rows already
            ' drawn, so a row is never printed past the grid's recorded row count.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Each row sits 25 units below the previous one, starting at 280. The page offset
                ' subtracts 500 per earlier page. Example: on page 2, row 23 lands at 280 + 575 -
                ' 500 = 355, the fourth line of that page. Subtracting 5 per character of cell 1
                ' roughly right-aligns the text against x = 460.
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(0).Value & " " & DataGridView1.Rows(I).Cells(1).Value, Azzurro, Brushes.Black, 460 - Int(DataGridView1.Rows(I).Cells(1).Value.ToString.Length) * 5, 280 + I * 25 - (NumPagParziale - 1) * (20) * 25)
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(2).Value, Azzurro, Brushes.Black, 40, 280 + I * 25 - (NumPagParziale - 1) * (20) * 25)
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(3).Value, Azzurro, Brushes.Black, 148, 280 + I * 25 - (NumPagParziale - 1) * (20) * 25)
                ' If the amount's text has exactly one comma, it already has decimals and is
                ' shifted 20 right. Otherwise ",00" is appended with no shift, so both forms end
                ' near the same right edge.
                If UBound(Split(DataGridView1.Rows(I).Cells(4).Value.ToString, ",")) = 1 Then
                    x = 20 : Ivato = ""
                Else
                    x = 0 : Ivato = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(4).Value & Ivato, Azzurro, Brushes.Black, 580 - Int(DataGridView1.Rows(I).Cells(4).Value.ToString.Length) * 5 + x, 280 + I * 25 - (NumPagParziale - 1) * (20) * 25)
                If UBound(Split(DataGridView1.Rows(I).Cells(5).Value.ToString, ",")) = 1 Then
                    x = 20 : Ivato = ""
                Else
                    x = 0 : Ivato = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(5).Value & Ivato, Azzurro, Brushes.Black, 700 - Int(DataGridView1.Rows(I).Cells(5).Value.ToString.Length) * 5 + x, 280 + I * 25 - (NumPagParziale - 1) * (20) * 25)
                RIGHEfatte = I + 1
            End If
        Next I


        ' The totals block is drawn only on the last page.
        If NumPagParziale = NumPagine Then
            Dim impON1 As Double = 0, impON2 As Double = 0, impON3 As Double = 0, impON4 As Double = 0
            Dim IVA1 As Double = 0, IVA2 As Double = 0, IVA3 As Double = 0, IVA4 As Double = 0
            Dim totIVA As Double = 0

            Dim TotaleImpo1 As Object, TotaleImpo2 As Double = 0, TotaleImpo3 As Double = 0, TotaleImpo4 As Double = 0
            Dim TotaleIVA As Double = 0
            Dim strImpa1 As String, strImpa2 As String, strImpa3 As String, strImpa4 As String
            Dim strString As String
            Dim strTotaleImpo1 As String = ""
            Dim strTotaleDare As String = ""

            ' Rows are grouped by comparing cell 6 with the four rates FIVA1–FIVA4. Cell 5 is
            ' summed into impON1–impON4. Cell 7 is summed into one accumulator per rate:
            ' TotaleIVA, totIVA, TotaleImpo4 and TotaleImpo3, in that order. Rows matching no rate
            ' add to neither sum.
            For X2 As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(X2).Cells(6).Value.ToString ' FIVA1 - FIVA2 - FIVA3 - FIVA4
                    Case FIVA1
                        impON1 = CDbl(impON1 + DataGridView1.Rows(X2).Cells(5).Value)
                        TotaleIVA = CDbl(TotaleIVA + DataGridView1.Rows(X2).Cells(7).Value)
                    Case FIVA2
                        impON2 = CDbl(impON2 + DataGridView1.Rows(X2).Cells(5).Value)
                        totIVA = CDbl(totIVA + DataGridView1.Rows(X2).Cells(7).Value)
                    Case FIVA3
                        impON3 = CDbl(impON3 + DataGridView1.Rows(X2).Cells(5).Value)
                        TotaleImpo4 = CDbl(TotaleImpo4 + DataGridView1.Rows(X2).Cells(7).Value)
                    Case FIVA4
                        impON4 = CDbl(impON4 + DataGridView1.Rows(X2).Cells(5).Value)
                        TotaleImpo3 = CDbl(TotaleImpo3 + DataGridView1.Rows(X2).Cells(7).Value)
                End Select
                TotaleImpo2 = CDbl(TotaleImpo2 + DataGridView1.Rows(X2).Cells(7).Value)

                ' The per-rate lines are drawn once, when the loop reaches index ENDC - 1. On the
                ' last page that is NumeroRighe - 1, so when NumeroRighe equals the grid's row
                ' count, every row has been summed by then.
                If X2 = ENDC - 1 Then

                    ' Keeps the text up to one digit after the comma, and its length sets the
                    ' right-alignment offset. Padding example: 12.5 formats as "12,5", the comma
                    ' is second from the end, so "0" is added and the result is "12,50". For 12.34
                    ' nothing is added. For 12 there is no comma, so ",00" is appended.
                    strImpa1 = impON1.ToString.Substring(0, impON1.ToString.IndexOf(",") + 2)
                    If UBound(Split(impON1, ",")) = 1 Then
                        If impON1.ToString.LastIndexOf(",") = impON1.ToString.Length - 2 Then
                            x = 10 : Ivato = "0"
                        ElseIf strImpa1.LastIndexOf(",") = strImpa1.Length - 1 Then
                            x = 20 : Ivato = "00"
                        Else
                            Ivato = ""
                        End If
                    Else
                        x = 0 : Ivato = ",00"
                    End If
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Azzurro, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(impON1 & Ivato, Azzurro, Brushes.Black, 210 - Int(strImpa1.ToString.Length) * 5 + x, 873)

                    x = 0
                    ' The first rate's VAT is always zero and is printed as that value followed by
                    ' ",00".
                    IVA1 = CDbl("0,00")
                    e.Graphics.DrawString(IVA1 & ",00", Azzurro, Brushes.Black, 300 - Int(IVA1.ToString.Length) * 5 + x, 873)

                    strImpa2 = impON2.ToString.Substring(0, impON2.ToString.IndexOf(",") + 2)
                    If UBound(Split(impON2, ",")) = 1 Then
                        If impON2.ToString.LastIndexOf(",") = impON2.ToString.Length - 2 Then
                            x = 10 : Ivato = "0"
                        ElseIf strImpa2.LastIndexOf(",") = strImpa2.Length - 1 Then
                            x = 20 : Ivato = "00"
                        Else
                            Ivato = ""
                        End If
                    Else
                        x = 0 : Ivato = ",00"
                    End If

                    e.Graphics.DrawString(FIVA2 & "%", Azzurro, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(impON2 & Ivato, Azzurro, Brushes.Black, 210 - Int(strImpa2.ToString.Length) * 5 + x, 895)

                    ' VAT for a rate is (sum of cell 5 minus sum of cell 7) / 100 × rate, rounded
                    ' to 2 places with midpoints going away from zero. Example: 200 and 20 at rate
                    ' 22 give 180 / 100 × 22 = 39.6, which is printed as "39,60".
                    IVA2 = ((impON2 - totIVA) / 100 * FIVA2)
                    IVA2 = Math.Round(IVA2, 2, MidpointRounding.AwayFromZero)
                    strString = IVA2.ToString.Substring(0, IVA2.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA2, ",")) = 1 Then
                        If IVA2.ToString.LastIndexOf(",") = IVA2.ToString.Length - 2 Then
                            x = 10 : Ivato = "0"
                        ElseIf strString.LastIndexOf(",") = strString.Length - 1 Then
                            x = 20 : Ivato = "00"
                        Else
                            Ivato = ""
                        End If
                    Else
                        x = 0 : Ivato = ",00"
                    End If
                    e.Graphics.DrawString(IVA2 & Ivato, Azzurro, Brushes.Black, 300 - Int(strString.ToString.Length) * 5 + x, 895)

                    strImpa3 = impON3.ToString.Substring(0, impON3.ToString.IndexOf(",") + 2)
                    If UBound(Split(impON3, ",")) = 1 Then
                        If impON3.ToString.LastIndexOf(",") = impON3.ToString.Length - 2 Then
                            x = 10 : Ivato = "0"
                        ElseIf strImpa3.LastIndexOf(",") = strImpa3.Length - 1 Then
                            x = 20 : Ivato = "00"
                        Else
                            Ivato = ""
                        End If
                    Else
                        x = 0 : Ivato = ",00"
                    End If

                    e.Graphics.DrawString(FIVA3 & "%", Azzurro, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(impON3 & Ivato, Azzurro, Brushes.Black, 210 - Int(strImpa3.ToString.Length) * 5 + x, 917)

                    IVA3 = ((impON3 - TotaleImpo4) / 100 * FIVA3)
                    IVA3 = Math.Round(IVA3, 2, MidpointRounding.AwayFromZero)
                    strString = IVA3.ToString.Substring(0, IVA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA3, ",")) = 1 Then
                        If IVA3.ToString.LastIndexOf(",") = IVA3.ToString.Length - 2 Then
                            x = 10 : Ivato = "0"
                        ElseIf strString.LastIndexOf(",") = strString.Length - 1 Then
                            x = 20 : Ivato = "00"
                        Else
                            Ivato = ""
                        End If
                    Else
                        x = 0 : Ivato = ",00"
                    End If
                    e.Graphics.DrawString(IVA3 & Ivato, Azzurro, Brushes.Black, 300 - Int(strString.ToString.Length) * 5 + x, 917)

                    strImpa4 = impON4.ToString.Substring(0, impON4.ToString.IndexOf(",") + 2)
                    ' Here the comma test runs on the truncated text strImpa4 rather than on
                    ' impON4 itself. Both hold the comma when there is one.
                    If UBound(Split(strImpa4, ",")) = 1 Then
                        If impON4.ToString.LastIndexOf(",") = impON4.ToString.Length - 2 Then
                            x = 10 : Ivato = "0"
                        ElseIf strImpa4.LastIndexOf(",") = strImpa4.Length - 1 Then
                            x = 20 : Ivato = "00"
                        Else
                            Ivato = ""
                        End If
                    Else
                        x = 0 : Ivato = ",00"
                    End If

                    e.Graphics.DrawString(FIVA4 & "%", Azzurro, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(impON4 & Ivato, Azzurro, Brushes.Black, 210 - Int(strImpa4.ToString.Length) * 5 + x, 939)

                    IVA4 = (impON4 - TotaleImpo3) / 100 * FIVA4
                    IVA4 = Math.Round(IVA4, 2, MidpointRounding.AwayFromZero)
                    strString = IVA4.ToString.Substring(0, IVA4.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA4, ",")) = 1 Then
                        If IVA4.ToString.LastIndexOf(",") = IVA4.ToString.Length - 2 Then
                            x = 10 : Ivato = "0"
                        ElseIf strString.LastIndexOf(",") = strString.Length - 1 Then
                            x = 20 : Ivato = "00"
                        Else
                            Ivato = ""
                        End If
                    Else
                        x = 0 : Ivato = ",00"
                    End If
                    e.Graphics.DrawString(IVA4 & Ivato, Azzurro, Brushes.Black, 300 - Int(strString.ToString.Length) * 5 + x, 939)
                End If
            Next

            ' Replaces the running cell 7 total from the loop with the sum of the four per-rate
            ' cell 7 totals. Only rows whose cell 6 matched a rate count toward it.
            TotaleImpo2 = TotaleIVA + totIVA + TotaleImpo4 + TotaleImpo3

            Dim strTotaleImpo2 As String
            strTotaleImpo2 = TotaleImpo2.ToString.Substring(0, TotaleImpo2.ToString.IndexOf(",") + 2)
            If UBound(Split(TotaleImpo2, ",")) = 1 Then
                If TotaleImpo2.ToString.LastIndexOf(",") = TotaleImpo2.ToString.Length - 2 Then
                    x = 10 : Ivato = "0"
                ElseIf strTotaleImpo2.LastIndexOf(",") = strTotaleImpo2.Length - 1 Then
                    x = 20 : Ivato = "00"
                Else
                    Ivato = ""
                End If
            Else
                x = 0 : Ivato = ",00"
            End If

            e.Graphics.DrawString(TotaleImpo2 & Ivato, Azzurro, Brushes.Black, 250 - Int(strTotaleImpo2.ToString.Length) * 5 + x, 807)

            ' This is the taxable total across all four rates. It is printed at the left of the
            ' totals line, while the cell 7 total goes in the middle.
            TotaleImpo1 = impON1 + impON2 + impON3 + impON4

            strTotaleImpo1 = TotaleImpo1.ToString.Substring(0, TotaleImpo1.ToString.IndexOf(",") + 2)
            If UBound(Split(TotaleImpo1, ",")) = 1 Then
                If TotaleImpo1.ToString.LastIndexOf(",") = TotaleImpo1.ToString.Length - 2 Then
                    x = 10 : Ivato = "0"
                ElseIf strTotaleImpo1.LastIndexOf(",") = strTotaleImpo1.Length - 1 Then
                    x = 20 : Ivato = "00"
                Else
                    Ivato = ""
                End If
            Else
                x = 0 : Ivato = ",00"
            End If

            e.Graphics.DrawString(TotaleImpo1 & Ivato, Azzurro, Brushes.Black, 90 - Int(strTotaleImpo1.ToString.Length) * 5 + x, 807)

            ' This sums the total taxable minus the cell 7 total plus the three extra charges.
            ' Multiplying by 1 turns the text into a number; an empty box counts as 0, and a
            ' non-numeric box raises an error that goes to Err900.
            Dim TotaleDare As Double = CDbl(TotaleImpo1 - TotaleImpo2 + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text * 1)) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text * 1)) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text * 1)))

            strTotaleDare = TotaleDare.ToString.Substring(0, TotaleDare.ToString.IndexOf(",") + 2)
            If UBound(Split(TotaleDare, ",")) = 1 Then
                If TotaleDare.ToString.LastIndexOf(",") = TotaleDare.ToString.Length - 2 Then
                    x = 10 : Ivato = "0"
                ElseIf strTotaleDare.LastIndexOf(",") = strTotaleDare.Length - 1 Then
                    x = 20 : Ivato = "00"
                Else
                    Ivato = ""
                End If
            Else
                x = 0 : Ivato = ",00"
            End If

            e.Graphics.DrawString(TotaleDare & Ivato, Azzurro, Brushes.Black, 700 - Int(TotaleDare.ToString.Length) * 5 + x, 807)

            ' This is the total VAT across the four rates. It is printed beside the grand total.
            Dim TotaleIva2 As Double = CDbl(IVA1 + IVA2 + IVA3 + IVA4)

            Dim strTotaleIva2 As String
            strTotaleIva2 = TotaleIva2.ToString.Substring(0, TotaleIva2.ToString.IndexOf(",") + 2)
            If UBound(Split(TotaleIva2, ",")) = 1 Then
                If TotaleIva2.ToString.LastIndexOf(",") = TotaleIva2.ToString.Length - 2 Then
                    x = 10 : Ivato = "0"
                ElseIf strTotaleIva2.LastIndexOf(",") = strTotaleIva2.Length - 1 Then
                    x = 20 : Ivato = "00"
                Else
                    Ivato = ""
                End If
            Else
                x = 0 : Ivato = ",00"
            End If

            e.Graphics.DrawString(TotaleIva2 & Ivato, Azzurro, Brushes.Black, 595 - Int(strTotaleIva2.ToString.Length) * 5 + x, 840)


            Dim Totale As Object = TotaleDare + TotaleIva2


            ' The printed grand total is read from DataGridView3, column 1 of row 0. That value
            ' replaces TotaleDare + TotaleIva2 computed just above.
            Totale = DataGridView3.Item(1, 0).Value

            ' Uses the same comma test as the grid amounts: exactly one comma means the value is
            ' printed as is, otherwise ",00" is appended.
            If UBound(Split(Totale, ",")) = 1 Then
                x = 20 : Ivato = ""
            Else
                x = 0 : Ivato = ",00"
            End If

            e.Graphics.DrawString(Totale & Ivato, Azzurro, Brushes.Black, 700 - Int(Totale.ToString.Length) * 5 + x, 840)

            ' The three extra-charge boxes are padded the same way as the amounts: one digit after
            ' the comma adds "0", and no comma adds ",00". They are drawn at fixed left positions,
            ' not right-aligned.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    x = 10 : Ivato = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    x = 20 : Ivato = "00"
                Else
                    Ivato = ""
                End If
            Else
                x = 0 : Ivato = ",00"
            End If

            e.Graphics.DrawString(TextBox15.Text & Ivato, Azzurro, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    x = 10 : Ivato = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    x = 20 : Ivato = "00"
                Else
                    Ivato = ""
                End If
            Else
                x = 0 : Ivato = ",00"
            End If

            e.Graphics.DrawString(TextBox16.Text & Ivato, Azzurro, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    x = 10 : Ivato = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    x = 20 : Ivato = "00"
                Else
                    Ivato = ""
                End If
            Else
                x = 0 : Ivato = ",00"
            End If

            e.Graphics.DrawString(TextBox17.Text & Ivato, Azzurro, Brushes.Black, 430, 840)

            ' On the last page, printing stops and the paging fields are reset. This lets the next
            ' print run start again from row 0 with counts taken from the grid as it is now.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' The 0.01 keeps an exact multiple of 20 from adding an empty page. Example: 20 rows
            ' give Int(1.99) = 1 page, 21 rows give Int(2.04) = 2, and 40 rows give Int(2.99) = 2. An
            ' empty grid still gets 1 page.
            NumPagine = Math.Max(1, Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))
            RIGHEfatte = 0
        Else
            ' On a middle page, the engine is asked for another page. The next call continues from
            ' ENDC with the page counter advanced.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()


' The normal path also falls through this label, so the reader, connection and font cleanup runs
' either way. Err.Number is nonzero only when an error jumped here.
Err900:
        If xzz IsNot Nothing AndAlso Not xzz.IsClosed Then xzz.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' After an error, the paging fields are reset just as on a finished last page.
        ' HasMorePages keeps the False value set by the engine, so the print job ends and a later
        ' print starts cleanly.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Math.Max(1, Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)))
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Scrive file di Log 
            Dim fileErrore As [String] = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log in the application's folder. The line holds
            ' the day/month/year and hour:minute, the error number, the form name and the error
            ' description.
            IO.File.AppendAllText(fileErrore, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' The six fonts created at the top are disposed here on every path through the handler,
        ' including when an error occurred.
        Verde.Dispose() : Azzurro.Dispose() : Grande.Dispose() : Champion.Dispose() : Customer.Dispose() : Piccolo.Dispose()


    End Sub

End Class
