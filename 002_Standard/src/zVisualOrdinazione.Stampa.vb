' Draws a printed order with GDI+, one page for each PrintPage event of PrintDocument1. Each page
' gets a background image, the company header from the first row of the DatiOrdinazione table
' (with a logo when the stored file path exists), customer and order fields from the form's
' controls, and the next slice of up to 20 rows of DataGridView1. Form-level counters STARTC,
' ENDC, NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte carry the position from one page to
' the next, and e.HasMorePages is set true on every page but the last. The last page adds a
' per-rate VAT table computed over the whole grid, a totals row and the grand total taken from
' DataGridView3, then resets the counters for the next job. Amounts are padded to two decimals by
' splitting their text on a comma.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports System.Web
Imports System.IO.Compression

Partial Public Class zVisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call draws one page and uses e.HasMorePages to decide whether another call follows.
    ''' Page 1 covers rows 0 to 19 only when STARTC and ENDC are both 0 and NumPagParziale is 1,
    ''' which is the state the last-page reset below leaves behind.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        On Error Resume Next

        Dim cmm As New MySqlCommand
        ' Opening runs under Resume Next, so a failure here goes unreported until the header query
        ' runs under the Err_ handler.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmm.Connection = objConnection
        Dim X As Integer = 0
        Dim y As String
        Dim baseFont As New Font("Arial", 8)
        Dim baseFont1 As New Font("Arial", 10)
        Dim baseFont2 As New Font("Arial", 11, FontStyle.Bold)
        Dim baseFont3 As New Font("Arial", 10)
        Dim baseFont4 As New Font("Arial", 16, FontStyle.Bold)
        Dim baseFont5 As New Font("Arial", 7, FontStyle.Bold)
        ' The background fills the 800 by 1200 area first, so all later text is drawn on top of
        ' it. A failure here is ignored and the page prints without it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on, any error jumps to Err_. That skips the rest of the page and the paging
        ' reset.
        On Error GoTo Err_
        Dim sSQL = "Select * FROM DatiOrdinazione"
        Dim com1 As MySqlCommand = New MySqlCommand(sSQL, objConnection)
        Dim myReader1 As MySqlDataReader = com1.ExecuteReader()
        ' Only the first row of DatiOrdinazione is used, and columns are read by position, so
        ' their order matters. An empty table makes the read of column 10 fail and jump to Err_,
        ' which closes the reader and the connection.
        myReader1.Read()
        Dim percorso As String = myReader1(10)
        If File.Exists(percorso) Then
            Dim logo As Image = Image.FromFile(percorso)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            ' Disposing right away releases the file that Image.FromFile keeps open, so the logo
            ' file can be replaced between prints.
            logo.Dispose()
            Dim stringa = myReader1(1).ToString
            e.Graphics.DrawString(stringa, baseFont5, Brushes.Black, 40, 111)
            stringa = myReader1(2).ToString + "   N° " + myReader1(3).ToString
            e.Graphics.DrawString(stringa, baseFont5, Brushes.Black, 40, 121)
            stringa = "CAP " + myReader1(4).ToString + " - " + myReader1(5).ToString + " - " + myReader1(6).ToString
            e.Graphics.DrawString(stringa, baseFont5, Brushes.Black, 40, 131)
            stringa = "Piva " + myReader1(7).ToString + " - CF " + myReader1(8).ToString
            e.Graphics.DrawString(stringa, baseFont5, Brushes.Black, 40, 141)
            stringa = myReader1(9).ToString
            e.Graphics.DrawString(stringa, baseFont5, Brushes.Black, 40, 151)
        Else
            Dim stringa = myReader1(1).ToString
            e.Graphics.DrawString(stringa, baseFont2, Brushes.Black, 40, 20)
            stringa = myReader1(2).ToString + "   N° " + myReader1(3).ToString
            e.Graphics.DrawString(stringa, baseFont2, Brushes.Black, 40, 45)
            stringa = "CAP " + myReader1(4).ToString + " - " + myReader1(5).ToString + " - " + myReader1(6).ToString
            e.Graphics.DrawString(stringa, baseFont2, Brushes.Black, 40, 70)
            stringa = "Piva " + myReader1(7).ToString + " - CF " + myReader1(8).ToString
            e.Graphics.DrawString(stringa, baseFont2, Brushes.Black, 40, 95)
            stringa = myReader1(9).ToString
            e.Graphics.DrawString(stringa, baseFont2, Brushes.Black, 40, 120)
        End If
        myReader1.Close()


        Dim s = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(s, baseFont1, Brushes.Black, 450, 40)
        s = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(s, baseFont1, Brushes.Black, 450, 60)
        s = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(s, baseFont1, Brushes.Black, 450, 80)


        ' TextBox8 and TextBox9 share the y 175 header row with the order label, ComboBox7, the
        ' date and the page counter.
        s = TextBox8.Text
        e.Graphics.DrawString(s, baseFont1, Brushes.Black, 505, 175)
        s = TextBox9.Text
        e.Graphics.DrawString(s, baseFont, Brushes.Black, 640, 175)


        On Error Resume Next
        ' If the date does not parse, the error is ignored and preventivo keeps its default Date
        ' value. The entered text is then printed instead.
        Dim testoData As String = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        Dim preventivo As Date = CType(testoData, Date)
        ' Err.Number has to be read before the next On Error statement, because any On Error
        ' statement clears the Err object.
        Dim dataValida As Boolean = (Err.Number = 0)
        On Error GoTo Err_
        s = "Ordinazione"
        e.Graphics.DrawString(s, baseFont1, Brushes.Black, 40, 175)
        s = ComboBox7.Text
        e.Graphics.DrawString(s, baseFont1, Brushes.Black, 210, 175)
        s = If(dataValida, CStr(preventivo), testoData)
        e.Graphics.DrawString(s, baseFont1, Brushes.Black, 280, 175)
        ' The page counter prints, for example, "2/3" on the second of three pages. NumPagParziale
        ' advances only at the end of each non-final page.
        s = CStr(NumPagParziale) + "/" + CStr(NumPagine)
        e.Graphics.DrawString(s, baseFont1, Brushes.Black, 375, 175)


        s = ComboBox4.Text
        e.Graphics.DrawString(s, baseFont1, Brushes.Black, 40, 240)
        ' The validity line sits above the ComboBox4 line (y 205 against 240) and is left out when
        ' TextBox23 is empty.
        If TextBox23.Text <> "" Then
            s = "Validità " + TextBox23.Text
            e.Graphics.DrawString(s, baseFont1, Brushes.Black, 40, 205)
        End If
        ' The exemption line depends on ComboBox6 being visible, not on its content, and prints
        ' below the totals area at y 963.
        If ComboBox6.Visible = True Then
            s = "Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text
            e.Graphics.DrawString(s, baseFont1, Brushes.Black, 40, 963)
        End If
        'GRIGLIA CONTENENTE DETTAGLIO PRODOTTI

        If NumPagParziale >= NumPagine Then
            ' On the last page the slice runs from where the previous page stopped up to
            ' NumeroRighe, while other pages take the next 20 rows. With 45 rows and 3 pages the
            ' slices are rows 0–19, 20–39, then 40–44.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        ' Each row's y subtracts 500 (20 rows × 25) per earlier page, so every page starts at y
        ' 280. Row 40 on page 3 gives 280 + 1000 − 1000 = 280.
        For I = STARTC To ENDC - 1 Step 1
            ' This amounts to RIGHEfatte < NumeroRighe, so once the rows already drawn reach the
            ' total, any later index in the slice is skipped.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Columns 0 and 1 are joined and shifted left 5 units per character of column 1, a
                ' rough right alignment against x 460. Columns 2 and 3 are left-aligned at 40 and
                ' 148.
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(0).Value & " " & DataGridView1.Rows(I).Cells(1).Value, baseFont1, Brushes.Black, 460 - Int(DataGridView1.Rows(I).Cells(1).Value.ToString.Length) * 5, 280 + (I) * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(2).Value, baseFont1, Brushes.Black, 40, 280 + (I) * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(3).Value, baseFont1, Brushes.Black, 148, 280 + (I) * 25 - (NumPagParziale - 1) * 20 * 25)
                ' A value with exactly one comma is drawn as it is, 20 units further right, and
                ' any other value gets ",00" appended. For example, "15" prints "15,00" at 580 −
                ' 10 = 570, while "15,5" prints unchanged at 580 − 20 + 20 = 580.
                If UBound(Split(DataGridView1.Rows(I).Cells(4).Value.ToString, ",")) = 1 Then
                    X = 20
                    y = ""
                Else
                    X = 0
                    y = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(4).Value & y, baseFont1, Brushes.Black, 580 - Int(DataGridView1.Rows(I).Cells(4).Value.ToString.Length) * 5 + X, 280 + (I) * 25 - (NumPagParziale - 1) * 20 * 25)
                ' Column 5 uses the same rule, aligned against x 700.
                If UBound(Split(DataGridView1.Rows(I).Cells(5).Value.ToString, ",")) = 1 Then
                    X = 20
                    y = ""
                Else
                    X = 0
                    y = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(5).Value & y, baseFont1, Brushes.Black, 700 - Int(DataGridView1.Rows(I).Cells(5).Value.ToString.Length) * 5 + X, 280 + (I) * 25 - (NumPagParziale - 1) * 20 * 25)
                ' RIGHEfatte counts the rows drawn so far and keeps its value across pages.
                RIGHEfatte = I + 1
            End If
        Next

        Dim Totale As String
        Dim Totale1 As String
        Dim Totale2 As String
        Dim Totale3 As String
        Dim Diff2 As String
        Dim Diff3 As String
        Dim Diff4 As String
        Dim TotaleGen As String
        ' Totals are drawn only on the last page. Earlier pages take the Else branch, which asks
        ' for another page.
        If NumPagParziale >= NumPagine Then
            Dim TotaleIVA1 As Double = 0
            Dim TotaleIVA2 As Double = 0
            Dim TotaleIVA3 As Double = 0
            Dim TotaleIVA4 As Double = 0
            Dim DiffIVA1 As Double = 0
            Dim diffIVA2 As Double = 0
            Dim DiffIVA3 As Double = 0
            Dim DiffIVA4 As Double = 0
            Dim TotaleGenerale As Double = 0
            Dim ScontoIVA1 As Double = 0
            Dim ScontoIVA2 As Double = 0
            Dim ScontoIVA3 As Double = 0
            Dim ScontoIVA4 As Double = 0
            Dim TotImponibile As String = ""
            Dim DiffImponibile As String = ""
            ' The totals loop covers every grid row, not just this page's slice, so the per-rate
            ' sums span the whole order.
            For Indice As Integer = 0 To DataGridView1.RowCount - 1

                ' Rows are grouped by the text in column 6, matched against FIVA1–FIVA4. Column 5
                ' feeds the per-rate amount, and column 7 feeds the figure subtracted before tax
                ' is computed. A row matching none of the four rates adds to no per-rate sum.
                Select Case DataGridView1.Rows(Indice).Cells(6).Value.ToString
                    Case FIVA1
                        TotaleIVA1 += DataGridView1.Rows(Indice).Cells(5).Value
                        ScontoIVA1 += DataGridView1.Rows(Indice).Cells(7).Value
                    Case FIVA2
                        TotaleIVA2 += DataGridView1.Rows(Indice).Cells(5).Value
                        ScontoIVA2 += DataGridView1.Rows(Indice).Cells(7).Value
                    Case FIVA3
                        TotaleIVA3 += DataGridView1.Rows(Indice).Cells(5).Value
                        ScontoIVA3 += DataGridView1.Rows(Indice).Cells(7).Value
                    Case FIVA4
                        TotaleIVA4 += DataGridView1.Rows(Indice).Cells(5).Value
                        ScontoIVA4 += DataGridView1.Rows(Indice).Cells(7).Value
                End Select
                TotaleGenerale += DataGridView1.Rows(Indice).Cells(7).Value
                ' The rate table is drawn once, when the loop reaches row ENDC − 1. On the last
                ' page ENDC is NumeroRighe, which the reset below sets to the grid's row count, so
                ' every row has been summed by then.
                If Indice = ENDC - 1 Then
                    ' Totale keeps the text up to one digit after the comma and is used only to
                    ' pick the suffix and the x shift; the printed text is the full value plus the
                    ' suffix. For example, 12,5 gives "12,5" with the comma second from the end,
                    ' so "0" is appended and "12,50" printed. The value 12 has no comma, so
                    ' IndexOf returns −1, Totale becomes "1" and "12,00" is printed. The comma
                    ' comes from Double.ToString under the current culture.
                    Totale = TotaleIVA1.ToString.Substring(0, (TotaleIVA1.ToString.IndexOf(",")) + 2)
                    If UBound(Split(TotaleIVA1, ",")) = 1 Then
                        If Totale.LastIndexOf(",") = Totale.Length - 2 Then
                            X = 10
                            y = "0"
                        ElseIf Totale.LastIndexOf(",") = Totale.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        X = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, baseFont1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TotaleIVA1 & y, baseFont1, Brushes.Black, 210 - Int(Totale.ToString.Length) * 5 + X, 873)
                    X = 0
                    ' The first rate always prints zero tax and adds nothing to Totale_Iva.
                    DiffIVA1 = "0,00"
                    e.Graphics.DrawString(DiffIVA1 & ",00", baseFont1, Brushes.Black, 300 - Int(DiffIVA1.ToString.Length) * 5 + X, 873)
                    Totale1 = TotaleIVA2.ToString.Substring(0, (TotaleIVA2.ToString.IndexOf(",")) + 2)
                    If UBound(Split(TotaleIVA2, ",")) = 1 Then
                        If Totale1.LastIndexOf(",") = Totale1.Length - 2 Then
                            X = 10
                            y = "0"
                        ElseIf Totale1.LastIndexOf(",") = Totale1.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        X = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA2 & "%", baseFont1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TotaleIVA2 & y, baseFont1, Brushes.Black, 210 - Int(Totale1.ToString.Length) * 5 + X, 895)
                    ' A rate's tax is (column 5 sum − column 7 sum) / 100 × rate, rounded to two
                    ' places with halves away from zero. For example, 100 and 20 at rate 22 give
                    ' 80 / 100 × 22 = 17,6, printed as "17,60".
                    diffIVA2 = (TotaleIVA2 - ScontoIVA2) / 100 * FIVA2
                    diffIVA2 = Math.Round(diffIVA2, 2, MidpointRounding.AwayFromZero)
                    Diff2 = diffIVA2.ToString.Substring(0, (diffIVA2.ToString.IndexOf(",")) + 2)
                    If UBound(Split(diffIVA2, ",")) = 1 Then
                        If Diff2.LastIndexOf(",") = Diff2.Length - 2 Then
                            X = 10
                            y = "0"
                        ElseIf Diff2.LastIndexOf(",") = Diff2.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        X = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(diffIVA2 & y, baseFont1, Brushes.Black, 300 - Int(Diff2.ToString.Length) * 5 + X, 895)
                    Totale2 = TotaleIVA3.ToString.Substring(0, (TotaleIVA3.ToString.IndexOf(",")) + 2)
                    If UBound(Split(TotaleIVA3, ",")) = 1 Then
                        If Totale2.LastIndexOf(",") = Totale2.Length - 2 Then
                            X = 10
                            y = "0"
                        ElseIf Totale2.LastIndexOf(",") = Totale2.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        X = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA3 & "%", baseFont1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TotaleIVA3 & y, baseFont1, Brushes.Black, 210 - Int(Totale2.ToString.Length) * 5 + X, 917)
                    DiffIVA3 = (TotaleIVA3 - ScontoIVA3) / 100 * FIVA3
                    DiffIVA3 = Math.Round(DiffIVA3, 2, MidpointRounding.AwayFromZero)
                    Diff3 = DiffIVA3.ToString.Substring(0, (DiffIVA3.ToString.IndexOf(",")) + 2)
                    If UBound(Split(DiffIVA3, ",")) = 1 Then
                        If Diff3.LastIndexOf(",") = Diff3.Length - 2 Then
                            X = 10
                            y = "0"
                        ElseIf Diff3.LastIndexOf(",") = Diff3.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        X = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(DiffIVA3 & y, baseFont1, Brushes.Black, 300 - Int(Diff3.ToString.Length) * 5 + X, 917)
                    Totale3 = TotaleIVA4.ToString.Substring(0, (TotaleIVA4.ToString.IndexOf(",")) + 2)
                    If UBound(Split(Totale3, ",")) = 1 Then
                        If Totale3.LastIndexOf(",") = Totale3.Length - 2 Then
                            X = 10
                            y = "0"
                        ElseIf Totale3.LastIndexOf(",") = Totale3.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        X = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA4 & "%", baseFont1, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(TotaleIVA4 & y, baseFont1, Brushes.Black, 210 - Int(Totale3.ToString.Length) * 5 + X, 939)
                    DiffIVA4 = (TotaleIVA4 - ScontoIVA4) / 100 * FIVA4
                    DiffIVA4 = Math.Round(DiffIVA4, 2, MidpointRounding.AwayFromZero)
                    Diff4 = DiffIVA4.ToString.Substring(0, (DiffIVA4.ToString.IndexOf(",")) + 2)
                    If UBound(Split(DiffIVA4, ",")) = 1 Then
                        If Diff4.LastIndexOf(",") = Diff4.Length - 2 Then
                            X = 10
                            y = "0"
                        ElseIf Diff4.LastIndexOf(",") = Diff4.Length - 1 Then
                            X = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        X = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(DiffIVA4 & y, baseFont1, Brushes.Black, 300 - Int(Diff4.ToString.Length) * 5 + X, 939)
                End If
            Next

            ' TotaleGenerale is rebuilt here from the four per-rate column 7 sums, replacing the
            ' row-by-row sum from the loop, so rows matching no rate are left out. It prints on
            ' the y 807 row around x 250.
            TotaleGenerale = ScontoIVA1 + ScontoIVA2 + ScontoIVA3 + ScontoIVA4
            TotaleGen = TotaleGenerale.ToString.Substring(0, (TotaleGenerale.ToString.IndexOf(",")) + 2)
            If UBound(Split(TotaleGenerale, ",")) = 1 Then
                If TotaleGen.LastIndexOf(",") = TotaleGen.Length - 2 Then
                    X = 10
                    y = "0"
                ElseIf TotaleGen.LastIndexOf(",") = TotaleGen.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If

            e.Graphics.DrawString(TotaleGenerale & y, baseFont1, Brushes.Black, 250 - Int(TotaleGen.ToString.Length) * 5 + X, 807)
            ' TotImp is the column 5 total over the four rates. It prints at the left of the y 807
            ' row, around x 90.
            Dim TotImp As Object = (TotaleIVA1 + TotaleIVA2 + TotaleIVA3 + TotaleIVA4)


            TotImponibile = TotImp.ToString.Substring(0, (TotImp.ToString.IndexOf(",")) + 2)
            If UBound(Split(TotImp, ",")) = 1 Then
                If TotImponibile.LastIndexOf(",") = TotImponibile.Length - 2 Then
                    X = 10
                    y = "0"
                ElseIf TotImponibile.LastIndexOf(",") = TotImponibile.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If

            e.Graphics.DrawString(TotImp & y, baseFont1, Brushes.Black, 90 - Int(TotImponibile.ToString.Length) * 5 + X, 807)

            ' An empty box counts as 0; CDbl fails on a non-numeric box. That jumps to Err_, and no further totals
            ' are printed.
            Dim totSconto As Double = ((TotImp - TotaleGenerale) + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1))
            DiffImponibile = totSconto.ToString.Substring(0, (DiffImponibile.ToString.IndexOf(",")) + 2)
            If UBound(Split(totSconto, ",")) = 1 Then
                If DiffImponibile.LastIndexOf(",") = DiffImponibile.Length - 2 Then
                    X = 10
                    y = "0"
                ElseIf DiffImponibile.LastIndexOf(",") = DiffImponibile.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(totSconto & y, baseFont1, Brushes.Black, 700 - Int(totSconto.ToString.Length) * 5 + X, 807)

            ' This is the VAT total across the four rates, to which the first rate adds zero. It
            ' prints at y 840 beside the grand total.
            Dim Totale_Iva As Double = (DiffIVA1 + diffIVA2 + DiffIVA3 + DiffIVA4)
            Dim Total_Iva As String = Totale_Iva.ToString.Substring(0, (Totale_Iva.ToString.IndexOf(",")) + 2)
            If UBound(Split(Totale_Iva, ",")) = 1 Then
                If Total_Iva.LastIndexOf(",") = Total_Iva.Length - 2 Then
                    X = 10
                    y = "0"
                ElseIf Total_Iva.LastIndexOf(",") = Total_Iva.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(Totale_Iva & y, baseFont1, Brushes.Black, 595 - Int(Total_Iva.ToString.Length) * 5 + X, 840)

            Dim Tot As Object = (totSconto + Totale_Iva)
            ' The printed grand total is the value in column 1, row 0 of DataGridView3, so the sum
            ' on the previous line is replaced and never printed. Its formatting checks only for a
            ' single comma, as in the row loop.
            Tot = DataGridView3(1, 0).Value
            If UBound(Split(Tot, ",")) = 1 Then
                X = 20
                y = ""
            Else
                X = 0
                y = ",00"
            End If

            e.Graphics.DrawString(Tot & y, baseFont1, Brushes.Black, 700 - Int(Tot.ToString.Length) * 5 + X, 840)

            ' The three text boxes print as typed, padded to two decimals by the same comma rule,
            ' at fixed x 100, 250 and 430. An empty box has no comma and prints ",00".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    X = 10
                    y = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text + y, baseFont1, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then

                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    X = 10
                    y = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text + y, baseFont1, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    X = 10
                    y = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    X = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                X = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text + y, baseFont1, Brushes.Black, 430, 840)

            ' The last-page reset puts the counters back to their job-start values and recomputes
            ' NumeroRighe and NumPagine from the grid, so the next print job starts at row 0 with
            ' the right page count.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages hold 20 rows each: 20 rows give Int(1 + 1 − 0,01) = 1, 21 rows give Int(2,04)
            ' = 2, 40 rows give Int(2,99) = 2, and an empty grid gives Int(0,99) = 0.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' With more pages to come, PrintDocument raises PrintPage again, and the advanced
            ' NumPagParziale selects the next 20-row slice.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' On the normal path the connection closes here, and Err.Number is 0 when execution
        ' reaches Err_, so only the fonts are disposed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Err_:
        ' Execution arrives here by jump on any error after the first On Error GoTo. The reader is
        ' Nothing if the query itself failed. HasMorePages is left false, so the job ends with
        ' this page.
        If Err.Number <> 0 Then
            If myReader1 IsNot Nothing AndAlso Not myReader1.IsClosed Then myReader1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Path As String = Application.StartupPath & "\Error.log"
            ' Each failure appends one line to Error.log in the startup folder, holding
            ' day/month/year, hour:minute, the error number, the form name and the description.
            ' Minutes are not zero-padded.
            System.IO.File.AppendAllText(Path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        Else
        End If
        ' The fonts are disposed on both the normal path and the error path, since execution falls
        ' through Err_ in either case.
        baseFont.Dispose()
        baseFont1.Dispose()
        baseFont2.Dispose()
        baseFont3.Dispose()
        baseFont4.Dispose()
        baseFont5.Dispose()
    End Sub
End Class
