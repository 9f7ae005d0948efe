' Prints an invoice, one page per PrintPage call, from the DelFattura form's controls and from the
' database. Each call draws the background image, the issuer header read from IntestazioneFattura,
' and the customer and invoice data from the form. It then draws the part of DataGridView1's lines
' that belongs to this page. The last page also gets the tax summary and the totals. The page
' position lives in form fields shared between calls (STARTC, ENDC, NumPagParziale, NumPagine,
' NumeroRighe, RIGHEfatte, RigaI). NumeroRighe and NumPagine must already hold the line and page
' counts when a job starts, and the last page or the error block resets the others.
Imports System.Data.OleDb
Imports System.IO.StringReader
Imports System.Drawing.Printing
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports IMAPI_CDBurner

Partial Public Class DelFattura
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The PrintDocument calls this handler once per page, and again for as long as HasMorePages is
    ''' left True. Coordinates are in the printer Graphics' default unit of hundredths of an inch,
    ''' so the 800 by 1200 background covers 8 by 12 inches. Descriptions are wrapped at 35
    ''' characters, and each wrapped piece takes one 25-unit line slot, the unit that
    ''' RigheAssegnatePerPagina counts in.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        '-----------------DEFINIZIONE CARATTERI DI STAMPA------------------'
        On Error Resume Next
        Dim objCommand As OleDbCommand = New OleDbCommand()
        Dim DataF As DateTime
        Dim pluslmarg As Integer
        Dim Testo As String
        ' objConnection is a form-level connection. It is opened here on every page and closed
        ' again at the end of a page that completes without error.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection
        pluslmarg = 0
        Dim stampafont As New Font("Arial", 8)
        Dim stampafont1 As New Font("Arial", 10)
        Dim stampafont2 As New Font("Arial", 11, FontStyle.Bold)
        Dim stampafont3 As New Font("Arial", 10)
        Dim stampafont4 As New Font("Arial", 16, FontStyle.Bold)
        Dim stampafont5 As New Font("Arial", 7, FontStyle.Bold)
        Dim Righe As Integer

        '---------------RICERCA IMMAGINE LOGO----------------'
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200) 'sfondo intestazione
        '----------------DESCRIZIONE FATTURATO-------------------------''
        Dim strSQL25 As String = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione =?)"
        ' OleDb binds the '?' placeholders by position and does not match names, so the three
        ' AddWithValue calls must stay in the order Numero, Anno, Numerazione.
        Dim cmd25 As OleDbCommand = New OleDbCommand(strSQL25, objConnection)
        cmd25.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmd25.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmd25.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim rsp25 As OleDbDataReader = cmd25.ExecuteReader()
        rsp25.Read()
        ' With no matching invoice, Read returns False and reading the column raises an error.
        ' Resume Next passes over that error, so IDConf keeps 0.
        Dim IDConf As Integer = rsp25(0)
        rsp25.Close()
        strSQL25 = "Select * FROM IntestazioneFattura Where Fattura=" & IDConf
        Dim cmd15 As OleDbCommand = New OleDbCommand(strSQL25, objConnection)
        Dim rsp15 As OleDbDataReader = cmd15.ExecuteReader()
        rsp15.Read()
        ' Column 10 of the header row is the path of the logo file. If the read failed, Logo stays
        ' Nothing, File.Exists returns False, and the text-only header is printed.
        Dim Logo As String = rsp15(10)

        ' With a logo, the issuer's details shrink to 7-point bold lines under the image at y 111
        ' to 151. Without one, they are printed in 11-point bold at y 20 to 115.
        If File.Exists(Logo) = True Then
            Dim ImgLogo As Image = Image.FromFile(Logo)
            e.Graphics.DrawImage(ImgLogo, 40, 10, 200, 100)
            ImgLogo.Dispose()
            Testo = rsp15(1).ToString
            e.Graphics.DrawString(Testo, stampafont5, Brushes.Black, 40, 111)
            Testo = rsp15(2).ToString & "   N° " & rsp15(3).ToString
            e.Graphics.DrawString(Testo, stampafont5, Brushes.Black, 40, 121)
            Testo = "CAP " & rsp15(4).ToString & " - " & rsp15(5).ToString & " - " & rsp15(6).ToString
            e.Graphics.DrawString(Testo, stampafont5, Brushes.Black, 40, 131)
            Testo = "Piva " & rsp15(7).ToString & " - CF " & rsp15(8).ToString
            e.Graphics.DrawString(Testo, stampafont5, Brushes.Black, 40, 141)
            ' The health registration line is printed only when column 9 holds text.
            If rsp15(9).ToString <> "" Then
                Testo = "Reg. Sanità N° " & rsp15(9).ToString
                e.Graphics.DrawString(Testo, stampafont5, Brushes.Black, 40, 151)
            End If
        Else
            Testo = rsp15(1).ToString
            e.Graphics.DrawString(Testo, stampafont2, Brushes.Black, 40, 20)
            Testo = rsp15(2).ToString & "   N° " & rsp15(3).ToString
            e.Graphics.DrawString(Testo, stampafont2, Brushes.Black, 40, 45)
            Testo = "CAP " & rsp15(4).ToString & " - " & rsp15(5).ToString & " - " & rsp15(6).ToString
            e.Graphics.DrawString(Testo, stampafont2, Brushes.Black, 40, 70)
            Testo = "Piva " & rsp15(7).ToString & " - CF " & rsp15(8).ToString
            e.Graphics.DrawString(Testo, stampafont2, Brushes.Black, 40, 95)
            If rsp15(9).ToString <> "" Then
                Testo = "Reg. Sanità N° " & rsp15(9).ToString
                e.Graphics.DrawString(Testo, stampafont2, Brushes.Black, 40, 115)
            End If
        End If
        If rsp15(15).ToString.TrimEnd(" ") <> "" Then
            Testo = "REA N° " & rsp15(12).ToString
            e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 40, 135)
        End If
        rsp15.Close()


        ' From here on, any error jumps to UsciciD, which resets the page counters. The rest of the
        ' page and closing the connection are then skipped. HasMorePages keeps its default of
        ' False, so printing stops.
        On Error GoTo UsciciD


        ' The customer block is drawn from the form's text boxes at x 450, one line every 20
        ' units.
        Testo = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 450, 40)
        Testo = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 450, 60)
        Testo = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 450, 80)
        Testo = TextBox8.Text
        e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 505, 175)
        Testo = TextBox9.Text
        e.Graphics.DrawString(Testo, stampafont, Brushes.Black, 640, 175)
        ' The joined string is converted to DateTime with the current culture. A day, month and
        ' year that do not form a date raise an error, which jumps to UsciciD. When the value is
        ' printed back as text, only the date appears, because VB omits a midnight time.
        DataF = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        Testo = "Fattura"
        e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 40, 175)
        ' Invoices of years before 2013 print number/series, and later ones add the year as
        ' number/year/series. A series of a single space counts as no series.
        If Int(ComboBox1.Text) < 2013 Then
            If ComboBox10.Text <> " " Then
                Testo = ComboBox7.Text & "/" & ComboBox10.Text
            Else
                Testo = ComboBox7.Text
            End If
            e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 210, 175)
        Else
            If ComboBox10.Text <> " " Then
                Testo = ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox10.Text
            Else
                Testo = ComboBox7.Text & "/" & ComboBox1.Text
            End If
            ' From 2013 on, the number moves left by 5 units per character, so it ends near x 210
            ' whatever its length. For example, '12/2015/A' has 9 characters and starts at 210 -
            ' 45 = 165.
            e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 210 - Testo.Length * 5, 175)
        End If
        Testo = DataF
        e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 280, 175)
        ' This is page n of the total, taken from the form-level counters that earlier calls
        ' advanced.
        Testo = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 375, 175)

        Testo = ComboBox4.Text
        e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 40, 240)

        If TextBox23.Text <> "" Then
            Testo = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 40, 205)
        End If

        If CheckBox4.Checked = True Then
            Testo = "Iva per Cassa"
            e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 265, 205)
        End If

        ' A visible ComboBox6 adds the exemption line here, and the same text also labels the
        ' first tax group in the summary.
        If ComboBox6.Visible = True Then
            Testo = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 40, 963)
        End If

        ' With CheckBox5 checked, the marking image is drawn 50 by 30 at (200,1000) and framed by
        ' four lines along its edges.
        If CheckBox5.Checked = True Then
            Testo = "Prodotto con marcatura"
            e.Graphics.DrawString(Testo, stampafont1, Brushes.Black, 40, 1010)
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)

            Dim p1 As Point = New Point(200, 1000)
            Dim p2 As Point = New Point(250, 1000)
            Dim p3 As Point = New Point(250, 1030)
            Dim p4 As Point = New Point(200, 1030)

            ' Draw line on screen using the Point structure.
            e.Graphics.DrawLine(Pens.Black, p1, p2)
            e.Graphics.DrawLine(Pens.Black, p2, p3)
            e.Graphics.DrawLine(Pens.Black, p3, p4)
            e.Graphics.DrawLine(Pens.Black, p4, p1)
        End If

        ' STARTC and ENDC are job-wide line slots, not grid rows, and each page continues where
        ' the previous one ended. The last page ends at NumeroRighe, and every other page takes
        ' RigheAssegnatePerPagina more slots. For example, with 20 slots per page, page 2 covers
        ' slots 20 to 39.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If
        '-----------------DESCRIZIONE PRODOTTI FATTURATO-------------------------''
        For i As Integer = STARTC To (ENDC - 1) Step 1
            ' RIGHEfatte counts the slots already filled, so nothing is drawn once it reaches
            ' NumeroRighe. RigaI is the grid row and advances on every pass of the loop, while i
            ' can jump ahead inside a pass.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' The y formula turns the job-wide slot i into a position on this page: 280 +
                ' i*25, minus the slots of earlier pages. With 20 slots per page, slot 23 on page
                ' 2 gives 280 + 575 - 500 = 355, the fourth line of the page.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, stampafont1, Brushes.Black, 40, 280 + i * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                ' A description shorter than 35 characters takes one slot, with all the columns on
                ' the same line.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, stampafont1, Brushes.Black, 148, 280 + i * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    ' An amount whose text already has exactly one comma is printed as it is and
                    ' moved 20 units right, in place of the missing ',00'; any other amount gets
                    ' ',00' appended. For example, '12' prints '12,00' at 580 - 10 = 570, and
                    ' '12,50' prints at 580 - 25 + 20 = 575.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        pluslmarg = 20
                        Testo = ""
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Testo, stampafont1, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + pluslmarg, 280 + i * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25)) 'prezzo
                    ' The second amount follows the same rule, aligned on x 700.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        pluslmarg = 20
                        Testo = ""
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Testo, stampafont1, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + pluslmarg, 280 + i * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25)) 'prezzo
                    ' This row used exactly one slot.
                    RIGHEfatte += 1
                Else
                    ' The line count must match the count used at the end of the job to compute
                    ' NumPagine. Example: a 50-character description gives Int(50/35)+1 = 2 lines:
                    ' 35 characters, then 15. The price and quantity land on the second line
                    ' because i has already moved on.
                    Righe = Int(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length / 35) + 1
                    Dim lenght As Integer = 0
                    ' Each pass draws at most 35 characters. i advances only when more text
                    ' follows the piece, so the last piece shares its slot with the amounts. A
                    ' length that is an exact multiple of 35 still counts one more slot in Righe,
                    ' and the last pass then draws an empty piece.
                    For x As Integer = 0 To Righe - 1 Step 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > ((x + 1) * 35) Then
                            lenght = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * x, lenght), stampafont1, Brushes.Black, 148, 280 + i * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            i += 1
                        Else
                            lenght = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (x * 35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * x, lenght), stampafont1, Brushes.Black, 148, 280 + i * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                        End If
                    Next
                    ' RIGHEfatte grows by the slots counted in Righe, the same figure that the
                    ' reset at the end of the job adds into NumeroRighe.
                    RIGHEfatte = RIGHEfatte + Righe

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        pluslmarg = 20
                        Testo = ""
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Testo, stampafont1, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + pluslmarg, 280 + i * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25)) 'prezzo
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        pluslmarg = 20
                        Testo = ""
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(1).Value <> "0" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Testo, stampafont1, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + pluslmarg, 280 + i * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25)) 'prezzo
                    End If
                End If
                ' Cells(0) and Cells(1) are printed together in the 'pezzi' column, on the slot
                ' where the description ended, moved left 5 units per character of Cells(1).
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, stampafont1, Brushes.Black, 460 - Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, 280 + i * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25)) 'pezzi
            End If
            RigaI += 1
        Next

        '-----------------DETTAGLIO BOX IVA------------------------------'
        If NumPagParziale >= NumPagine Then
            ' Only the last page carries the tax summary and the totals, and they are built from
            ' every row of DataGridView1, not just this page's slice.
            Dim Tot1, Tot2, Tot3, Tot4, Iva1, Iva2, Iva3, Iva4, TotIva1, TotIva2, TotIva3, TotIva4, TotIva, TOTFATT As Double
            Dim strUni, strUni2, stringaIva2, stringa1, stringaIva3, stringa2, stringaIva4 As String
            Tot1 = 0
            Tot2 = 0
            Tot3 = 0
            Tot4 = 0
            Iva1 = 0
            Iva2 = 0
            Iva3 = 0
            Iva4 = 0
            TotIva = 0
            TotIva1 = 0
            TotIva2 = 0
            TotIva3 = 0
            TotIva4 = 0
            Dim StringaNC As String = ""
            Dim StringaTF As String = ""
            ' Rows are grouped by matching Cells(6) against the four values FIVA1 to FIVA4.
            ' Cells(5) adds to that group's Tot and Cells(7) to its TotIva. A row that matches
            ' none of them adds to TotIva only, and that running sum is replaced by the group
            ' total after the loop.
            For x As Integer = 0 To DataGridView1.RowCount - 1 Step 1
                Select Case DataGridView1.Rows(x).Cells(6).Value.ToString
                    Case FIVA1
                        Tot1 += DataGridView1.Rows(x).Cells(5).Value
                        TotIva1 += DataGridView1.Rows(x).Cells(7).Value
                    Case FIVA2
                        Tot2 += DataGridView1.Rows(x).Cells(5).Value
                        TotIva2 += DataGridView1.Rows(x).Cells(7).Value
                    Case FIVA3
                        Tot3 += DataGridView1.Rows(x).Cells(5).Value
                        TotIva3 += DataGridView1.Rows(x).Cells(7).Value
                    Case FIVA4
                        Tot4 += DataGridView1.Rows(x).Cells(5).Value
                        TotIva4 += DataGridView1.Rows(x).Cells(7).Value
                End Select
                TotIva += DataGridView1.Rows(x).Cells(7).Value
                ' The summary is drawn once, on the pass over the final row, when all the sums are
                ' complete.
                If x = DataGridView1.RowCount - 1 Then
                    ' strUni keeps the integer part, the comma and one decimal digit of the
                    ' culture-formatted number, and its length sets the alignment. For example,
                    ' 12,5 has its comma second to last, so it moves 10 units right and gets '0'
                    ' appended, giving '12,50'. 12,55 keeps strUni '12,5', but its full text needs
                    ' nothing appended. 12 has no comma, so it gets ',00', no shift, and is drawn
                    ' at 210 - 10 = 200.
                    strUni = Mid(Tot1, 1, InStr(Tot1 & ",", ",") + 1)
                    If UBound(Split(Tot1, ",")) = 1 Then
                        If strUni.LastIndexOf(",") = strUni.Length - 2 Then
                            pluslmarg = 10
                            If CStr(Tot1).LastIndexOf(",") = CStr(Tot1).Length - 2 Then Testo = "0" Else Testo = ""
                        ElseIf strUni.LastIndexOf(",") = strUni.Length - 1 Then
                            pluslmarg = 20
                            Testo = "00"
                        Else
                            Testo = ""
                        End If
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    ' The first group's label also carries ComboBox6.Text.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, stampafont1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(Tot1 & Testo, stampafont1, Brushes.Black, 210 - Int(strUni.ToString.Length) * 5 + pluslmarg, 873)
                    pluslmarg = 0
                    ' Iva1 is a Double, so '0,00' converts to 0, and the first group is printed
                    ' with a tax of 0,00 whatever its total.
                    Iva1 = "0,00"
                    e.Graphics.DrawString(Iva1 & ",00", stampafont1, Brushes.Black, 300 - Int(Iva1.ToString.Length) * 5 + pluslmarg, 873)
                    'Imponibile
                    strUni2 = Mid(Tot2, 1, InStr(Tot2 & ",", ",") + 1)
                    ' The second group uses the same formatting as the first, on the row at y 895.
                    If UBound(Split(Tot2, ",")) = 1 Then
                        If strUni2.LastIndexOf(",") = strUni2.Length - 2 Then
                            pluslmarg = 10
                            If CStr(Tot2).LastIndexOf(",") = CStr(Tot2).Length - 2 Then Testo = "0" Else Testo = ""
                        ElseIf strUni2.LastIndexOf(",") = strUni2.Length - 1 Then
                            pluslmarg = 20
                            Testo = "00"
                        Else
                            Testo = ""
                        End If
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", stampafont1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(Tot2 & Testo, stampafont1, Brushes.Black, 210 - Int(strUni2.ToString.Length) * 5 + pluslmarg, 895)
                    ' The group's tax is (Tot2 - TotIva2) / 100 * FIVA2, rounded to cents with
                    ' halves away from zero. For example, Tot2 = 122, TotIva2 = 22 and FIVA2 = 22
                    ' give 100 / 100 * 22 = 22.
                    Iva2 = (Tot2 - TotIva2) / 100 * FIVA2
                    Iva2 = Math.Round(Iva2, 2, MidpointRounding.AwayFromZero)
                    stringaIva2 = Mid(Iva2, 1, InStr(Iva2 & ",", ",") + 1)
                    If UBound(Split(Iva2, ",")) = 1 Then
                        If stringaIva2.LastIndexOf(",") = stringaIva2.Length - 2 Then
                            pluslmarg = 10
                            If CStr(Iva2).LastIndexOf(",") = CStr(Iva2).Length - 2 Then Testo = "0" Else Testo = ""
                        ElseIf stringaIva2.LastIndexOf(",") = stringaIva2.Length - 1 Then
                            pluslmarg = 20
                            Testo = "00"
                        Else
                            Testo = ""
                        End If
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    e.Graphics.DrawString(Iva2 & Testo, stampafont1, Brushes.Black, 300 - Int(stringaIva2.ToString.Length) * 5 + pluslmarg, 895)
                    'IMPONIBILE
                    stringa1 = Mid(Tot3, 1, InStr(Tot3 & ",", ",") + 1)
                    If UBound(Split(Tot3, ",")) = 1 Then
                        If stringa1.LastIndexOf(",") = stringa1.Length - 2 Then
                            pluslmarg = 10
                            If CStr(Tot3).LastIndexOf(",") = CStr(Tot3).Length - 2 Then Testo = "0" Else Testo = ""
                        ElseIf stringa1.LastIndexOf(",") = stringa1.Length - 1 Then
                            pluslmarg = 20
                            Testo = "00"
                        Else
                            Testo = ""
                        End If
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", stampafont1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Tot3 & Testo, stampafont1, Brushes.Black, 210 - Int(stringa1.ToString.Length) * 5 + pluslmarg, 917)
                    ' The third group uses the same rule, at y 917.
                    Iva3 = (Tot3 - TotIva3) / 100 * FIVA3
                    Iva3 = Math.Round(Iva3, 2, MidpointRounding.AwayFromZero)
                    stringaIva3 = Mid(Iva3, 1, InStr(Iva3 & ",", ",") + 1)
                    If UBound(Split(Iva3, ",")) = 1 Then
                        If stringaIva3.LastIndexOf(",") = stringaIva3.Length - 2 Then
                            pluslmarg = 10
                            If CStr(Iva3).LastIndexOf(",") = CStr(Iva3).Length - 2 Then Testo = "0" Else Testo = ""
                        ElseIf stringaIva3.LastIndexOf(",") = stringaIva3.Length - 1 Then
                            pluslmarg = 20
                            Testo = "00"
                        Else
                            Testo = ""
                        End If
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    e.Graphics.DrawString(Iva3 & Testo, stampafont1, Brushes.Black, 300 - Int(stringaIva3.ToString.Length) * 5 + pluslmarg, 917)

                    'IMPONIBILE
                    stringa2 = Mid(Tot4, 1, InStr(Tot4 & ",", ",") + 1)
                    If UBound(Split(stringa2, ",")) = 1 Then
                        If stringa2.LastIndexOf(",") = stringa2.Length - 2 Then
                            pluslmarg = 10
                            If CStr(Tot4).LastIndexOf(",") = CStr(Tot4).Length - 2 Then Testo = "0" Else Testo = ""
                        ElseIf stringa2.LastIndexOf(",") = stringa2.Length - 1 Then
                            pluslmarg = 20
                            Testo = "00"
                        Else
                            Testo = ""
                        End If
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", stampafont1, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Tot4 & Testo, stampafont1, Brushes.Black, 210 - Int(stringa2.ToString.Length) * 5 + pluslmarg, 939)
                    ' The fourth group uses the same rule, at y 939.
                    Iva4 = (Tot4 - TotIva4) / 100 * FIVA4
                    Iva4 = Math.Round(Iva4, 2, MidpointRounding.AwayFromZero)
                    stringaIva4 = Mid(Iva4, 1, InStr(Iva4 & ",", ",") + 1)
                    If UBound(Split(Iva4, ",")) = 1 Then
                        If stringaIva4.LastIndexOf(",") = stringaIva4.Length - 2 Then
                            pluslmarg = 10
                            If CStr(Iva4).LastIndexOf(",") = CStr(Iva4).Length - 2 Then Testo = "0" Else Testo = ""
                        ElseIf stringaIva4.LastIndexOf(",") = stringaIva4.Length - 1 Then
                            pluslmarg = 20
                            Testo = "00"
                        Else
                            Testo = ""
                        End If
                    Else
                        pluslmarg = 0
                        Testo = ",00"
                    End If
                    e.Graphics.DrawString(Iva4 & Testo, stampafont1, Brushes.Black, 300 - Int(stringaIva4.ToString.Length) * 5 + pluslmarg, 939)
                End If
            Next
            '----------------Totale Imponibile e IVA
            TotIva = TotIva1 + TotIva2 + TotIva3 + TotIva4
            Dim UniIva As String
            ' The same strUni rule applies here, and the result is aligned on x 250 of the totals
            ' row at y 807.
            UniIva = Mid(TotIva, 1, InStr(TotIva & ",", ",") + 1)
            If UBound(Split(TotIva, ",")) = 1 Then
                If UniIva.LastIndexOf(",") = UniIva.Length - 2 Then
                    pluslmarg = 10
                    If CStr(TotIva).LastIndexOf(",") = CStr(TotIva).Length - 2 Then Testo = "0" Else Testo = ""
                ElseIf UniIva.LastIndexOf(",") = UniIva.Length - 1 Then
                    pluslmarg = 20
                    Testo = "00"
                Else
                    Testo = ""
                End If
            Else
                pluslmarg = 0
                Testo = ",00"
            End If
            e.Graphics.DrawString(TotIva & Testo, stampafont1, Brushes.Black, 250 - Int(UniIva.ToString.Length) * 5 + pluslmarg, 807)
            '----------------TOtale TOMESPA-------------------'
            Dim uni As Object
            ' uni is the sum of all four group totals, and it is aligned on x 90.
            uni = (Tot1 + Tot2 + Tot3 + Tot4)
            StringaNC = Mid(uni, 1, InStr(uni & ",", ",") + 1)
            If UBound(Split(uni, ",")) = 1 Then
                If StringaNC.LastIndexOf(",") = StringaNC.Length - 2 Then
                    pluslmarg = 10
                    If CStr(uni).LastIndexOf(",") = CStr(uni).Length - 2 Then Testo = "0" Else Testo = ""
                ElseIf StringaNC.LastIndexOf(",") = StringaNC.Length - 1 Then
                    pluslmarg = 20
                    Testo = "00"
                Else
                    Testo = ""
                End If
            Else
                pluslmarg = 0
                Testo = ",00"
            End If
            e.Graphics.DrawString(uni & Testo, stampafont1, Brushes.Black, 90 - Int(StringaNC.ToString.Length) * 5 + pluslmarg, 807)
            ' TOTFATT subtracts the TotIva sum and adds the three amounts typed in TextBox15 to
            ' TextBox17. An empty box counts as 0, and any other text is converted to a number by
            ' the multiplication. For example, uni 244, TotIva 44, and boxes of 10, empty and 5
            ' give 215.
            TOTFATT = (uni - TotIva) + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            StringaTF = Mid(TOTFATT, 1, InStr(TOTFATT & ",", ",") + 1)
            If UBound(Split(TOTFATT, ",")) = 1 Then
                If StringaTF.LastIndexOf(",") = StringaTF.Length - 2 Then
                    pluslmarg = 10
                    If CStr(TOTFATT).LastIndexOf(",") = CStr(TOTFATT).Length - 2 Then Testo = "0" Else Testo = ""
                ElseIf StringaTF.LastIndexOf(",") = StringaTF.Length - 1 Then
                    pluslmarg = 20
                    Testo = "00"
                Else
                    Testo = ""
                End If
            Else
                pluslmarg = 0
                Testo = ",00"
            End If
            ' Unlike the other totals, x here uses the length of the full text of TOTFATT.
            e.Graphics.DrawString(TOTFATT & Testo, stampafont1, Brushes.Black, 700 - Int(TOTFATT.ToString.Length) * 5 + pluslmarg, 807)
            '-------------------TOTALE IVA-------------------'
            Dim uniIVAT As Double = Iva1 + Iva2 + Iva3 + Iva4
            Dim GranIva As String = Mid(uniIVAT, 1, InStr(uniIVAT & ",", ",") + 1)
            If UBound(Split(uniIVAT, ",")) = 1 Then
                If GranIva.LastIndexOf(",") = GranIva.Length - 2 Then
                    pluslmarg = 10
                    If CStr(uniIVAT).LastIndexOf(",") = CStr(uniIVAT).Length - 2 Then Testo = "0" Else Testo = ""
                ElseIf GranIva.LastIndexOf(",") = GranIva.Length - 1 Then
                    pluslmarg = 20
                    Testo = "00"
                Else
                    Testo = ""
                End If
            Else
                pluslmarg = 0
                Testo = ",00"
            End If
            e.Graphics.DrawString(uniIVAT & Testo, stampafont1, Brushes.Black, 595 - Int(GranIva.ToString.Length) * 5 + pluslmarg, 840)
            '-------------------TOTALE Fattura-------------------'
            Dim GranTot As Object = (TOTFATT + uniIVAT)
            ' The total printed is the value in the second column of DataGridView3's first row.
            ' The sum assigned on the line above is replaced before printing.
            GranTot = DataGridView3.Item(1, 0).Value
            If UBound(Split(GranTot, ",")) = 1 Then
                pluslmarg = 20
                Testo = ""
            Else
                pluslmarg = 0
                Testo = ",00"
            End If
            e.Graphics.DrawString(GranTot & Testo, stampafont1, Brushes.Black, 700 - Int(GranTot.ToString.Length) * 5 + pluslmarg, 840)

            ' The three typed amounts are printed from their text, without conversion: '5' prints
            ' '5,00' and '5,5' prints '5,50'. Their x positions stay fixed at 100, 250 and 430.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    pluslmarg = 10
                    Testo = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    pluslmarg = 20
                    Testo = "00"
                Else
                    Testo = ""
                End If
            Else
                pluslmarg = 0
                Testo = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Testo, stampafont1, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    pluslmarg = 10
                    Testo = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    pluslmarg = 20
                    Testo = "00"
                Else
                    Testo = ""
                End If
            Else
                pluslmarg = 0
                Testo = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Testo, stampafont1, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    pluslmarg = 10
                    Testo = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    pluslmarg = 20
                    Testo = "00"
                Else
                    Testo = ""
                End If
            Else
                pluslmarg = 0
                Testo = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Testo, stampafont1, Brushes.Black, 430, 840)

            ' On the last page the job stops and the shared counters are reset. NumeroRighe and
            ' NumPagine are recounted from the grid, so the next job, such as a print after a
            ' preview, starts from row 0 with matching counts.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                NumeroRighe = NumeroRighe + Int(DataGridView1.Rows(i).Cells(3).Value.ToString.Length / 35) + 1
            Next
            ' Subtracting 0.01 keeps a count that fills whole pages from adding an empty page.
            ' With 20 slots per page, 40 slots give Int(2.99) = 2 pages and 41 give Int(3.04) = 3,
            ' and an empty grid gives 0.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else
            ' Asking for another page makes the PrintDocument call this handler again, with
            ' STARTC, ENDC, RigaI and RIGHEfatte carried over in the form fields.
            e.HasMorePages = True
            NumPagParziale += 1
        End If

        ' This point is reached only when no error occurred after the header.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        stampafont.Dispose()
        stampafont1.Dispose()
        stampafont2.Dispose()
        stampafont3.Dispose()
        stampafont4.Dispose()
        stampafont5.Dispose()
        ' Exit Sub keeps the normal path out of the error block below.
        Exit Sub
UsciciD:
        ' The page counters are reset for the next job, but NumeroRighe and NumPagine keep their
        ' values. The error is reported by a message box and by an entry appended to Error.log in
        ' the program folder.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            RigaI = 0
            stampafont.Dispose()
            stampafont1.Dispose()
            stampafont2.Dispose()
            stampafont3.Dispose()
            stampafont4.Dispose()
            stampafont5.Dispose()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Creao scrivo il record di log. 
            Dim ErrPath As String = Application.StartupPath & "\Error.log"
            ' The log entry holds day/month/year and hour:minute without padding, then the error
            ' number, Err.Erl, the form name and the description, ending in a newline.
            Dim ErrWriter As String = Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString _
                                      & " Ora:" & Now.Hour & ":" & Now.Minute & " - " _
                                      & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString _
                                      & " - Descrizione Tecnica: " & Err.Description & vbNewLine
            'questo mi serve a scrivere sul file di log.
            File.AppendAllText(ErrPath, ErrWriter)
        Else
            Exit Sub
        End If
    End Sub
End Class
