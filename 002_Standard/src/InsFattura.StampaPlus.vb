' Prints one page of an invoice each time the form's PrintDocument raises PrintPage. Each page
' gets a background image, a seller header from the first DatiFatture record, the customer and
' document fields typed on the form, and a slice of the DataGridView1 item rows. Paging state is
' kept in form-level counters between calls: NumPagParziale and NumPagine mark the last page,
' STARTC and ENDC bound the line slots drawn now, and RigaI and RIGHEfatte track the grid row and
' the lines already printed. Only on the last page are the per-rate taxable sums, taxes and totals
' worked out from the grid and drawn in the footer, after which the counters are reset for the
' next job. Amounts are aligned by hand, five units per character, and padded to two decimals by
' checking where the comma sits, so decimals are assumed to print with a comma.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page, and the PrintDocument calls it again while e.HasMorePages is set
    ''' True at the end, so every value that must last between pages is kept in form fields rather
    ''' than locals. The connection is opened only if it is closed and is closed again at the end,
    ''' so the handler works whether or not objConnection was left open.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' On Error Resume Next
        Dim Conn As New OleDbCommand
        Dim spazio As Integer
        ' spazio is an extra x offset and Arrotonda the text appended to pad an amount to two
        ' decimals; both are set again before each amount is drawn.
        Dim Arrotonda As String
        Dim spazio1 As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Conn.Connection = objConnection
        ' Wrap width for item descriptions: a description longer than 35 characters is printed in
        ' 35-character chunks, one per line slot.
        Dim numchar As Integer = 35
        spazio = 0
        Dim font8 As New System.Drawing.Font("Arial", 8)
        Dim font10 As New System.Drawing.Font("Arial", 10)
        Dim font11 As New System.Drawing.Font("Arial", 11, FontStyle.Bold)
        Dim font10N As New System.Drawing.Font("Arial", 10)
        Dim font16 As New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        Dim Font7 As New Font("Arial", 7, FontStyle.Bold)
        ' The background is drawn first and stretched to 800 by 1200, so every later DrawString
        ' lands on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        Dim conta_per As Integer
        'selezione e stampa della testata della fattura da uno o più righe
        Dim stringa As String
        Dim testo As String
        stringa = "Select * FROM DatiFatture"
        Dim comando As New OleDb.OleDbCommand(stringa, objConnection)
        Dim ObjRegTes As OleDb.OleDbDataReader
        ' Only the first record is read. If the table is empty, Read returns False, the field
        ' reads below throw, and Finally still closes the reader.
        ObjRegTes = comando.ExecuteReader()
        Try
        ObjRegTes.Read()
        Dim ImgInt As String
        ' Field 10 holds a file path. When that file exists the header prints small beneath the
        ' logo; otherwise the same fields print in a larger bold font near the top.
        ImgInt = ObjRegTes(10).ToString

        If File.Exists(ImgInt) Then
            Dim ImgInt1 As System.Drawing.Image
            ImgInt1 = System.Drawing.Image.FromFile(ImgInt)
            ' The logo fills 200 by 100 from 40,10, and the text lines start just below it at 111,
            ' ten units apart.
            e.Graphics.DrawImage(ImgInt1, 40, 10, 200, 100)
            ' The image is disposed right after drawing so the file is not held open from one page
            ' to the next.
            ImgInt1.Dispose()
            testo = ObjRegTes(1).ToString
            e.Graphics.DrawString(testo, Font7, Brushes.Black, 40, 111)
            testo = ObjRegTes(2).ToString & "   N° " & ObjRegTes(3).ToString
            e.Graphics.DrawString(testo, Font7, Brushes.Black, 40, 121)
            testo = "CAP " & ObjRegTes(4).ToString & " - " & ObjRegTes(5).ToString & " - " & ObjRegTes(6).ToString
            e.Graphics.DrawString(testo, Font7, Brushes.Black, 40, 131)
            ' Both fields non-blank prints both codes, a blank field 8 prints only "Piva" with
            ' field 7, and any other case prints only field 8. When both are blank, the second
            ' test matches and "Piva " prints with nothing after it.
            If (ObjRegTes(7).ToString.ToString.TrimEnd(Chr(32)) <> "") And (ObjRegTes(8).ToString.ToString.TrimEnd(Chr(32)) <> "") Then
                testo = "Piva " & ObjRegTes(7).ToString & " - CF " & ObjRegTes(8).ToString
            ElseIf (ObjRegTes(8).ToString.ToString.TrimEnd(Chr(32)) = "") Then
                testo = "Piva " & ObjRegTes(7).ToString
            Else
                testo = "CF " & ObjRegTes(8).ToString
            End If
            e.Graphics.DrawString(testo, Font7, Brushes.Black, 40, 141)
            ' The test here is on the untrimmed text, so a field holding only spaces still prints
            ' this line.
            If ObjRegTes(9).ToString <> "" Then
                testo = "Reg. Sanità N° " & ObjRegTes(9).ToString
                e.Graphics.DrawString(testo, Font7, Brushes.Black, 40, 151)
            End If
        Else
            ' Layout without a logo: the same content in bold 11-point, with 25 units between
            ' lines instead of 10.
            testo = ObjRegTes(1).ToString
            e.Graphics.DrawString(testo, font11, Brushes.Black, 40, 20)
            testo = ObjRegTes(2).ToString & "   N° " & ObjRegTes(3).ToString
            e.Graphics.DrawString(testo, font11, Brushes.Black, 40, 45)
            testo = "CAP " & ObjRegTes(4).ToString & " - " & ObjRegTes(5).ToString & " - " & ObjRegTes(6).ToString
            e.Graphics.DrawString(testo, font11, Brushes.Black, 40, 70)
            If (ObjRegTes(7).ToString.ToString.TrimEnd(Chr(32)) <> "") And (ObjRegTes(8).ToString.ToString.TrimEnd(Chr(32)) <> "") Then
                testo = "Piva " & ObjRegTes(7).ToString & " - CF " & ObjRegTes(8).ToString
            ElseIf (ObjRegTes(8).ToString.ToString.TrimEnd(Chr(32)) = "") Then
                testo = "Piva " & ObjRegTes(7).ToString
            Else
                testo = "CF " & ObjRegTes(8).ToString
            End If
            e.Graphics.DrawString(testo, font11, Brushes.Black, 40, 95)
            If ObjRegTes(9).ToString <> "" Then
                testo = "Reg. Sanità N° " & ObjRegTes(9).ToString
                e.Graphics.DrawString(testo, font11, Brushes.Black, 40, 115)
            End If
        End If

        ' The REA line is shown when field 15 is non-blank, and the number printed beside it comes
        ' from field 12.
        If ObjRegTes(15).ToString.TrimEnd(Chr(32)) <> "" Then
            testo = "REA N° " & ObjRegTes(12).ToString
            e.Graphics.DrawString(testo, font10, Brushes.Black, 40, 195)
        End If
        Finally
            ' Closing in Finally means a failure while drawing the header never leaves an open
            ' reader on the connection for the next page.
            ObjRegTes.Close()
        End Try
        ' On Error GoTo L0

        testo = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(testo, font10, Brushes.Black, 450, 40)
        ' CheckBox2 decides whether "Via " is placed before the street typed in TextBox4.
        If CheckBox2.Checked Then
            testo = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        Else
            testo = TextBox4.Text & " N° " & TextBox5.Text
        End If
        e.Graphics.DrawString(testo, font10, Brushes.Black, 450, 60)
        testo = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(testo, font10, Brushes.Black, 450, 80)
        testo = TextBox8.Text
        ' Row 175 is the document line: the label, the number, the date from TextBox2, the page
        ' counter, and TextBox8 and TextBox9 on the right.
        e.Graphics.DrawString(testo, font10, Brushes.Black, 505, 175)
        testo = TextBox9.Text
        e.Graphics.DrawString(testo, font8, Brushes.Black, 640, 175)
        testo = "Fattura"
        e.Graphics.DrawString(testo, font10, Brushes.Black, 40, 175)
        ' The last four characters of TextBox2 are read as a year. Earlier documents print the
        ' number with only the optional ComboBox7 suffix, and later ones also embed the year. A
        ' TextBox2 shorter than four characters, or not numeric there, throws.
        If Int(TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4)) < 2013 Then
            ' A ComboBox7 text of a single space means no suffix is added.
            If ComboBox7.Text <> " " Then
                testo = TextBox1.Text & "/" + ComboBox7.Text
            Else
                testo = TextBox1.Text
            End If
            e.Graphics.DrawString(testo, font10, Brushes.Black, 210, 175)
        Else

            If ComboBox7.Text <> " " Then
                testo = TextBox1.Text & "/" + TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4) & "/" & ComboBox7.Text
            Else
                testo = TextBox1.Text & "/" + TextBox2.Text.Substring(TextBox2.Text.Length - 4, 4)
            End If
            ' The longer form is right-aligned on 210 by moving five units left per character; a
            ' 7-character number starts at 210 - 35 = 175.
            e.Graphics.DrawString(testo, font10, Brushes.Black, 210 - testo.Length * 5, 175)
        End If
        testo = TextBox2.Text
        e.Graphics.DrawString(testo, font10, Brushes.Black, 280, 175)
        ' Shows "current/total" from the form-level counters that are updated at the end of this
        ' method.
        testo = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(testo, font10, Brushes.Black, 375, 175)
        testo = ComboBox4.Text
        e.Graphics.DrawString(testo, font10, Brushes.Black, 40, 240)
        ' The scheme-number, cash-VAT and exemption lines appear only when their control is
        ' filled, checked or visible.
        If TextBox23.Text <> "" Then
            testo = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(testo, font10, Brushes.Black, 40, 205)
        End If


        If CheckBox3.Checked = True Then
            testo = "Iva per Cassa"
            e.Graphics.DrawString(testo, font10, Brushes.Black, 265, 205)
        End If

        ' This line depends on ComboBox6 being visible, not on its contents, so whatever sets its
        ' visibility also controls the line.
        If ComboBox6.Visible Then
            testo = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(testo, font10, Brushes.Black, 40, 963)
        End If

        If CheckBox4.Checked Then
            testo = "Prodotto con marcatura"
            e.Graphics.DrawString(testo, font10, Brushes.Black, 40, 1010)
            ' The PictureBox7 image fills 50 by 30 at 200,1000, and the four lines below trace
            ' exactly that rectangle as a border.
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)
            Dim P11 As New Point(200, 1000)
            Dim P12 As New Point(250, 1000)
            Dim P13 As New Point(250, 1030)
            Dim P14 As New Point(200, 1030)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, P11, P12)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, P12, P13)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, P13, P14)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, P14, P11)
        End If

        Dim con As Integer
        ' Picks the line slots for this page: the last page runs from the previous end to
        ' NumeroRighe, and other pages move on by RigheAssegnatePerPagina. For example, 45 lines
        ' at 20 per page give slots 0-19, 20-39, then 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If
        ' con counts printed line slots across the whole job, not grid rows; RigaI is the grid
        ' row, and it moves on once per pass.
        For con = STARTC To ENDC - 1
            ' Same as RIGHEfatte < NumeroRighe: once every counted line has printed, the remaining
            ' passes only advance RigaI.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The y position takes away the slots of earlier pages, so each page starts again
                ' at 280. With 20 slots per page on page 2, con = 20 gives 280 + 500 - 500 = 280
                ' and con = 21 gives 305.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, font10, Brushes.Black, 40, 280 + (con * 25) - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < numchar + 1 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, font10, Brushes.Black, 148, 280 + (con * 25) - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    ' A value already holding one comma is shifted right by 20 and printed as it
                    ' is; otherwise ",00" is appended. For example, "12,5" (4 characters) goes at
                    ' 580 - 20 + 20 = 580, while "12" prints as "12,00" at 580 - 10 = 570.
                    If Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",").GetUpperBound(0) = 1 Then
                        spazio = 20
                        Arrotonda = ""
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    ' An amount stored as the text "0,00" leaves its column blank.
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Arrotonda, font10, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + spazio, 280 + (con * 25) - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    End If

                    If Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",").GetUpperBound(0) = 1 Then
                        spazio = 20
                        Arrotonda = ""
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Arrotonda, font10, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + spazio, 280 + (con * 25) - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    End If
                    RIGHEfatte = RIGHEfatte + 1
                Else

                    ' Number of 35-character chunks, counted the same way as at the end of the
                    ' method (length / 35, plus one). For example, a 50-character description
                    ' gives Int(1,43)+1 = 2 chunks: characters 0-34, then the remaining 15.
                    spazio1 = ((DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ numchar) + 1
                    ' asterisco is the chunk length passed to Substring: 35 for a full chunk, or
                    ' whatever is left for the last one.
                    Dim asterisco As Integer = 0
                    ' Each full chunk is drawn and con is raised so the next chunk goes one slot
                    ' lower. Changing the For counter inside the loop also uses up those slots
                    ' from this page's range. con stays on the last chunk's slot, so the amounts
                    ' below print on that line.
                    For conta_per = 0 To spazio1 - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (conta_per + 1) * numchar Then
                            asterisco = numchar
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(numchar * conta_per, asterisco), font10, Brushes.Black, 148, 280 + (con * 25) - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                            con = con + 1
                        Else
                            asterisco = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (conta_per * numchar)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(numchar * conta_per, asterisco), font10, Brushes.Black, 148, 280 + (con * 25) - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                        End If
                    Next
                    ' RIGHEfatte grows by the number of chunks, so it keeps step with the per-row
                    ' count added into NumeroRighe.
                    RIGHEfatte = RIGHEfatte + spazio1
                    If Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",").GetUpperBound(0) = 1 Then
                        spazio = 20
                        Arrotonda = ""
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Arrotonda, font10, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + spazio, 280 + (con * 25) - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    End If
                    If Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",").GetUpperBound(0) = 1 Then
                        spazio = 20
                        Arrotonda = ""
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Arrotonda, font10, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + spazio, 280 + (con * 25) - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                    End If
                End If
                ' Cells(0) and Cells(1) print together, right-aligned near 460, unless Cells(1) is
                ' the text "0".
                If DataGridView1.Rows(RigaI).Cells(1).Value <> "0" Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, font10, Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + (con * 25) - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                End If
            End If
            ' RigaI moves on once per pass even when nothing was drawn, so it always points at the
            ' next grid row to print.
            RigaI = RigaI + 1
        Next
        ' The footer totals are drawn only on the last page.
        If NumPagParziale >= NumPagine Then
            Dim ImponibileRiga1 As Double = 0
            Dim ImponibileRiga2 As Double = 0
            Dim ImponibileRiga3 As Double = 0
            Dim ImponibileRiga4 As Double = 0
            Dim ImpImposta1 As Double = 0
            Dim ImpImposta2 As Double = 0
            Dim ImpImposta3 As Double = 0
            Dim ImpImposta4 As Double = 0
            Dim TotImposta As Double = 0
            Dim SpImposta As Double = 0
            Dim SpImponibile As Double = 0
            Dim ImpImponibile3 As Double = 0
            Dim ImpImponibile4 As Double = 0
            Dim ImpImponibileR11 As String = ""
            Dim ImpImponibileR2 As String = ""
            Dim TotImponibileRiga1 As Object
            Dim ImpImponibile1 As Double
            Dim TotImpDocumento As Object
            Dim ImpInt1 As String
            Dim ImpstInt1 As String
            Dim Imponibile2 As String
            Dim Imponibile4 As String
            Dim ImpInt2 As String
            Dim ImpstInt2 As String
            Dim ImpstInt4 As String
            Dim ImpIvaR11 As String
            Dim ImpIvaR31 As String
            ' Each grid row is grouped by matching its Cells(6) text against the four rate texts
            ' on Principale. Cells(5) adds to that rate's taxable sum, and Cells(7) adds to a
            ' second per-rate sum that is taken off before the rate is applied. A row whose text
            ' matches none of the four is left out of every group.
            For cont As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(cont).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        ImponibileRiga1 = ImponibileRiga1 + DataGridView1.Rows(cont).Cells(5).Value
                        SpImposta = SpImposta + DataGridView1.Rows(cont).Cells(7).Value
                    Case Principale.IVA2.Text
                        ImponibileRiga2 = ImponibileRiga2 + DataGridView1.Rows(cont).Cells(5).Value
                        SpImponibile = SpImponibile + DataGridView1.Rows(cont).Cells(7).Value
                    Case Principale.IVA3.Text
                        ImponibileRiga3 = ImponibileRiga3 + DataGridView1.Rows(cont).Cells(5).Value
                        ImpImponibile3 = ImpImponibile3 + DataGridView1.Rows(cont).Cells(7).Value
                    Case Principale.IVA4.Text
                        ImponibileRiga4 = ImponibileRiga4 + DataGridView1.Rows(cont).Cells(5).Value
                        ImpImponibile4 = ImpImponibile4 + DataGridView1.Rows(cont).Cells(7).Value
                End Select
                ' This running total is replaced after the loop, so only the per-rate sums carry
                ' forward.
                TotImposta = TotImposta + DataGridView1.Rows(cont).Cells(7).Value
                ' The per-rate lines are drawn once, on the final grid row, so an empty grid
                ' prints none of them.
                If cont = DataGridView1.RowCount - 1 Then
                    ' ImpInt1 keeps the text up to one digit after the comma and is used only for
                    ' its length in alignment. For example, 150,5 has its comma second from the
                    ' end, so "0" is appended and "150,50" is drawn at 210 - 25 + 10 = 195.
                    ImpInt1 = ImponibileRiga1.ToString.Substring(0, ImponibileRiga1.ToString.IndexOf(",") + 2)
                    If Split(ImponibileRiga1, ",").GetUpperBound(0) = 1 Then
                        If ImponibileRiga1.ToString.LastIndexOf(",") = ImponibileRiga1.ToString.Length - 2 Then
                            spazio = 10
                            Arrotonda = "0"
                        ElseIf ImpInt1.LastIndexOf(",") = ImpInt1.Length - 1 Then
                            spazio = 20
                            Arrotonda = "00"
                        Else
                            Arrotonda = ""
                        End If
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    ' Only the first rate's label has ComboBox6's text added to it.
                    e.Graphics.DrawString(Principale.IVA1.Text & "%" & ComboBox6.Text, font10, Brushes.Black, 97, 873)
                    e.Graphics.DrawString(ImponibileRiga1 & Arrotonda, font10, Brushes.Black, 210 - (Int(ImpInt1.ToString.Length) * 5) + spazio, 873)
                    spazio = 0
                    ' Tax for a rate is (taxable sum minus the second sum) / 100 times the rate
                    ' text, which converts to a number, rounded to two decimals with halves away
                    ' from zero. For example, 100 at rate 22 gives 22, and 0,125 rounds to 0,13.
                    ImpImposta1 = ((ImponibileRiga1 - SpImposta) / 100) * Principale.IVA1.Text
                    ImpImposta1 = Math.Round(ImpImposta1, 2, MidpointRounding.AwayFromZero)
                    ImpstInt1 = ImpImposta1.ToString.Substring(0, ImpImposta1.ToString.IndexOf(",") + 2)
                    If Split(ImpImposta1, ",").GetUpperBound(0) = 1 Then
                        If ImpImposta1.ToString.LastIndexOf(",") = ImpImposta1.ToString.Length - 2 Then
                            spazio = 10
                            Arrotonda = "0"
                        ElseIf ImpstInt1.LastIndexOf(",") = ImpstInt1.Length - 1 Then
                            spazio = 20
                            Arrotonda = "00"
                        Else
                            Arrotonda = ""
                        End If
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    e.Graphics.DrawString(ImpImposta1 & Arrotonda, font10, Brushes.Black, 300 - (Int(ImpImposta1.ToString.Length) * 5) + spazio, 873)
                    ' The same padding and tax steps repeat for the second, third and fourth
                    ' rates, on rows 895, 917 and 939.
                    ImpInt2 = ImponibileRiga2.ToString.Substring(0, ImponibileRiga2.ToString.IndexOf(",") + 2)
                    If Split(ImponibileRiga2, ",").GetUpperBound(0) = 1 Then
                        If ImponibileRiga2.ToString.LastIndexOf(",") = ImponibileRiga2.ToString.Length - 2 Then
                            spazio = 10
                            Arrotonda = "0"
                        ElseIf ImpInt2.LastIndexOf(",") = ImpInt2.Length - 1 Then
                            spazio = 20
                            Arrotonda = "00"
                        Else
                            Arrotonda = ""
                        End If
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA2.Text & "%", font10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(ImponibileRiga2 & Arrotonda, font10, Brushes.Black, 210 - (Int(ImpInt2.ToString.Length) * 5) + spazio, 895)
                    ImpImposta2 = ((ImponibileRiga2 - SpImponibile) / 100) * Principale.IVA2.Text
                    ImpImposta2 = Math.Round(ImpImposta2, 2, MidpointRounding.AwayFromZero)
                    ImpstInt2 = ImpImposta2.ToString.Substring(0, ImpImposta2.ToString.IndexOf(",") + 2)
                    If Split(ImpImposta2, ",").GetUpperBound(0) = 1 Then
                        If ImpImposta2.ToString.LastIndexOf(",") = ImpImposta2.ToString.Length - 2 Then
                            spazio = 10
                            Arrotonda = "0"
                        ElseIf ImpstInt2.LastIndexOf(",") = ImpstInt2.Length - 1 Then
                            spazio = 20
                            Arrotonda = "00"
                        Else
                            Arrotonda = ""
                        End If
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    e.Graphics.DrawString(ImpImposta2 & Arrotonda, font10, Brushes.Black, 300 - (Int(ImpstInt2.ToString.Length) * 5) + spazio, 895)
                    Imponibile2 = ImponibileRiga3.ToString.Substring(0, ImponibileRiga3.ToString.IndexOf(",") + 2)
                    If Split(ImponibileRiga3, ",").GetUpperBound(0) = 1 Then
                        If ImponibileRiga3.ToString.LastIndexOf(",") = ImponibileRiga3.ToString.Length - 2 Then
                            spazio = 10
                            Arrotonda = "0"
                        ElseIf Imponibile2.LastIndexOf(",") = Imponibile2.Length - 1 Then
                            spazio = 20
                            Arrotonda = "00"
                        Else
                            Arrotonda = ""
                        End If
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA3.Text & "%", font10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(ImponibileRiga3 & Arrotonda, font10, Brushes.Black, 210 - (Int(Imponibile2.ToString.Length) * 5) + spazio, 917)
                    ImpImposta3 = ((ImponibileRiga3 - ImpImponibile3) / 100) * Principale.IVA3.Text
                    ImpImposta3 = Math.Round(ImpImposta3, 2, MidpointRounding.AwayFromZero)
                    ImpstInt4 = ImpImposta3.ToString.Substring(0, ImpImposta3.ToString.IndexOf(",") + 2)
                    If Split(ImpImposta3, ",").GetUpperBound(0) = 1 Then
                        If ImpImposta3.ToString.LastIndexOf(",") = ImpImposta3.ToString.Length - 2 Then
                            spazio = 10
                            Arrotonda = "0"
                        ElseIf ImpstInt4.LastIndexOf(",") = ImpstInt4.Length - 1 Then
                            spazio = 20
                            Arrotonda = "00"
                        Else
                            Arrotonda = ""
                        End If
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    e.Graphics.DrawString(ImpImposta3 & Arrotonda, font10, Brushes.Black, 300 - (Int(ImpstInt4.ToString.Length) * 5) + spazio, 917)
                    Imponibile4 = ImponibileRiga4.ToString.Substring(0, ImponibileRiga4.ToString.IndexOf(",") + 2)
                    If Split(Imponibile4, ",").GetUpperBound(0) = 1 Then
                        If ImponibileRiga4.ToString.LastIndexOf(",") = ImponibileRiga4.ToString.Length - 2 Then
                            spazio = 10
                            Arrotonda = "0"
                        ElseIf Imponibile4.LastIndexOf(",") = Imponibile4.Length - 1 Then
                            spazio = 20
                            Arrotonda = "00"
                        Else
                            Arrotonda = ""
                        End If
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA4.Text & "%", font10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(ImponibileRiga4 & Arrotonda, font10, Brushes.Black, 210 - (Int(Imponibile4.ToString.Length) * 5) + spazio, 939)
                    ImpImposta4 = ((ImponibileRiga4 - ImpImponibile4) / 100) * Principale.IVA4.Text
                    ImpImposta4 = Math.Round(ImpImposta4, 2, MidpointRounding.AwayFromZero)
                    ImpstInt2 = ImpImposta4.ToString.Substring(0, ImpImposta4.ToString.IndexOf(",") + 2)
                    If Split(ImpImposta4, ",").GetUpperBound(0) = 1 Then
                        If ImpImposta4.ToString.LastIndexOf(",") = ImpImposta4.ToString.Length - 2 Then
                            spazio = 10
                            Arrotonda = "0"
                        ElseIf ImpstInt2.LastIndexOf(",") = ImpstInt2.Length - 1 Then
                            spazio = 20
                            Arrotonda = "00"
                        Else
                            Arrotonda = ""
                        End If
                    Else
                        spazio = 0
                        Arrotonda = ",00"
                    End If
                    e.Graphics.DrawString(ImpImposta4 & Arrotonda, font10, Brushes.Black, 300 - (Int(ImpstInt2.ToString.Length) * 5) + spazio, 939)
                End If
            Next
            ' TotImposta now holds the total of the four second sums, printed at 250,807.
            TotImposta = SpImposta + SpImponibile + ImpImponibile3 + ImpImponibile4
            ImpIvaR11 = TotImposta.ToString.Substring(0, TotImposta.ToString.IndexOf(",") + 2)
            If Split(TotImposta, ",").GetUpperBound(0) = 1 Then
                If TotImposta.ToString.LastIndexOf(",") = TotImposta.ToString.Length - 2 Then
                    spazio = 10
                    Arrotonda = "0"
                ElseIf ImpIvaR11.LastIndexOf(",") = ImpIvaR11.Length - 1 Then
                    spazio = 20
                    Arrotonda = "00"
                Else
                    Arrotonda = ""
                End If
            Else
                spazio = 0
                Arrotonda = ",00"
            End If
            e.Graphics.DrawString(TotImposta & Arrotonda, font10, Brushes.Black, 250 - (Int(ImpIvaR11.ToString.Length) * 5) + spazio, 807)
            'new calcola imponibile
            TotImponibileRiga1 = ImponibileRiga1 + ImponibileRiga2 + ImponibileRiga3 + ImponibileRiga4
            ImpImponibileR11 = TotImponibileRiga1.ToString.Substring(0, TotImponibileRiga1.ToString.IndexOf(",") + 2)
            If Split(TotImponibileRiga1, ",").GetUpperBound(0) = 1 Then
                If TotImponibileRiga1.ToString.LastIndexOf(",") = TotImponibileRiga1.ToString.Length - 2 Then
                    spazio = 10
                    Arrotonda = "0"
                ElseIf ImpImponibileR11.LastIndexOf(",") = ImpImponibileR11.Length - 1 Then
                    spazio = 20
                    Arrotonda = "00"
                Else
                    Arrotonda = ""
                End If
            Else
                spazio = 0
                Arrotonda = ",00"
            End If
            e.Graphics.DrawString(TotImponibileRiga1 & Arrotonda, font10, Brushes.Black, 90 - (Int(ImpImponibileR11.ToString.Length) * 5) + spazio, 807)

            ' "* 1" forces the three extra-charge boxes to be read as numbers. An empty box
            ' counts as 0; a non-numeric box throws here.
            ImpImponibile1 = TotImponibileRiga1 - TotImposta + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' ImpImponibile1 is the total taxable minus the summed second column plus the three
            ' boxes. For example, 1000 taxable, 50 in the second column and boxes of 10, empty and
            ' 5 give 965, printed at 700,807.
            ImpImponibileR2 = ImpImponibile1.ToString.Substring(0, ImpImponibile1.ToString.IndexOf(",") + 2)
            If Split(ImpImponibile1, ",").GetUpperBound(0) = 1 Then
                If ImpImponibile1.ToString.LastIndexOf(",") = ImpImponibile1.ToString.Length - 2 Then
                    spazio = 10
                    Arrotonda = "0"
                ElseIf ImpImponibileR2.LastIndexOf(",") = ImpImponibileR2.Length - 1 Then
                    spazio = 20
                    Arrotonda = "00"
                Else
                    Arrotonda = ""
                End If
            Else
                spazio = 0
                Arrotonda = ",00"
            End If
            e.Graphics.DrawString(ImpImponibile1 & Arrotonda, font10, Brushes.Black, 700 - (Int(ImpImponibile1.ToString.Length) * 5) + spazio, 807)
            ' TotImposta is reused again, this time for the rounded taxes of the four rates,
            ' printed at 595,840.
            TotImposta = ImpImposta1 + ImpImposta2 + ImpImposta3 + ImpImposta4
            ImpIvaR31 = TotImposta.ToString.Substring(0, TotImposta.ToString.IndexOf(",") + 2)
            If Split(TotImposta, ",").GetUpperBound(0) = 1 Then
                If TotImposta.ToString.LastIndexOf(",") = TotImposta.ToString.Length - 2 Then
                    spazio = 10
                    Arrotonda = "0"
                ElseIf ImpIvaR31.LastIndexOf(",") = ImpIvaR31.Length - 1 Then
                    spazio = 20
                    Arrotonda = "00"
                Else
                    Arrotonda = ""
                End If
            Else
                spazio = 0
                Arrotonda = ",00"
            End If
            e.Graphics.DrawString(TotImposta & Arrotonda, font10, Brushes.Black, 595 - (Int(ImpIvaR31.ToString.Length) * 5) + spazio, 840)
            TotImpDocumento = ImpImponibile1 + TotImposta
            ' The printed document total is the value at column 1, row 0 of DataGridView3, since
            ' the grid indexer takes the column first and then the row.
            TotImpDocumento = DataGridView3(1, 0).Value
            ' This total gets only the simpler padding: with a comma it shifts right by 20 and
            ' prints as it is, and without one it gets ",00".
            If Split(TotImpDocumento, ",").GetUpperBound(0) = 1 Then
                spazio = 20
                Arrotonda = ""
            Else
                spazio = 0
                Arrotonda = ",00"
            End If
            e.Graphics.DrawString(TotImpDocumento & Arrotonda, font10, Brushes.Black, 700 - (Int(TotImpDocumento.ToString.Length) * 5) + spazio, 840)

            ' The three boxes print as typed at the fixed x positions 100, 250 and 430, padded to
            ' two decimals by the same check on where the comma sits.
            If Split(TextBox15.Text, ",").GetUpperBound(0) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    spazio = 10
                    Arrotonda = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    spazio = 20
                    Arrotonda = "00"
                Else
                    Arrotonda = ""
                End If
            Else
                spazio = 0
                Arrotonda = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Arrotonda, font10, Brushes.Black, 100, 840)
            If Split(TextBox16.Text, ",").GetUpperBound(0) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    spazio = 10
                    Arrotonda = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    spazio = 20
                    Arrotonda = "00"
                Else
                    Arrotonda = ""
                End If
            Else
                spazio = 0
                Arrotonda = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Arrotonda, font10, Brushes.Black, 250, 840)
            If Split(TextBox17.Text, ",").GetUpperBound(0) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    spazio = 10
                    Arrotonda = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    spazio = 20
                    Arrotonda = "00"
                Else
                    Arrotonda = ""
                End If
            Else
                spazio = 0
                Arrotonda = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Arrotonda, font10, Brushes.Black, 430, 840)

            ' On the last page printing stops and the counters go back to their start, so the next
            ' Print call begins again from the first grid row.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            For conta As Integer = 0 To DataGridView1.Rows.Count - 1
                ' 35 here matches numchar used for wrapping. If they differ, the page count
                ' and the printed lines disagree.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(conta).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next
            ' The page count rounds up lines over slots per page: 40 lines at 20 per page give
            ' Int(2.99) = 2, and 41 give Int(3.04) = 3. Zero lines give 0.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina) - 0.01)
            RIGHEfatte = 0
            RigaI = 0
        Else
            ' More pages follow, and the slot range and RigaI carry over to the next call.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' Fonts are created on every page and disposed here; the shared Brushes and Pens are not
        ' disposed.
        font8.Dispose()
        font10.Dispose()
        font11.Dispose()
        font10N.Dispose()
        font16.Dispose()
        Font7.Dispose()
        ' Closes the connection opened at the start if it is still open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        ' When Err is set, a message box shows the error number. A line with day/month/year,
        ' hour:minute, the number, Erl and the description is added to Error.log in the
        ' application's startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", String.Concat(DateTime.Now.Day.ToString, "/", DateTime.Now.Month.ToString, "/", DateTime.Now.Year.ToString, " Ora:", DateTime.Now.Hour, ":", DateTime.Now.Minute, " - Error Number: ", Err.Number, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbNewLine))
        End If
    End Sub
End Class
