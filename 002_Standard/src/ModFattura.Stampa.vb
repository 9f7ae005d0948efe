' Draws one page of an invoice for PrintDocument2. The issuer heading comes from the database, and
' everything else comes from this form's controls and DataGridView1. Each call prints up to 20
' grid rows. It then either asks for another page or, on the last page, computes per-rate totals
' and draws the totals band. The fields STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe and
' RIGHEfatte carry paging state between calls, so they must hold their start values before
' printing begins; the last page writes those start values back for the next run.
Imports System.Drawing.Printing
Imports System.Math
Imports System.IO
Imports System.Drawing
Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Until the heading is drawn, a failing statement is skipped and drawing goes on with
        ' whatever values are already set, so a failed database read leaves gaps in the heading
        ' instead of stopping the page.
        On Error Resume Next
        Dim Rx As Integer
        Dim Add As String
        Dim cmd As New OleDb.OleDbCommand
        ' The connection is opened only if it is closed, and it is closed again at the end of a
        ' normal page, so each page opens and closes it once.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        cmd.Connection = objConnection
        Rx = 0

        ' The names do not match the sizes: font9 and font12 are both 10 point, font7 is 8 point,
        ' font10 is 11 point bold and font5 is 7 point bold.
        Dim font7 As New Font("Arial", 8)
        Dim font9 As New Font("Arial", 10)
        Dim font10 As New Font("Arial", 11, FontStyle.Bold)
        Dim font12 As New Font("Arial", 10)
        Dim font100 As New Font("Arial", 16, FontStyle.Bold)
        Dim font5 As New Font("Arial", 7, FontStyle.Bold)

        ' The image held in My.Forms.ArcImg.PictureBox1 is stretched over an 800 by 1200 area
        ' first, so every later string is drawn on top of it.
        e.Graphics.DrawImage(My.Forms.ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        Dim Key As Integer
        Dim sqlquery, myString, Logo As String
        Dim cmd2 As OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        Dim dr2 As OleDb.OleDbDataReader


        Dim Talloni As Point
        Dim Tcentro As Point
        Dim Tbasso As Point
        Dim Tdestro As Point

        '----------------------------load key
        sqlquery = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione =?)"
        ' OleDb matches ? placeholders by position, not by name, so the three parameters must be
        ' added in the same order as Numero, Anno and Numerazione appear in the query.
        cmd2 = New OleDb.OleDbCommand(sqlquery, objConnection)
        cmd2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd2.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        dr2 = cmd2.ExecuteReader
        dr2.Read()
        ' If no invoice matches, reading the first column fails, Resume Next skips the assignment
        ' and Key keeps its initial value of 0.
        Key = CInt(dr2(0))
        dr2.Close()
        '--------------------------------
        myString = "Select * FROM IntestazioneFattura Where Fattura=" & CStr(Key)
        ' Key is an Integer, so only digits are concatenated; the first IntestazioneFattura row
        ' for that invoice supplies every heading field below, by column index.
        cmd = New OleDb.OleDbCommand(myString, objConnection)
        dr = cmd.ExecuteReader
        dr.Read()

        ' Column 10 holds a file path, and the layout depends on whether that file exists at print
        ' time, not on whether the column is filled.
        Logo = CStr(dr(10))
        If IO.File.Exists(Logo) Then
            ' Disposing the image right after drawing releases the file that Image.FromFile keeps
            ' open.
            Dim LogoImg As Image = Image.FromFile(Logo)
            e.Graphics.DrawImage(LogoImg, 40, 10, 200, 100)
            LogoImg.Dispose()
            ' With a logo, the heading sits under it in 7 point bold, starting at y 111 with 10
            ' units between lines.
            Add = (dr(1).ToString)
            e.Graphics.DrawString(Add, font5, Brushes.Black, 40, 111)
            Add = dr(2).ToString & "   N° " & dr(3).ToString
            e.Graphics.DrawString(Add, font5, Brushes.Black, 40, 121)
            Add = "CAP " & dr(4).ToString & " - " & dr(5).ToString & " - " & dr(6).ToString
            e.Graphics.DrawString(Add, font5, Brushes.Black, 40, 131)
            ' Both columns 7 and 8 filled gives "Piva x - CF y". An empty column 8 gives "Piva"
            ' with column 7 alone, even if column 7 is empty too. Otherwise only "CF" with column
            ' 8 is printed.
            If dr(7).ToString <> "" And dr(8).ToString <> "" Then
                Add = "Piva " & dr(7).ToString & " - CF " & dr(8).ToString
            Else
                If dr(8).ToString = "" Then
                    Add = "Piva " & dr(7).ToString
                Else
                    Add = "CF " & dr(8).ToString
                End If
            End If
            e.Graphics.DrawString(Add, font5, Brushes.Black, 40, 141)
            If dr(9).ToString <> "" Then
                Add = "Reg. Sanità N° " & dr(9).ToString
                e.Graphics.DrawString(Add, font5, Brushes.Black, 40, 151)
            End If
        Else
            ' Without a logo, the same fields are drawn larger, in 11 point bold from y 20 with 25
            ' units between lines.
            Add = (dr(1).ToString)
            e.Graphics.DrawString(Add, font10, Brushes.Black, 40, 20)
            Add = dr(2).ToString & "   N° " & dr(3).ToString
            e.Graphics.DrawString(Add, font10, Brushes.Black, 40, 45)
            Add = "CAP " & dr(4).ToString & " - " & dr(5).ToString & " - " & dr(6).ToString
            e.Graphics.DrawString(Add, font10, Brushes.Black, 40, 70)
            If dr(7).ToString <> "" And dr(8).ToString <> "" Then
                Add = "Piva " & dr(7).ToString & " - CF " & dr(8).ToString
            Else
                If dr(8).ToString = "" Then
                    Add = "Piva " & dr(7).ToString
                Else
                    Add = "CF " & dr(8).ToString
                End If
            End If
            e.Graphics.DrawString(Add, font10, Brushes.Black, 40, 95)
            If dr(9).ToString <> "" Then
                Add = "Reg. Sanità N° " & dr(9).ToString
                e.Graphics.DrawString(Add, font10, Brushes.Black, 40, 115)
            End If
        End If

        ' The test reads column 15 with trailing spaces removed, while the printed text comes from
        ' column 12; both layouts put this line at y 135.
        If dr(15).ToString.TrimEnd(" "c) <> "" Then
            Add = "REA N° " & dr(12).ToString
            e.Graphics.DrawString(Add, font9, Brushes.Black, 40, 135)
        End If
        dr.Close()
        ' From here on, an error jumps straight to L0, skipping the rest of the drawing, the
        ' paging update and the connection close.
        On Error GoTo L0
        'DESTINATARIO
        Add = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        ' The recipient block at x 450, from y 40 to 80, is built from the form's text boxes, not
        ' from the database.
        e.Graphics.DrawString(Add, font9, Brushes.Black, 450, 40)
        ' CheckBox3 adds a "Via " prefix; otherwise TextBox4 is printed as typed.
        If CheckBox3.Checked = True Then
            Add = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        Else
            Add = TextBox4.Text & " N° " & TextBox5.Text
        End If
        e.Graphics.DrawString(Add, font9, Brushes.Black, 450, 60)
        Add = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Add, font9, Brushes.Black, 450, 80)
        'PIE PAGINA
        Add = TextBox8.Text
        ' These two boxes share the header row at y 175 with the document label, number, date and
        ' page counter.
        e.Graphics.DrawString(Add, font9, Brushes.Black, 505, 175)
        Add = TextBox9.Text
        e.Graphics.DrawString(Add, font7, Brushes.Black, 640, 175)

        'TESTATA
        Dim Password As Date = (CStr(Me.GIORNO) & "/" & ComboBox9.Text & "/" & ComboBox1.Text)
        Add = "Fattura"
        e.Graphics.DrawString(Add, font9, Brushes.Black, 40, 175)

        ' For years before 2013 the number is printed as number/series at a fixed x of 210; from
        ' 2013 on, the year goes between them. Only a single space in ComboBox10 counts as no
        ' series, so an empty text still gets the slash.
        If Int(ComboBox1.Text) < 2013 Then
            'old
            If ComboBox10.Text <> " " Then
                Add = ComboBox7.Text & "/" & ComboBox10.Text
            Else
                Add = ComboBox7.Text
            End If
            e.Graphics.DrawString(Add, font9, Brushes.Black, 210, 175)
        Else
            If ComboBox10.Text <> " " Then
                Add = ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox10.Text
            Else
                Add = ComboBox7.Text & "/" & ComboBox1.Text
            End If
            ' x moves left by 5 per character so that longer numbers end near the same place; a
            ' nine-character number starts at 210 - 45 = 165.
            e.Graphics.DrawString(Add, font9, Brushes.Black, 210 - (Add.Length * 5), 175)
        End If

        ' Password is built from GIORNO, ComboBox9 and ComboBox1 joined by slashes and converted
        ' to Date under the current culture; assigning it to Add turns it back into that culture's
        ' short date text.
        Add = Password
        e.Graphics.DrawString(Add, font9, Brushes.Black, 280, 175)
        ' Prints a counter such as "2/3", built from the current page number and the page count.
        Add = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Add, font9, Brushes.Black, 375, 175)


        Add = ComboBox4.Text
        e.Graphics.DrawString(Add, font9, Brushes.Black, 40, 240)
        ' The TextBox23 line sits above ComboBox4's text, at y 205 against 240.
        If TextBox23.Text <> "" Then
            Add = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(Add, font9, Brushes.Black, 40, 205)
        End If

        ' This label shares the y 205 row with the TextBox23 line, at x 265.
        If CheckBox4.Checked = True Then 'iva per cassa 

            Add = "Iva per Cassa"
            e.Graphics.DrawString(Add, font9, Brushes.Black, 265, 205)
        End If

        ' The exemption line, combining ComboBox6 and TextBox13, is printed only while ComboBox6
        ' is visible on the form.
        If ComboBox6.Visible = True Then
            Add = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Add, font9, Brushes.Black, 40, 963)
        End If

        ' The image fills a 50 by 30 box at x 200, y 1000, and the four lines that follow trace
        ' the edges of that same box.
        If CheckBox5.Checked = True Then
            Add = "Prodotto con marcatura"
            e.Graphics.DrawString(Add, font9, Brushes.Black, 40, 1010)
            e.Graphics.DrawImage(Me.PictureBox7.Image, 200, 1000, 50, 30) '50;30
            Talloni = New Point(200, 1000)
            Tcentro = New Point(250, 1000)
            Tbasso = New Point(250, 1030)
            Tdestro = New Point(200, 1030)

            e.Graphics.DrawLine(Pens.Black, Talloni, Tcentro)
            e.Graphics.DrawLine(Pens.Black, Tcentro, Tbasso)
            e.Graphics.DrawLine(Pens.Black, Tbasso, Tdestro)
            e.Graphics.DrawLine(Pens.Black, Tdestro, Talloni)
        End If

        'Print Descrizione Prodotti
        If NumPagParziale >= NumPagine Then
            ' The last page takes every remaining row, from the previous ENDC up to NumeroRighe;
            ' any other page takes the next 20. Example: 45 rows print as rows 0-19, then 20-39,
            ' then 40-44.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' Each row's y is 280 + K*25 - (page-1)*500, so each page's first row lands at 280; on
        ' page 2, row K=20 gives 280 + 500 - 500 = 280.
        For K = STARTC To ENDC - 1
            ' RIGHEfatte holds one past the last row drawn, so this test is true only while fewer
            ' than NumeroRighe rows have been printed.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' A column 1 value of "0" leaves the column 0 and 1 text out. Other values move
                ' left by 5 per character of column 1, so they end near x 460.
                If DataGridView1.Rows(K).Cells(1).Value <> "0" Then
                    e.Graphics.DrawString(DataGridView1.Rows(K).Cells(0).Value & " " & DataGridView1.Rows(K).Cells(1).Value, font9, Brushes.Black, 460 - CInt(DataGridView1.Rows(K).Cells(1).Value.ToString.Length) * 5, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If
                e.Graphics.DrawString(DataGridView1.Rows(K).Cells(2).Value, font9, Brushes.Black, 40, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' Descriptions longer than 36 characters switch to the 8 point font so they fit.
                If DataGridView1.Rows(K).Cells(3).Value.ToString.Length > 36 Then
                    e.Graphics.DrawString(DataGridView1.Rows(K).Cells(3).Value, font7, Brushes.Black, 148, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))
                Else
                    e.Graphics.DrawString(DataGridView1.Rows(K).Cells(3).Value, font9, Brushes.Black, 148, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If
                ' The comma tests assume the current culture writes decimals with a comma. A value
                ' with exactly one comma gets Rx 20 and no suffix, and one with no comma gets
                ' ",00" and Rx 0. Example: "12,5" is drawn as is at 580 - 20 + 20 = 580, while
                ' "12" becomes "12,00" at 580 - 10 = 570.
                If UBound(Microsoft.VisualBasic.Split(DataGridView1.Rows(K).Cells(4).Value.ToString, ",")) = 1 Then
                    Rx = 20 : Add = ""
                Else
                    Rx = 0 : Add = ",00"

                End If
                ' A value of "0,00" is left blank on the page.
                If DataGridView1.Rows(K).Cells(4).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(K).Cells(4).Value & Add, font9, Brushes.Black, 580 - (CInt(DataGridView1.Rows(K).Cells(4).Value.ToString.Length) * 5) + Rx, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If

                ' Applies the same padding rule as the previous column, aligned around x 700.
                If UBound(Microsoft.VisualBasic.Split(DataGridView1.Rows(K).Cells(5).Value.ToString, ",")) = 1 Then
                    Rx = 20 : Add = ""
                Else
                    Rx = 0 : Add = ",00"

                End If
                If DataGridView1.Rows(K).Cells(5).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(K).Cells(5).Value & Add, font9, Brushes.Black, 700 - (CInt(DataGridView1.Rows(K).Cells(5).Value.ToString.Length) * 5) + Rx, 280 + (K * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If

                ' Recorded after each row so the guard above, on this and later pages, knows how
                ' many rows are done.
                RIGHEfatte = K + 1 'aggiunto 28-01-2014

            End If
        Next

        Dim DOUBLEdb As Double
        Dim IVA1tot, IVA2tot, IVA3tot, IVA4tot As Double
        Dim TotC1 As Double
        Dim TotC2 As Double
        Dim TotC3 As Double
        Dim TotC4 As Double
        Dim TotF1 As Double
        Dim TotF2 As Double
        Dim TotF3 As Double
        Dim TotF4 As Double
        Dim Tot As Double
        Dim DBstr As String
        Dim IMPOstr As String
        Dim ivap As Double
        Dim IVAPstr As String
        Dim Imponibile As Object

        ' Totals are drawn only on the last page; earlier pages go straight to requesting another
        ' page.
        If NumPagParziale >= NumPagine Then
            IVA1tot = 0 : IVA2tot = 0 : IVA3tot = 0 : IVA4tot = 0
            TotC1 = 0 : TotC2 = 0 : TotC3 = 0 : TotC4 = 0
            Tot = 0 : TotF1 = 0 : TotF2 = 0 : TotF3 = 0 : TotF4 = 0
            IMPOstr = "" : IVAPstr = ""
            ' Every grid row is summed, not only this page's. The column 6 text picks the band:
            ' column 5 adds to that band's IVA1tot to IVA4tot and column 7 to its TotF1 to TotF4.
            ' A row matching none of FIVA1 to FIVA4 adds only to Tot, and when two of them are
            ' equal the first matching Case wins.
            For R = 0 To DataGridView1.RowCount - 1
                ' Iva 1
                Select Case DataGridView1.Rows(R).Cells(6).Value.ToString
                    Case FIVA1
                        IVA1tot = IVA1tot + DataGridView1.Rows(R).Cells(5).Value
                        TotF1 = TotF1 + DataGridView1.Rows(R).Cells(7).Value
                    Case FIVA2
                        ' Iva 2
                        IVA2tot = IVA2tot + DataGridView1.Rows(R).Cells(5).Value
                        TotF2 = TotF2 + DataGridView1.Rows(R).Cells(7).Value
                    Case FIVA3
                        ' Iva 3
                        IVA3tot = IVA3tot + DataGridView1.Rows(R).Cells(5).Value
                        TotF3 = TotF3 + DataGridView1.Rows(R).Cells(7).Value
                    Case FIVA4
                        ' Iva 4
                        IVA4tot = IVA4tot + DataGridView1.Rows(R).Cells(5).Value
                        TotF4 = TotF4 + DataGridView1.Rows(R).Cells(7).Value
                End Select

                ' After the loop, Tot is replaced by the sum of TotF1 to TotF4, so rows outside
                ' the four bands do not reach the printed total.
                Tot = Tot + DataGridView1.Rows(R).Cells(7).Value
                '-------------------------------------------------



                If R = ENDC - 1 Then
                    'IVA 1
                    IMPOstr = (IVA1tot).ToString.Substring(0, (IVA1tot).ToString.IndexOf(",") + 2)
                    ' This block runs inside the loop on the iteration where R equals ENDC - 1,
                    ' which on the last page is the final row, so all sums are complete. The text
                    ' taken just before ends one digit after the comma. One decimal digit gets "0"
                    ' and Rx 10 ("12,5" becomes "12,50"), no comma gets ",00" and Rx 0, and two or
                    ' more decimals are drawn as they are.
                    If UBound(Microsoft.VisualBasic.Split(IVA1tot, ",")) = 1 Then
                        If IVA1tot.ToString.LastIndexOf(",") = IVA1tot.ToString.Length - 2 Then
                            Rx = 10 : Add = "0"
                        Else
                            If IMPOstr.LastIndexOf(",") = IMPOstr.Length - 1 Then
                                Rx = 20 : Add = "00"
                            Else
                                Add = ""
                            End If
                        End If

                    Else
                        Rx = 0 : Add = ",00"
                    End If

                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, font9, Brushes.Black, 54, 873)
                    ' x uses the cut-down text's length. For 1234,5 the text "1234,5" has 6
                    ' characters, giving 210 - 30 + 10 = 190. For a whole 1500, IndexOf returns
                    ' -1, so the text is just "1" and x is 210 - 5 + 0 = 205.
                    e.Graphics.DrawString(IVA1tot & Add, font9, Brushes.Black, 210 - (CInt(IMPOstr.ToString.Length) * 5) + Rx, 873)
                    Rx = 0
                    ' The first band's rate is read from Principale.IVA1.Text, while bands 2 to 4
                    ' multiply by FIVA2 to FIVA4. Example: IVA1tot 1000, TotF1 200 and a rate of
                    ' 22 give 800 / 100 * 22 = 176.
                    TotC1 = ((IVA1tot - TotF1) / 100) * Principale.IVA1.Text

                    ' Halves are rounded away from zero to two decimals before formatting, so
                    ' 0,125 becomes 0,13 and not the banker's 0,12.
                    TotC1 = Round(TotC1, 2, MidpointRounding.AwayFromZero)
                    IVAPstr = (TotC1).ToString.Substring(0, (TotC1).ToString.IndexOf(",") + 2)

                    If UBound(Microsoft.VisualBasic.Split(TotC1, ",")) = 1 Then
                        If TotC1.ToString.LastIndexOf(",") = TotC1.ToString.Length - 2 Then
                            Rx = 10 : Add = "0"
                        Else
                            If IVAPstr.LastIndexOf(",") = IVAPstr.Length - 1 Then
                                Rx = 20 : Add = "00"
                            Else
                                Add = ""
                            End If
                        End If
                    Else
                        Rx = 0 : Add = ",00"
                    End If


                    e.Graphics.DrawString(TotC1 & Add, font9, Brushes.Black, 300 - CInt((TotC1).ToString.Length) * 5 + Rx, 873)

                    'fine iva 1
                    'inizio iva 2
                    DBstr = (IVA2tot).ToString.Substring(0, (IVA2tot).ToString.IndexOf(",") + 2)

                    If UBound(Microsoft.VisualBasic.Split(IVA2tot, ",")) = 1 Then
                        If IVA2tot.ToString.LastIndexOf(",") = IVA2tot.ToString.Length - 2 Then
                            Rx = 10 : Add = "0"
                        Else
                            If DBstr.LastIndexOf(",") = DBstr.Length - 1 Then
                                Rx = 20 : Add = "00"
                            Else
                                Add = ""
                            End If
                        End If
                    Else
                        Rx = 0 : Add = ",00"
                    End If


                    ' Bands 2 to 4 repeat the first band's steps at y 895, 917 and 939. Their
                    ' percent labels carry no ComboBox6 text, and their tax x uses the cut-down
                    ' text's length instead of the full length used for band 1.
                    e.Graphics.DrawString(FIVA2 & "%", font9, Brushes.Black, 97, 895)

                    e.Graphics.DrawString(IVA2tot & Add, font9, Brushes.Black, 210 - (CInt(DBstr.ToString.Length) * 5) + Rx, 895)

                    TotC2 = ((IVA2tot - TotF2) / 100) * FIVA2

                    TotC2 = Round(TotC2, 2, MidpointRounding.AwayFromZero)
                    IVAPstr = (TotC2).ToString.Substring(0, (TotC2).ToString.IndexOf(",") + 2)


                    If UBound(Microsoft.VisualBasic.Split(TotC2, ",")) = 1 Then
                        If TotC2.ToString.LastIndexOf(",") = TotC2.ToString.Length - 2 Then
                            Rx = 10 : Add = "0"
                        Else
                            If IVAPstr.LastIndexOf(",") = IVAPstr.Length - 1 Then
                                Rx = 20 : Add = "00"
                            Else
                                Add = ""
                            End If
                        End If
                    Else
                        Rx = 0 : Add = ",00"
                    End If

                    e.Graphics.DrawString(TotC2 & Add, font9, Brushes.Black, 300 - CInt((IVAPstr).ToString.Length) * 5 + Rx, 895)
                    'fine iva 2
                    'inizio iva 3
                    IMPOstr = ((IVA3tot).ToString.Substring(0, (IVA3tot).ToString.IndexOf(",") + 2))
                    If UBound(Microsoft.VisualBasic.Split(IVA3tot, ",")) = 1 Then
                        If IVA3tot.ToString.LastIndexOf(",") = IVA3tot.ToString.Length - 2 Then
                            Rx = 10 : Add = "0"
                        Else
                            If IMPOstr.LastIndexOf(",") = IMPOstr.Length - 1 Then
                                Rx = 20 : Add = "00"
                            Else
                                Add = ""
                            End If
                        End If
                    Else
                        Rx = 0 : Add = ",00"
                    End If


                    e.Graphics.DrawString(FIVA3 & "%", font9, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(IVA3tot & Add, font9, Brushes.Black, 210 - (CInt(IMPOstr.ToString.Length) * 5) + Rx, 917)

                    TotC3 = ((IVA3tot - TotF3) / 100) * FIVA3

                    TotC3 = Round(TotC3, 2, MidpointRounding.AwayFromZero)

                    IVAPstr = ((TotC3).ToString.Substring(0, (TotC3).ToString.IndexOf(",") + 2))
                    If UBound(Microsoft.VisualBasic.Split(TotC3, ",")) = 1 Then
                        If TotC3.ToString.LastIndexOf(",") = TotC3.ToString.Length - 2 Then
                            Rx = 10 : Add = "0"
                        Else
                            If IVAPstr.LastIndexOf(",") = IVAPstr.Length - 1 Then
                                Rx = 20 : Add = "00"
                            Else
                                Add = ""
                            End If
                        End If
                    Else
                        Rx = 0 : Add = ",00"
                    End If

                    e.Graphics.DrawString(TotC3 & Add, font9, Brushes.Black, 300 - CInt((IVAPstr).ToString.Length) * 5 + Rx, 917)
                    'fine IVA 3
                    'inizio IVA 4
                    DBstr = ((IVA4tot).ToString.Substring(0, (IVA4tot).ToString.IndexOf(",") + 2))
                    If UBound(Microsoft.VisualBasic.Split(DBstr, ",")) = 1 Then
                        If IVA4tot.ToString.LastIndexOf(",") = IVA4tot.ToString.Length - 2 Then
                            Rx = 10 : Add = "0"
                        Else
                            If DBstr.LastIndexOf(",") = DBstr.Length - 1 Then
                                Rx = 20 : Add = "00"
                            Else
                                Add = ""
                            End If
                        End If
                    Else
                        Rx = 0 : Add = ",00"
                    End If


                    e.Graphics.DrawString(FIVA4 & "%", font9, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(IVA4tot & Add, font9, Brushes.Black, 210 - (CInt(DBstr.ToString.Length) * 5) + Rx, 939)


                    TotC4 = ((IVA4tot - TotF4) / 100) * FIVA4


                    TotC4 = Round(TotC4, 2, MidpointRounding.AwayFromZero)
                    IVAPstr = ((TotC4).ToString.Substring(0, (TotC4).ToString.IndexOf(",") + 2))

                    If UBound(Microsoft.VisualBasic.Split(TotC4, ",")) = 1 Then
                        If TotC4.ToString.LastIndexOf(",") = TotC4.ToString.Length - 2 Then
                            Rx = 10 : Add = "0"
                        Else
                            If IVAPstr.LastIndexOf(",") = IVAPstr.Length - 1 Then
                                Rx = 20 : Add = "00"
                            Else
                                Add = ""
                            End If
                        End If
                    Else
                        Rx = 0 : Add = ",00"

                    End If

                    e.Graphics.DrawString(TotC4 & Add, font9, Brushes.Black, 300 - CInt((IVAPstr).ToString.Length) * 5 + Rx, 939)

                End If

            Next

            '-----------------------------------

            Tot = TotF1 + TotF2 + TotF3 + TotF4
            DBstr = ((Tot).ToString.Substring(0, (Tot).ToString.IndexOf(",") + 2))
            If UBound(Microsoft.VisualBasic.Split(Tot, ",")) = 1 Then

                If Tot.ToString.LastIndexOf(",") = Tot.ToString.Length - 2 Then
                    Rx = 10 : Add = "0"
                Else
                    If DBstr.LastIndexOf(",") = DBstr.Length - 1 Then
                        Rx = 20 : Add = "00"
                    Else
                        Add = ""
                    End If
                End If
            Else
                Rx = 0 : Add = ",00"
            End If

            ' Tot is aligned around x 250 on the y 807 totals row, beside the taxable amount near
            ' 90 and the value near 700.
            e.Graphics.DrawString(Tot & Add, font9, Brushes.Black, 250 - CInt((DBstr).ToString.Length) * 5 + Rx, 807) 'Totale documento

            ' Imponibile is an Object holding the Double sum, so the Substring, Split and length
            ' calls below work on its text form.
            Imponibile = IVA1tot + IVA2tot + IVA3tot + IVA4tot

            IMPOstr = ((Imponibile).ToString.Substring(0, (Imponibile).ToString.IndexOf(",") + 2))

            If UBound(Microsoft.VisualBasic.Split(Imponibile, ",")) = 1 Then
                If Imponibile.ToString.LastIndexOf(",") = Imponibile.ToString.Length - 2 Then
                    Rx = 10 : Add = "0"
                Else
                    If IMPOstr.LastIndexOf(",") = IMPOstr.Length - 1 Then
                        Rx = 20 : Add = "00"
                    Else
                        Add = ""
                    End If
                End If
            Else
                Rx = 0 : Add = ",00"
            End If

            e.Graphics.DrawString(Imponibile & Add, font9, Brushes.Black, 90 - CInt((IMPOstr).ToString.Length) * 5 + Rx, 807) 'imponibile

            ' Multiplying the text boxes by 1 forces numeric conversion. An empty box counts as 0;
            ' a non-numeric box raises an error and sends the page to L0 before the totals are
            ' finished. Example: a taxable total of 100, a column-7 total of 10 and boxes of 1, 2
            ' and 3 give 96.
            DOUBLEdb = Imponibile - Tot + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)

            IVAPstr = ((DOUBLEdb).ToString.Substring(0, (DOUBLEdb).ToString.IndexOf(",") + 2))

            If UBound(Microsoft.VisualBasic.Split(DOUBLEdb, ",")) = 1 Then
                If DOUBLEdb.ToString.LastIndexOf(",") = DOUBLEdb.ToString.Length - 2 Then
                    Rx = 10 : Add = "0"
                Else
                    If IVAPstr.LastIndexOf(",") = IVAPstr.Length - 1 Then
                        Rx = 20 : Add = "00"
                    Else
                        Add = ""
                    End If
                End If
            Else
                Rx = 0 : Add = ",00"
            End If


            ' This value is aligned around x 700 on the same y 807 row, using the full text length
            ' of DOUBLEdb.
            e.Graphics.DrawString(DOUBLEdb & Add, font9, Brushes.Black, 700 - CInt((DOUBLEdb).ToString.Length) * 5 + Rx, 807) 'sconto merce

            'calcolo iva
            ivap = TotC1 + TotC2 + TotC3 + TotC4

            ' ivap sums the four rounded band taxes, so the printed tax matches the sum of the
            ' per-band amounts shown above.
            IVAPstr = ivap.ToString.Substring(0, (ivap).ToString.IndexOf(",") + 2)


            If UBound(Microsoft.VisualBasic.Split(ivap, ",")) = 1 Then
                If ivap.ToString.LastIndexOf(",") = ivap.ToString.Length - 2 Then
                    Rx = 10 : Add = "0"
                Else
                    If IVAPstr.LastIndexOf(",") = IVAPstr.Length - 1 Then
                        Rx = 20 : Add = "00"
                    Else
                        Add = ""
                    End If
                End If
            Else
                Rx = 0 : Add = ",00"
            End If

            e.Graphics.DrawString(ivap & Add, font9, Brushes.Black, 595 - CInt(IVAPstr.ToString.Length) * 5 + Rx, 840) 'IVA

            Imponibile = DOUBLEdb + ivap
            ' The printed grand total comes from column 1 of the first row of DataGridView3; the
            ' sum assigned just before is replaced and is not drawn.
            Imponibile = DataGridView3.Item(1, 0).Value
            ' This is a single-line If: both statements after Then run when the text has exactly
            ' one comma, and both after Else run otherwise.
            If UBound(Microsoft.VisualBasic.Split(Imponibile, ",")) = 1 Then Rx = 20 : Add = "" Else Rx = 0 : Add = ",00"
            e.Graphics.DrawString(Imponibile & Add, font9, Brushes.Black, 700 - (CInt(Imponibile.ToString.Length) * 5) + Rx, 840) 'TOTALE DOC.IVA COMPRESA

            ' The three boxes at x 100, 250 and 430 on y 840 are printed as typed, with "0", "00"
            ' or ",00" appended by the same rule; their x stays fixed whatever Rx becomes.
            If UBound(Microsoft.VisualBasic.Split(CStr(TextBox15.Text), ",")) = 1 Then
                If CStr(TextBox15.Text).LastIndexOf(",") = CStr(TextBox15.Text).Length - 2 Then
                    Rx = 10 : Add = "0"
                Else
                    If CStr(TextBox15.Text).LastIndexOf(",") = CStr(TextBox15.Text).Length - 1 Then
                        Rx = 20 : Add = "00"

                    Else
                        Add = ""
                    End If
                End If
            Else
                Rx = 0 : Add = ",00"
            End If


            e.Graphics.DrawString(CStr(TextBox15.Text) & Add, font9, Brushes.Black, 100, 840)

            If UBound(Microsoft.VisualBasic.Split(CStr(TextBox16.Text), ",")) = 1 Then
                If CStr(TextBox16.Text).LastIndexOf(",") = CStr(TextBox16.Text).Length - 2 Then
                    Rx = 10 : Add = "0"
                Else
                    If CStr(TextBox16.Text).LastIndexOf(",") = CStr(TextBox16.Text).Length - 1 Then
                        Rx = 20 : Add = "00"

                    Else
                        Add = ""
                    End If
                End If
            Else
                Rx = 0 : Add = ",00"
            End If

            e.Graphics.DrawString(CStr(TextBox16.Text) & Add, font9, Brushes.Black, 250, 840)

            If UBound(Microsoft.VisualBasic.Split(CStr(TextBox17.Text), ",")) = 1 Then
                If CStr(TextBox17.Text).LastIndexOf(",") = CStr(TextBox17.Text).Length - 2 Then
                    Rx = 10 : Add = "0"
                Else
                    If CStr(TextBox17.Text).LastIndexOf(",") = CStr(TextBox17.Text).Length - 1 Then
                        Rx = 20 : Add = "00"

                    Else
                        Add = ""
                    End If
                End If
            Else
                Rx = 0 : Add = ",00"
            End If

            e.Graphics.DrawString(CStr(TextBox17.Text) & Add, font9, Brushes.Black, 430, 840)

            'fine banda sconti

            e.HasMorePages = False

            ' Resets paging to its start state for the next print run: page 1, no rows done, and a
            ' page count of Int(1 + rows/20 - 0.01). Example: 20 rows give 1 page, 21 give 2, 40
            ' give 2 and 0 rows give 0.
            STARTC = 0 : ENDC = 0
            NumPagParziale = 1 : NumeroRighe = DataGridView1.Rows.Count : NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01)) : RIGHEfatte = 0

        Else
            ' Returning with HasMorePages True makes the print run raise PrintPage again, and the
            ' higher counter moves the next page's row window and y offset.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1

        End If

        ' The connection is closed only on the normal path; an error that jumps to L0 leaves it
        ' open.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

L0:
        ' L0 is reached both normally and by an error jump, so the six fonts are freed on either
        ' path.
        font7.Dispose() : font9.Dispose() : font10.Dispose() : font12.Dispose() : font100.Dispose() : font5.Dispose()
        ' Any error is shown to the user in a message box and appended to Error.log in the
        ' application's startup folder, with the time, error number and description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\" & "Error.log"
            System.IO.File.AppendAllText(myFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If


    End Sub

End Class
