' Draws one invoice page each time PrintDocument2 raises PrintPage. It combines company data read
' from the DatiFatture table, customer and document fields typed on the form, and the rows of
' DataGridView1. Pagination lives in form-level state shared between calls: STARTC and ENDC bound
' the slice of up to 20 rows drawn on the current page, NumPagParziale and NumPagine give the page
' counter, and RIGHEfatte counts the rows already drawn. On the last page it totals the rows by
' the four rates FIVA1 to FIVA4, draws the summary block, and resets the shared state so the next
' print job starts again at row 0 on page 1.
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.IO.Compression
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Web.Mail
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices

Partial Public Class FatturePAFast
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each call draws one page at fixed coordinates on an 800 by 1200 layout. The call sets
    ''' e.HasMorePages only when it reaches the final branch without an error, so the print loop
    ''' calls it again for each following page.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        On Error Resume Next

        Dim testo As String
        Dim cmd23 As New OleDbCommand
        ' The shared connection is closed at the end of every page, so each page opens it again
        ' here before querying.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd23.Connection = objConnection
        Dim riga_scritte4 As OleDbDataReader
        Dim ColWidth As Integer
        Dim Append As String
        Dim WrHieFont As New System.Drawing.Font("Arial", 8)
        Dim WdtFontPageNum As New System.Drawing.Font("Arial", 10)
        Dim WdtFontCliente As New System.Drawing.Font("Arial", 11, FontStyle.Bold)
        Dim WdtFontEntete As New System.Drawing.Font("Arial", 10)
        Dim WdtFont15 As New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        Dim WdtFontPiva As New System.Drawing.Font("Arial", 7, FontStyle.Bold)

        ColWidth = 0
        ' The background image from ArcImg is drawn first and stretched to the full 800 by 1200
        ' area, so all later text is printed on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        Dim selectComand1, LogoFatture As String
        ' From here on, any error jumps to L0. That skips setting HasMorePages. Before this line,
        ' errors such as opening the connection or drawing the background are skipped silently.
        On Error GoTo L0
        ' Only the first row of DatiFatture is read. Its columns are used by position: column 10
        ' holds the logo path, columns 1 to 9 and 15 give the header lines.
        selectComand1 = "Select * FROM DatiFatture "
        cmd23 = New OleDbCommand(selectComand1, objConnection)
        riga_scritte4 = cmd23.ExecuteReader
        riga_scritte4.Read()
        LogoFatture = riga_scritte4.Item(10)

        ' If the logo file exists, the logo fills the top-left corner and the company lines follow
        ' below it in 7 pt bold, starting at y 111 and spaced 10 apart. Otherwise the same lines
        ' are drawn larger, in 11 pt bold from y 20 and spaced 25 apart.
        If System.IO.File.Exists(LogoFatture) Then
            Dim logoImg As Image = Image.FromFile(LogoFatture)
            e.Graphics.DrawImage(logoImg, 40, 10, 200, 100)
            logoImg.Dispose()

            testo = riga_scritte4.Item(1).ToString
            e.Graphics.DrawString(testo, WdtFontPiva, Brushes.Black, 40, 111)

            testo = riga_scritte4.Item(2).ToString & "   N° " & riga_scritte4.Item(3).ToString
            e.Graphics.DrawString(testo, WdtFontPiva, Brushes.Black, 40, 121)

            testo = "CAP " & riga_scritte4.Item(4).ToString & " - " & riga_scritte4.Item(5).ToString & " - " & riga_scritte4.Item(6).ToString
            e.Graphics.DrawString(testo, WdtFontPiva, Brushes.Black, 40, 131)

            ' Three cases decide the tax-ID line. With both column 7 and column 8 filled, both are
            ' printed. With column 8 empty, only the Piva part is printed. Otherwise only the CF
            ' part is printed. Because this uses And rather than AndAlso, both sides are evaluated
            ' each time.
            If riga_scritte4.Item(7).ToString().ToString.TrimEnd(" ") <> "" And riga_scritte4.Item(8).ToString().ToString.TrimEnd(" ") <> "" Then
                testo = "Piva " & riga_scritte4.Item(7).ToString & " - CF " & riga_scritte4.Item(8).ToString
            ElseIf riga_scritte4.Item(8).ToString().ToString.TrimEnd(" ") = "" Then
                testo = "Piva " & riga_scritte4.Item(7).ToString
            Else
                testo = "CF " & riga_scritte4.Item(8).ToString
            End If
            e.Graphics.DrawString(testo, WdtFontPiva, Brushes.Black, 40, 141)
            ' The registration line is drawn only when column 9 is not empty. If it is empty, the
            ' 10-unit gap under the tax-ID line stays blank.
            If riga_scritte4.Item(9).ToString <> "" Then
                testo = "Reg. Sanità N° " & riga_scritte4.Item(9).ToString
                e.Graphics.DrawString(testo, WdtFontPiva, Brushes.Black, 40, 151)
            End If
        Else
            testo = riga_scritte4.Item(1).ToString
            e.Graphics.DrawString(testo, WdtFontCliente, Brushes.Black, 40, 20)

            testo = riga_scritte4.Item(2).ToString & "   N° " & riga_scritte4.Item(3).ToString
            e.Graphics.DrawString(testo, WdtFontCliente, Brushes.Black, 40, 45)

            testo = "CAP " & riga_scritte4.Item(4).ToString & " - " & riga_scritte4.Item(5).ToString & " - " & riga_scritte4.Item(6).ToString
            e.Graphics.DrawString(testo, WdtFontCliente, Brushes.Black, 40, 70)

            If riga_scritte4.Item(7).ToString().ToString.TrimEnd(" ") <> "" And riga_scritte4.Item(8).ToString().ToString.TrimEnd(" ") <> "" Then
                testo = "Piva " & riga_scritte4.Item(7).ToString & " - CF " & riga_scritte4.Item(8).ToString
            ElseIf riga_scritte4.Item(8).ToString().ToString.TrimEnd(" ") = "" Then
                testo = "Piva " & riga_scritte4.Item(7).ToString
            Else
                testo = "CF " & riga_scritte4.Item(8).ToString
            End If
            e.Graphics.DrawString(testo, WdtFontCliente, Brushes.Black, 40, 95)
            If riga_scritte4.Item(9).ToString <> "" Then
                testo = "Reg. Sanità N° " & riga_scritte4.Item(9).ToString
                e.Graphics.DrawString(testo, WdtFontCliente, Brushes.Black, 40, 120)
            End If
        End If
        ' The REA line sits at a fixed y of 200 and uses the same font in both layouts, so it
        ' appears whether or not a logo was found.
        If riga_scritte4.Item(15).ToString().ToString.TrimEnd(" ") <> "" Then
            testo = "REA N° " & riga_scritte4.Item(15).ToString
            e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 40, 200)
        End If
        ' The reader is closed here, before the form fields are read. Otherwise it would stay open
        ' for the rest of the page while the connection is still in use.
        riga_scritte4.Close()

        ' The customer block comes from form text boxes and is drawn at x 450, in three lines
        ' spaced 20 apart.
        testo = TextBox54.Text
        e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 450, 40)

        testo = "Via " & TextBox63.Text.TrimStart("V") & " N° " & TextBox62.Text
        e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 450, 60)

        testo = TextBox61.Text & " - " & TextBox60.Text & " (" & TextBox59.Text & ")"
        e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 450, 80)

        ' A customer code shorter than 13 characters fits at x 505 in 10 pt. A longer code moves
        ' right to x 640 and drops to 8 pt.
        If TextBox56.TextLength < 13 Then
            testo = TextBox56.Text
            e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 505, 175) ' Codice CLiente
        Else
            testo = TextBox56.Text
            e.Graphics.DrawString(testo, WrHieFont, Brushes.Black, 640, 175) ' Codice CLiente
        End If
        Dim DataFatt1 As Date
        ' TextBox74 is read as year, month and day at character positions 0, 5 and 8, then rebuilt
        ' as day/month/year for CDate. For example "2014-03-07" becomes "07/03/2014". The result
        ' depends on the current culture reading that order.
        DataFatt1 = CDate(TextBox74.Text.Substring(8, 2) & "/" & TextBox74.Text.Substring(5, 2) & "/" & TextBox74.Text.Substring(0, 4))
        '*********** N° Fattura
        testo = "Fattura"
        e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 40, 175)

        ' For years before 2013 the number is the TextBox75 value, plus the ComboBox6 suffix when
        ' one is set, drawn at x 210. From 2013 on the year is inserted, and x moves left 5 units
        ' per character, which roughly right-aligns the text. For example "15/2014" has 7
        ' characters, so it starts at x 175.
        If Int(TextBox74.Text.Substring(0, 4)) < 2013 Then
            If ComboBox6.Text <> " " And ComboBox6.Text <> "" Then
                testo = TextBox75.Text & "/" & ComboBox6.Text
            Else
                testo = TextBox75.Text
            End If
            e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 210, 175) 'N° Fattura
        Else
            If ComboBox6.Text <> " " And ComboBox6.Text <> "" Then
                testo = TextBox75.Text & "/" & TextBox74.Text.Substring(0, 4) & "/" & ComboBox6.Text
            Else
                testo = TextBox75.Text & "/" & TextBox74.Text.Substring(0, 4)
            End If
            e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 210 - (testo.Length * 5), 175) 'N° Fattura
        End If
        testo = DataFatt1
        e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 280, 175) ' Data Fattura
        ' Page counter in the form "current/total", e.g. "2/3".
        testo = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 375, 175)

        ' The payment wording depends only on whether TextBox196 is empty.
        If TextBox196.Text = "" Then
            testo = "Rimessa Diretta"
            e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 40, 240)
        Else
            testo = "Accredito Bancario"
            e.Graphics.DrawString(testo, WdtFontEntete, Brushes.Black, 40, 240)
        End If
        '*****************************************************************************************************************
        '***************************************************************************************************************** Stampa scritte dell rigo in fattura
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe 'Mi dice il totale delle righe da stampare
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        For i1 As Integer = STARTC To ENDC - 1
            ' A row is drawn only while RIGHEfatte is below NumeroRighe. This keeps a slice from
            ' reaching past the last counted row.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' Columns 0 and 1 are drawn together near x 460, shifted left by 5 units per
                ' character of column 1. The pair is skipped when column 1 is "0".
                If DataGridView1.Rows(i1).Cells(1).Value <> "0" Then
                    ' Each row is 25 units tall, starting at y 280. The term (NumPagParziale - 1)
                    ' * 500 lifts later pages back to the top. For example, row 20 on page 2 gives
                    ' 280 + 500 - 500 = 280.
                    e.Graphics.DrawString(DataGridView1.Rows(i1).Cells(0).Value & " " & DataGridView1.Rows(i1).Cells(1).Value, WdtFontEntete, Brushes.Black, 460 - (Int(DataGridView1.Rows(i1).Cells(1).Value.ToString.Length) * 5), 280 + (i1 * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i1).Cells(2).Value, WdtFontEntete, Brushes.Black, 40, 280 + (i1 * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' Column 3 text longer than 36 characters switches to the 8 pt font so it fits
                ' before the next column.
                If DataGridView1.Rows(i1).Cells(3).Value.ToString.Length > 36 Then
                    e.Graphics.DrawString(DataGridView1.Rows(i1).Cells(3).Value, WrHieFont, Brushes.Black, 148, 280 + (i1 * 25) - ((NumPagParziale - 1) * 20 * 25))
                Else
                    e.Graphics.DrawString(DataGridView1.Rows(i1).Cells(3).Value, WdtFontEntete, Brushes.Black, 148, 280 + (i1 * 25) - ((NumPagParziale - 1) * 20 * 25))
                End If

                ' Exactly one comma means the value already has a decimal part: it is shifted 20
                ' units right and printed as it is. Any other count appends ",00". For example
                ' "12" prints "12,00" and "12,5" prints "12,5".
                If UBound(Split(DataGridView1.Rows(i1).Cells(4).Value.ToString, ",")) = 1 Then
                    ColWidth = 20
                    Append = ""
                Else
                    ColWidth = 0
                    Append = ",00"
                End If
                ' Amounts equal to the literal "0,00" are left blank. A zero written in another
                ' form, such as "0", is still printed.
                If DataGridView1.Rows(i1).Cells(4).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(i1).Cells(4).Value & Append, WdtFontEntete, Brushes.Black, 580 - (Int(DataGridView1.Rows(i1).Cells(4).Value.ToString.Length) * 5) + ColWidth, 280 + (i1 * 25) - ((NumPagParziale - 1) * 20 * 25)) ' Prezzo unitario
                End If

                ' Same comma rule as column 4, applied to column 5 at the 700 anchor.
                If UBound(Split(DataGridView1.Rows(i1).Cells(5).Value.ToString, ",")) = 1 Then
                    ColWidth = 20
                    Append = ""
                Else
                    ColWidth = 0
                    Append = ",00"
                End If
                If DataGridView1.Rows(i1).Cells(5).Value <> "0,00" Then
                    e.Graphics.DrawString(DataGridView1.Rows(i1).Cells(5).Value & Append, WdtFontEntete, Brushes.Black, 700 - (Int(DataGridView1.Rows(i1).Cells(5).Value.ToString.Length) * 5) + ColWidth, 280 + (i1 * 25) - ((NumPagParziale - 1) * 20 * 25)) ' Prezzo totale
                End If
                ' RIGHEfatte records one past the last row drawn, so the check above sees the
                ' progress across pages.
                RIGHEfatte = i1 + 1
            End If
        Next
        ' Only the final page gets the rate summary and the totals. Every earlier page ends in the
        ' Else branch below.
        If NumPagParziale >= NumPagine Then  ' Righe riepiloghi Aliquote x Pagina

            Dim stotdata As String
            Dim fivato3 As Double = 0
            Dim fivato3IN As Double = 0
            Dim fivato4 As Double = 0
            Dim fivato4IN As Double = 0
            Dim fivato1 As Double = 0
            Dim fivato1IN As Double = 0
            Dim fivato2 As Double = 0
            Dim fivato2IN As Double = 0
            Dim tttote1 As Double = 0
            Dim tttote2 As Double = 0
            Dim tttote3 As Double = 0
            Dim tttote4 As Double = 0

            Dim StotIva As String
            Dim Totiva1 As Double
            Dim tttimponi As Double = 0
            Dim ss2 As String = ""
            Dim ss3 As String
            ' Every grid row is scanned here, not just this page's slice. Column 6 is compared as
            ' text against FIVA1 to FIVA4. Column 5 adds to the matching fivato total and column 7
            ' to the matching IN total. A row whose rate matches none of the four adds to no
            ' per-rate sum.
            For i As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case FIVA1

                        fivato1 += (DataGridView1.Rows(i).Cells(5).Value)
                        fivato1IN += (DataGridView1.Rows(i).Cells(7).Value)
                    Case FIVA2

                        fivato2 += (DataGridView1.Rows(i).Cells(5).Value)
                        fivato2IN += (DataGridView1.Rows(i).Cells(7).Value)
                    Case FIVA3

                        fivato3 += (DataGridView1.Rows(i).Cells(5).Value)
                        fivato3IN += (DataGridView1.Rows(i).Cells(7).Value)

                    Case FIVA4

                        fivato4 += (DataGridView1.Rows(i).Cells(5).Value)
                        fivato4IN += (DataGridView1.Rows(i).Cells(7).Value)

                End Select

                tttimponi += (DataGridView1.Rows(i).Cells(7).Value)
                ' The summary is drawn once, when the loop reaches row ENDC - 1. On the final page
                ' ENDC equals NumeroRighe, so by then every matched row has been added.
                If i = ENDC - 1 Then

                    ' The value is cut to at most two decimals by keeping IndexOf(",") + 3
                    ' characters. For example "12,3456" gives "12,34". With no comma, IndexOf
                    ' returns -1 and only the first two characters are kept. For 150 that is "15",
                    ' whose length sets the x offset.
                    stotdata = fivato1.ToString.Substring(0, Math.Min(fivato1.ToString.IndexOf(",") + 3, fivato1.ToString.Length))
                    If UBound(Split(fivato1, ",")) = 1 Then
                        ' Padding is measured on the cut text. One decimal digit, as in "12,5",
                        ' gets a "0" and a 10-unit shift. No comma at all gets ",00". Two digits
                        ' are left as they are.
                        If stotdata.LastIndexOf(",") = stotdata.Length - 2 Then
                            ColWidth = 10 : Append = "0"
                        ElseIf stotdata.LastIndexOf(",") = stotdata.Length - 1 Then
                            ColWidth = 20 : Append = "00"
                        Else
                            Append = ""
                        End If
                    Else
                        ColWidth = 0 : Append = ",00"
                    End If
                    e.Graphics.DrawString(FIVA1 & "%", WdtFontEntete, Brushes.Black, 97, 873)
                    ' x starts at 210 and moves left 5 units per character of the cut text, then
                    ' right by ColWidth for the padding added. This keeps the decimals roughly
                    ' aligned in one column.
                    e.Graphics.DrawString(fivato1 & Append, WdtFontEntete, Brushes.Black, 210 - (stotdata.ToString.Length * 5) + ColWidth, 873)

                    ColWidth = 0
                    '**************************************************************************************************************
                    tttote1 = (fivato1 - fivato1IN) / 100 * Principale.IVA1.Text
                    ' Rounding half away from zero means 2.345 becomes 2.35, not the banker's
                    ' result 2.34.
                    tttote1 = Math.Round(tttote1, 2, MidpointRounding.AwayFromZero)
                    ss3 = tttote1.ToString.Substring(0, Math.Min(tttote1.ToString.IndexOf(",") + 3, tttote1.ToString.Length))
                    If UBound(Split(tttote1, ",")) = 1 Then
                        If ss3.LastIndexOf(",") = ss3.Length - 2 Then
                            ColWidth = 10 : Append = "0"
                        ElseIf ss3.LastIndexOf(",") = ss3.Length - 1 Then
                            ColWidth = 20 : Append = "00"
                        Else
                            Append = ""
                        End If
                    Else
                        ColWidth = 0 : Append = ",00"
                    End If
                    e.Graphics.DrawString(tttote1 & Append, WdtFontEntete, Brushes.Black, 300 - (tttote1.ToString.Length * 5) + ColWidth, 873)

                    ' The second rate follows the same cut-pad-align steps on row y 895. Each rate
                    ' row sits 22 units below the previous one.
                    ss3 = fivato2.ToString.Substring(0, Math.Min(fivato2.ToString.IndexOf(",") + 3, fivato2.ToString.Length))
                    If UBound(Split(fivato2, ",")) = 1 Then
                        If ss3.LastIndexOf(",") = ss3.Length - 2 Then
                            ColWidth = 10 : Append = "0"
                        ElseIf ss3.LastIndexOf(",") = ss3.Length - 1 Then
                            ColWidth = 20 : Append = "00"
                        Else
                            Append = ""
                        End If
                    Else
                        ColWidth = 0 : Append = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", WdtFontEntete, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(fivato2 & Append, WdtFontEntete, Brushes.Black, 210 - (ss3.ToString.Length * 5) + ColWidth, 895)

                    '**************************************************************************************************************
                    tttote2 = (fivato2 - fivato2IN) / 100 * FIVA2
                    tttote2 = Math.Round(tttote2, 2, MidpointRounding.AwayFromZero)
                    ss3 = tttote2.ToString.Substring(0, Math.Min(tttote2.ToString.IndexOf(",") + 3, tttote2.ToString.Length))
                    If UBound(Split(tttote2, ",")) = 1 Then
                        If ss3.LastIndexOf(",") = ss3.Length - 2 Then
                            ColWidth = 10 : Append = "0"
                        ElseIf ss3.LastIndexOf(",") = ss3.Length - 1 Then
                            ColWidth = 20 : Append = "00"
                        Else
                            Append = ""
                        End If
                    Else
                        ColWidth = 0 : Append = ",00"
                    End If
                    e.Graphics.DrawString(tttote2 & Append, WdtFontEntete, Brushes.Black, 300 - (ss3.ToString.Length * 5) + ColWidth, 895)


                    ' Third rate, row y 917. The rate label is drawn at x 90 rather than 97.
                    ss3 = fivato3.ToString.Substring(0, Math.Min(fivato3.ToString.IndexOf(",") + 3, fivato3.ToString.Length))
                    If UBound(Split(fivato3, ",")) = 1 Then
                        If ss3.LastIndexOf(",") = ss3.Length - 2 Then
                            ColWidth = 10 : Append = "0"
                        ElseIf ss3.LastIndexOf(",") = ss3.Length - 1 Then
                            ColWidth = 20 : Append = "00"
                        Else
                            Append = ""
                        End If
                    Else
                        ColWidth = 0 : Append = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", WdtFontEntete, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(fivato3 & Append, WdtFontEntete, Brushes.Black, 210 - (ss3.ToString.Length * 5) + ColWidth, 917)

                    '**************************************************************************************************************
                    tttote3 = (fivato3 - fivato3IN) / 100 * FIVA3
                    tttote3 = Math.Round(tttote3, 2, MidpointRounding.AwayFromZero)

                    ss3 = tttote3.ToString.Substring(0, Math.Min(tttote3.ToString.IndexOf(",") + 3, tttote3.ToString.Length))
                    If UBound(Split(tttote3, ",")) = 1 Then
                        If ss3.LastIndexOf(",") = ss3.Length - 2 Then
                            ColWidth = 10 : Append = "0"
                        ElseIf ss3.LastIndexOf(",") = ss3.Length - 1 Then
                            ColWidth = 20 : Append = "00"
                        Else
                            Append = ""
                        End If
                    Else
                        ColWidth = 0 : Append = ",00"
                    End If
                    e.Graphics.DrawString(tttote3 & Append, WdtFontEntete, Brushes.Black, 300 - (ss3.ToString.Length * 5) + ColWidth, 917)


                    ' Fourth rate, row y 939, with the same label position as the third.
                    ss3 = fivato4.ToString.Substring(0, Math.Min(fivato4.ToString.IndexOf(",") + 3, fivato4.ToString.Length))
                    If UBound(Split(ss3, ",")) = 1 Then
                        If ss3.LastIndexOf(",") = ss3.Length - 2 Then
                            ColWidth = 10 : Append = "0"
                        ElseIf ss3.LastIndexOf(",") = ss3.Length - 1 Then
                            ColWidth = 20 : Append = "00"
                        Else
                            Append = ""
                        End If
                    Else
                        ColWidth = 0 : Append = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", WdtFontEntete, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(fivato4 & Append, WdtFontEntete, Brushes.Black, 210 - (ss3.ToString.Length * 5) + ColWidth, 939)

                    '**************************************************************************************************************
                    tttote4 = (fivato4 - fivato4IN) / 100 * FIVA4
                    tttote4 = Math.Round(tttote4, 2, MidpointRounding.AwayFromZero)
                    ss3 = tttote4.ToString.Substring(0, Math.Min(tttote4.ToString.IndexOf(",") + 3, tttote4.ToString.Length))
                    If UBound(Split(tttote4, ",")) = 1 Then
                        If ss3.LastIndexOf(",") = ss3.Length - 2 Then
                            ColWidth = 10 : Append = "0"
                        ElseIf ss3.LastIndexOf(",") = ss3.Length - 1 Then
                            ColWidth = 20 : Append = "00"
                        Else
                            Append = ""
                        End If
                    Else
                        ColWidth = 0 : Append = ",00"
                    End If
                    e.Graphics.DrawString(tttote4 & Append, WdtFontEntete, Brushes.Black, 300 - (ss3.ToString.Length * 5) + ColWidth, 939)


                End If
            Next
            ' The amount printed at y 807, x 250, is recomputed as the sum of the four IN totals.
            ' Rows matching no rate therefore do not count toward it.
            tttimponi = fivato1IN + fivato2IN + fivato3IN + fivato4IN

            ss3 = tttimponi.ToString.Substring(0, Math.Min(tttimponi.ToString.IndexOf(",") + 3, tttimponi.ToString.Length))
            If UBound(Split(tttimponi, ",")) = 1 Then
                If ss3.LastIndexOf(",") = ss3.Length - 2 Then
                    ColWidth = 10 : Append = "0"
                ElseIf ss3.LastIndexOf(",") = ss3.Length - 1 Then
                    ColWidth = 20 : Append = "00"
                Else
                    Append = ""
                End If
            Else
                ColWidth = 0 : Append = ",00"
            End If
            e.Graphics.DrawString(tttimponi & Append, WdtFontEntete, Brushes.Black, 250 - (ss3.ToString.Length * 5) + ColWidth, 807)

            Dim TotaleDocu, Totalenetto As Object
            Dim ss1 As String = ""
            Dim tott As Double
            ' TotaleDocu adds the four column-5 rate totals. It is printed at the left of the
            ' totals line, anchored at x 90.
            TotaleDocu = fivato1 + fivato2 + fivato3 + fivato4

            ss2 = TotaleDocu.ToString.Substring(0, Math.Min(TotaleDocu.ToString.IndexOf(",") + 3, TotaleDocu.ToString.Length))
            If UBound(Split(TotaleDocu, ",")) = 1 Then
                If ss2.LastIndexOf(",") = ss2.Length - 2 Then
                    ColWidth = 10 : Append = "0"
                ElseIf ss2.LastIndexOf(",") = ss2.Length - 1 Then
                    ColWidth = 20 : Append = "00"
                Else
                    Append = ""
                End If
            Else
                ColWidth = 0 : Append = ",00"
            End If
            e.Graphics.DrawString(TotaleDocu & Append, WdtFontEntete, Brushes.Black, 90 - (ss2.ToString.Length * 5) + ColWidth, 807)

            ' tott is the document total minus the IN sum, printed at the 700 anchor of the same
            ' line. For example 122 - 22 = 100 prints as "100,00".
            tott = TotaleDocu - tttimponi
            ss1 = tott.ToString.Substring(0, Math.Min(tott.ToString.IndexOf(",") + 3, tott.ToString.Length))
            If UBound(Split(tott, ",")) = 1 Then
                If ss1.LastIndexOf(",") = ss1.Length - 2 Then
                    ColWidth = 10 : Append = "0"
                ElseIf ss1.LastIndexOf(",") = ss1.Length - 1 Then
                    ColWidth = 20 : Append = "00"
                Else
                    Append = ""
                End If
            Else
                ColWidth = 0 : Append = ",00"
            End If
            e.Graphics.DrawString(tott & Append, WdtFontEntete, Brushes.Black, 700 - (tott.ToString.Length * 5) + ColWidth, 807)

            ' Totiva1 is the sum of the four rounded per-rate taxes, printed on the y 840 line.
            Totiva1 = tttote1 + tttote2 + tttote3 + tttote4
            StotIva = Totiva1.ToString.Substring(0, Math.Min(Totiva1.ToString.IndexOf(",") + 3, Totiva1.ToString.Length))
            If UBound(Split(Totiva1, ",")) = 1 Then
                If StotIva.LastIndexOf(",") = StotIva.Length - 2 Then
                    ColWidth = 10 : Append = "0"
                ElseIf StotIva.LastIndexOf(",") = StotIva.Length - 1 Then
                    ColWidth = 20 : Append = "00"
                Else
                    Append = ""
                End If
            Else
                ColWidth = 0 : Append = ",00"
            End If
            e.Graphics.DrawString(Totiva1 & Append, WdtFontEntete, Brushes.Black, 595 - (StotIva.ToString.Length * 5) + ColWidth, 840)
            Totalenetto = tott + Totiva1
            ' The amount printed at 700, 840 is read from the first row, column 1, of
            ' DataGridView3. The sum just computed into Totalenetto is replaced by that value
            ' before printing.
            Totalenetto = DataGridView3.Item(1, 0).Value

            ' Only the one-comma rule is applied here, with no cut to two decimals, so the grid
            ' text is printed as it appears.
            If UBound(Split(Totalenetto, ",")) = 1 Then
                ColWidth = 20 : Append = ""
            Else
                ColWidth = 0 : Append = ",00"
            End If
            e.Graphics.DrawString(Totalenetto & Append, WdtFontEntete, Brushes.Black, 700 - (Totalenetto.ToString.Length * 5) + ColWidth, 840)

            ' Resetting the shared state lets the next print job start at row 0 on page 1.
            ' NumPagine = Int(1 + rows / 20 - 0.01) gives 1 page for 20 rows, 2 pages for 21 rows
            ' and 0 for an empty grid.
            e.HasMorePages = False 'controlla se ci sono altre pagine
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' Asking for another page makes the print loop raise PrintPage again. The counter
            ' moves on, and the next call continues from the ENDC stored on this page.
            e.HasMorePages = True 'controlla se ci sono altre pagine
            NumPagParziale = NumPagParziale + 1
        End If

        ' After a normal page, control falls through into L0 as well. Err.Number is 0 on that
        ' path, so no message is shown and only the cleanup runs.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

L0:
        ' The reader can still be open here only if an error jumped to L0 before it was closed
        ' above.
        If riga_scritte4 IsNot Nothing AndAlso Not riga_scritte4.IsClosed Then riga_scritte4.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' A failure shows a message box and appends one line to Error.log in the startup folder.
        ' The line holds the day/month/year, the hour:minute, Err.Number, the Erl value, the form
        ' name and Err.Description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' The six fonts are created on every page and freed here on both paths, so repeated pages
        ' do not hold on to font handles.
        WrHieFont.Dispose()
        WdtFontPageNum.Dispose()
        WdtFontCliente.Dispose()
        WdtFontEntete.Dispose()
        WdtFont15.Dispose()
        WdtFontPiva.Dispose()
    End Sub

End Class
