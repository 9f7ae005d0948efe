' Draws one page of an invoice each time the PrintDocument raises PrintPage, using the database,
' the form's controls and the rows of DataGridView1. Each call draws the background and the
' company header from the IntestazioneFattura row linked to the invoice picked in the combos. It
' then draws the customer block and the number/date/page line, followed by the next window of
' line-item slots. On the last page it also adds the per-rate VAT summary and the totals. The
' fields STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte and RigaI carry the
' position from one call to the next, so NumeroRighe and NumPagine must be set before printing
' starts. After the last page, or after an error, they are reset for the next print.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zVisualFattura
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Until the handler below is set, any error is skipped and the next statement runs, so a
        ' failure opening the connection or drawing the background does not stop the page.
        On Error Resume Next

        Dim CmdRicerca As New MySqlCommand
        ' The connection is opened here and closed at the end of the page, so it is opened again
        ' for every page.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        CmdRicerca.Connection = objConnection
        Dim X As Integer = 0
        Dim Data1 As Date
        Dim Font9 As New Font("Arial", 8)
        Dim Font10 As New Font("Arial", 10)
        Dim FontGr As New Font("Arial", 11, FontStyle.Bold)
        Dim Font1 As New Font("Arial", 10)
        Dim Font2 As New Font("Arial", 16, FontStyle.Bold)
        Dim Font3 As New Font("Arial", 7, FontStyle.Bold)

        ' The background image fills the whole 800x1200 drawing area, and everything after it is
        ' drawn on top at fixed coordinates.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, any error jumps to the label at the end of the method, which reports it,
        ' logs it and resets the page fields.
        On Error GoTo ERR_openSELECT_HEADER
        Dim Query As String
        Query = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND " &
            "Numerazione =@Numerazione)"
        Dim cmd_Year As New MySqlCommand(Query, objConnection)
        cmd_Year.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd_Year.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd_Year.Parameters.AddWithValue("@Numerazione", ComboBox11.Text)
        ' The invoice ID comes from the first row matching number, year and numbering series. If
        ' there is no match, reading the item fails and control goes to the error label.
        Dim dr_YEAR As MySqlDataReader = cmd_Year.ExecuteReader
        dr_YEAR.Read()
        Dim P_ID_Invoice As Integer = dr_YEAR.Item(0)
        dr_YEAR.Close()

        ' The header fields are read by position: 1 is the company name, 2 and 3 are the street
        ' and house number, 4 to 6 are the postcode, city and province, 7 and 8 are the VAT number
        ' and tax code, 9 is the health registration and 10 is the logo path.
        Query = "Select * FROM IntestazioneFattura Where Fattura=" & P_ID_Invoice
        Dim cmd_Header As New MySqlCommand(Query, objConnection)
        Dim dr_Header As MySqlDataReader = cmd_Header.ExecuteReader
        dr_Header.Read()

        'INTESTAZIONE
        Dim Logopass As String = dr_Header.Item(10)
        ' If the logo file exists, the logo takes the top left and the header is drawn below it in
        ' the small bold font. Otherwise the same lines are drawn from the top in the larger bold
        ' font.
        If File.Exists(Logopass) = True Then
            Dim LogoImg As Image = Image.FromFile(Logopass)
            e.Graphics.DrawImage(LogoImg, 40, 10, 200, 100)
            ' Disposing the image right after drawing releases the file, so the logo can be
            ' changed between prints.
            LogoImg.Dispose()
            'Dittaoriga
            Query = dr_Header.Item(1).ToString
            e.Graphics.DrawString(Query, Font3, Brushes.Black, 40, 111)
            'Indirizzo
            Query = dr_Header.Item(2).ToString & "   N° " & dr_Header.Item(3).ToString
            e.Graphics.DrawString(Query, Font3, Brushes.Black, 40, 121)
            'Cap - Citta Provinca
            Query = "CAP " & dr_Header.Item(4).ToString & " - " & dr_Header.Item(5).ToString & " - " & dr_Header.Item(6).ToString
            e.Graphics.DrawString(Query, Font3, Brushes.Black, 40, 131)
            'Piva Cf
            If dr_Header.Item(7).ToString.ToString.TrimEnd(" "c) <> "" And dr_Header.Item(8).ToString.ToString.TrimEnd(" "c) <> "" Then
                Query = "Piva " & dr_Header.Item(7).ToString & " - CF " & dr_Header.Item(8).ToString
            Else
                If dr_Header.Item(8).ToString.ToString.TrimEnd(" "c) = "" Then
                    Query = "Piva " & dr_Header.Item(7).ToString
                Else
                    Query = "CF " & dr_Header.Item(8).ToString
                End If
            End If
            e.Graphics.DrawString(Query, Font3, Brushes.Black, 40, 141)
            'Reg. Sanità
            If dr_Header.Item(9).ToString <> "" Then
                Query = "Reg. Sanità N° " & dr_Header.Item(9).ToString
                e.Graphics.DrawString(Query, Font3, Brushes.Black, 40, 151)
            End If
        Else
            'Dittaoriga
            Query = dr_Header.Item(1).ToString
            ' This branch prints the same fields as the logo branch at larger spacing (25 units
            ' instead of 10), because no logo takes the top of the page.
            e.Graphics.DrawString(Query, FontGr, Brushes.Black, 40, 20)
            'Indirizzo
            Query = dr_Header.Item(2).ToString & "   N° " & dr_Header.Item(3).ToString
            e.Graphics.DrawString(Query, FontGr, Brushes.Black, 40, 45)
            'Cap - Citta Provinca
            Query = "CAP " & dr_Header.Item(4).ToString & " - " & dr_Header.Item(5).ToString & " - " & dr_Header.Item(6).ToString
            e.Graphics.DrawString(Query, FontGr, Brushes.Black, 40, 70)
            'Piva Cf
            If dr_Header.Item(7).ToString.ToString.TrimEnd(" "c) <> "" And dr_Header.Item(8).ToString.ToString.TrimEnd(" "c) <> "" Then
                Query = "Piva " & dr_Header.Item(7).ToString & " - CF " & dr_Header.Item(8).ToString
            Else
                If dr_Header.Item(8).ToString.ToString.TrimEnd(" "c) = "" Then
                    Query = "Piva " & dr_Header.Item(7).ToString
                Else
                    Query = "CF " & dr_Header.Item(8).ToString
                End If
            End If
            e.Graphics.DrawString(Query, FontGr, Brushes.Black, 40, 95)
            'Reg. Sanità
            If dr_Header.Item(9).ToString <> "" Then
                Query = "Reg. Sanità N° " & dr_Header.Item(9).ToString
                e.Graphics.DrawString(Query, FontGr, Brushes.Black, 40, 120)
            End If
        End If

        ' INTESTAZIONE PARTE DESTRA'
        dr_Header.Close()
        ' The customer block on the right comes from the form's text boxes, not from the database.
        Query = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Query, Font1, Brushes.Black, 450, 40)
        ' When the checkbox is ticked, "Via" is put before the street text.
        If CheckBox2.Checked = True Then
            Query = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        Else
            Query = TextBox4.Text & " N° " & TextBox5.Text
        End If
        e.Graphics.DrawString(Query, Font1, Brushes.Black, 450, 60)
        Query = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Query, Font1, Brushes.Black, 450, 80)

        ' RIGA NUMERO DATA    NUMERO PAGINA'
        Query = TextBox8.Text
        e.Graphics.DrawString(Query, Font1, Brushes.Black, 505, 175)
        Query = TextBox9.Text
        e.Graphics.DrawString(Query, Font9, Brushes.Black, 640, 175)
        ' The date is built as day/month/year text and converted by CDate, so it is parsed with
        ' the current culture.
        Data1 = CDate(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)
        Query = "Fattura"
        e.Graphics.DrawString(Query, Font1, Brushes.Black, 40, 175)
        ' Invoices before 2013 show only number and series. Later ones also include the year, and
        ' the x position moves left by 5 units per character, so "15/2014/A" (9 characters) starts
        ' at 165. A series of a single space means there is no series.
        If Int(ComboBox1.Text) < 2013 Then
            If ComboBox11.Text <> " " Then
                Query = ComboBox7.Text & "/" & ComboBox11.Text
            Else
                Query = ComboBox7.Text
            End If
            e.Graphics.DrawString(Query, Font1, Brushes.Black, 210, 175)
        Else
            If ComboBox11.Text <> " " Then
                Query = ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox11.Text
            Else
                Query = ComboBox7.Text & "/" & ComboBox1.Text
            End If
            e.Graphics.DrawString(Query, Font1, Brushes.Black, 210 - (Query.Length * 5), 175)
        End If
        Query = Data1
        e.Graphics.DrawString(Query, Font1, Brushes.Black, 280, 175)
        ' Shows the current page over the total pages, such as "2/3".
        Query = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Query, Font1, Brushes.Black, 375, 175)
        Query = ComboBox4.Text
        e.Graphics.DrawString(Query, Font1, Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then
            Query = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(Query, Font1, Brushes.Black, 40, 205)
        End If
        If CheckBox4.Checked = True Then
            Query = "Iva per Cassa"
            e.Graphics.DrawString(Query, Font1, Brushes.Black, 265, 205)
        End If
        If ComboBox6.Visible = True Then
            Query = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            ' The exemption line sits at the bottom of the body, above the totals area.
            e.Graphics.DrawString(Query, Font1, Brushes.Black, 40, 963)
        End If
        If CheckBox5.Checked = True Then
            Query = "Prodotto con marcatura"
            e.Graphics.DrawString(Query, Font1, Brushes.Black, 40, 1010)
            ' The rectangle drawn next matches the 50x30 image exactly and frames it.
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)
            Dim point1 As New Point(200, 1000)
            Dim point2 As New Point(250, 1000)
            Dim point3 As New Point(250, 1030)
            Dim point4 As New Point(200, 1030)
            e.Graphics.DrawLine(Pens.Black, point1, point2)
            e.Graphics.DrawLine(Pens.Black, point2, point3)
            e.Graphics.DrawLine(Pens.Black, point3, point4)
            e.Graphics.DrawLine(Pens.Black, point4, point1)

        End If

        'Caricamento RIGHE'
        If NumPagParziale >= NumPagine Then
            ' On the last page the window runs from where the previous page stopped up to the
            ' total slot count.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            ' On the other pages the window advances by one page's worth of slots. STARTC and ENDC
            ' count slots, where one slot is one printed text line, not grid rows.
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        ' i1 is a slot index and is increased inside the loop when a description wraps, so a long
        ' description uses up later slots of the same window. The y position is 280 + 25 per slot,
        ' minus the slots of the earlier pages. For example, with 20 slots per page, slot 25 on
        ' page 2 lands at 280 + 625 - 500 = 405.
        For i1 As Integer = STARTC To ENDC - 1

            ' The rest of the body is skipped once as many slots as NumeroRighe have been drawn,
            ' so the last page can end early.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then


                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, Font1, Brushes.Black, 40, 280 + (i1 * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                ' A description under 34 characters takes one slot. Longer ones go to the wrapping
                ' branch, where a 34-character text still gives a single chunk.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 34 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, Font1, Brushes.Black, 148, 280 + (i1 * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    ' A value containing a comma is drawn as it is, with a 20-unit shift. A value
                    ' without one gets ",00" added. The x position is 580 minus 5 units per
                    ' character, which roughly right-aligns the column: "12,5" is drawn at 580 and
                    ' "12" as "12,00" at 570.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        X = 20
                        Query = ""
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    ' Zero amounts written as "0,00" are left blank.
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        'prezzu con IVA
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Query, Font1, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + X, 280 + (i1 * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    ' The second price column uses the same comma rule, aligned on x = 700.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        X = 20
                        Query = ""
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        'prezzu senza IVA
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Query, Font1, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + X, 280 + (i1 * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If

                    ' A short description counts as one slot drawn.
                    RIGHEfatte = RIGHEfatte + 1
                Else

                    ' A long description takes (length - 1) \ 35 + 1 slots, e.g. 80 characters
                    ' gives 3 chunks of 35, 35 and 10. This must match the count used for
                    ' NumeroRighe after the last page, or the page count and the slots drawn no
                    ' longer agree.
                    Dim Righeda35 As Integer = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    Dim righe35c As Integer = 0

                    ' Each chunk except the last is exactly 35 characters and moves i1 down one
                    ' slot. The last chunk takes whatever remains and stays on the current slot,
                    ' so the prices are drawn next to the last line of the description.
                    For R35 As Integer = 0 To Righeda35 - 1

                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (R35 + 1) * 35 Then

                            righe35c = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * (R35), righe35c), Font1, Brushes.Black, 148, 280 + (i1 * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                            i1 = i1 + 1
                        Else
                            righe35c = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (R35 * 35)

                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * (R35), righe35c), Font1, Brushes.Black, 148, 280 + (i1 * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                        End If
                    Next

                    ' A wrapped description counts as many slots as it has chunks, which keeps
                    ' RIGHEfatte in step with the slots that were used.
                    RIGHEfatte = RIGHEfatte + Righeda35
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        X = 20
                        Query = ""
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        'prezzu con IVA
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Query, Font1, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + X, 280 + (i1 * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        X = 20
                        Query = ""
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        'prezzu senza IVA
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Query, Font1, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + X, 280 + (i1 * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If

                End If
                ' The quantity (cell 0) and the value in cell 1 are printed only when cell 1 is
                ' not "0", right-aligned near x = 460 by the length of cell 1.
                If DataGridView1.Rows(RigaI).Cells(1).Value <> "0" Then
                    'QUANTITA'
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, Font1, Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + (i1 * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                End If
            End If

            ' RigaI moves forward one grid row for each loop pass, while wrapping may have moved
            ' i1 several slots, so the two indexes differ once a description wraps.
            RigaI = RigaI + 1
        Next

        ' Only the last page gets the totals. It then resets the shared fields, so a later print
        ' starts fresh.
        If NumPagParziale >= NumPagine Then

            'Caricamento TOTALI'
            Dim IIva_M As Double = 0
            Dim IIva_S As Double = 0
            Dim Imp_M As Double = 0
            Dim Imp_S As Double = 0
            Dim IVA_M As Double = 0
            Dim IVA_S As Double = 0
            Dim IVA_Imp_M As Double = 0
            Dim IVA_Imp_S As Double = 0
            Dim Iva_SQ As Double = 0
            Dim imp_SQ As Double = 0
            Dim Iva_MQ As Double = 0
            Dim IimP_MQ As Double = 0
            Dim Iva_MR As Double = 0
            Dim Deci1 As String = ""
            Dim Deci2 As String = ""
            Dim DeciTot As String = ""
            ' The rows are grouped by the rate in cell 6 against the four rates FIVA1 to FIVA4.
            ' For each group, cell 5 is summed as the amount and cell 7 as the part removed before
            ' the tax is computed.
            For i1 As Integer = 0 To DataGridView1.RowCount - 1

                Select Case DataGridView1.Rows(i1).Cells(6).Value.ToString
                    Case FIVA1
                        IIva_M = IIva_M + DataGridView1.Rows(i1).Cells(5).Value
                        ' Il 7 rappresenta il campo Imposta
                        imp_SQ = imp_SQ + DataGridView1.Rows(i1).Cells(7).Value
                    Case FIVA2
                        IIva_S = IIva_S + DataGridView1.Rows(i1).Cells(5).Value
                        Iva_MQ = Iva_MQ + DataGridView1.Rows(i1).Cells(7).Value
                    Case FIVA3
                        Imp_M = Imp_M + DataGridView1.Rows(i1).Cells(5).Value
                        IimP_MQ = IimP_MQ + DataGridView1.Rows(i1).Cells(7).Value
                    Case FIVA4
                        Imp_S = Imp_S + DataGridView1.Rows(i1).Cells(5).Value
                        Iva_MR = Iva_MR + DataGridView1.Rows(i1).Cells(7).Value
                End Select
                ' This running sum is replaced after the loop by the total of the four groups, so
                ' only rows matching one of the four rates count toward it.
                Iva_SQ = Iva_SQ + DataGridView1.Rows(i1).Cells(7).Value

                ' The rate lines are drawn once, when the last row has been added, so every sum is
                ' complete.
                If i1 = DataGridView1.RowCount - 1 Then
                    ' Deci1 keeps the text up to and including the first decimal digit. Its length
                    ' sets the x shift for the amount drawn next.
                    Deci1 = IIva_M.ToString.Substring(0, IIva_M.ToString.IndexOf(",") + 2)
                    ' Decimal padding: with one decimal digit, "0" is added ("123,5" becomes
                    ' "123,50", X = 10). With two or more digits nothing is added. With no comma,
                    ' ",00" is added. This relies on Double.ToString using a comma as the decimal
                    ' separator in the current culture.
                    If UBound(Split(IIva_M, ",")) = 1 Then
                        If IIva_M.ToString.LastIndexOf(",") = IIva_M.ToString.Length - 2 Then
                            X = 10
                            Query = "0"
                        ElseIf Deci1.LastIndexOf(",") = Deci1.Length - 1 Then
                            X = 20
                            Query = "00"
                        Else
                            Query = ""
                        End If
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Font1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(IIva_M & Query, Font1, Brushes.Black, 210 - (Int(Deci1.ToString.Length) * 5) + X, 873)
                    X = 0
                    ' The tax for the first rate is (amount minus cell-7 sum) / 100 times the rate
                    ' typed in Principale.IVA1, rounded to cents with halves away from zero. For
                    ' example, (200 - 0) / 100 × 22 = 44.
                    IVA_M = ((IIva_M - imp_SQ) / 100) * Principale.IVA1.Text
                    IVA_M = Math.Round(IVA_M, 2, MidpointRounding.AwayFromZero)

                    Deci1 = IVA_M.ToString.Substring(0, IVA_M.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA_M, ",")) = 1 Then
                        If IVA_M.ToString.LastIndexOf(",") = IVA_M.ToString.Length - 2 Then
                            X = 10
                            Query = "0"
                        ElseIf Deci1.LastIndexOf(",") = Deci1.Length - 1 Then
                            X = 20
                            Query = "00"
                        Else
                            Query = ""
                        End If
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    e.Graphics.DrawString(IVA_M & Query, Font1, Brushes.Black, 300 - (Int(IVA_M.ToString.Length) * 5) + X, 873)
                    Deci1 = IIva_S.ToString.Substring(0, IIva_S.ToString.IndexOf(",") + 2)
                    If UBound(Split(IIva_S, ",")) = 1 Then
                        If IIva_S.ToString.LastIndexOf(",") = IIva_S.ToString.Length - 2 Then
                            X = 10
                            Query = "0"
                        ElseIf Deci1.LastIndexOf(",") = Deci1.Length - 1 Then
                            X = 20
                            Query = "00"
                        Else
                            Query = ""
                        End If
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", Font1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(IIva_S & Query, Font1, Brushes.Black, 210 - (Int(Deci1.ToString.Length) * 5) + X, 895)

                    ' The other three rates use FIVA2 to FIVA4 directly in the same formula: (100
                    ' - 0) / 100 × 10 = 10.
                    IVA_S = (IIva_S - Iva_MQ) / 100 * FIVA2
                    IVA_S = Math.Round(IVA_S, 2, MidpointRounding.AwayFromZero)

                    Deci2 = IVA_S.ToString.Substring(0, IVA_S.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA_S, ",")) = 1 Then
                        If IVA_S.ToString.LastIndexOf(",") = IVA_S.ToString.Length - 2 Then
                            X = 10
                            Query = "0"
                        ElseIf Deci2.LastIndexOf(",") = Deci2.Length - 1 Then
                            X = 20
                            Query = "00"
                        Else
                            Query = ""
                        End If
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    e.Graphics.DrawString(IVA_S & Query, Font1, Brushes.Black, 300 - (Int(Deci2.ToString.Length) * 5) + X, 895)
                    Deci1 = Imp_M.ToString.Substring(0, Imp_M.ToString.IndexOf(",") + 2)
                    If UBound(Split(Imp_M, ",")) = 1 Then
                        If Imp_M.ToString.LastIndexOf(",") = Imp_M.ToString.Length - 2 Then
                            X = 10
                            Query = "0"
                        ElseIf Deci1.LastIndexOf(",") = Deci1.Length - 1 Then
                            X = 20
                            Query = "00"
                        Else
                            Query = ""
                        End If
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", Font1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Imp_M & Query, Font1, Brushes.Black, 210 - (Int(Deci1.ToString.Length) * 5) + X, 917)

                    IVA_Imp_M = (Imp_M - IimP_MQ) / 100 * FIVA3
                    IVA_Imp_M = Math.Round(IVA_Imp_M, 2, MidpointRounding.AwayFromZero)

                    Deci2 = IVA_Imp_M.ToString.Substring(0, IVA_Imp_M.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA_Imp_M, ",")) = 1 Then
                        If IVA_Imp_M.ToString.LastIndexOf(",") = IVA_Imp_M.ToString.Length - 2 Then
                            X = 10
                            Query = "0"
                        ElseIf Deci2.LastIndexOf(",") = Deci2.Length - 1 Then
                            X = 20
                            Query = "00"
                        Else
                            Query = ""
                        End If
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    e.Graphics.DrawString(IVA_Imp_M & Query, Font1, Brushes.Black, 300 - (Int(Deci2.ToString.Length) * 5) + X, 917)
                    Deci1 = Imp_S.ToString.Substring(0, Imp_S.ToString.IndexOf(",") + 2)
                    If UBound(Split(Deci1, ",")) = 1 Then
                        If Imp_S.ToString.LastIndexOf(",") = Imp_S.ToString.Length - 2 Then
                            X = 10
                            Query = "0"
                        ElseIf Deci1.LastIndexOf(",") = Deci1.Length - 1 Then
                            X = 20
                            Query = "00"
                        Else
                            Query = ""
                        End If
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", Font1, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Imp_S & Query, Font1, Brushes.Black, 210 - (Int(Deci1.ToString.Length) * 5) + X, 939)

                    IVA_Imp_S = (Imp_S - Iva_MR) / 100 * FIVA4
                    IVA_Imp_S = Math.Round(IVA_Imp_S, 2, MidpointRounding.AwayFromZero)
                    Deci2 = IVA_Imp_S.ToString.Substring(0, IVA_Imp_S.ToString.IndexOf(",") + 2)
                    If UBound(Split(IVA_Imp_S, ",")) = 1 Then
                        If IVA_Imp_S.ToString.LastIndexOf(",") = IVA_Imp_S.ToString.Length - 2 Then
                            X = 10
                            Query = "0"
                        ElseIf Deci2.LastIndexOf(",") = Deci2.Length - 1 Then
                            X = 20
                            Query = "00"
                        Else
                            Query = ""
                        End If
                    Else
                        X = 0
                        Query = ",00"
                    End If
                    e.Graphics.DrawString(IVA_Imp_S & Query, Font1, Brushes.Black, 300 - (Int(Deci2.ToString.Length) * 5) + X, 939)


                End If

            Next

            ' The total of cell 7 across the four rate groups, drawn at 250 on the totals line.
            Iva_SQ = imp_SQ + Iva_MQ + IimP_MQ + Iva_MR
            Deci1 = Iva_SQ.ToString.Substring(0, Iva_SQ.ToString.IndexOf(",") + 2)
            If UBound(Split(Iva_SQ, ",")) = 1 Then
                If Iva_SQ.ToString.LastIndexOf(",") = Iva_SQ.ToString.Length - 2 Then
                    X = 10
                    Query = "0"
                ElseIf Deci1.LastIndexOf(",") = Deci1.Length - 1 Then
                    X = 20
                    Query = "00"
                Else
                    Query = ""
                End If
            Else
                X = 0
                Query = ",00"
            End If
            e.Graphics.DrawString(Iva_SQ & Query, Font1, Brushes.Black, 250 - (Int(Deci1.ToString.Length) * 5) + X, 807)

            ' The sum of the four rate groups' amounts, drawn at the left of the totals line.
            Dim tot_Imposta As Object = IIva_M + IIva_S + Imp_M + Imp_S
            Deci2 = tot_Imposta.ToString.Substring(0, tot_Imposta.ToString.IndexOf(",") + 2)
            If UBound(Split(tot_Imposta, ",")) = 1 Then
                If tot_Imposta.ToString.LastIndexOf(",") = tot_Imposta.ToString.Length - 2 Then
                    X = 10
                    Query = "0"
                ElseIf Deci2.LastIndexOf(",") = Deci2.Length - 1 Then
                    X = 20
                    Query = "00"
                Else
                    Query = ""
                End If
            Else
                X = 0
                Query = ",00"
            End If
            e.Graphics.DrawString(tot_Imposta & Query, Font1, Brushes.Black, 90 - (Int(Deci2.ToString.Length) * 5) + X, 807)

            ' The document total is the group amounts minus the cell-7 total, plus the three extra
            ' text boxes. Empty boxes count as 0, and the "* 1" turns non-empty text into a
            ' number, so text that is not numeric sends control to the error label.
            Dim TotDoc As Double = tot_Imposta - Iva_SQ + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            DeciTot = TotDoc.ToString.Substring(0, TotDoc.ToString.IndexOf(",") + 2)
            If UBound(Split(TotDoc, ",")) = 1 Then
                If TotDoc.ToString.LastIndexOf(",") = TotDoc.ToString.Length - 2 Then
                    X = 10
                    Query = "0"
                ElseIf DeciTot.LastIndexOf(",") = DeciTot.Length - 1 Then
                    X = 20
                    Query = "00"
                Else
                    Query = ""
                End If
            Else
                X = 0
                Query = ",00"
            End If
            e.Graphics.DrawString(TotDoc & Query, Font1, Brushes.Black, 700 - (Int(TotDoc.ToString.Length) * 5) + X, 807)

            ' The total tax is the sum of the four rounded per-rate taxes.
            Dim Totapag As Double = IVA_M + IVA_S + IVA_Imp_M + IVA_Imp_S
            Deci2 = Totapag.ToString.Substring(0, Totapag.ToString.IndexOf(",") + 2)
            If UBound(Split(Totapag, ",")) = 1 Then
                If Totapag.ToString.LastIndexOf(",") = Totapag.ToString.Length - 2 Then
                    X = 10
                    Query = "0"
                ElseIf Deci2.LastIndexOf(",") = Deci2.Length - 1 Then
                    X = 20
                    Query = "00"
                Else
                    Query = ""
                End If
            Else
                X = 0
                Query = ",00"
            End If
            e.Graphics.DrawString(Totapag & Query, Font1, Brushes.Black, 595 - (Int(Deci2.ToString.Length) * 5) + X, 840)

            Dim tot_X As Object = TotDoc + Totapag
            ' The amount printed at the far right of the second totals line is the value in cell
            ' (1, 0) of DataGridView3, replacing the sum computed just above.
            tot_X = DataGridView3(1, 0).Value
            If UBound(Split(tot_X, ",")) = 1 Then

                X = 20
                Query = ""
            Else
                X = 0
                Query = ",00"
            End If
            e.Graphics.DrawString(tot_X & Query, Font1, Brushes.Black, 700 - (Int(tot_X.ToString.Length) * 5) + X, 840)

            ' The three extra amounts are printed as typed, padded to two decimals by the same
            ' comma rule, at fixed x positions.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    X = 10
                    Query = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    X = 20
                    Query = "00"
                Else
                    Query = ""
                End If
            Else
                X = 0
                Query = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Query, Font1, Brushes.Black, 100, 840)


            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    X = 10
                    Query = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    X = 20
                    Query = "00"
                Else
                    Query = ""
                End If
            Else
                X = 0
                Query = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Query, Font1, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    X = 10
                    Query = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    X = 20
                    Query = "00"
                Else
                    Query = ""
                End If
            Else
                X = 0
                Query = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Query, Font1, Brushes.Black, 430, 840)

            ' fine pagina
            e.HasMorePages = False

            'Azzera le Variabili'
            STARTC = 0
            ' Setting ENDC to 0 means the next print's first window starts at slot 0.
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            For i1 As Integer = 0 To DataGridView1.Rows.Count - 1
                ' NumeroRighe is recounted with the same chunk rule the body uses: (length - 1) \
                ' 35 + 1 slots per row.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(i1).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next i1
            ' The page count rounds up through the small 0.01 offset. With 20 slots per page, 40
            ' slots give Int(2.99) = 2 pages and 41 slots give Int(3.04) = 3.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else
            ' Asking for another page makes the PrintDocument call this handler again, and the
            ' incremented page number moves the slot window forward.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' Closing the connection here also closes the reader used for the invoice lookup, if it is
        ' still open.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

ERR_openSELECT_HEADER:
        ' On a normal run the code reaches this label with no error, skips the report and only
        ' disposes the fonts.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each error adds one line to Error.log in the application folder, with the date,
            ' time, error number, line reported by Erl, form name and description.
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' The connection is closed, which closes any reader left open on it, and the page
            ' fields are put back so the next print starts at the first page.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            RigaI = 0
        Else

        End If
        ' The fonts are disposed on both the normal path and the error path, since both reach this
        ' point.
        Font9.Dispose()
        Font10.Dispose()
        FontGr.Dispose()
        Font1.Dispose()
        Font2.Dispose()
        Font3.Dispose()

    End Sub

End Class
