' Draws one invoice page each time PrintDocument1 raises PrintPage, placing text at fixed
' coordinates over a full-page background image. The issuer header comes from the
' IntestazioneFattura row of the invoice found by number, year and numbering; customer, date and
' flags come from the form's boxes, and item lines from DataGridView1. Paging rests on form fields
' shared between calls (STARTC, ENDC, RigaI, RIGHEfatte, NumPagParziale, NumPagine, NumeroRighe):
' each page advances them and asks for another, while the last page draws the VAT summary and
' totals and resets them for the next print. Errors go to a handler that closes readers and
' connection, warns and appends to Error.log.
Imports System.Data.SqlClient, MySql.Data.MySqlClient


Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

#Region "Print"

    ''' <summary>
    ''' All decimal handling below splits the text of numbers on a comma, so amounts are expected to
    ''' be written with a comma as decimal separator, as Double.ToString does under a culture that
    ''' uses one.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Resume Next covers only the setup that follows: if opening the connection or drawing the
        ' background fails, the page goes on without it instead of reaching the handler.
        On Error Resume Next
        Dim DataFatturaToPrint As Date, x As Integer, y As String, IDFatt As Integer, i As Integer

        Dim Cmd1 As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Cmd1.Connection = objConnection
        x = 0

        Dim FontSuperSmall As New Font("Arial", 8)
        Dim FontSmall As New Font("Arial", 10)
        Dim FontBold As New Font("Arial", 11, FontStyle.Bold)
        Dim FontNormal As New Font("Arial", 10)
        Dim FontBig As New Font("Arial", 16, FontStyle.Bold)
        Dim FontMiniPage As New Font("Arial", 7, FontStyle.Bold)
        ' The background is stretched to 800 by 1200, and every coordinate below is placed on that
        ' layout.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here any error jumps to the handler label, which disposes the fonts and ends the
        ' page; HasMorePages is then left at its default False, so printing stops.
        On Error GoTo ERR_PrintDocument1_PrintPage

        Dim Stringa As String
        ' The invoice's key is looked up from the number, year and numbering boxes; if no row
        ' matches, reading column 0 raises and the page ends in the handler.
        Stringa = "SELECT ID FROM Fatture WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione =@Numerazione)"
        Dim CmdIDF As New MySqlCommand(Stringa, objConnection)
        CmdIDF.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        CmdIDF.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        CmdIDF.Parameters.AddWithValue("@Numerazione", ComboBox10.Text)
        Dim DrID As MySqlDataReader = CmdIDF.ExecuteReader
        DrID.Read()
        IDFatt = CInt(DrID(0))
        DrID.Close()

        ' Header columns are used by position: 1 to 9 are printed as header lines and 10 holds the
        ' path of a logo image.
        Stringa = "Select * FROM IntestazioneFattura Where Fattura=" & IDFatt
        Dim Comando As New MySqlCommand(Stringa, objConnection)
        Dim Dr As MySqlDataReader = Comando.ExecuteReader
        Dr.Read()
        Dim Linea As String
        ' CStr on a null column 10 raises, so the header row needs a path value, even an empty
        ' one, for the page to print.
        Dim pathIMG As String = CStr(Dr(10))
        ' With a logo on disk it fills the top left corner and the header lines shrink to the
        ' 7-point font below it, 10 units apart from y 111; the image is disposed right after
        ' drawing so the file is released.
        If System.IO.File.Exists(pathIMG) Then
            Dim ImgLogo As Image = Image.FromFile(pathIMG)
            e.Graphics.DrawImage(ImgLogo, 40, 10, 200, 100)
            ImgLogo.Dispose()

            Linea = Dr(1).ToString
            e.Graphics.DrawString(Linea, FontMiniPage, Brushes.Black, 40, 111)
            Linea = Dr(2).ToString & "   N° " & Dr(3).ToString
            e.Graphics.DrawString(Linea, FontMiniPage, Brushes.Black, 40, 121)
            Linea = "CAP " & Dr(4).ToString & " - " & Dr(5).ToString & " - " & Dr(6).ToString
            e.Graphics.DrawString(Linea, FontMiniPage, Brushes.Black, 40, 131)
            ' Tax number line: both codes give "Piva X - CF Y"; with CF empty only Piva is
            ' printed, even if Piva is empty too; otherwise only CF. Trailing spaces count as
            ' empty.
            If Dr(7).ToString.ToString.TrimEnd(" "c) <> "" And Dr(8).ToString.ToString.TrimEnd(" "c) <> "" Then
                Linea = "Piva " & Dr(7).ToString & " - CF " & Dr(8).ToString
            Else
                If Dr(8).ToString.ToString.TrimEnd(" "c) = "" Then
                    Linea = "Piva " & Dr(7).ToString
                Else
                    Linea = "CF " & Dr(8).ToString
                End If
            End If
            e.Graphics.DrawString(Linea, FontMiniPage, Brushes.Black, 40, 141)
            ' The registration line appears only when column 9 has text.
            If Dr(9).ToString <> "" Then
                Linea = "Reg. Sanità N° " & Dr(9).ToString
                e.Graphics.DrawString(Linea, FontMiniPage, Brushes.Black, 40, 151)
            End If
        Else
            ' Without a logo the same lines and rules apply, but in the bold font from y 20, 25
            ' units apart.
            Linea = Dr(1).ToString
            e.Graphics.DrawString(Linea, FontBold, Brushes.Black, 40, 20)
            Linea = Dr(2).ToString & "   N° " & Dr(3).ToString
            e.Graphics.DrawString(Linea, FontBold, Brushes.Black, 40, 45)
            Linea = "CAP " & Dr(4).ToString & " - " & Dr(5).ToString & " - " & Dr(6).ToString
            e.Graphics.DrawString(Linea, FontBold, Brushes.Black, 40, 70)
            If Dr(7).ToString.ToString.TrimEnd(" "c) <> "" And Dr(8).ToString.ToString.TrimEnd(" "c) <> "" Then
                Linea = "Piva " & Dr(7).ToString & " - CF " & Dr(8).ToString
            Else
                If Dr(8).ToString.ToString.TrimEnd(" "c) = "" Then
                    Linea = "Piva " & Dr(7).ToString
                Else
                    Linea = "CF " & Dr(8).ToString
                End If
            End If
            e.Graphics.DrawString(Linea, FontBold, Brushes.Black, 40, 95)
            If Dr(9).ToString <> "" Then
                Linea = "Reg. Sanità N° " & Dr(9).ToString
                e.Graphics.DrawString(Linea, FontBold, Brushes.Black, 40, 120)
            End If
        End If
        ' The header reader is closed before the connection is used again, since a MySqlConnection
        ' allows one open reader at a time.
        Dr.Close()

        ' Customer block on the right at x 450, from the form's boxes; CheckBox3 adds the "Via "
        ' prefix to the street.
        Linea = Me.TextBox20.Text & " " & Me.TextBox19.Text & " " & Me.TextBox21.Text
        e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 450, 40)
        If Me.CheckBox3.Checked = True Then
            Linea = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        Else
            Linea = TextBox4.Text & " N° " & TextBox5.Text
        End If
        e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 450, 60)
        Linea = Me.TextBox7.Text & " - " & Me.TextBox3.Text & " (" & Me.TextBox22.Text & ")"
        e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 450, 80)
        Linea = Me.TextBox8.Text
        e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 505, 175)
        Linea = Me.TextBox9.Text
        e.Graphics.DrawString(Linea, FontSuperSmall, Brushes.Black, 640, 175)
        ' The date is rebuilt as day/month/year text from GIORNO, the month box and the year box
        ' and parsed by CDate under the current culture; an invalid date raises into the handler.
        DataFatturaToPrint = CDate(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)

        Linea = "Fattura"
        e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 40, 175)
        ' Numbering format depends on the year: before 2013 it is number/numbering, from 2013
        ' number/year/numbering; a numbering of a single space means none and drops that part.
        If Int(ComboBox1.Text) < 2013 Then
            If ComboBox10.Text <> " " Then
                Linea = ComboBox7.Text & "/" & ComboBox10.Text
            Else
                Linea = ComboBox7.Text
            End If
            e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 210, 175)
        Else
            If ComboBox10.Text <> " " Then
                Linea = ComboBox7.Text & "/" & ComboBox1.Text & "/" & ComboBox10.Text
            Else
                Linea = ComboBox7.Text & "/" & ComboBox1.Text
            End If
            ' Only the longer form is shifted left by five units per character so it ends near x
            ' 210: "12/2014/A", nine characters, starts at 165.
            e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 210 - (Linea.Length * 5), 175)
        End If

        Linea = CStr(DataFatturaToPrint)
        e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 280, 175)
        ' Page counter such as "2/3"; NumPagParziale is the page being drawn.
        Linea = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 375, 175)

        Linea = ComboBox4.Text
        e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 40, 240)

        If TextBox23.Text <> "" Then
            Linea = "N° sc: " & TextBox23.Text
            e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 40, 205)
        End If
        If CheckBox4.Checked = True Then
            Linea = "Iva per Cassa"
            e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 265, 205)
        End If
        ' The exemption line follows ComboBox6 being visible, not the rate of any row.
        If ComboBox6.Visible = True Then
            Linea = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 40, 963)
        End If

        ' The marking note draws PictureBox7's image at 200,1000, 50 by 30, and frames it with
        ' four lines.
        If CheckBox5.Checked = True Then
            Linea = "Prodotto con marcatura"
            e.Graphics.DrawString(Linea, FontSmall, Brushes.Black, 40, 1010)
            e.Graphics.DrawImage(PictureBox7.Image, 200, 1000, 50, 30)
            Dim p1 As New Point(200, 1000)
            Dim p2 As New Point(250, 1000)
            Dim p3 As New Point(250, 1030)
            Dim P4 As New Point(200, 1030)
            e.Graphics.DrawLine(Pens.Black, p1, p2)
            e.Graphics.DrawLine(Pens.Black, p2, p3)
            e.Graphics.DrawLine(Pens.Black, p3, P4)
            e.Graphics.DrawLine(Pens.Black, P4, p1)
        End If
        ' Picks this page's slice of print lines: a middle page takes the next
        ' RigheAssegnatePerPagina lines after ENDC, the last page runs to NumeroRighe. With 20 per
        ' page and 45 lines, the pages cover 0-19, 20-39 and 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If
        For i = STARTC To ENDC - 1
            ' Lines are drawn only while RIGHEfatte, the print lines already used, is below
            ' NumeroRighe.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, FontSmall, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                ' Texts in column 3 shorter than 35 characters take one print line; 35 or more go
                ' to the splitting branch, where a text of exactly 35 still takes one line.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, FontSmall, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    ' Amount rule: a value with exactly one comma is printed as it is, 20 units
                    ' further right; one without a comma gets ",00" appended. The x is 580 less 5
                    ' per character of the unpadded text: "12,5" lands at 580 - 20 + 20 = 580,
                    ' "12" as "12,00" at 570.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    ' Amounts written "0,00" are left blank; column 5 below follows the same rule
                    ' with its right edge near 700.
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & y, FontSmall, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + x, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & y, FontSmall, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + x, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                    RIGHEfatte = RIGHEfatte + 1
                Else
                    Dim y3 As Integer, x2 As Integer, Y2 As Integer
                    ' Lines needed is (length - 1) \ 35 + 1. For 80 characters that is 3 pieces:
                    ' 35, 35 and 10.
                    y3 = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    x2 = 0
                    ' Each full 35-character piece is drawn and i is advanced inside the For loop,
                    ' so the next piece lands one line lower; for 80 characters the pieces sit on
                    ' lines i, i+1 and i+2, and the loop's own step then moves past the last one.
                    For Y2 = 0 To y3 - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (Y2 + 1) * 35 Then
                            x2 = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring((35 * Y2), x2), FontSmall, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            i = i + 1
                        Else
                            x2 = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - (Y2 * 35)
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring((35 * Y2), x2), FontSmall, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                        End If
                    Next
                    ' RIGHEfatte grows by all the pieces, and the amounts below are drawn on the
                    ' line of the last piece, since i now points at it.
                    RIGHEfatte = RIGHEfatte + y3
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(4).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & y, FontSmall, Brushes.Black, 580 - (Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5) + x, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        x = 20
                        y = ""
                    Else
                        x = 0
                        y = ",00"
                    End If
                    If DataGridView1.Rows(RigaI).Cells(5).Value <> "0,00" Then
                        e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & y, FontSmall, Brushes.Black, 700 - (Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5) + x, 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    End If
                End If
                ' Columns 0 and 1 are joined and drawn ending near x 460, unless column 1 is "0".
                If DataGridView1.Rows(RigaI).Cells(1).Value <> "0" Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, FontSmall, Brushes.Black, 460 - (Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5), 280 + (i * 25) - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                End If

            End If
            ' RigaI moves on once per pass of the loop, while a split text uses several values of
            ' i for a single grid row.
            RigaI = RigaI + 1
        Next
        ' Only the last page draws the summary and resets paging; any other page asks for one
        ' more.
        If NumPagParziale >= NumPagine Then
            Dim TImponibileFIVA1 As Double, TImponibileFIVA2 As Double, TImponibileFIVA3 As Double, TImponibileFIVA4 As Double, TImpostaFIVA1 As Double, TImpostaFIVA2 As Double, TImpostaFIVA3 As Double, TImpostaFIVA4 As Double, IvaFIVA1 As Double, IvaFIVA2 As Double, IvaFIVA3 As Double, IvaFIVA4 As Double, TotaleImposta As Double, TotaleIva As Double, Totale As Double
            Dim T1 As String, T2 As String, T3 As String, T4 As String, T5 As String, T6 As String, T7 As String, T8 As String, T9 As String, T10 As String, T11 As String, T12 As String, TotaleImponibile As Object, SpesTrasp As Object
            Dim j As Integer, ii As Integer
            TImponibileFIVA1 = 0
            TImponibileFIVA2 = 0
            TImponibileFIVA3 = 0
            TImponibileFIVA4 = 0
            IvaFIVA1 = 0
            IvaFIVA2 = 0
            IvaFIVA3 = 0
            IvaFIVA4 = 0
            TotaleImposta = 0
            TImpostaFIVA1 = 0
            TImpostaFIVA2 = 0
            TImpostaFIVA3 = 0
            TImpostaFIVA4 = 0
            T2 = ""
            T3 = ""
            ' Rows are grouped by comparing column 6, as text, to the four rates FIVA1 to FIVA4: a
            ' match adds column 5 to that rate's base and column 7 to its TImposta; a row with any
            ' other rate joins no group.
            For j = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(j).Cells(6).Value.ToString
                    Case CStr(FIVA1)
                        TImponibileFIVA1 = TImponibileFIVA1 + DataGridView1.Rows(j).Cells(5).Value
                        TImpostaFIVA1 = TImpostaFIVA1 + DataGridView1.Rows(j).Cells(7).Value
                    Case CStr(FIVA2)
                        TImponibileFIVA2 = TImponibileFIVA2 + DataGridView1.Rows(j).Cells(5).Value
                        TImpostaFIVA2 = TImpostaFIVA2 + DataGridView1.Rows(j).Cells(7).Value
                    Case CStr(FIVA3)
                        TImponibileFIVA3 = TImponibileFIVA3 + DataGridView1.Rows(j).Cells(5).Value
                        TImpostaFIVA3 = TImpostaFIVA3 + DataGridView1.Rows(j).Cells(7).Value
                    Case CStr(FIVA4)
                        TImponibileFIVA4 = TImponibileFIVA4 + DataGridView1.Rows(j).Cells(5).Value
                        TImpostaFIVA4 = TImpostaFIVA4 + DataGridView1.Rows(j).Cells(7).Value
                End Select
                ' This running total of column 7 over all rows is replaced further down by the sum
                ' of the four groups, so only grouped rows reach the printed figure.
                TotaleImposta = TotaleImposta + DataGridView1.Rows(j).Cells(7).Value
                ' The rate lines are drawn once, at the last row, when the group sums are
                ' complete; with no rows at all nothing of this block is drawn.
                If j = DataGridView1.RowCount - 1 Then
                    ' Padding rule used for every total: T9 keeps the text up to the first decimal
                    ' digit and its length sets the x. One decimal digit gets "0" and 10 units; no
                    ' comma gets ",00", and T9 is then just the first character. So 1234,5 prints
                    ' "1234,50" at 210 - 30 + 10 = 190, and 1234 prints "1234,00" at 205. With two
                    ' decimals nothing is added and x keeps its earlier value.
                    T9 = TImponibileFIVA1.ToString.Substring(0, TImponibileFIVA1.ToString.IndexOf(",") + 2)
                    If UBound(Split(TImponibileFIVA1, ",")) = 1 Then
                        If TImponibileFIVA1.ToString.LastIndexOf(",") = TImponibileFIVA1.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf T9.LastIndexOf(",") = T9.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    ' Rate 1's line also carries ComboBox6's text.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, FontSmall, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TImponibileFIVA1 & y, FontSmall, Brushes.Black, 210 - (Int(T9.ToString.Length) * 5) + x, 873)
                    x = 0
                    ' VAT per rate is (base less the group's column 7 total) / 100 × rate, rounded
                    ' to cents away from zero: a base of 200 with 50 in column 7 at a rate of 10
                    ' gives 15,00. Rate 1 takes its percentage from Principale.IVA1's text, the
                    ' other three from FIVA2 to FIVA4.
                    IvaFIVA1 = (((TImponibileFIVA1 - TImpostaFIVA1) / 100) * Principale.IVA1.Text)
                    IvaFIVA1 = Math.Round(IvaFIVA1, 2, MidpointRounding.AwayFromZero)

                    T7 = IvaFIVA1.ToString.Substring(0, IvaFIVA1.ToString.IndexOf(",") + 2)
                    If UBound(Split(IvaFIVA1, ",")) = 1 Then
                        If IvaFIVA1.ToString.LastIndexOf(",") = IvaFIVA1.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf T7.LastIndexOf(",") = T7.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(IvaFIVA1 & y, FontSmall, Brushes.Black, 300 - (Int(IvaFIVA1.ToString.Length) * 5) + x, 873)

                    T10 = TImponibileFIVA2.ToString.Substring(0, TImponibileFIVA2.ToString.IndexOf(",") + 2)
                    If UBound(Split(TImponibileFIVA2, ",")) = 1 Then
                        If TImponibileFIVA2.ToString.LastIndexOf(",") = TImponibileFIVA2.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf T10.LastIndexOf(",") = T10.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA2 & "%", FontSmall, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TImponibileFIVA2 & y, FontSmall, Brushes.Black, 210 - (Int(T10.ToString.Length) * 5) + x, 895)


                    IvaFIVA2 = (((TImponibileFIVA2 - TImpostaFIVA2) / 100) * FIVA2)
                    IvaFIVA2 = Math.Round(IvaFIVA2, 2, MidpointRounding.AwayFromZero)

                    T8 = IvaFIVA2.ToString.Substring(0, IvaFIVA2.ToString.IndexOf(",") + 2)
                    If UBound(Split(IvaFIVA2, ",")) = 1 Then
                        If IvaFIVA2.ToString.LastIndexOf(",") = IvaFIVA2.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf T8.LastIndexOf(",") = T8.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(IvaFIVA2 & y, FontSmall, Brushes.Black, 300 - (Int(T8.ToString.Length) * 5) + x, 895)

                    T11 = TImponibileFIVA3.ToString.Substring(0, TImponibileFIVA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(TImponibileFIVA3, ",")) = 1 Then
                        If TImponibileFIVA3.ToString.LastIndexOf(",") = TImponibileFIVA3.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf T11.LastIndexOf(",") = T11.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA3 & "%", FontSmall, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TImponibileFIVA3 & y, FontSmall, Brushes.Black, 210 - (Int(T11.ToString.Length) * 5) + x, 917)

                    IvaFIVA3 = (((TImponibileFIVA3 - TImpostaFIVA3) / 100) * FIVA3)
                    IvaFIVA3 = Math.Round(IvaFIVA3, 2, MidpointRounding.AwayFromZero)

                    T4 = IvaFIVA3.ToString.Substring(0, IvaFIVA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(IvaFIVA3, ",")) = 1 Then
                        If IvaFIVA3.ToString.LastIndexOf(",") = IvaFIVA3.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf T4.LastIndexOf(",") = T4.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(IvaFIVA3 & y, FontSmall, Brushes.Black, 300 - (Int(T4.ToString.Length) * 5) + x, 917)

                    T12 = TImponibileFIVA4.ToString.Substring(0, TImponibileFIVA4.ToString.IndexOf(",") + 2)
                    If UBound(Split(T12, ",")) = 1 Then
                        If TImponibileFIVA4.ToString.LastIndexOf(",") = TImponibileFIVA4.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf T12.LastIndexOf(",") = T12.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(FIVA4 & "%", FontSmall, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(TImponibileFIVA4 & y, FontSmall, Brushes.Black, 210 - (Int(T12.ToString.Length) * 5) + x, 939)


                    IvaFIVA4 = (((TImponibileFIVA4 - TImpostaFIVA4) / 100) * FIVA4)
                    IvaFIVA4 = Math.Round(IvaFIVA4, 2, MidpointRounding.AwayFromZero)

                    T5 = IvaFIVA4.ToString.Substring(0, IvaFIVA4.ToString.IndexOf(",") + 2)
                    If UBound(Split(IvaFIVA4, ",")) = 1 Then
                        If IvaFIVA4.ToString.LastIndexOf(",") = IvaFIVA4.ToString.Length - 2 Then
                            x = 10
                            y = "0"
                        ElseIf T5.LastIndexOf(",") = T5.Length - 1 Then
                            x = 20
                            y = "00"
                        Else
                            y = ""
                        End If
                    Else
                        x = 0
                        y = ",00"
                    End If

                    e.Graphics.DrawString(IvaFIVA4 & y, FontSmall, Brushes.Black, 300 - (Int(T5.ToString.Length) * 5) + x, 939)
                End If
            Next
            ' The printed column 7 total is the sum of the four groups.
            TotaleImposta = TImpostaFIVA1 + TImpostaFIVA2 + TImpostaFIVA3 + TImpostaFIVA4
            T1 = TotaleImposta.ToString.Substring(0, TotaleImposta.ToString.IndexOf(",") + 2)
            If UBound(Split(TotaleImposta, ",")) = 1 Then
                If TotaleImposta.ToString.LastIndexOf(",") = TotaleImposta.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf T1.LastIndexOf(",") = T1.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString(TotaleImposta & y, FontSmall, Brushes.Black, 250 - (Int(T1.ToString.Length) * 5) + x, 807)

            ' Total base of the four groups, kept as Object and printed ending near x 90.
            TotaleImponibile = TImponibileFIVA1 + TImponibileFIVA2 + TImponibileFIVA3 + TImponibileFIVA4
            T2 = TotaleImponibile.ToString.Substring(0, TotaleImponibile.ToString.IndexOf(",") + 2)
            If UBound(Split(TotaleImponibile, ",")) = 1 Then
                If TotaleImponibile.ToString.LastIndexOf(",") = TotaleImponibile.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf T2.LastIndexOf(",") = T2.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString(TotaleImponibile & y, FontSmall, Brushes.Black, 90 - (Int(T2.ToString.Length) * 5) + x, 807)
            ' Multiplying by 1 turns the three charge boxes into numbers. An empty box counts
            ' as 0; a non-numeric box raises and goes to the handler.
            Totale = TotaleImponibile - TotaleImposta + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' Totale is base less the column 7 total plus the three charges; the VAT total is
            ' printed apart and is not part of it. A base of 200, column 7 total of 50 and charges
            ' 10, empty and 5 give 165.
            T3 = Totale.ToString.Substring(0, Totale.ToString.IndexOf(",") + 2)
            If UBound(Split(Totale, ",")) = 1 Then
                If Totale.ToString.LastIndexOf(",") = Totale.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf T3.LastIndexOf(",") = T3.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(Totale & y, FontSmall, Brushes.Black, 700 - (Int(Totale.ToString.Length) * 5) + x, 807)

            ' The VAT total adds the four already rounded figures, so it can differ by a cent from
            ' rounding the combined amount.
            TotaleIva = IvaFIVA1 + IvaFIVA2 + IvaFIVA3 + IvaFIVA4
            T6 = TotaleIva.ToString.Substring(0, TotaleIva.ToString.IndexOf(",") + 2)
            If UBound(Split(TotaleIva, ",")) = 1 Then
                If TotaleIva.ToString.LastIndexOf(",") = TotaleIva.ToString.Length - 2 Then
                    x = 10
                    y = "0"
                ElseIf T6.LastIndexOf(",") = T6.Length - 1 Then
                    x = 20
                    y = "00"
                Else
                    y = ""
                End If
            Else
                x = 0
                y = ",00"
            End If

            e.Graphics.DrawString(TotaleIva & y, FontSmall, Brushes.Black, 595 - (Int(T6.ToString.Length) * 5) + x, 840)

            ' Column 1 of DataGridView3's first row is printed with the one-comma rule of the item
            ' amounts; that grid needs at least one row, or the lookup raises into the handler.
            SpesTrasp = Me.DataGridView3.Item(1, 0).Value
            If UBound(Split(SpesTrasp, ",")) = 1 Then
                x = 20
                y = ""
            Else
                x = 0
                y = ",00"
            End If
            e.Graphics.DrawString(SpesTrasp & y, FontSmall, Brushes.Black, 700 - (Int(SpesTrasp.ToString.Length) * 5) + x, 840)
            ' The three charge boxes take the same padding rules but are drawn at fixed x 100, 250
            ' and 430 whatever their length.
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
            e.Graphics.DrawString(TextBox15.Text & y, FontSmall, Brushes.Black, 100, 840)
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
            e.Graphics.DrawString(TextBox16.Text & y, FontSmall, Brushes.Black, 250, 840)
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
            e.Graphics.DrawString(TextBox17.Text & y, FontSmall, Brushes.Black, 430, 840)
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1

            ' NumeroRighe is recounted from the grid as it stands now, with the 35-character rule:
            ' rows of 10 and 80 characters give 1 + 3 = 4 lines.
            NumeroRighe = 0
            For ii = 0 To DataGridView1.Rows.Count - 1
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(ii).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next

            ' Page count is the whole pages plus one whenever lines over lines per page passes a
            ' whole number by more than 0,01: with 20 per page, 40 lines give Int(2,99) = 2, 41
            ' give Int(3,04) = 3, and 0 lines give 0.
            NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
            RIGHEfatte = 0
            RigaI = 0

        Else
            ' Middle page: the print engine calls this method again and that call draws page
            ' NumPagParziale + 1.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' On the normal path the connection is closed here and control falls through the label
        ' with Err.Number at 0, so only the font disposal runs.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
ERR_PrintDocument1_PrintPage:
        ' Fonts are disposed on both the normal and the error path.
        FontSuperSmall.Dispose() : FontSmall.Dispose() : FontBold.Dispose() : FontNormal.Dispose() : FontBig.Dispose() : FontMiniPage.Dispose()
        If Err.Number <> 0 Then
            ' The readers are Nothing when the error came before they were created; they are
            ' closed before the connection so it is left with no open reader.
            If DrID IsNot Nothing AndAlso Not DrID.IsClosed Then DrID.Close()
            If Dr IsNot Nothing AndAlso Not Dr.IsClosed Then Dr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim File As String
            File = Application.StartupPath & "\Error.log"
            ' Each error appends one line to Error.log in the program folder with day/month/year,
            ' hour:minute, the error number, Err.Erl, the form name and the description; minutes
            ' are not zero-padded, so 9:05 is written 9:5.
            System.IO.File.AppendAllText(File, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

    End Sub
#End Region

End Class
