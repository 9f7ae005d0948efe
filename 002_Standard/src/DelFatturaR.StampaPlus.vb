' Draws an invoice onto a background image, one page per PrintPage event of PrintDocument1. Each
' call looks up the invoice ID from the number and year combo boxes. It then draws the header from
' the IntestazioneFatturaR row and the form's text boxes. Next it draws a slice of DataGridView1's
' rows, chosen by counters that are kept outside this method and carry over from one call to the
' next. Only the last page also sums the grid by tax rate, draws the totals and rebuilds the
' counters so a later print starts again at page one; errors after setup jump to errore, which
' resets the counters, reports and logs the failure, then shares the cleanup.
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class DelFatturaR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each call draws a single page, and the printing system calls it again only while
    ''' e.HasMorePages is left True. Page progress must therefore live in the outer counters, not in
    ''' locals.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Failures while opening the connection or drawing the background are ignored here. From
        ' the On Error GoTo below onward, errors divert to errore instead.
        On Error Resume Next
        Dim objCommand2 As New OleDbCommand
        Dim Est As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand2.Connection = objConnection

        ' Horizontal correction shared by every amount-formatting block below; Est holds the
        ' matching text suffix appended to the printed value.
        Dim X As Integer = 0
        Dim stringa As String
        Dim stringa2 As String
        Dim stringa3 As String
        Dim DataFatt As Date
        Dim myFont As New Font("Arial", 8)
        Dim numfatt As Integer
        Dim myFont2 As New Font("Arial", 10)
        Dim myFont5 As New Font("Arial", 11, FontStyle.Bold)
        Dim myFont7 As New Font("Arial", 10)
        Dim myFont4B As New Font("Arial", 16, FontStyle.Bold)
        Dim myFont6 As New Font("Arial", 7, FontStyle.Bold)
        ' The image held by ArcImg.PictureBox1 is stretched to 800 by 1200 at the page origin, and
        ' every later coordinate is laid over it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)


        On Error GoTo errore

        'trovo il numerodifattura in base a anno e numero
        Dim sqlCmd5 As New OleDbCommand("SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')", objConnection)
        ' OleDb binds "?" placeholders by position, so the number must be added before the year to
        ' match the SQL. Both combo texts go through CInt, so non-numeric text raises and jumps to
        ' errore.
        sqlCmd5.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        sqlCmd5.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim dataReader5 As OleDbDataReader = sqlCmd5.ExecuteReader
        ' The Read result is not checked. With no matching row, reading Item(0) raises and control
        ' goes to errore, so nothing more is drawn on that page.
        dataReader5.Read()
        numfatt = dataReader5.Item(0)
        dataReader5.Close()

        'reperisco i dati da stampare dalla tabella Ftture
        Dim sqlCmd2 As New OleDbCommand("Select * FROM IntestazioneFatturaR Where Fattura=" & numfatt & "", objConnection)
        Dim dataReader2 As OleDbDataReader = sqlCmd2.ExecuteReader
        dataReader2.Read()

        ' Columns 1 to 9 are read by ordinal position, so the column order of IntestazioneFatturaR
        ' decides which text lands at each coordinate of the right-hand block starting at x 450.
        stringa = dataReader2.Item(1).ToString
        e.Graphics.DrawString(stringa, myFont5, Brushes.Black, 450, 40)
        stringa = "Via " & dataReader2.Item(2).ToString & " N° " & dataReader2.Item(3).ToString
        e.Graphics.DrawString(stringa, myFont5, Brushes.Black, 450, 60)
        stringa = "CAP " & dataReader2.Item(4).ToString & " - " & dataReader2.Item(5).ToString & " - " & dataReader2.Item(6).ToString
        e.Graphics.DrawString(stringa, myFont5, Brushes.Black, 450, 80)
        stringa = dataReader2.Item(7).ToString
        e.Graphics.DrawString(stringa, myFont7, Brushes.Black, 505, 175)
        stringa = dataReader2.Item(8).ToString
        e.Graphics.DrawString(stringa, myFont, Brushes.Black, 640, 175)
        ' The registration line at y 100 is drawn only when column 9 is non-empty; otherwise that
        ' space stays blank.
        If dataReader2.Item(9).ToString <> "" Then
            stringa = "Reg. Sanità N° " & dataReader2.Item(9).ToString
            e.Graphics.DrawString(stringa, myFont5, Brushes.Black, 450, 100)
        End If
        dataReader2.Close()

        ' Left-hand block built from the form's text boxes: four lines, 25 pixels apart, starting
        ' at y 20.
        stringa = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(stringa, myFont7, Brushes.Black, 40, 20)
        stringa = TextBox4.Text & "   N° " & TextBox5.Text
        e.Graphics.DrawString(stringa, myFont7, Brushes.Black, 40, 45)
        stringa = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(stringa, myFont7, Brushes.Black, 40, 70)
        stringa = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text
        e.Graphics.DrawString(stringa, myFont7, Brushes.Black, 40, 95)

        ' The assembled text is converted to Date following the current culture's date order. An
        ' impossible date such as 31/2 raises and goes to errore.
        DataFatt = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        stringa2 = "Fattura"
        e.Graphics.DrawString(stringa2, myFont7, Brushes.Black, 40, 175)
        ' The ComboBox10 text is appended after a slash whenever the box holds anything other than
        ' a single space. An empty box therefore still produces a trailing slash.
        If ComboBox10.Text <> " " Then
            stringa3 = TextBox24.Text & "/" & ComboBox10.Text
        Else
            stringa3 = TextBox24.Text
        End If
        ' The x start moves 5 pixels left per character of TextBox24, so longer numbers end near
        ' the same place; the suffix length is not counted.
        e.Graphics.DrawString(stringa3, myFont7, Brushes.Black, 210 - (TextBox24.Text.Length * 5), 175)

        stringa3 = CStr(DataFatt)
        e.Graphics.DrawString(stringa3, myFont7, Brushes.Black, 280, 175)
        ' Page indicator such as "2/3". NumPagParziale is the page being drawn, and NumPagine is
        ' recomputed at the end of the last page.
        stringa3 = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(stringa3, myFont7, Brushes.Black, 375, 175)
        stringa3 = ComboBox4.Text
        e.Graphics.DrawString(stringa3, myFont7, Brushes.Black, 40, 240)

        If TextBox23.Text <> "" Then
            stringa3 = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(stringa3, myFont7, Brushes.Black, 40, 205)
        End If

        ' The exemption line at y 963 appears only while ComboBox6 is visible, so the form's
        ' visibility state decides whether it prints.
        If ComboBox6.Visible = True Then
            stringa3 = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(stringa3, myFont7, Brushes.Black, 40, 963)
        End If

        ' Each page's slot range begins where the previous page ended. A middle page takes
        ' RigheAssegnatePerPagina slots, and the last page runs to NumeroRighe, the total slot
        ' count. Example with 20 slots per page and 45 in all: page 1 covers 0-19, page 2 covers
        ' 20-39 and page 3 covers 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If


        ' i counts printed line slots, not grid rows. RigaI is the grid row and advances by one
        ' per pass. A wrapped description pushes i forward inside the body, which in VB also moves
        ' where the For loop resumes.
        For i = STARTC To ENDC - 1
            ' Equivalent to RIGHEfatte < NumeroRighe. Once every slot has been filled, the
            ' remaining passes draw nothing but still advance RigaI.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The y formula subtracts the slots of earlier pages so each page's first slot
                ' lands at y 280. With 20 slots per page, on page 2 slot 20 gives 280 + 500 - 500
                ' = 280, and slot 21 sits 25 pixels lower.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, myFont7, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                ' Descriptions under 35 characters fit on one line. Longer ones, including exactly
                ' 35, take the wrapping branch below.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, myFont7, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    ' Exactly one comma means the amount already shows decimals, so it is drawn as
                    ' it is with X = 20; otherwise ",00" is appended and X stays 0. The x start
                    ' backs off 5 pixels per character. Example: 12 prints "12,00" from 570, while
                    ' 12,5 prints "12,5" from 580.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        X = 20
                        Est = ""
                    Else
                        X = 0
                        Est = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Est, myFont7, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + X, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        X = 20
                        Est = ""
                    Else
                        X = 0
                        Est = ",00"
                    End If
                    ' Same rule for cell 5, aligned against x 700 instead of 580.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Est, myFont7, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + X, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    RIGHEfatte = RIGHEfatte + 1
                Else
                    Dim Cicli As Integer
                    Dim lunghezza As Integer
                    lunghezza = 0

                    ' The line count is the length less one, divided by 35, floored, plus one. For example,
                    ' 50 characters gives Int(1.43) + 1 = 2 chunks, of 35 and 15 characters.
                    Cicli = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    ' Divido il titolo in righe di 35 caratteri
                    For q = 0 To Cicli - 1
                        ' A chunk is full when text remains past its end, and each full chunk also
                        ' moves i to the next slot. Example for 50 characters: q = 0 draws
                        ' characters 0-34 and moves i, then q = 1 draws the last 15 on the
                        ' following slot.
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (q + 1) * 35 Then
                            lunghezza = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * q, lunghezza), myFont7, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            i = i + 1
                        Else
                            lunghezza = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (q * 35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * q, lunghezza), myFont7, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                        End If

                    Next q
                    ' All of the row's slots are counted at once. The amounts below are drawn on
                    ' the slot of the last chunk, because i now points there.
                    RIGHEfatte = RIGHEfatte + Cicli
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        X = 20
                        Est = ""
                    Else
                        X = 0
                        Est = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Est, myFont7, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + X, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        X = 20
                        Est = ""
                    Else
                        X = 0
                        Est = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Est, myFont7, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + X, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                End If
                ' Cells 0 and 1 are drawn together on the slot of the row's last line. The text is
                ' pulled left by the length of cell 1 only.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, myFont7, Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
            End If
            RigaI = RigaI + 1
        Next i

        ' Only the last page carries totals. Every grid row is scanned, not only the rows shown on
        ' this page.
        If NumPagParziale >= NumPagine Then
            Dim Iva1 As Double = 0
            Dim Iva2 As Double = 0
            Dim Iva3 As Double = 0
            Dim Iva4 As Double = 0
            Dim TOTImp1 As Double = 0
            Dim Iva11 As Double = 0
            Dim Iva22 As Double = 0
            Dim Iva33 As Double = 0
            Dim TOTImp2 As Double = 0
            Dim Imponibile2 As Double = 0
            Dim Iva111 As Double = 0
            Dim Iva444 As Double = 0
            Dim TOTImp3 As Double = 0
            Dim Imponibile111 As String = ""
            Dim Imponibile3 As String = ""
            Dim Imponibile222 As String = ""
            Dim Imponibile4 As String = ""
            Dim Iva2222 As String = ""
            Dim Iva3333 As String = ""
            Dim Iva4444 As String = ""
            Dim Iva11111 As String = ""
            Dim Impo222 As String = ""
            Dim Impo5 As String = ""
            Dim TOTImp111 As Object
            Dim TOTFat As Double
            Dim TotaleIva As Double
            Dim TotaleIvaStr As String
            Dim TotaleFattura As Object
            ' Cell 5 and cell 7 values are summed per rate by matching cell 6 against FIVA1 to
            ' FIVA4. A row whose cell 6 matches none of them enters no bucket.
            For riga = 0 To Me.DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(riga).Cells(6).Value.ToString
                    Case FIVA1
                        TOTImp1 = TOTImp1 + DataGridView1.Rows(riga).Cells(5).Value
                        Iva11 = Iva11 + DataGridView1.Rows(riga).Cells(7).Value
                    Case FIVA2
                        TOTImp2 = TOTImp2 + DataGridView1.Rows(riga).Cells(5).Value
                        Iva22 = Iva22 + DataGridView1.Rows(riga).Cells(7).Value
                    Case FIVA3
                        TOTImp3 = TOTImp3 + DataGridView1.Rows(riga).Cells(5).Value
                        Iva33 = Iva33 + DataGridView1.Rows(riga).Cells(7).Value
                    Case FIVA4
                        Imponibile2 = Imponibile2 + DataGridView1.Rows(riga).Cells(5).Value
                        Iva444 = Iva444 + DataGridView1.Rows(riga).Cells(7).Value
                End Select
                Iva111 = Iva111 + DataGridView1.Rows(riga).Cells(7).Value
                ' Formatting and drawing happen once, on the last grid row, when every bucket is
                ' complete. An empty grid skips the loop, so no rate lines are drawn.
                If riga = DataGridView1.RowCount - 1 Then
                    ' Keeps the integer part, the comma and one decimal digit; this text is used
                    ' only for alignment. With no comma, IndexOf gives -1 and just the first
                    ' character remains, so 12 yields "1", the x becomes 205 and ",00" is
                    ' appended.
                    Imponibile111 = TOTImp1.ToString.Substring(0, TOTImp1.ToString.IndexOf(",") + 2)
                    ' The padding works on the comma-decimal text that CStr returns. 12,5 has one
                    ' decimal digit, so Est = "0" and X = 10, printing "12,50". 12,34 already has
                    ' two digits, so Est is empty.
                    If UBound(Split(CStr(TOTImp1), ",")) = 1 Then
                        If Imponibile111.LastIndexOf(",") = Imponibile111.Length - 2 Then
                            X = 10
                            If CStr(TOTImp1).LastIndexOf(",") = CStr(TOTImp1).Length - 2 Then Est = "0" Else Est = ""
                        ElseIf Imponibile111.LastIndexOf(",") = Imponibile111.Length - 1 Then
                            X = 20
                            Est = "00"
                        Else
                            Est = ""
                        End If
                    Else
                        X = 0
                        Est = ",00"
                    End If
                    ' The first rate line also shows ComboBox6's text beside the percentage.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, myFont7, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TOTImp1 & Est, myFont7, Brushes.Black, 210 - (Int(Imponibile111.ToString.Length) * 5) + X, 873)

                    ' The first rate's tax is not computed from its bucket. It is printed as a
                    ' fixed zero with ",00" appended.
                    X = 0
                    Iva1 = "0,00"
                    e.Graphics.DrawString(Iva1 & ",00", myFont7, Brushes.Black, 300 - (Int(Iva1.ToString.Length) * 5) + X, 873)

                    Imponibile222 = TOTImp2.ToString.Substring(0, TOTImp2.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(TOTImp2), ",")) = 1 Then
                        If Imponibile222.LastIndexOf(",") = Imponibile222.Length - 2 Then
                            X = 10
                            If CStr(TOTImp2).LastIndexOf(",") = CStr(TOTImp2).Length - 2 Then Est = "0" Else Est = ""
                        ElseIf Imponibile222.LastIndexOf(",") = Imponibile222.Length - 1 Then
                            X = 20
                            Est = "00"
                        Else
                            Est = ""
                        End If
                    Else
                        X = 0
                        Est = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", myFont7, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TOTImp2 & Est, myFont7, Brushes.Black, 210 - (Int(Imponibile222.ToString.Length) * 5) + X, 895)

                    'qui converto il Differente dell'imponibile degli esenti
                    Iva2 = (TOTImp2 - Iva22) / 100 * FIVA2
                    ' Tax is the bucket's cell 5 total minus its cell 7 total, taken at the rate,
                    ' so 200 with 0 in cell 7 at rate 10 gives 20. It is then rounded half away
                    ' from zero to cents, so 0,125 becomes 0,13 rather than 0,12.
                    Iva2 = Math.Round(Iva2, 2, MidpointRounding.AwayFromZero)
                    Iva2222 = Iva2.ToString.Substring(0, Iva2.ToString.IndexOf(",") + 2)

                    If UBound(Split(CStr(Iva2), ",")) = 1 Then
                        If Iva2222.LastIndexOf(",") = Iva2222.Length - 2 Then
                            X = 10
                            If CStr(Iva2).LastIndexOf(",") = CStr(Iva2).Length - 2 Then Est = "0" Else Est = ""
                        ElseIf Iva2222.LastIndexOf(",") = Iva2222.Length - 1 Then
                            X = 20
                            Est = "00"
                        Else
                            Est = ""
                        End If
                    Else
                        X = 0
                        Est = ",00"
                    End If

                    e.Graphics.DrawString(Iva2 & Est, myFont7, Brushes.Black, 300 - (Int(Iva2222.ToString.Length) * 5) + X, 895)

                    Imponibile3 = TOTImp3.ToString.Substring(0, TOTImp3.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(TOTImp3), ",")) = 1 Then
                        If Imponibile3.LastIndexOf(",") = Imponibile3.Length - 2 Then
                            X = 10
                            If CStr(TOTImp3).LastIndexOf(",") = CStr(TOTImp3).Length - 2 Then Est = "0" Else Est = ""
                        ElseIf Imponibile3.LastIndexOf(",") = Imponibile3.Length - 1 Then
                            X = 20
                            Est = "00"
                        Else
                            Est = ""
                        End If
                    Else
                        X = 0
                        Est = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", myFont7, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TOTImp3 & Est, myFont7, Brushes.Black, 210 - (Int(Imponibile3.ToString.Length) * 5) + X, 917)

                    'qui converto il Differente dell'imponibile degli esenti
                    Iva3 = (TOTImp3 - Iva33) / 100 * FIVA3
                    Iva3 = Math.Round(Iva3, 2, MidpointRounding.AwayFromZero)
                    Iva3333 = Iva3.ToString.Substring(0, Iva3.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(Iva3), ",")) = 1 Then
                        If Iva3333.LastIndexOf(",") = Iva3333.Length - 2 Then
                            X = 10
                            If CStr(Iva3).LastIndexOf(",") = CStr(Iva3).Length - 2 Then Est = "0" Else Est = ""
                        ElseIf Iva3333.LastIndexOf(",") = Iva3333.Length - 1 Then
                            X = 20
                            Est = "00"
                        Else
                            Est = ""
                        End If
                    Else
                        X = 0
                        Est = ",00"
                    End If

                    e.Graphics.DrawString(Iva3 & Est, myFont7, Brushes.Black, 300 - (Int(Iva3333.ToString.Length) * 5) + X, 917)

                    ' The FIVA4 bucket accumulates in Imponibile2 and Iva444, and is padded and
                    ' aligned like the others.
                    Imponibile4 = Imponibile2.ToString.Substring(0, Imponibile2.ToString.IndexOf(",") + 2)
                    If UBound(Split(Imponibile4, ",")) = 1 Then
                        If Imponibile4.LastIndexOf(",") = Imponibile4.Length - 2 Then
                            X = 10
                            If CStr(Imponibile2).LastIndexOf(",") = CStr(Imponibile2).Length - 2 Then Est = "0" Else Est = ""
                        ElseIf Imponibile4.LastIndexOf(",") = Imponibile4.Length - 1 Then
                            X = 20
                            Est = "00"
                        Else
                            Est = ""
                        End If
                    Else
                        X = 0
                        Est = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", myFont7, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Imponibile2 & Est, myFont7, Brushes.Black, 210 - (Int(Imponibile4.ToString.Length) * 5) + X, 939)

                    'qui converto il Differente dell'imponibile degli esenti
                    Iva4 = (Imponibile2 - Iva444) / 100 * FIVA4
                    ' Same tax formula and rounding as the FIVA2 and FIVA3 lines, applied to the
                    ' FIVA4 sums.
                    Iva4 = Math.Round(Iva4, 2, MidpointRounding.AwayFromZero)
                    Iva4444 = Iva4.ToString.Substring(0, Iva4.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(Iva4), ",")) = 1 Then
                        If Iva4444.LastIndexOf(",") = Iva4444.Length - 2 Then
                            X = 10
                            If CStr(Iva4).LastIndexOf(",") = CStr(Iva4).Length - 2 Then Est = "0" Else Est = ""
                        ElseIf Iva4444.LastIndexOf(",") = Iva4444.Length - 1 Then
                            X = 20
                            Est = "00"
                        Else
                            Est = ""
                        End If
                    Else
                        X = 0
                        Est = ",00"
                    End If
                    e.Graphics.DrawString(Iva4 & Est, myFont7, Brushes.Black, 300 - (Int(Iva4444.ToString.Length) * 5) + X, 939)
                End If
            Next

            ' The cell 7 sums of the four rate buckets replace the running total built inside the
            ' loop, so rows outside the buckets are left out.
            Iva111 = Iva11 + Iva22 + Iva33 + Iva444

            Iva11111 = Iva111.ToString.Substring(0, Iva111.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(Iva111), ",")) = 1 Then
                If Iva11111.LastIndexOf(",") = Iva11111.Length - 2 Then
                    X = 10
                    If CStr(Iva111).LastIndexOf(",") = CStr(Iva111).Length - 2 Then Est = "0" Else Est = ""
                ElseIf Iva11111.LastIndexOf(",") = Iva11111.Length - 1 Then
                    X = 20
                    Est = "00"
                Else
                    Est = ""
                End If
            Else
                X = 0
                Est = ",00"
            End If

            ' Printed at y 807 in the totals band, aligned against x 250.
            e.Graphics.DrawString(Iva111 & Est, myFont7, Brushes.Black, 250 - (Int(Iva11111.ToString.Length) * 5) + X, 807)

            ' Total taxable across the four buckets. It is held as Object, but the arithmetic is
            ' still Double, and the same padding rules follow.
            TOTImp111 = TOTImp1 + TOTImp2 + TOTImp3 + Imponibile2
            Impo222 = TOTImp111.ToString.Substring(0, TOTImp111.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(TOTImp111), ",")) = 1 Then
                If Impo222.LastIndexOf(",") = Impo222.Length - 2 Then
                    X = 10
                    If CStr(TOTImp111).LastIndexOf(",") = CStr(TOTImp111).Length - 2 Then Est = "0" Else Est = ""
                ElseIf Impo222.LastIndexOf(",") = Impo222.Length - 1 Then
                    X = 20
                    Est = "00"
                Else
                    Est = ""
                End If
            Else
                X = 0
                Est = ",00"
            End If
            e.Graphics.DrawString(TOTImp111 & Est, myFont7, Brushes.Black, 90 - (Int(Impo222.ToString.Length) * 5) + X, 807)

            ' Multiplying by 1 forces the text to a number. An empty box counts as 0; a non-numeric
            ' box raises and goes to errore.
            TOTFat = TOTImp111 - Iva111 + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' Example: taxable 100, a cell 7 total of 0, and boxes holding 5, nothing and 2 give
            ' 107.
            Impo5 = TOTFat.ToString.Substring(0, TOTFat.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(TOTFat), ",")) = 1 Then
                If Impo5.LastIndexOf(",") = Impo5.Length - 2 Then
                    X = 10
                    If CStr(TOTFat).LastIndexOf(",") = CStr(TOTFat).Length - 2 Then Est = "0" Else Est = ""
                ElseIf Impo5.LastIndexOf(",") = Impo5.Length - 1 Then
                    X = 20
                    Est = "00"
                Else
                    Est = ""
                End If
            Else
                X = 0
                Est = ",00"
            End If
            ' Alignment here uses the full text length of TOTFat, not the truncated Impo5.
            e.Graphics.DrawString(TOTFat & Est, myFont7, Brushes.Black, 700 - (Int(TOTFat.ToString.Length) * 5) + X, 807)

            ' Sum of the computed taxes. With Iva1 fixed at zero, only the other three rates
            ' contribute.
            TotaleIva = Iva1 + Iva2 + Iva3 + Iva4
            TotaleIvaStr = TotaleIva.ToString.Substring(0, TotaleIva.ToString.IndexOf(",") + 2)
            If UBound(Split(CStr(TotaleIva), ",")) = 1 Then
                If TotaleIvaStr.LastIndexOf(",") = TotaleIvaStr.Length - 2 Then
                    X = 10
                    If CStr(TotaleIva).LastIndexOf(",") = CStr(TotaleIva).Length - 2 Then Est = "0" Else Est = ""
                ElseIf TotaleIvaStr.LastIndexOf(",") = TotaleIvaStr.Length - 1 Then
                    X = 20
                    Est = "00"
                Else
                    Est = ""
                End If
            Else
                X = 0
                Est = ",00"
            End If
            e.Graphics.DrawString(TotaleIva & Est, myFont7, Brushes.Black, 595 - (Int(TotaleIvaStr.ToString.Length) * 5) + X, 840)

            TotaleFattura = TOTFat + TotaleIva
            ' The invoice total drawn at 700,840 is the value in column 1, row 0 of DataGridView3.
            ' Its comma test then decides whether ",00" is appended.
            TotaleFattura = DataGridView3(1, 0).Value
            If UBound(Split(CStr(TotaleFattura), ",")) = 1 Then
                X = 20
                Est = ""
            Else
                X = 0
                Est = ",00"
            End If
            e.Graphics.DrawString(TotaleFattura & Est, myFont7, Brushes.Black, 700 - (Int(TotaleFattura.ToString.Length) * 5) + X, 840)

            ' The three text boxes are printed as typed, padded to two decimals: "5" becomes
            ' "5,00", "5,5" becomes "5,50" and "5," becomes "5,00". They are drawn at fixed x
            ' positions.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    X = 10
                    Est = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    X = 20
                    Est = "00"
                Else
                    Est = ""
                End If
            Else
                X = 0
                Est = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Est, myFont7, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    X = 10
                    Est = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    X = 20
                    Est = "00"
                Else
                    Est = ""
                End If
            Else
                X = 0
                Est = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Est, myFont7, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    X = 10
                    Est = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    X = 20
                    Est = "00"
                Else
                    Est = ""
                End If
            Else
                X = 0
                Est = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Est, myFont7, Brushes.Black, 430, 840)
            ' Ends the job. The counters below are rebuilt so a later print of this form starts at
            ' page one with fresh slot totals.
            e.HasMorePages = False

            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            ' Slots are recounted from the grid's current contents, so the next job's page count
            ' matches the rows present at that moment.
            For riga = 0 To Me.DataGridView1.Rows.Count - 1
                ' Each grid row needs the description length less one, divided by 35, floored, plus one
                ' slot. For example, a 40-character description needs 2 slots.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(riga).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next

            ' Pages round up: 40 slots at 20 per page give Int(2.99) = 2, and 41 give Int(3.04) =
            ' 3. The 0.01 keeps an exact multiple from adding an empty page.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))

            RIGHEfatte = 0
            RigaI = 0
        Else
            ' Requests another page. The next call resumes from ENDC and RigaI, which this call
            ' left pointing past the rows it drew.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        ' On success, execution falls through the errore label with Err.Number at 0, so only the
        ' shared cleanup below runs.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


errore:
        ' Any failure resets the paging counters so the next attempt starts from the first page.
        ' It also tells the user and appends the error number and description to Error.log in the
        ' application folder. HasMorePages is not set on this path, which ends the job.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            RigaI = 0
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
        ' A reader may still be open if the error struck between ExecuteReader and Close. Readers
        ' are closed before the connection, then the fonts created at the top are released.
        If Not dataReader5 Is Nothing AndAlso Not dataReader5.IsClosed Then dataReader5.Close()
        If Not dataReader2 Is Nothing AndAlso Not dataReader2.IsClosed Then dataReader2.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        myFont.Dispose()
        myFont2.Dispose()
        myFont5.Dispose()
        myFont7.Dispose()
        myFont4B.Dispose()
        myFont6.Dispose()
    End Sub


End Class
