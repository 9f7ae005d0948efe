' Draws one page of a quote printout each time PrintDocument1 raises PrintPage. Each page gets a
' background image, a company header taken from the first row of DatiPreventivi, the customer and
' document fields from the form's text boxes, and up to 20 rows of DataGridView1. On the last page
' the handler adds up the grid by VAT rate and draws the taxable amounts, VAT, discount, stamp,
' deposit and grand totals. The page position lives in form-level fields (NumPagParziale,
' NumPagine, STARTC, ENDC, NumeroRighe, RIGHEfatte) that persist between calls, and the last page
' resets them so the next print starts from page 1. Amounts are formatted by searching for "," in
' their text, so the layout depends on a culture that writes a comma as the decimal separator.
Imports MySql.Data.MySqlClient

Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Errors in the connection opening and in the background drawing below are ignored. Errors
        ' after the switch to GoTo L0 are logged and reported instead.
        On Error Resume Next
        Dim zComm As New MySqlCommand

        ' The connection is opened here only if it is closed, and it is closed again before L0 on
        ' both the normal path and the error path.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        zComm.Connection = objConnection

        Dim cc As Integer = 0

        Dim QTAp As String

        Dim ImportoIV1, ImportoIV2, ImportoIV3, ImportoIV4 As Double

        Dim TotalePagina As Double

        Dim IomportoIva As String

        Dim TotaleComplessivo As Object

        Dim app1 As String
        Dim TotServ1 As Double
        Dim TotServ2 As Double
        Dim TotServ3 As Double
        Dim TotServ4 As Double

        Dim TotServParz1 As Double
        Dim TotServParz2 As Double
        Dim TotServParz3 As Double
        Dim TotServParz4 As Double

        Dim xDaPa, xDaPa1 As Double

        Dim xDaPa2 As Object

        Dim objComm As MySqlCommand

        Dim objReader As MySqlDataReader
        Dim bb, TOT As String
        Dim ii As Integer

        Dim Fontx1 As System.Drawing.Font
        Dim Fontx2 As System.Drawing.Font
        Dim Fontx3 As System.Drawing.Font
        Dim Fontx4 As System.Drawing.Font
        Dim Fontx5 As System.Drawing.Font
        Dim Fontx6 As System.Drawing.Font

        Dim FFAtt As String

        Fontx1 = New System.Drawing.Font("Arial", 8)
        Fontx2 = New System.Drawing.Font("Arial", 10)
        Fontx3 = New System.Drawing.Font("Arial", 11, FontStyle.Bold)
        Fontx4 = New System.Drawing.Font("Arial", 10)
        Fontx5 = New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        Fontx6 = New System.Drawing.Font("Arial", 7, FontStyle.Bold)

        ' Draws the background image from ArcImg's picture box first, stretched to 800x1200, so
        ' all later text is drawn on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        On Error GoTo L0

        Dim zSQL As String

        zSQL = "Select * FROM DatiPreventivi"

        objComm = New MySqlCommand(zSQL, objConnection)

        objReader = objComm.ExecuteReader

        ' Only the first row of DatiPreventivi is read. Because the query selects "*", columns are
        ' addressed by position, so the table's column order must stay as this code expects: 1 to
        ' 9 for the header text and 10 for the logo path.
        objReader.Read()

        Dim aImg As String

        aImg = objReader.Item(10)

        ' If the logo file exists, the logo goes in the top-left corner and the header is drawn
        ' below it in the small bold font. Otherwise the header takes the logo's place in the
        ' larger bold font, with 25 units between lines.
        If System.IO.File.Exists(aImg) Then
            Dim ImgLogo As System.Drawing.Image = System.Drawing.Image.FromFile(aImg)
            e.Graphics.DrawImage(ImgLogo, 40, 10, 200, 100)
            ' Image.FromFile keeps the file locked until the image is disposed, so the logo is
            ' released right after it is drawn.
            ImgLogo.Dispose()
            bb = objReader.Item(1).ToString
            e.Graphics.DrawString(bb, Fontx6, System.Drawing.Brushes.Black, 40, 111)
            bb = objReader.Item(2).ToString + "   N° " + objReader.Item(3).ToString
            e.Graphics.DrawString(bb, Fontx6, System.Drawing.Brushes.Black, 40, 121)
            bb = "CAP " + objReader.Item(4).ToString & " - " & objReader.Item(5).ToString & " - " & objReader.Item(6).ToString
            e.Graphics.DrawString(bb, Fontx6, System.Drawing.Brushes.Black, 40, 131)
            bb = "Piva " & objReader.Item(7).ToString & " - CF " & objReader.Item(8).ToString
            e.Graphics.DrawString(bb, Fontx6, System.Drawing.Brushes.Black, 40, 141)
            bb = objReader.Item(9).ToString
            e.Graphics.DrawString(bb, Fontx6, System.Drawing.Brushes.Black, 40, 151)
        Else
            bb = objReader.Item(1).ToString
            e.Graphics.DrawString(bb, Fontx3, System.Drawing.Brushes.Black, 40, 20)
            bb = objReader.Item(2).ToString + "   N° " + objReader.Item(3).ToString
            e.Graphics.DrawString(bb, Fontx3, System.Drawing.Brushes.Black, 40, 45)
            bb = "CAP " + objReader.Item(4).ToString & " - " & objReader.Item(5).ToString & " - " & objReader.Item(6).ToString
            e.Graphics.DrawString(bb, Fontx3, System.Drawing.Brushes.Black, 40, 70)
            bb = "Piva " & objReader.Item(7).ToString & " - CF " & objReader.Item(8).ToString
            e.Graphics.DrawString(bb, Fontx3, System.Drawing.Brushes.Black, 40, 95)
            bb = objReader.Item(9).ToString
            e.Graphics.DrawString(bb, Fontx3, System.Drawing.Brushes.Black, 40, 120)
        End If
        ' The reader is closed before anything else uses the connection, because a MySqlConnection
        ' allows only one open reader at a time.
        objReader.Close()

        ' The customer block is drawn in the top-right area at x=450 from the form's name, address
        ' and city text boxes.
        bb = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 450, 40)
        bb = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 450, 60)

        bb = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 450, 80)


        bb = TextBox8.Text

        e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 505, 175)


        bb = TextBox9.Text


        e.Graphics.DrawString(bb, Fontx1, System.Drawing.Brushes.Black, 640, 175)

        bb = "Preventivo"
        e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 40, 175)

        bb = TextBox1.Text


        e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 210, 175)

        bb = TextBox2.Text


        e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 280, 175)

        ' Draws the page counter as "current/total", for example "2/3".
        bb = NumPagParziale & "/" & NumPagine


        e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 375, 175)

        bb = ComboBox4.Text


        e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 40, 240)

        ' The validity line is drawn only when a number of days has been entered.
        If TextBox23.Text <> "" Then
            bb = "Validità " & TextBox23.Text & " giorni"
            e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 40, 205)
        End If

        ' The exemption reason is drawn only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            bb = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(bb, Fontx2, System.Drawing.Brushes.Black, 40, 963)
        End If

        ' Picks the slice of grid rows for this page. For 45 rows and 3 pages, page 1 covers 0-19,
        ' page 2 covers 20-39, and page 3, the last, runs from 40 up to NumeroRighe, that is
        ' 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' Row ii is drawn at y = 280 + ii*25 - (page-1)*500, so each page restarts at 280. Row 23
        ' on page 2 gives 280 + 575 - 500 = 355, the fourth line slot.
        For ii = STARTC To ENDC - 1

            ' Since RIGHEfatte is set to ii+1 after each drawn row, rows are drawn only while
            ' fewer than NumeroRighe have been printed.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' Cells 0 and 1 are drawn together, shifted left by 5 units per character of cell
                ' 1, so the text roughly ends near x=460.
                e.Graphics.DrawString(DataGridView1.Rows(ii).Cells(0).Value & " " & DataGridView1.Rows(ii).Cells(1).Value, Fontx2, System.Drawing.Brushes.Black, 460 - Int(DataGridView1.Rows(ii).Cells(1).Value.ToString.Length) * 5, 280 + (ii * 25) - ((NumPagParziale - 1) * 20 * 25))

                e.Graphics.DrawString(DataGridView1.Rows(ii).Cells(2).Value, Fontx2, System.Drawing.Brushes.Black, 40, 280 + (ii * 25) - ((NumPagParziale - 1) * 20 * 25))

                e.Graphics.DrawString(DataGridView1.Rows(ii).Cells(3).Value, Fontx2, System.Drawing.Brushes.Black, 148, 280 + (ii * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' A value with exactly one comma is printed as-is, shifted 20 units right. Any
                ' other value gets ",00" appended. For example "12,5" prints unchanged, while "12"
                ' prints as "12,00" at 580-10.
                If UBound(Split(DataGridView1.Rows(ii).Cells(4).Value.ToString, ",")) = 1 Then
                    cc = 20
                    FFAtt = ""
                Else
                    cc = 0
                    FFAtt = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(ii).Cells(4).Value & FFAtt, Fontx2, System.Drawing.Brushes.Black, 580 - Int(DataGridView1.Rows(ii).Cells(4).Value.ToString.Length) * 5 + cc, 280 + (ii * 25) - ((NumPagParziale - 1) * 20 * 25))

                If UBound(Split(DataGridView1.Rows(ii).Cells(5).Value.ToString, ",")) = 1 Then
                    cc = 20
                    FFAtt = ""
                Else
                    cc = 0
                    FFAtt = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(ii).Cells(5).Value & FFAtt, Fontx2, System.Drawing.Brushes.Black, 700 - Int(DataGridView1.Rows(ii).Cells(5).Value.ToString.Length) * 5 + cc, 280 + (ii * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' Records how many rows have been drawn so far, which the guard above uses on
                ' later pages.
                RIGHEfatte = ii + 1

            End If

        Next

        ' Totals are drawn only on the last page. All accumulators start at zero, and the loop
        ' scans every grid row, not just this page's slice.
        If NumPagParziale >= NumPagine Then

            TotServ1 = 0
            TotServ2 = 0
            TotServ3 = 0
            TotServ4 = 0
            ImportoIV1 = 0
            ImportoIV2 = 0
            ImportoIV3 = 0
            ImportoIV4 = 0
            TotalePagina = 0
            TotServParz1 = 0
            TotServParz2 = 0
            TotServParz3 = 0
            TotServParz4 = 0

            TOT = ""

            app1 = ""

            For ii = 0 To DataGridView1.RowCount - 1

                ' Each row is assigned to one of the four VAT rates by comparing cell 6 with the
                ' rate text boxes on Principale. Cell 5 is added to the full amount and cell 7 to
                ' the partial amount. Select Case takes the first match, and a row matching no
                ' rate is left out of both sums.
                Select Case DataGridView1.Rows(ii).Cells(6).Value.ToString

                    Case Principale.IVA1.Text
                        TotServ1 += DataGridView1.Rows(ii).Cells(5).Value
                        TotServParz1 += DataGridView1.Rows(ii).Cells(7).Value
                    Case Principale.IVA2.Text
                        TotServ2 += DataGridView1.Rows(ii).Cells(5).Value
                        TotServParz2 += DataGridView1.Rows(ii).Cells(7).Value
                    Case Principale.IVA3.Text
                        TotServ3 += DataGridView1.Rows(ii).Cells(5).Value
                        TotServParz3 += DataGridView1.Rows(ii).Cells(7).Value
                    Case Principale.IVA4.Text
                        TotServ4 += DataGridView1.Rows(ii).Cells(5).Value
                        TotServParz4 += DataGridView1.Rows(ii).Cells(7).Value

                End Select

                TotalePagina += DataGridView1.Rows(ii).Cells(7).Value

                ' ENDC-1 is the last row index on this page, which here is NumeroRighe-1. So the
                ' VAT lines are drawn once, after every row has been added in.
                If ii = ENDC - 1 Then

                    ' QTAp keeps the text up to one digit after the comma and is used only for the
                    ' x offset. If the text has exactly one decimal digit, "0" is added. For
                    ' example 150.5 prints as "150,50" at 210 - 5*5 + 10 = 195. With two decimals
                    ' nothing is added, and with no comma ",00" is appended.
                    QTAp = TotServ1.ToString.Substring(0, TotServ1.ToString.IndexOf(",") + 2)

                    If UBound(Split(TotServ1, ",")) = 1 Then
                        If TotServ1.ToString.LastIndexOf(",") = TotServ1.ToString.Length - 2 Then
                            cc = 10
                            FFAtt = "0"
                        ElseIf QTAp.LastIndexOf(",") = QTAp.Length - 1 Then
                            cc = 20
                            FFAtt = "00"
                        Else
                            FFAtt = ""
                        End If
                    Else
                        cc = 0
                        FFAtt = ",00"
                    End If

                    ' The first rate line carries ComboBox6's text next to the percentage, and its
                    ' VAT is always printed as "0,00".
                    e.Graphics.DrawString(Principale.IVA1.Text & "% " & ComboBox6.Text, Fontx2, System.Drawing.Brushes.Black, 54, 873)

                    e.Graphics.DrawString(TotServ1 & FFAtt, Fontx2, System.Drawing.Brushes.Black, 210 - Int(QTAp.ToString.Length) * 5 + cc, 873) ''Totale Serv 1 non tassabili

                    cc = 0

                    ' The string "0,00" is converted to the Double 0 under a comma-decimal
                    ' culture, so the next line prints "0" & ",00".
                    ImportoIV1 = "0,00"

                    e.Graphics.DrawString(ImportoIV1 & ",00", Fontx2, System.Drawing.Brushes.Black, 300 - Int(ImportoIV1.ToString.Length) * 5 + cc, 873) ''Iva 1

                    QTAp = TotServ2.ToString.Substring(0, TotServ2.ToString.IndexOf(",") + 2)

                    If UBound(Split(TotServ2, ",")) = 1 Then
                        If TotServ2.ToString.LastIndexOf(",") = TotServ2.ToString.Length - 2 Then
                            cc = 10
                            FFAtt = "0"
                        ElseIf QTAp.LastIndexOf(",") = QTAp.Length - 1 Then
                            cc = 20
                            FFAtt = "00"
                        Else
                            FFAtt = ""
                        End If
                    Else
                        cc = 0
                        FFAtt = ",00"
                    End If

                    e.Graphics.DrawString(Principale.IVA2.Text & "%", Fontx2, System.Drawing.Brushes.Black, 97, 895)

                    e.Graphics.DrawString(TotServ2 & FFAtt, Fontx2, System.Drawing.Brushes.Black, 210 - Int(QTAp.ToString.Length) * 5 + cc, 895) ''Totale Serv 2 non tassabili

                    ' VAT is (full amount minus partial amount) / 100 * rate, with the rate text
                    ' converted to a number. For example, totals of 122 and 100 at rate "22" give
                    ' 22/100*22 = 4.84, rounded to 2 decimals with halves going away from zero.
                    ImportoIV2 = (TotServ2 - TotServParz2) / 100 * Principale.IVA2.Text

                    ImportoIV2 = Math.Round(ImportoIV2, 2, MidpointRounding.AwayFromZero)

                    IomportoIva = ImportoIV2.ToString.Substring(0, ImportoIV2.ToString.IndexOf(",") + 2)

                    If UBound(Split(ImportoIV2, ",")) = 1 Then
                        If ImportoIV2.ToString.LastIndexOf(",") = ImportoIV2.ToString.Length - 2 Then
                            cc = 10
                            FFAtt = "0"
                        ElseIf IomportoIva.LastIndexOf(",") = IomportoIva.Length - 1 Then
                            cc = 20
                            FFAtt = "00"
                        Else
                            FFAtt = ""

                        End If
                    Else
                        cc = 0
                        FFAtt = ",00"
                    End If

                    e.Graphics.DrawString(ImportoIV2 & FFAtt, Fontx2, System.Drawing.Brushes.Black, 300 - Int(IomportoIva.ToString.Length) * 5 + cc, 895) ''Iva 2

                    ' Uses the same formatting and VAT steps as rate 2, drawn 22 units lower.
                    QTAp = TotServ3.ToString.Substring(0, TotServ3.ToString.IndexOf(",") + 2)

                    If UBound(Split(TotServ3, ",")) = 1 Then
                        If TotServ3.ToString.LastIndexOf(",") = TotServ3.ToString.Length - 2 Then
                            cc = 10
                            FFAtt = "0"
                        ElseIf QTAp.LastIndexOf(",") = QTAp.Length - 1 Then
                            cc = 20
                            FFAtt = "00"
                        Else
                            FFAtt = ""
                        End If
                    Else
                        cc = 0
                        FFAtt = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA3.Text & "%", Fontx2, System.Drawing.Brushes.Black, 90, 917)

                    e.Graphics.DrawString(TotServ3 & FFAtt, Fontx2, System.Drawing.Brushes.Black, 210 - Int(QTAp.ToString.Length) * 5 + cc, 917) ''Totale Serv 3 non tassabili

                    ImportoIV3 = (TotServ3 - TotServParz3) / 100 * Principale.IVA3.Text

                    ImportoIV3 = Math.Round(ImportoIV3, 2, MidpointRounding.AwayFromZero)

                    IomportoIva = ImportoIV3.ToString.Substring(0, ImportoIV3.ToString.IndexOf(",") + 2)

                    If UBound(Split(ImportoIV3, ",")) = 1 Then
                        If ImportoIV3.ToString.LastIndexOf(",") = ImportoIV3.ToString.Length - 2 Then
                            cc = 10
                            FFAtt = "0"
                        ElseIf IomportoIva.LastIndexOf(",") = IomportoIva.Length - 1 Then
                            cc = 20
                            FFAtt = "00"
                        Else
                            FFAtt = ""
                        End If
                    Else
                        cc = 0
                        FFAtt = ",00"
                    End If

                    e.Graphics.DrawString(ImportoIV3 & FFAtt, Fontx2, System.Drawing.Brushes.Black, 300 - Int(IomportoIva.ToString.Length) * 5 + cc, 917) ''Iva 3

                    ' Uses the same steps for rate 4. Here the comma count is taken from the
                    ' trimmed QTAp rather than from the full amount.
                    QTAp = TotServ4.ToString.Substring(0, TotServ4.ToString.IndexOf(",") + 2)

                    If UBound(Split(QTAp, ",")) = 1 Then
                        If TotServ4.ToString.LastIndexOf(",") = TotServ4.ToString.Length - 2 Then
                            cc = 10
                            FFAtt = "0"
                        ElseIf QTAp.LastIndexOf(",") = QTAp.Length - 1 Then
                            cc = 20
                            FFAtt = "00"
                        Else
                            FFAtt = ""
                        End If
                    Else
                        cc = 0
                        FFAtt = ",00"
                    End If

                    e.Graphics.DrawString(Principale.IVA4.Text & "%", Fontx2, System.Drawing.Brushes.Black, 90, 939)

                    e.Graphics.DrawString(TotServ4 & FFAtt, Fontx2, System.Drawing.Brushes.Black, 210 - Int(QTAp.ToString.Length) * 5 + cc, 939) ''Totale Serv 4 non tassabili

                    ImportoIV4 = (TotServ4 - TotServParz4) / 100 * Principale.IVA4.Text

                    ImportoIV4 = Math.Round(ImportoIV4, 2, MidpointRounding.AwayFromZero)

                    IomportoIva = ImportoIV4.ToString.Substring(0, ImportoIV4.ToString.IndexOf(",") + 2)

                    If UBound(Split(ImportoIV4, ",")) = 1 Then

                        If ImportoIV4.ToString.LastIndexOf(",") = ImportoIV4.ToString.Length - 2 Then
                            cc = 10
                            FFAtt = "0"
                        ElseIf IomportoIva.LastIndexOf(",") = IomportoIva.Length - 1 Then
                            cc = 20
                            FFAtt = "00"
                        Else
                            FFAtt = ""
                        End If

                    Else
                        cc = 0
                        FFAtt = ",00"
                    End If

                    e.Graphics.DrawString(ImportoIV4 & FFAtt, Fontx2, System.Drawing.Brushes.Black, 300 - Int(IomportoIva.ToString.Length) * 5 + cc, 939) ''Iva 4

                End If

            Next

            ' The taxable total is rebuilt from the four partial sums, replacing the per-row sum
            ' built in the loop, so only rows that matched a rate count.
            TotalePagina = TotServParz1 + TotServParz2 + TotServParz3 + TotServParz4

            TOT = TotalePagina.ToString.Substring(0, TotalePagina.ToString.IndexOf(",") + 2)

            If UBound(Split(TotalePagina, ",")) = 1 Then
                If TotalePagina.ToString.LastIndexOf(",") = TotalePagina.ToString.Length - 2 Then
                    cc = 10
                    FFAtt = "0"
                ElseIf TOT.LastIndexOf(",") = TOT.Length - 1 Then
                    cc = 20
                    FFAtt = "00"
                Else
                    FFAtt = ""
                End If
            Else
                cc = 0
                FFAtt = ",00"
            End If

            e.Graphics.DrawString(TotalePagina & FFAtt, Fontx2, System.Drawing.Brushes.Black, 250 - Int(TOT.ToString.Length) * 5 + cc, 807)

            ' The grand total is the sum of the four full amounts and is drawn at the left of the
            ' totals line at y=807.
            TotaleComplessivo = TotServ1 + TotServ2 + TotServ3 + TotServ4

            TOT = TotaleComplessivo.ToString.Substring(0, TotaleComplessivo.ToString.IndexOf(",") + 2)

            If UBound(Split(TotaleComplessivo, ",")) = 1 Then
                If TotaleComplessivo.ToString.LastIndexOf(",") = TotaleComplessivo.ToString.Length - 2 Then
                    cc = 10
                    FFAtt = "0"
                ElseIf TOT.LastIndexOf(",") = TOT.Length - 1 Then
                    cc = 20
                    FFAtt = "00"
                Else
                    FFAtt = ""
                End If
            Else
                cc = 0
                FFAtt = ",00"
            End If

            e.Graphics.DrawString(TotaleComplessivo & FFAtt, Fontx2, System.Drawing.Brushes.Black, 90 - Int(TOT.ToString.Length) * 5 + cc, 807)

            ' The text box values are turned into numbers by multiplying by 1. With totals 244 and
            ' 200 and entries 0, 2 and 0, the amount comes to 244 - 200 + 0 + 2 + 0 = 46.
            xDaPa = TotaleComplessivo - TotalePagina + TextBox15.Text * 1 + TextBox16.Text * 1 + TextBox17.Text * 1

            app1 = xDaPa.ToString.Substring(0, xDaPa.ToString.IndexOf(",") + 2)

            If UBound(Split(xDaPa, ",")) = 1 Then
                If xDaPa.ToString.LastIndexOf(",") = xDaPa.ToString.Length - 2 Then
                    cc = 10
                    FFAtt = "0"
                ElseIf app1.LastIndexOf(",") = app1.Length - 1 Then
                    cc = 20
                    FFAtt = "00"
                Else
                    FFAtt = ""
                End If
            Else
                cc = 0
                FFAtt = ",00"
            End If

            e.Graphics.DrawString(xDaPa & FFAtt, Fontx2, System.Drawing.Brushes.Black, 700 - Int(xDaPa.ToString.Length) * 5 + cc, 807)

            ' Total VAT is the sum of the four rounded per-rate amounts.
            xDaPa1 = ImportoIV1 + ImportoIV2 + ImportoIV3 + ImportoIV4

            TOT = xDaPa1.ToString.Substring(0, xDaPa1.ToString.IndexOf(",") + 2)

            If UBound(Split(xDaPa1, ",")) = 1 Then
                If xDaPa1.ToString.LastIndexOf(",") = xDaPa1.ToString.Length - 2 Then
                    cc = 10
                    FFAtt = "0"
                ElseIf TOT.LastIndexOf(",") = TOT.Length - 1 Then
                    cc = 20
                    FFAtt = "00"
                Else

                    FFAtt = ""
                End If

            Else
                cc = 0
                FFAtt = ",00"
            End If

            e.Graphics.DrawString(xDaPa1 & FFAtt, Fontx2, System.Drawing.Brushes.Black, 595 - Int(TOT.ToString.Length) * 5 + cc, 840)


            xDaPa2 = xDaPa + xDaPa1

            ' The figure drawn at the right of the y=840 line is the cell in column 1, row 0 of
            ' DataGridView3.
            xDaPa2 = DataGridView3.Item(1, 0).Value

            If UBound(Split(xDaPa2, ",")) = 1 Then
                cc = 20
                FFAtt = ""
            Else
                cc = 0
                FFAtt = ",00"
            End If

            e.Graphics.DrawString(xDaPa2 & FFAtt, Fontx2, System.Drawing.Brushes.Black, 700 - Int(xDaPa2.ToString.Length) * 5 + cc, 840)

            ' The discount, stamp and deposit fields are printed as typed, with "0", "00" or ",00"
            ' appended by the same comma rules used for the totals.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    cc = 10
                    FFAtt = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    cc = 20
                    FFAtt = "00"
                Else
                    FFAtt = ""
                End If
            Else
                cc = 0
                FFAtt = ",00"
            End If

            e.Graphics.DrawString(TextBox15.Text & FFAtt, Fontx2, System.Drawing.Brushes.Black, 100, 840) ''Importo Sconto 

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    cc = 10
                    FFAtt = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    cc = 20
                    FFAtt = "00"
                Else
                    FFAtt = ""
                End If
            Else
                cc = 0
                FFAtt = ",00"
            End If

            e.Graphics.DrawString(TextBox16.Text & FFAtt, Fontx2, System.Drawing.Brushes.Black, 250, 840) ''Importo Bollo 

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    cc = 10
                    FFAtt = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    cc = 20
                    FFAtt = "00"
                Else
                    FFAtt = ""
                End If
            Else
                cc = 0
                FFAtt = ",00"
            End If


            e.Graphics.DrawString(TextBox17.Text & FFAtt, Fontx2, System.Drawing.Brushes.Black, 430, 840) ''Importo Accont


            ' Setting HasMorePages to False ends the print job. The page fields are then reset so
            ' another print starts at page 1, with NumPagine recomputed as Int(1 + rows/20 -
            ' 0.01): 20 rows give 1 page, 21 give 2 and 40 give 2.
            e.HasMorePages = False

            STARTC = 0

            ENDC = 0

            NumPagParziale = 1

            NumeroRighe = DataGridView1.Rows.Count

            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))

            RIGHEfatte = 0

        Else
            ' Setting HasMorePages to True makes PrintDocument raise PrintPage again. ENDC keeps
            ' the index where the next page's slice starts.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

L0:
        ' The normal path also reaches L0, with Err.Number at 0, and only disposes the fonts. On
        ' an error, the reader and connection are closed, a message is shown, and a line with the
        ' date, time, error number and description is appended to Error.log in the startup folder.
        If Err.Number <> 0 Then
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim Stringa As String

            Stringa = Application.StartupPath & "\Error.log"

            IO.File.AppendAllText(Stringa, "" + DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + DateTime.Now.Hour.ToString + ":" + DateTime.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)

        Else
            ' No actions defined regarding this error
        End If
        ' The six fonts are created on every call, so they are disposed here on both paths.
        Fontx1.Dispose() : Fontx2.Dispose() : Fontx3.Dispose() : Fontx4.Dispose() : Fontx5.Dispose() : Fontx6.Dispose()

    End Sub


End Class
