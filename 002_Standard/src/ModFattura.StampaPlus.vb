' Prints the invoice shown in the form, one page per PrintPage event. Each page draws a background
' image, the issuer block from the IntestazioneFattura row of the invoice found in Fatture, and
' the customer data from the form's boxes. It then draws the slice of DataGridView1 rows whose
' line slots fall on this page. The last page adds the VAT summary per rate and the totals. Paging
' lives in form fields (STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe, RigaI, RIGHEfatte)
' that carry over between events. The last page resets them and recomputes NumeroRighe and
' NumPagine, so a following print starts again from the first row.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Drawing.Text
Imports System.IO

Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Raised once per page by PrintDocument1; setting e.HasMorePages to True near the end is what
    ''' makes it raise the event again for the next page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Until the handler is switched to On Error GoTo further down, a failing statement is
        ' skipped and drawing goes on. For example, if no Fatture row matches, IDFATTURA keeps 0
        ' and the header lookup that follows finds nothing to draw.
        On Error Resume Next

        Dim objCommand_APRI As New OleDbCommand
        ' The shared objConnection is opened here only when it is closed, and it is closed again
        ' only at the end of the normal path.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand_APRI.Connection = objConnection

        Dim cmdSelect, cmdSelect1 As OleDbCommand, dtrRead, dtrRead1 As OleDbDataReader
        ' INC is the wrap width of a description, 35 characters per printed line; the paging count
        ' at the end uses the same 35 (7 * 5).
        Dim INC As Integer = 35
        ' INC2 is an extra horizontal shift for an amount: 20 when its text already has a decimal
        ' part, 0 when ",00" is appended.
        Dim INC2 As Integer = 0
        Dim filtro As String

        Dim Font0 As New Font("Arial", 8)
        Dim Font1 As New Font("Arial", 10)
        Dim Font11b As New Font("Arial", 11, FontStyle.Bold)
        Dim Font18 As New Font("Arial", 10)
        Dim font16 As New Font("Arial", 16, FontStyle.Bold)
        Dim font7b As New Font("Arial", 7, FontStyle.Bold)

        Dim filename As String
        Dim sql As String
        Dim IDFATTURA As Int32

        ' The background is drawn first and stretched to 800 x 1200, so all text and lines of the
        ' page are drawn over it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)


        Dim Item As String

        ' OleDb binds the ? markers by position, so the three AddWithValue calls must stay in this
        ' order (number, year, numbering); their names are not used for matching.
        sql = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione =?)"
        cmdSelect1 = New OleDbCommand(sql, objConnection)
        cmdSelect1.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        cmdSelect1.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        cmdSelect1.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        dtrRead1 = cmdSelect1.ExecuteReader
        dtrRead1.Read()
        ' Only the first matching invoice is read; its ID selects the header row below.
        IDFATTURA = dtrRead1.Item(0)

        dtrRead1.Close()


        ' IDFATTURA is an Int32, so only digits are concatenated into this query.
        sql = "Select * FROM IntestazioneFattura Where Fattura=" & IDFATTURA
        cmdSelect = New OleDbCommand(sql, objConnection)
        dtrRead = cmdSelect.ExecuteReader
        dtrRead.Read()

        ' Column 10 of the header row holds the logo's file path. When that file exists, the logo
        ' goes at 40,10 and the issuer text is drawn small (7 pt bold) under it, from y 111.
        ' Otherwise the same fields are drawn in 11 pt bold from y 20.
        filename = dtrRead(10)
        If File.Exists(filename) Then
            Dim LogoImg As Image = Image.FromFile(filename)
            e.Graphics.DrawImage(LogoImg, 40, 10, 200, 100)
            ' The image is disposed right after drawing, which releases the file Image.FromFile
            ' keeps open.
            LogoImg.Dispose()

            Item = dtrRead(1).ToString
            e.Graphics.DrawString(Item, font7b, Brushes.Black, 40, 111)
            Item = dtrRead(2).ToString & "   N° " & dtrRead(3).ToString
            e.Graphics.DrawString(Item, font7b, Brushes.Black, 40, 121)
            Item = "CAP " & dtrRead(4).ToString & " - " & dtrRead(5).ToString & " - " & dtrRead(6).ToString
            e.Graphics.DrawString(Item, font7b, Brushes.Black, 40, 131)
            ' Each test reads as (text = "") = False, that is "not blank". With both columns 7 and
            ' 8 filled, both are printed. With column 8 blank, only the "Piva" part is printed,
            ' even when column 7 is also blank. Otherwise only the "CF" part is printed.
            If dtrRead(7).ToString.ToString.TrimEnd(" "c) = "" = False And dtrRead(8).ToString.ToString.TrimEnd(" "c) = "" = False Then
                Item = "Piva " & dtrRead(7).ToString & " - CF " & dtrRead(8).ToString
            ElseIf dtrRead(8).ToString.ToString.TrimEnd(" "c) = "" Then
                Item = "Piva " & dtrRead(7).ToString
            Else
                Item = "CF " & dtrRead(8).ToString
            End If
            e.Graphics.DrawString(Item, font7b, Brushes.Black, 40, 141)
            If dtrRead(9).ToString <> "" Then
                Item = "Reg. Sanità N° " & dtrRead(9).ToString
                e.Graphics.DrawString(Item, font7b, Brushes.Black, 40, 151)
            End If
        Else

            Item = dtrRead(1).ToString
            e.Graphics.DrawString(Item, Font11b, Brushes.Black, 40, 20)
            Item = dtrRead(2).ToString & "   N° " & dtrRead(3).ToString
            e.Graphics.DrawString(Item, Font11b, Brushes.Black, 40, 45)
            Item = "CAP " & dtrRead(4).ToString & " - " & dtrRead(5).ToString & " - " & dtrRead(6).ToString
            e.Graphics.DrawString(Item, Font11b, Brushes.Black, 40, 70)
            If dtrRead(7).ToString.ToString.TrimEnd(" "c) = "" = False And dtrRead(8).ToString.ToString.TrimEnd(" "c) = "" = False Then
                Item = "Piva " & dtrRead(7).ToString & " - CF " & dtrRead(8).ToString
            ElseIf dtrRead(8).ToString.ToString.TrimEnd(" "c) = "" Then
                Item = "Piva " & dtrRead(7).ToString
            Else
                Item = "CF " & dtrRead(8).ToString
            End If
            e.Graphics.DrawString(Item, Font11b, Brushes.Black, 40, 95)
            If dtrRead(9).ToString <> "" Then
                Item = "Reg. Sanità N° " & dtrRead(9).ToString
                e.Graphics.DrawString(Item, Font11b, Brushes.Black, 40, 115)
            End If

        End If

        ' The REA line is drawn at the same spot in both layouts; its condition tests column 15,
        ' while the text printed comes from column 12.
        If dtrRead(15).ToString.TrimEnd(" "c) <> "" Then
            Item = "REA N° " & dtrRead(12).ToString
            e.Graphics.DrawString(Item, Font1, Brushes.Black, 40, 135)
        End If


        dtrRead.Close()

        ' From here on, any error jumps to L0. That skips the rows, the totals, the paging update
        ' and the closing of the connection. This On Error statement also clears Err, so errors
        ' skipped above are not reported at L0.
        On Error GoTo L0

        ' The customer block is taken from the form's text boxes, not from the database, and is
        ' drawn from x 450.
        Item = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Item, Font1, Brushes.Black, 450, 40)
        ' CheckBox3 adds the "Via " prefix to the street.
        If CheckBox3.Checked = True Then
            Item = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        Else
            Item = TextBox4.Text & " N° " & TextBox5.Text
        End If
        e.Graphics.DrawString(Item, Font1, Brushes.Black, 450, 60)
        Item = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Item, Font1, Brushes.Black, 450, 80)
        Item = TextBox8.Text
        e.Graphics.DrawString(Item, Font1, Brushes.Black, 505, 175)
        Item = TextBox9.Text
        e.Graphics.DrawString(Item, Font0, Brushes.Black, 640, 175)
        ' The date text d/M/yyyy is built from GIORNO and the month and year boxes, then converted
        ' to DateTime under the current culture. A date that does not exist, such as 31/2, raises
        ' an error and goes to L0.
        Dim DataConvertita As DateTime = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        Item = "Fattura"
        e.Graphics.DrawString(Item, Font1, Brushes.Black, 40, 175)
        ' Before 2013 the number is printed as number[/numbering] at x 210. From 2013 the year is
        ' put in, and the text is moved left 5 units per character. For example, "12/2015" (7
        ' characters) starts at 210 - 35 = 175. A numbering of a single space means there is none.
        If Int(ComboBox1.Text) < 2013 Then
            If ComboBox10.Text <> " " Then
                Item = ComboBox7.Text & "/" & ComboBox10.Text
            Else
                Item = ComboBox7.Text
            End If
            e.Graphics.DrawString(Item, Font1, Brushes.Black, 210, 175)
        Else
            If ComboBox10.Text <> " " Then
                Item = ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox10.Text
            Else
                Item = ComboBox7.Text & "/" & ComboBox1.Text
            End If
            e.Graphics.DrawString(Item, Font1, Brushes.Black, 210 - (Item.Length * 5), 175)
        End If
        ' Converting back to text under the current culture gives only the date, because its time
        ' part is midnight.
        Item = DataConvertita
        e.Graphics.DrawString(Item, Font1, Brushes.Black, 280, 175)
        ' The page counter printed is NumPagParziale/NumPagine, e.g. "2/3".
        Item = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Item, Font1, Brushes.Black, 375, 175)
        Item = ComboBox4.Text
        e.Graphics.DrawString(Item, Font1, Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then
            Item = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(Item, Font1, Brushes.Black, 40, 205)
        End If
        If CheckBox4.Checked = True Then
            Item = "Iva per Cassa"
            e.Graphics.DrawString(Item, Font1, Brushes.Black, 265, 205)
        End If

        'Iva Esente
        If ComboBox6.Visible = True Then
            ' The exemption line at y 963 appears only when ComboBox6 is visible. It joins that
            ' box's text with TextBox13.
            Item = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Item, Font1, Brushes.Black, 40, 963)
        End If

        'marcatura

        If CheckBox5.Checked = True Then
            ' The marking is drawn as a caption, then PictureBox7's image in a 50 x 30 box at
            ' 200,1000, framed by four lines joining its corners.
            Item = "Prodotto con marcatura"
            e.Graphics.DrawString(Item, Font1, Brushes.Black, 40, 1010)
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)
            Dim t1 As New Point(200, 1000)
            Dim t2 As New Point(250, 1000)
            Dim t3 As New Point(250, 1030)
            Dim t4 As New Point(200, 1030)
            e.Graphics.DrawLine(Pens.Black, t1, t2)
            e.Graphics.DrawLine(Pens.Black, t2, t3)
            e.Graphics.DrawLine(Pens.Black, t3, t4)
            e.Graphics.DrawLine(Pens.Black, t4, t1)
        End If


        'dalla stringa della descrizione determino quante righe da usare:

        'RigaI indice generale delle righe da stampare
        'STARTC iniziale da cui si parte
        'ENDC finale che si raggiunge

        If NumPagParziale >= NumPagine Then
            'siamo all'ultima pagina (totale o parziale)
            STARTC = ENDC
            ' On the last page the slice runs from where the last page ended to the total of line
            ' slots. For example, with 20 slots per page and 45 slots in all, page 3 prints slots
            ' 40 to 44.
            ENDC = NumeroRighe
        Else
            ' On the other pages the slice is the next RigheAssegnatePerPagina slots, e.g. 0-19,
            ' then 20-39.
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        ' X is a line slot, not a grid row. RigaI is the grid row and advances once per pass. X is
        ' also raised inside the body when a description wraps, so a row of three lines takes
        ' three slots and one pass. The y of slot X is 280 + X * 25, less the slots of the earlier
        ' pages. For example, on page 2 with 20 per page, X = 23 is drawn at 280 + 575 - 500 =
        ' 355.
        For X = STARTC To ENDC - 1

            ' The test is the same as RIGHEfatte < NumeroRighe. Once all slots are used, nothing
            ' more is drawn, though RigaI still advances.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Cell 2 goes at x 40 and cell 3, the description, at x 148; cells 4 and 5 are
                ' amounts near 580 and 700, and cells 0 and 1 go together near 460.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, Font1, Brushes.Black, 40, 280 + (X * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                ' A description under 35 characters fits on one line; one of exactly 35 takes the
                ' wrapping branch and still uses one line.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < INC Then

                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, Font1, Brushes.Black, 148, 280 + (X * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    ' Split on "," gives an upper bound of 1 when the text has one comma. Such
                    ' text is drawn as it stands, shifted 20 right; other text gets ",00"
                    ' appended. The start x of 580 less 5 per character places the amount's end
                    ' near the same column. For example, "12" becomes "12,00" at 570, and "12,5"
                    ' stays as is at 580.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        INC2 = 20
                        filtro = ""
                    Else
                        INC2 = 0
                        filtro = ",00"
                    End If
                    ' A cell holding "0,00" is left blank rather than printed.
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & filtro, Font1, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + INC2, 280 + (X * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        INC2 = 20
                        filtro = ""
                    Else
                        INC2 = 0
                        filtro = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & filtro, Font1, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + INC2, 280 + (X * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    RIGHEfatte = RIGHEfatte + 1

                Else
                    Dim righeOcc, RES As Integer
                    ' This line count must match the one used for paging at the end of the method,
                    ' where 7 * 5 is the same 35 as INC. A description of 80 characters
                    ' takes (80 - 1) \ 35 + 1 = 3 lines.
                    righeOcc = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ INC + 1
                    ' For a long description the amounts are drawn after the wrap, using X as
                    ' raised by it, so they line up with the description's last line.
                    RES = 0
                    ' Each pass draws one 35-character chunk. Full chunks raise X so the next
                    ' chunk goes one slot down; the last chunk does not, because Next raises X for
                    ' the following row. For example, 80 characters are drawn as 0-34 at X, 35-69
                    ' at X+1 and 70-79 at X+2.
                    For H = 0 To righeOcc - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (H + 1) * INC Then
                            RES = INC
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(INC * H, RES), Font1, Brushes.Black, 148, 280 + (X * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            X = X + 1
                        Else
                            RES = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (H * INC)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(INC * H, RES), Font1, Brushes.Black, 148, 280 + (X * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                        End If
                    Next
                    ' RIGHEfatte counts slots, so a wrapped row adds its line count and not 1.
                    RIGHEfatte = RIGHEfatte + righeOcc

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        INC2 = 20
                        filtro = ""
                    Else
                        INC2 = 0
                        filtro = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & filtro, Font1, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + INC2, 280 + (X * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        INC2 = 20
                        filtro = ""
                    Else
                        INC2 = 0
                        filtro = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & filtro, Font1, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + INC2, 280 + (X * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                End If

                ' A row whose cell 1 is "0" has cells 0 and 1 left out; otherwise they are drawn
                ' together, moved left 5 units per character of cell 1.
                If DataGridView1.Rows(RigaI).Cells(1).Value <> "0" Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, Font1, Brushes.Black, 460 - Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, 280 + (X * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                End If
            End If
            ' RigaI is never reset here, so the next page continues from the grid row where this
            ' page stopped.
            RigaI = RigaI + 1
        Next

        If NumPagParziale >= NumPagine Then

            ' The summary sums cell 5 and cell 7 of each row into the group of its VAT rate (cell
            ' 6), for up to four rates FIVA1-FIVA4.
            Dim TOTIVA1 As Double = 0
            Dim TOTIVA2 As Double = 0
            Dim TOTIVA3 As Double = 0
            Dim TOTIVA4 As Double = 0
            Dim iva1 As Double = 0
            Dim iva2 As Double = 0
            Dim iva3 As Double = 0
            Dim iva4 As Double = 0
            Dim TOTNET1 As Double = 0
            Dim TOTNET2 As Double = 0
            Dim TOTNET3 As Double = 0
            Dim TOTNET4 As Double = 0
            Dim TOTNETX As Double = 0
            Dim TOTFATT, TOTIVAFATTSTR As Object
            Dim TOTFATTSTR, TOTIVAFATT As Double
            Dim FILTROIVADISCOUNTED As String = ""
            Dim FILTROIVA As String = ""


            ' Select Case takes only the first rate that matches, so a row whose rate equals none
            ' of FIVA1-FIVA4 lands in no group.
            For k2 = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(k2).Cells(6).Value.ToString
                    Case FIVA1
                        TOTIVA1 = TOTIVA1 + DataGridView1.Rows(k2).Cells(5).Value
                        TOTNET1 = TOTNET1 + DataGridView1.Rows(k2).Cells(7).Value
                    Case FIVA2
                        TOTIVA2 = TOTIVA2 + DataGridView1.Rows(k2).Cells(5).Value
                        TOTNET2 = TOTNET2 + DataGridView1.Rows(k2).Cells(7).Value
                    Case FIVA3
                        TOTIVA3 = TOTIVA3 + DataGridView1.Rows(k2).Cells(5).Value
                        TOTNET3 = TOTNET3 + DataGridView1.Rows(k2).Cells(7).Value
                    Case FIVA4
                        TOTIVA4 = TOTIVA4 + DataGridView1.Rows(k2).Cells(5).Value
                        TOTNET4 = TOTNET4 + DataGridView1.Rows(k2).Cells(7).Value
                End Select
                ' This running total of cell 7 over all rows is replaced further down by the sum
                ' of the four groups alone.
                TOTNETX = TOTNETX + DataGridView1.Rows(k2).Cells(7).Value
                ' The per-rate lines are drawn once, at the last row. With an empty grid the loop
                ' does not run, so none of them are printed.
                If k2 = DataGridView1.RowCount - 1 Then


                    ' This keeps the text up to one digit after the comma and is used only for the
                    ' width of the placement. For a whole number, IndexOf gives -1, so only the
                    ' first character is kept.
                    FILTROIVADISCOUNTED = TOTIVA1.ToString.Substring(0, TOTIVA1.ToString.IndexOf(",") + 2)

                    ' Padding to two decimals: a whole number gets ",00" and a number with one
                    ' decimal gets "0" (e.g. 12,5 becomes 12,50). These checks look for a comma,
                    ' as the number's text has under a culture with comma decimals.
                    If Not UBound(Split(TOTIVA1, ",")) = 1 Then
                        INC2 = 0
                        filtro = ",00"
                    Else
                        If (TOTIVA1.ToString.LastIndexOf(",") = TOTIVA1.ToString.Length - 2) Then
                            INC2 = 10
                            filtro = "0"
                        ElseIf FILTROIVADISCOUNTED.LastIndexOf(",") = FILTROIVADISCOUNTED.Length - 1 Then
                            INC2 = 20
                            filtro = "00"
                        Else
                            filtro = ""
                        End If
                    End If
                    ' Rate 1 is printed at y 873 with ComboBox6's text; rates 2-4 follow at y 895,
                    ' 917 and 939.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Font1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TOTIVA1 & filtro, Font1, Brushes.Black, 210 - (Int(FILTROIVADISCOUNTED.ToString.Length) * 5) + INC2, 873)
                    INC2 = 0

                    ' The VAT of a group is its cell-5 total less its cell-7 total, divided by 100
                    ' and times the rate. For example, (150 - 50) / 100 * 22 = 22. Rate 1 here is
                    ' read from Principale.IVA1, while rates 2-4 use FIVA2-FIVA4.
                    iva1 = ((TOTIVA1 - TOTNET1) / 100 * Principale.IVA1.Text)
                    ' Rounding away from zero turns 12,345 into 12,35 rather than the banker's
                    ' 12,34.
                    iva1 = Math.Round(iva1, 2, MidpointRounding.AwayFromZero)
                    FILTROIVA = iva1.ToString.Substring(0, iva1.ToString.IndexOf(",") + 2)

                    If Not UBound(Split(iva1, ",")) = 1 Then
                        INC2 = 0
                        filtro = ",00"
                    Else
                        If iva1.ToString.LastIndexOf(",") = iva1.ToString.Length - 2 Then
                            INC2 = 10
                            filtro = "0"
                        ElseIf FILTROIVA.LastIndexOf(",") = FILTROIVA.Length - 1 Then
                            INC2 = 20
                            filtro = "00"
                        Else
                            filtro = ""
                        End If
                    End If
                    e.Graphics.DrawString(iva1 & filtro, Font1, Brushes.Black, 300 - (Int(iva1.ToString.Length) * 5) + INC2, 873)

                    FILTROIVADISCOUNTED = TOTIVA2.ToString.Substring(0, TOTIVA2.ToString.IndexOf(",") + 2)

                    If Not UBound(Split(TOTIVA2, ",")) = 1 Then
                        INC2 = 0
                        filtro = ",00"
                    Else
                        If (TOTIVA2.ToString.LastIndexOf(",") = TOTIVA2.ToString.Length - 2) Then
                            INC2 = 10
                            filtro = "0"
                        ElseIf FILTROIVADISCOUNTED.LastIndexOf(",") = FILTROIVADISCOUNTED.Length - 1 Then
                            INC2 = 20
                            filtro = "00"
                        Else
                            filtro = ""
                        End If
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", Font1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TOTIVA2 & filtro, Font1, Brushes.Black, 210 - (Int(FILTROIVADISCOUNTED.ToString.Length) * 5) + INC2, 895)


                    iva2 = ((TOTIVA2 - TOTNET2) / 100 * FIVA2)
                    iva2 = Math.Round(iva2, 2, MidpointRounding.AwayFromZero)

                    FILTROIVA = iva2.ToString.Substring(0, iva2.ToString.IndexOf(",") + 2)

                    If Not UBound(Split(iva2, ",")) = 1 Then
                        INC2 = 0
                        filtro = ",00"
                    Else
                        If (iva2.ToString.LastIndexOf(",") = iva2.ToString.Length - 2) Then
                            INC2 = 10
                            filtro = "0"
                        ElseIf FILTROIVA.LastIndexOf(",") = FILTROIVA.Length - 1 Then
                            INC2 = 20
                            filtro = "00"
                        Else
                            filtro = ""
                        End If
                    End If
                    e.Graphics.DrawString(iva2 & filtro, Font1, Brushes.Black, 300 - (Int(FILTROIVA.ToString.Length) * 5) + INC2, 895)

                    FILTROIVADISCOUNTED = TOTIVA3.ToString.Substring(0, TOTIVA3.ToString.IndexOf(",") + 2)

                    If Not UBound(Split(TOTIVA3, ",")) = 1 Then
                        INC2 = 0
                        filtro = ",00"
                    Else
                        If TOTIVA3.ToString.LastIndexOf(",") = TOTIVA3.ToString.Length - 2 Then
                            INC2 = 10
                            filtro = "0"
                        ElseIf FILTROIVADISCOUNTED.LastIndexOf(",") = FILTROIVADISCOUNTED.Length - 1 Then
                            INC2 = 20
                            filtro = "00"
                        Else
                            filtro = ""
                        End If
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", Font1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TOTIVA3 & filtro, Font1, Brushes.Black, 210 - (Int(FILTROIVADISCOUNTED.ToString.Length) * 5) + INC2, 917)


                    iva3 = ((TOTIVA3 - TOTNET3) / 100 * FIVA3)
                    iva3 = Math.Round(iva3, 2, MidpointRounding.AwayFromZero)

                    FILTROIVA = iva3.ToString.Substring(0, iva3.ToString.IndexOf(",") + 2)

                    If Not UBound(Split(iva3, ",")) = 1 Then
                        INC2 = 0
                        filtro = ",00"
                    Else
                        If iva3.ToString.LastIndexOf(",") = iva3.ToString.Length - 2 Then
                            INC2 = 10
                            filtro = "0"
                        ElseIf FILTROIVA.LastIndexOf(",") = FILTROIVA.Length - 1 Then
                            INC2 = 20
                            filtro = "00"
                        Else
                            filtro = ""
                        End If
                    End If

                    e.Graphics.DrawString(iva3 & filtro, Font1, Brushes.Black, 300 - (Int(FILTROIVA.ToString.Length) * 5) + INC2, 917)

                    FILTROIVADISCOUNTED = TOTIVA4.ToString.Substring(0, TOTIVA4.ToString.IndexOf(",") + 2)

                    If Not UBound(Split(FILTROIVADISCOUNTED, ",")) = 1 Then
                        INC2 = 0
                        filtro = ",00"
                    Else
                        If TOTIVA4.ToString.LastIndexOf(",") = TOTIVA4.ToString.Length - 2 Then
                            INC2 = 10
                            filtro = "0"
                        ElseIf FILTROIVADISCOUNTED.LastIndexOf(",") = FILTROIVADISCOUNTED.Length - 1 Then
                            INC2 = 20
                            filtro = "00"
                        Else
                            filtro = ""
                        End If
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", Font1, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(TOTIVA4 & filtro, Font1, Brushes.Black, 210 - (Int(FILTROIVADISCOUNTED.ToString.Length) * 5) + INC2, 939)


                    iva4 = ((TOTIVA4 - TOTNET4) / 100 * FIVA4)
                    iva4 = Math.Round(iva4, 2, MidpointRounding.AwayFromZero)

                    FILTROIVA = iva4.ToString.Substring(0, iva4.ToString.IndexOf(",") + 2)

                    If Not UBound(Split(iva4, ",")) = 1 Then
                        INC2 = 0
                        filtro = ",00"
                    Else
                        If iva4.ToString.LastIndexOf(",") = iva4.ToString.Length - 2 Then
                            INC2 = 10
                            filtro = "0"
                        ElseIf FILTROIVA.LastIndexOf(",") = FILTROIVA.Length - 1 Then
                            INC2 = 20
                            filtro = "00"
                        Else
                            filtro = ""
                        End If
                    End If

                    e.Graphics.DrawString(iva4 & filtro, Font1, Brushes.Black, 300 - (Int(FILTROIVA.ToString.Length) * 5) + INC2, 939)

                End If

            Next

            ' The total of cell 7 printed at 250,807 is the sum of the four rate groups only.
            TOTNETX = (TOTNET1 + TOTNET2 + TOTNET3 + TOTNET4)
            FILTROIVADISCOUNTED = TOTNETX.ToString.Substring(0, TOTNETX.ToString.IndexOf(",") + 2)

            If Not UBound(Split(TOTNETX, ",")) = 1 Then
                INC2 = 0
                filtro = ",00"
            Else
                If TOTNETX.ToString.LastIndexOf(",") = TOTNETX.ToString.Length - 2 Then
                    INC2 = 10
                    filtro = "0"
                ElseIf FILTROIVADISCOUNTED.LastIndexOf(",") = FILTROIVADISCOUNTED.Length - 1 Then
                    INC2 = 20
                    filtro = "00"
                Else
                    filtro = ""
                End If
            End If
            e.Graphics.DrawString(TOTNETX & filtro, Font1, Brushes.Black, 250 - (Int(FILTROIVADISCOUNTED.ToString.Length) * 5) + INC2, 807)

            ' The sum of all cell-5 group totals is printed at 90,807.
            TOTFATT = TOTIVA1 + TOTIVA2 + TOTIVA3 + TOTIVA4
            FILTROIVADISCOUNTED = TOTFATT.ToString.Substring(0, TOTFATT.ToString.IndexOf(",") + 2)

            If Not UBound(Split(TOTFATT, ",")) = 1 Then
                INC2 = 0
                filtro = ",00"
            Else
                If TOTFATT.ToString.LastIndexOf(",") = TOTFATT.ToString.Length - 2 Then
                    INC2 = 10
                    filtro = "0"
                ElseIf FILTROIVADISCOUNTED.LastIndexOf(",") = FILTROIVADISCOUNTED.Length - 1 Then
                    INC2 = 20
                    filtro = "00"
                Else
                    filtro = ""
                End If
            End If
            e.Graphics.DrawString(TOTFATT & filtro, Font1, Brushes.Black, 90 - (Int(FILTROIVADISCOUNTED.ToString.Length) * 5) + INC2, 807)

            ' Multiplying by 1 turns the three charge texts into numbers using the current
            ' culture. An empty text counts as 0; a non-numeric text raises an error and goes
            ' to L0.
            TOTFATTSTR = TOTFATT - TOTNETX + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            FILTROIVADISCOUNTED = TOTFATTSTR.ToString.Substring(0, TOTFATTSTR.ToString.IndexOf(",") + 2)

            If Not UBound(Split(TOTFATTSTR, ",")) = 1 Then
                INC2 = 0
                filtro = ",00"
            Else
                If TOTFATTSTR.ToString.LastIndexOf(",") = TOTFATTSTR.ToString.Length - 2 Then
                    INC2 = 10
                    filtro = "0"
                ElseIf FILTROIVADISCOUNTED.LastIndexOf(",") = FILTROIVADISCOUNTED.Length - 1 Then
                    INC2 = 20
                    filtro = "00"
                Else
                    filtro = ""
                End If
            End If

            ' The figure at 700,807 is the cell-5 total, less the cell-7 total, plus the three
            ' charges. For example, 150 - 50 + 10 + 0 + 0 = 110.
            e.Graphics.DrawString(TOTFATTSTR & filtro, Font1, Brushes.Black, 700 - (Int(TOTFATTSTR.ToString.Length) * 5) + INC2, 807)

            TOTIVAFATT = iva1 + iva2 + iva3 + iva4
            FILTROIVA = TOTIVAFATT.ToString.Substring(0, TOTIVAFATT.ToString.IndexOf(",") + 2)

            If Not UBound(Split(TOTIVAFATT, ",")) = 1 Then
                INC2 = 0
                filtro = ",00"
            Else
                If TOTIVAFATT.ToString.LastIndexOf(",") = TOTIVAFATT.ToString.Length - 2 Then
                    INC2 = 10
                    filtro = "0"
                ElseIf FILTROIVA.LastIndexOf(",") = FILTROIVA.Length - 1 Then
                    INC2 = 20
                    filtro = "00"
                Else
                    filtro = ""
                End If
            End If
            e.Graphics.DrawString(TOTIVAFATT & filtro, Font1, Brushes.Black, 595 - (Int(FILTROIVA.ToString.Length) * 5) + INC2, 840)

            TOTIVAFATTSTR = TOTFATTSTR + TOTIVAFATT
            ' The sum computed on the line above is replaced, so the grand total printed at
            ' 700,840 is the value in DataGridView3, column 1 of row 0.
            TOTIVAFATTSTR = DataGridView3(1, 0).Value

            If UBound(Split(TOTIVAFATTSTR, ",")) = 1 Then
                INC2 = 20
                filtro = ""
            Else
                INC2 = 0
                filtro = ",00"
            End If
            e.Graphics.DrawString(TOTIVAFATTSTR & filtro, Font1, Brushes.Black, 700 - (Int(TOTIVAFATTSTR.ToString.Length) * 5) + INC2, 840)

            ' The three charge boxes are printed as typed, padded to two decimals ("10" becomes
            ' "10,00", "10,5" becomes "10,50"), at the fixed positions 100, 250 and 430 on y 840.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    INC2 = 10
                    filtro = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    INC2 = 20
                    filtro = "00"
                Else
                    filtro = ""
                End If
            Else
                INC2 = 0
                filtro = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & filtro, Font1, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    INC2 = 10
                    filtro = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    INC2 = 20
                    filtro = "00"
                Else
                    filtro = ""
                End If
            Else
                INC2 = 0
                filtro = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & filtro, Font1, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    INC2 = 10
                    filtro = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    INC2 = 20
                    filtro = "00"
                Else
                    filtro = ""
                End If
            Else
                INC2 = 0
                filtro = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & filtro, Font1, Brushes.Black, 430, 840)


            ' check if we have more pages !
            e.HasMorePages = False
            ' After the last page the paging state goes back to the start, so that a later print
            ' of this form begins at page 1 and grid row 0.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            'calcolo le pagine necessarie a stampare le righe di descrizione
            NumeroRighe = 0
            For I = 0 To DataGridView1.Rows.Count - 1
                ' Each row counts (length - 1) \ 35 + 1 lines, the same count the wrapping loop
                ' uses. A 1-35 character description counts 1 and an 80-character one counts 3; an
                ' empty one counts (0 - 1) \ 35 + 1 = 1.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(I).Cells(3).Value.ToString.Length - 1) \ (7 * 5)) + 1
            Next

            ' Subtracting 0.01 before the truncation rounds the page count up, except for exact
            ' multiples. With 20 per page, 45 lines give Int(3.24) = 3 and 40 lines give Int(2.99)
            ' = 2. With no lines it gives 0, so the first page already counts as the last.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            RIGHEfatte = 0
            RigaI = 0


        Else
            ' HasMorePages True makes PrintDocument1 raise PrintPage again. The next call picks up
            ' from the ENDC left here, with the counter one page higher.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' The connection is closed only on this path; a jump to L0 leaves it as it is.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Both the normal path and every error after the switch to On Error GoTo arrive here, so the fonts
' are always disposed.
L0:
        Font0.Dispose() : Font1.Dispose() : Font11b.Dispose() : Font18.Dispose() : font16.Dispose() : font7b.Dispose()
        ' Only a nonzero Err shows the message and appends a dated line to Error.log in the
        ' startup folder; otherwise the handler just returns.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim pathFile As String
            pathFile = Application.StartupPath & "\Error.log"
            File.AppendAllText(pathFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Exit Sub
        End If

    End Sub

End Class
