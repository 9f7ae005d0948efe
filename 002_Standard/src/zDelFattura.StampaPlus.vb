' Prints one page of an invoice read from the MySQL server. Each page draws a background image,
' the issuer heading stored for that invoice, the customer and document fields from the form's
' controls, and its share of DataGridView1's item lines. The last page also draws the per-rate
' summary and the totals. The method is called once per page while it sets HasMorePages to True.
' Fields shared across those calls (STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe,
' RIGHEfatte, RigaI) carry the position from one page to the next. They are reset after the last
' page or on an error, so the next print starts from the first row.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zDelFattura
    Inherits System.Windows.Forms.Form

#Region "STAMPA"

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Up to the background image, errors are ignored and the code goes on. After that, a
        ' failure jumps to Gestione, which reports it and resets the paging state.
        On Error Resume Next
        Dim cmdd As MySqlCommand = New MySqlCommand
        ' objConnection is a form-level connection. It is opened here only if closed, and it is
        ' closed again near the end of a normal page or in Gestione.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmdd.Connection = objConnection
        Dim Data As Date
        Dim x As Integer = 0
        Dim stringa_print As String
        Dim Fnt As Font
        Dim Fnt1 As Font
        Dim Fnt2 As Font
        Dim Fnt3 As Font
        Dim Fnt4 As Font
        Dim Fnt5 As Font

        Fnt = New Font("Arial", 8)
        Fnt1 = New Font("Arial", 10)
        Fnt2 = New Font("Arial", 11, FontStyle.Bold)
        Fnt3 = New Font("Arial", 10)
        Fnt4 = New Font("Arial", 16, FontStyle.Bold)
        Fnt5 = New Font("Arial", 7, FontStyle.Bold)

        ' The image in ArcImg's PictureBox1 is stretched to 800 by 1200 as the page background.
        ' Every coordinate below is placed on top of that layout.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        On Error GoTo Gestione
        Dim ID As Integer
        Dim str As String
        ' The invoice is identified by number, year and numbering series taken from ComboBox7,
        ' ComboBox1 and ComboBox10. Its ID is then used to fetch the heading row.
        str = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione =@Numerazione)"
        Dim cmdNUM As MySqlCommand
        cmdNUM = New MySqlCommand(str, objConnection)
        cmdNUM.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        cmdNUM.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        cmdNUM.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim rdNUM As MySqlDataReader = cmdNUM.ExecuteReader
        ' Read's result is not checked. If no invoice matches, reading column 0 raises and control
        ' goes to Gestione with nothing more drawn.
        rdNUM.Read()
        ID = rdNUM(0)
        rdNUM.Close()
        Dim Logo As String
        Dim comando As MySqlCommand
        Dim Lettore As MySqlDataReader
        ' Columns are read by position: column 10 holds a logo file path, columns 1 to 9 the
        ' heading text lines.
        str = "Select * FROM IntestazioneFattura Where Fattura=" & ID
        comando = New MySqlCommand(str, objConnection)
        Lettore = comando.ExecuteReader
        Lettore.Read()
        Logo = Lettore(10)
        ' With an existing logo file, the logo goes in a 200 by 100 box at the top left. The
        ' heading follows beneath it in 7pt bold, 10 units apart from y 111. Without one, the
        ' heading is drawn alone in 11pt bold, 25 units apart from y 20.
        If System.IO.File.Exists(Logo) = True Then
            Dim ImgLogo As Image = Image.FromFile(Logo)
            e.Graphics.DrawImage(ImgLogo, 40, 10, 200, 100)
            ' Disposing the image right after drawing releases the lock that Image.FromFile holds
            ' on the logo file.
            ImgLogo.Dispose()
            stringa_print = Lettore(1).ToString
            e.Graphics.DrawString(stringa_print, Fnt5, Brushes.Black, 40, 111)
            stringa_print = Lettore(2).ToString & "   N° " & Lettore(3).ToString
            e.Graphics.DrawString(stringa_print, Fnt5, Brushes.Black, 40, 121)
            stringa_print = "CAP " & Lettore(4).ToString & " - " & Lettore(5).ToString & " - " & Lettore(6).ToString
            e.Graphics.DrawString(stringa_print, Fnt5, Brushes.Black, 40, 131)
            stringa_print = "Piva " & Lettore(7).ToString & " - CF " & Lettore(8).ToString
            e.Graphics.DrawString(stringa_print, Fnt5, Brushes.Black, 40, 141)
            ' The column 9 line is drawn only when that column has text.
            If Lettore(9).ToString <> "" Then
                stringa_print = "Reg. Sanità N° " & Lettore(9).ToString
                e.Graphics.DrawString(stringa_print, Fnt5, Brushes.Black, 40, 151)
            End If
        Else
            stringa_print = Lettore(1).ToString
            e.Graphics.DrawString(stringa_print, Fnt2, Brushes.Black, 40, 20)
            stringa_print = Lettore(2).ToString & "   N° " & Lettore(3).ToString
            e.Graphics.DrawString(stringa_print, Fnt2, Brushes.Black, 40, 45)
            stringa_print = "CAP " & Lettore(4).ToString & " - " & Lettore(5).ToString & " - " & Lettore(6).ToString
            e.Graphics.DrawString(stringa_print, Fnt2, Brushes.Black, 40, 70)
            stringa_print = "Piva " & Lettore(7).ToString & " - CF " & Lettore(8).ToString
            e.Graphics.DrawString(stringa_print, Fnt2, Brushes.Black, 40, 95)
            If Lettore(9).ToString <> "" Then
                stringa_print = "Reg. Sanità N° " & Lettore(9).ToString
                e.Graphics.DrawString(stringa_print, Fnt2, Brushes.Black, 40, 120)
            End If
        End If

        Lettore.Close()
        ' The customer block sits on the right at x 450, built straight from the form's text
        ' boxes.
        stringa_print = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 450, 40)

        stringa_print = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 450, 60)

        stringa_print = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 450, 80)

        stringa_print = TextBox8.Text
        e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 505, 175)

        stringa_print = TextBox9.Text
        e.Graphics.DrawString(stringa_print, Fnt, Brushes.Black, 640, 175)

        ' The date is a day/month/year string made from GIORNO, ComboBox9 and ComboBox1, turned
        ' into a Date by implicit conversion. How day and month are read therefore follows the
        ' current culture; GIORNO 5, month 3, year 2014 gives "5/3/2014".
        Data = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        stringa_print = "Fattura"
        e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 40, 175)
        ' Invoices before 2013 print Number or Number/Series at a fixed x of 210. Later ones print
        ' Number/Year, plus /Series, shifted 5 units left per character. For example, "12/2014" (7
        ' characters) starts at 175. A series of a single space means no series.
        If Int(ComboBox1.Text) < 2013 Then
            If ComboBox10.Text <> " " Then
                stringa_print = ComboBox7.Text & "/" & ComboBox10.Text
            Else
                stringa_print = ComboBox7.Text
            End If
            e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 210, 175)
        Else
            If ComboBox10.Text <> " " Then
                stringa_print = ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox10.Text
            Else
                stringa_print = ComboBox7.Text & "/" & ComboBox1.Text
            End If
            e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 210 - (stringa_print.Length * 5), 175)
        End If

        stringa_print = Data
        e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 280, 175)

        ' Page counter as current/total, both from the shared paging fields.
        stringa_print = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 375, 175)

        stringa_print = ComboBox4.Text
        e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 40, 240)

        ' The "N° sc" line, the cash-VAT note and the exemption line each appear only when their
        ' control is filled, checked or visible.
        If TextBox23.Text <> "" Then
            stringa_print = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 40, 205)
        End If


        If CheckBox4.Checked = True Then
            stringa_print = "Iva per Cassa"
            e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 265, 205)
        End If

        If ComboBox6.Visible = True Then
            stringa_print = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 40, 963)
        End If

        If CheckBox5.Checked Then
            stringa_print = "Prodotto con marcatura"
            e.Graphics.DrawString(stringa_print, Fnt1, Brushes.Black, 40, 1010)
            ' The image from PictureBox7 is drawn in a 50 by 30 box, and the four lines that
            ' follow outline that same box.
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)
            Dim p1 As New Point(200, 1000)
            Dim p2 As New Point(250, 1000)
            Dim p3 As New Point(250, 1030)
            Dim p4 As New Point(200, 1030)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, p1, p2)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, p2, p3)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, p3, p4)
            e.Graphics.DrawLine(System.Drawing.Pens.Black, p4, p1)
        End If

        ' STARTC and ENDC mark the window of printed line slots for this page, not grid rows. With
        ' 20 slots per page and 45 lines in all, the pages cover 0-20, 20-40 and 40-45, so the
        ' last page stops at NumeroRighe.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If


        'Stampa le righe della fatture corrente
        Dim y As String
        Dim u As Integer
        Dim M As Integer
        ' u counts line slots over the whole invoice. The y position subtracts the slots of
        ' earlier pages, so u = 23 on page 2 with 20 per page gives 280 + 575 - 500 = 355, the
        ' fourth slot. RigaI is the grid row and advances once per pass.
        For u = STARTC To ENDC - 1
            ' Holds while RIGHEfatte is below NumeroRighe. Once every needed line is printed, the
            ' remaining slots draw nothing, though RigaI still moves on.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, Fnt1, Brushes.Black, 40, 280 + u * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, Fnt1, Brushes.Black, 148, 280 + u * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    ' One comma in the amount means it already has decimals, so it is drawn as it
                    ' is and moved 20 to the right. Otherwise ",00" is added. For example, "12,5"
                    ' lands at 580 - 20 + 20 = 580, while "12" prints as "12,00" at 570.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & y, Fnt1, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + x, 280 + u * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & y, Fnt1, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + x, 280 + u * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    RIGHEfatte = RIGHEfatte + 1

                Else
                    ' This is the number of 35-character lines for the description. For a length
                    ' of 80 it is Int(2.29) + 1 = 3, giving chunks of 35, 35 and 10; for a length
                    ' of 72 it gives 35, 35 and 2.
                    M = Int((DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length / 35)) + 1
                    Dim n As Integer
                    Dim q As Integer = 0
                    ' Full 35-character pieces advance u, and with it the outer loop, so the
                    ' amounts and quantity drawn after the loop land on the line of the last
                    ' piece. The next grid row then starts below it.
                    For n = 0 To M - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (n + 1) * 35 Then
                            q = (35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * n, q), Fnt1, Brushes.Black, 148, 280 + u * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            u = u + 1
                        Else
                            q = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length) - (n * 35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * n, q), Fnt1, Brushes.Black, 148, 280 + u * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                        End If
                    Next
                    ' Counts every line the description took, so the test at the top of the loop
                    ' stops once the whole invoice has been printed.
                    RIGHEfatte = RIGHEfatte + M

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & y, Fnt1, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + x, 280 + u * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    ' In the multi-line case, column 5 is drawn only when column 1 is not "0".
                    If DataGridView1.Rows(RigaI).Cells(1).Value <> "0" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & y, Fnt1, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + x, 280 + u * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If

                End If
                ' Columns 0 and 1 are drawn together, moved 5 units left per character of column 1
                ' so longer values start further left.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, Fnt1, Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + u * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
            End If
            RigaI = RigaI + 1
        Next


        ' Only the last page draws the summary. Its sums run over every grid row, not just the
        ' rows printed on this page.
        If NumPagParziale >= NumPagine Then
            'dichiara le variabili in prgetto per partire da 0
            'imponibile
            Dim I4 As Double = 0
            Dim I5 As Double = 0
            Dim I10 As Double = 0
            Dim I20 As Double = 0
            'iva calcolata
            Dim I As Double = 0
            Dim I2 As Double = 0
            Dim I6 As Double = 0
            Dim I33 As Double = 0
            Dim i3 As Double = 0
            'vat
            Dim iva1p As Double = 0
            Dim iva2p As Double = 0
            Dim iva3p As Double = 0
            Dim iva4p As Double = 0
            Dim ts As String = ""
            Dim Tx As String = ""
            Dim tI4, tI5, tI10, tI20 As String
            Dim tI2, tI6, tI33 As String
            Dim ir As Integer
            Dim increment As Integer

            For ir = 0 To DataGridView1.RowCount - 1
                ' Column 6 is matched against the four rate values FIVA1 to FIVA4. A row matching
                ' none adds nothing to the per-rate sums.
                Select Case DataGridView1.Rows(ir).Cells(6).Value.ToString
                    Case FIVA1
                        ' Column 5 adds to the rate's taxable sum. Column 7 adds to the rate's
                        ' amount, which is later subtracted from that sum before its tax is taken.
                        I4 = I4 + DataGridView1.Rows(ir).Cells(5).Value
                        iva1p = iva1p + DataGridView1.Rows(ir).Cells(7).Value
                    Case FIVA2
                        I5 = I5 + DataGridView1.Rows(ir).Cells(5).Value
                        iva2p = iva2p + DataGridView1.Rows(ir).Cells(7).Value
                    Case FIVA3
                        I10 = I10 + DataGridView1.Rows(ir).Cells(5).Value
                        iva3p = iva3p + DataGridView1.Rows(ir).Cells(7).Value
                    Case FIVA4
                        I20 = I20 + DataGridView1.Rows(ir).Cells(5).Value
                        iva4p = iva4p + DataGridView1.Rows(ir).Cells(7).Value
                End Select
                i3 = i3 + DataGridView1.Rows(ir).Cells(7).Value
                ' The summary table is drawn once, after the last row has been added to the sums.
                If ir = DataGridView1.RowCount - 1 Then
                    ' Both the truncation and the comma tests rely on the current culture writing
                    ' a comma as the decimal separator. tI4 keeps the number up to one digit after
                    ' the comma, so 12,75 becomes "12,7" and gets no padding. 12,5 becomes
                    ' "12,50", moved 10 right, and 12 becomes "12,00", drawn at 200.
                    tI4 = Mid(I4, 1, InStr(I4 & ",", ",") + 1)
                    If UBound(Split(I4, ",")) = 1 Then
                        If tI4.LastIndexOf(",") = tI4.Length - 2 Then
                            x = 10
                            If CStr(I4).LastIndexOf(",") = CStr(I4).Length - 2 Then y = "0" Else y = ""
                        ElseIf tI4.LastIndexOf(",") = tI4.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Fnt1, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(I4 & y, Fnt1, Brushes.Black, 210 - (Int(tI4.ToString.Length) * 5) + x, 873)
                    '------------------------------------------------------------------------------------------
                    x = 0
                    I = "0,00"
                    e.Graphics.DrawString(I & ",00", Fnt1, Brushes.Black, 300 - (Int(I.ToString.Length) * 5) + x, 873)
                    tI5 = Mid(I5, 1, InStr(I5 & ",", ",") + 1)
                    If UBound(Split(I5, ",")) = 1 Then
                        If tI5.LastIndexOf(",") = tI5.Length - 2 Then
                            x = 10
                            If CStr(I5).LastIndexOf(",") = CStr(I5).Length - 2 Then y = "0" Else y = ""
                        ElseIf tI5.LastIndexOf(",") = tI5.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", Fnt1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(I5 & y, Fnt1, Brushes.Black, 210 - (Int(tI5.ToString.Length) * 5) + x, 895)
                    'imposta la variabile I di SGRUI
                    I2 = (I5 - iva2p) / 100 * FIVA2
                    I2 = Math.Round(I2, 2, MidpointRounding.AwayFromZero)
                    tI2 = Mid(I2, 1, InStr(I2 & ",", ",") + 1)
                    If UBound(Split(I2, ",")) = 1 Then
                        If tI2.LastIndexOf(",") = tI2.Length - 2 Then
                            x = 10
                            If CStr(I2).LastIndexOf(",") = CStr(I2).Length - 2 Then y = "0" Else y = ""
                        ElseIf tI2.LastIndexOf(",") = tI2.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(I2 & y, Fnt1, Brushes.Black, 300 - (Int(tI2.ToString.Length) * 5) + x, 895)
                    '------------------------------------------------------------------------------------------------
                    tI10 = Mid(I10, 1, InStr(I10 & ",", ",") + 1)
                    If UBound(Split(I10, ",")) = 1 Then
                        If tI10.LastIndexOf(",") = tI10.Length - 2 Then
                            x = 10
                            If CStr(I10).LastIndexOf(",") = CStr(I10).Length - 2 Then y = "0" Else y = ""
                        ElseIf tI10.LastIndexOf(",") = tI10.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", Fnt1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(I10 & y, Fnt1, Brushes.Black, 210 - (Int(tI10.ToString.Length) * 5) + x, 917)
                    I6 = (I10 - iva3p) / 100 * FIVA3
                    I6 = Math.Round(I6, 2, MidpointRounding.AwayFromZero)
                    tI6 = Mid(I6, 1, InStr(I6 & ",", ",") + 1)
                    If UBound(Split(I6, ",")) = 1 Then
                        If tI6.LastIndexOf(",") = tI6.Length - 2 Then
                            x = 10
                            If CStr(I6).LastIndexOf(",") = CStr(I6).Length - 2 Then y = "0" Else y = ""
                        ElseIf tI6.LastIndexOf(",") = tI6.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(I6 & y, Fnt1, Brushes.Black, 300 - (Int(tI6.ToString.Length) * 5) + x, 917)
                    '--------------------------------------------------------------------------------------------------
                    tI20 = Mid(I20, 1, InStr(I20 & ",", ",") + 1)
                    If UBound(Split(tI20, ",")) = 1 Then
                        If tI20.LastIndexOf(",") = tI20.Length - 2 Then
                            x = 10
                            If CStr(I20).LastIndexOf(",") = CStr(I20).Length - 2 Then y = "0" Else y = ""
                        ElseIf tI20.LastIndexOf(",") = tI20.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", Fnt1, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(I20 & y, Fnt1, Brushes.Black, 210 - (Int(tI20.ToString.Length) * 5) + x, 939)
                    I33 = (I20 - iva4p) / 100 * FIVA4
                    I33 = Math.Round(I33, 2, MidpointRounding.AwayFromZero)
                    tI33 = Mid(I33, 1, InStr(I33 & ",", ",") + 1)
                    If UBound(Split(I33, ",")) = 1 Then
                        If tI33.LastIndexOf(",") = tI33.Length - 2 Then
                            x = 10
                            If CStr(I33).LastIndexOf(",") = CStr(I33).Length - 2 Then y = "0" Else y = ""
                        ElseIf tI33.LastIndexOf(",") = tI33.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If
                    e.Graphics.DrawString(I33 & y, Fnt1, Brushes.Black, 300 - (Int(tI33.ToString.Length) * 5) + x, 939)
                End If
            Next ir
            ' i3 is rebuilt from the four per-rate column 7 sums, replacing the running total
            ' built in the loop. Rows whose rate matched none of the four are therefore left out.
            i3 = iva1p + iva2p + iva3p + iva4p
            Dim bdu3 As String = Mid(i3, 1, InStr(i3 & ",", ",") + 1)
            If UBound(Split(i3, ",")) = 1 Then
                If bdu3.LastIndexOf(",") = bdu3.Length - 2 Then
                    x = 10
                    If CStr(i3).LastIndexOf(",") = CStr(i3).Length - 2 Then y = "0" Else y = ""
                ElseIf bdu3.LastIndexOf(",") = bdu3.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(i3 & y, Fnt1, Brushes.Black, 250 - (Int(bdu3.ToString.Length) * 5) + x, 807)

            ' Total taxable across the four rates. It is held as Object and concatenated as text
            ' for the comma tests.
            Dim imponibile1 As Object = (I4 + I5 + I10 + I20)
            ts = Mid(imponibile1, 1, InStr(imponibile1 & ",", ",") + 1)
            If UBound(Split(imponibile1, ",")) = 1 Then
                If ts.LastIndexOf(",") = ts.Length - 2 Then
                    x = 10
                    If CStr(imponibile1).LastIndexOf(",") = CStr(imponibile1).Length - 2 Then y = "0" Else y = ""
                ElseIf ts.LastIndexOf(",") = ts.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString((imponibile1 & y), Fnt1, Brushes.Black, 90 - (Int(ts.ToString.Length) * 5) + x, 807)

            ' Multiplying by 1 turns each charge box into a number. An empty box counts as 0;
            ' non-numeric text raises and jumps to Gestione. For example, 1000 - 50 + 10 + 0 + 5
            ' = 965.
            Dim Totfattdafatt As Double = (imponibile1 - i3 + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1))

            ' The same comma-based padding and shifting is applied to the computed invoice amount
            ' before it is drawn at the right edge.
            Tx = Mid(Totfattdafatt, 1, InStr(Totfattdafatt & ",", ",") + 1)
            If UBound(Split(Totfattdafatt, ",")) = 1 Then
                If Tx.LastIndexOf(",") = Tx.Length - 2 Then
                    x = 10
                    If CStr(Totfattdafatt).LastIndexOf(",") = CStr(Totfattdafatt).Length - 2 Then y = "0" Else y = ""
                ElseIf Tx.LastIndexOf(",") = Tx.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(Totfattdafatt & y, Fnt1, Brushes.Black, 700 - (Int(Totfattdafatt.ToString.Length) * 5) + x, 807)

            Dim iva100 As Double = (I + I2 + I6 + I33)
            ''''''''''''''''''''''''
            Dim bdu As String = Mid(iva100, 1, InStr(iva100 & ",", ",") + 1)
            If UBound(Split(iva100, ",")) = 1 Then
                If bdu.LastIndexOf(",") = bdu.Length - 2 Then
                    x = 10
                    If CStr(iva100).LastIndexOf(",") = CStr(iva100).Length - 2 Then y = "0" Else y = ""
                ElseIf bdu.LastIndexOf(",") = bdu.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If


            e.Graphics.DrawString((iva100 & y), Fnt1, Brushes.Black, 595 - (Int(bdu.ToString.Length) * 5) + x, 840)

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Dim ROT As Object
            ROT = (Totfattdafatt + iva100)
            ' The grand total printed comes from DataGridView3's first row, second column. It is
            ' padded only for the one-comma case.
            ROT = DataGridView3.Item(1, 0).Value
            If UBound(Split(ROT, ",")) = 1 Then
                x = 20
                y = ""
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(ROT & y, Fnt1, Brushes.Black, 700 - (Int(ROT.ToString.Length) * 5) + x, 840)

            ' Each charge box is printed as the user typed it, padded to two decimals: "5,5"
            ' becomes "5,50", "5," becomes "5,00" and "5" becomes "5,00". They print at fixed x
            ' positions.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & y, Fnt1, Brushes.Black, 100, 840)


            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & y, Fnt1, Brushes.Black, 250, 840)


            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & y, Fnt1, Brushes.Black, 430, 840)


            ' Ending the job resets the paging state, so a second run, such as printing from the
            ' preview, starts again at the first row and page 1.
            e.HasMorePages = False

            STARTC = 0
            ENDC = 0
            NumPagParziale = 1

            NumeroRighe = 0
            For increment = 0 To DataGridView1.Rows.Count - 1
                ' Each grid row needs its description length divided by 35, truncated, plus one
                ' line: 80 characters need 3 lines, 20 characters need 1.
                NumeroRighe = NumeroRighe + Int((DataGridView1.Rows(increment).Cells(3).Value.ToString.Length / 35)) + 1
            Next

            ' Subtracting 0.01 makes exact multiples round down. 40 lines at 20 per page gives
            ' Int(2.99) = 2, 41 lines gives Int(3.04) = 3, and 0 lines gives 0.
            NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))

            RIGHEfatte = 0
            RigaI = 0

        Else
            ' Otherwise another page is requested and the page number advances. STARTC, ENDC,
            ' RigaI and RIGHEfatte keep their values for the next call.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Also reached after a normal page, where Err.Number is 0 and nothing here runs.
Gestione:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each error appends one line to Error.log in the application's startup folder. The
            ' line holds the date, time, error number, Erl, form name and description.
            Dim path As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & _
                       " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Paging is reset so the next print starts over. NumeroRighe and NumPagine keep their
            ' current values.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            RigaI = 0
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        ' Reached on both the normal and the error path, so the six fonts created at the start are
        ' always released.
        Fnt.Dispose()
        Fnt1.Dispose()
        Fnt2.Dispose()
        Fnt3.Dispose()
        Fnt4.Dispose()
        Fnt5.Dispose()
    End Sub


#End Region

End Class
