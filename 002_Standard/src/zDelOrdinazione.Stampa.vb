' Prints a document titled "Ordinazione" one page per PrintPage call. Each call draws a background
' image, a company header from the first DatiOrdinazione row, customer and document fields from
' the form's controls, and a window of up to 20 rows from DataGridView1. Form-level counters
' (STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte) carry that window from one
' call to the next, and HasMorePages stays True until the last page. Only the last page gets the
' per-rate VAT summary, the totals and the three charge boxes; after that the counters are reset
' for the next print run. Failures after the background step go to one handler that shows a
' message and appends a line to Error.log.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Globalization.CultureInfo
Imports System.IO
Imports System.Drawing.Text
Imports System.Runtime.InteropServices


Partial Public Class zDelOrdinazione
    Inherits System.Windows.Forms.Form


#Region "STAMPA"



    ''' <summary>
    ''' Runs once per printed page. Which rows it draws depends on the state that the previous call
    ''' left in STARTC, ENDC and NumPagParziale, so these counters must not be changed between pages
    ''' of one job.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage


        ' Until the jump target is set below, any failure is skipped and the next line runs. A
        ' closed connection that cannot open, or a missing background image, therefore does not
        ' stop the page here.
        On Error Resume Next

        Dim cm As New MySqlCommand
        ' The shared connection is opened only if it is closed. It is closed again after the page
        ' is drawn, or in the error handler.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cm.Connection = objConnection
        Dim Percorso As String
        Dim spazi As Integer = 0
        Dim sc As String

        Dim font6 As Font = New Font("Arial", 8)
        Dim font10 As Font = New Font("Arial", 10)
        Dim font11f As Font = New Font("Arial", 11, FontStyle.Bold)
        Dim font12 As Font = New Font("Arial", 10)
        Dim font18 As Font = New Font("Arial", 16, FontStyle.Bold)
        Dim font8f As Font = New Font("Arial", 7, FontStyle.Bold)
        ' The background covers an 800 x 1200 area from the page origin, so everything after it is
        ' drawn on top.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on, any run-time error jumps to L0, which closes the reader and connection,
        ' reports the error and disposes the fonts.
        On Error GoTo L0
        Dim sql As String = "Select * FROM DatiOrdinazione"
        Dim cmd As MySqlCommand = New MySqlCommand(sql, objConnection)
        Dim dr As MySqlDataReader = cmd.ExecuteReader
        ' Only the first row is used. If the table is empty, Read returns False and reading dr(10)
        ' throws, which sends control to L0.
        dr.Read()
        Percorso = dr(10)
        ' Column 10 holds a file path. If that file exists, the logo is drawn with the company
        ' lines in small print beneath it; otherwise the same lines are drawn larger at the top.
        If File.Exists(Percorso) Then

            ' The image is loaded, scaled into a 200 x 100 box and disposed at once, so the file
            ' is not held open between pages.
            Dim logo As Image = Image.FromFile(Percorso)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            logo.Dispose()
            ' Columns 1 to 9 become five lines spaced 10 units apart, starting just under the
            ' 100-unit-high logo box.
            Dim testo As String = dr(1).ToString
            e.Graphics.DrawString(testo, font8f, Brushes.Black, 40, 111)
            testo = dr(2).ToString + "   N° " + dr(3).ToString
            e.Graphics.DrawString(testo, font8f, Brushes.Black, 40, 121)
            testo = "CAP " + dr(4).ToString + " - " + dr(5).ToString + " - " + dr(6).ToString
            e.Graphics.DrawString(testo, font8f, Brushes.Black, 40, 131)
            testo = "Piva " + dr(7).ToString + " - CF " + dr(8).ToString
            e.Graphics.DrawString(testo, font8f, Brushes.Black, 40, 141)
            testo = dr(9).ToString
            e.Graphics.DrawString(testo, font8f, Brushes.Black, 40, 151)

        Else

            ' Without a logo, the same five lines use the 11-point bold font and are spaced 25
            ' units apart from y 20.
            Dim testo As String = dr(1).ToString
            e.Graphics.DrawString(testo, font11f, Brushes.Black, 40, 20)
            testo = dr(2).ToString + "   N° " + dr(3).ToString
            e.Graphics.DrawString(testo, font11f, Brushes.Black, 40, 45)
            testo = "CAP " + dr(4).ToString + " - " + dr(5).ToString + " - " + dr(6).ToString
            e.Graphics.DrawString(testo, font11f, Brushes.Black, 40, 70)
            testo = "Piva " + dr(7).ToString + " - CF " + dr(8).ToString
            e.Graphics.DrawString(testo, font11f, Brushes.Black, 40, 95)
            testo = dr(9).ToString
            e.Graphics.DrawString(testo, font11f, Brushes.Black, 40, 120)

        End If

        ' The reader is closed once the header is read, and the error handler checks IsClosed
        ' before closing it again.
        dr.Close()

        Dim test As String
        ' The customer block sits on the right side of the page at x 450, drawn from the form's
        ' text boxes.
        test = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(test, font10, Brushes.Black, 450, 40)
        test = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(test, font10, Brushes.Black, 450, 60)
        test = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(test, font10, Brushes.Black, 450, 80)
        test = TextBox8.Text
        e.Graphics.DrawString(test, font10, Brushes.Black, 505, 175)
        test = TextBox9.Text
        e.Graphics.DrawString(test, font6, Brushes.Black, 640, 175)

        Dim data As Date

        ' The date string is built in day/month/year order and parsed by CDate with the current
        ' culture. A day or month that cannot form a valid date throws and jumps to L0.
        Data = CDate(GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text)

        test = "Ordinazione"
        e.Graphics.DrawString(test, font10, Brushes.Black, 40, 175)
        test = ComboBox7.Text
        e.Graphics.DrawString(test, font10, Brushes.Black, 210, 175)
        test = CStr(Data)
        e.Graphics.DrawString(test, font10, Brushes.Black, 280, 175)
        ' Page counter shown as current/total, for example "2/3".
        test = CStr(NumPagParziale) & "/" & CStr(NumPagine)
        e.Graphics.DrawString(test, font10, Brushes.Black, 375, 175)
        test = ComboBox4.Text
        e.Graphics.DrawString(test, font10, Brushes.Black, 40, 240)

        ' The validity line is printed only when TextBox23 is not empty.
        If TextBox23.Text <> "" Then
            test = "Validità " + TextBox23.Text
            e.Graphics.DrawString(test, font10, Brushes.Black, 40, 205)
        End If

        ' The VAT-exemption line appears only while ComboBox6 is visible, placed just above the
        ' totals area.
        If ComboBox6.Visible = True Then
            test = "Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text
            e.Graphics.DrawString(test, font10, Brushes.Black, 40, 965 - 2)
        End If

        ' Each page advances a 20-row window [STARTC, ENDC). On the last page the window is cut to
        ' NumeroRighe instead. Example with 45 rows, starting from ENDC 0: page 1 covers 0–19,
        ' page 2 covers 20–39, and page 3 covers 40–44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If


        Dim righe As Integer


        ' Row y is 280 + righe*25 - (page-1)*500. This puts the first row of every page at y 280;
        ' for example, row 20 on page 2 gives 280 + 500 - 500 = 280.
        For righe = STARTC To ENDC - 1
            ' Equivalent to RIGHEfatte < NumeroRighe, so no row beyond the counted total is drawn.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Columns 0 and 1 are joined into one string. It is shifted 5 units left per
                ' character of column 1's text, so longer values start further left and end near x
                ' 460.
                e.Graphics.DrawString(CStr(DataGridView1.Rows(righe).Cells(0).Value & " " & DataGridView1.Rows(righe).Cells(1).Value), font10, _
                    Brushes.Black, 460 - Int(DataGridView1.Rows(righe).Cells(1).Value.ToString.Length) * 5, _
                    280 + (righe * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(CStr(DataGridView1.Rows(righe).Cells(2).Value), font10, Brushes.Black, 40, 280 + (righe * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(CStr(DataGridView1.Rows(righe).Cells(3).Value), font10, Brushes.Black, 148, 280 + (righe * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' An amount with exactly one comma is printed as it is, moved 20 units right.
                ' Otherwise ",00" is appended. For example, "12,5" stays "12,5" and "12" becomes
                ' "12,00".
                If UBound(Split(DataGridView1.Rows(righe).Cells(4).Value.ToString, ",")) = 1 Then
                    spazi = 20
                    sc = ""
                Else
                    spazi = 0
                    sc = ",00"
                End If
                e.Graphics.DrawString(CStr(DataGridView1.Rows(righe).Cells(4).Value & sc),
                         font10,
                         Brushes.Black,
                         580 - Int(DataGridView1.Rows(righe).Cells(4).Value.ToString.Length) * 5 + spazi,
                         280 + (righe * 25) - ((NumPagParziale - 1) * 20 * 25)
                         )

                ' Same padding rule for column 5, right-aligned near x 700.
                If UBound(Split(DataGridView1.Rows(righe).Cells(5).Value.ToString, ",")) = 1 Then
                    spazi = 20
                    sc = ""
                Else
                    spazi = 0
                    sc = ",00"
                End If
                e.Graphics.DrawString(CStr(DataGridView1.Rows(righe).Cells(5).Value & sc),
                        font10, Brushes.Black,
                        700 - Int(DataGridView1.Rows(righe).Cells(5).Value.ToString.Length) * 5 + spazi,
                        280 + (righe * 25) - ((NumPagParziale - 1) * 20 * 25)
                        )

                ' Records how many rows have been drawn so far, for the guard above.
                RIGHEfatte = righe + 1
            End If
        Next

        ' Only the last page gets the summary, the totals and the charges.
        If NumPagParziale >= NumPagine Then


            Dim Totale40x As Double = 0
            Dim Totale20x As Double = 0
            Dim Totale10x As Double = 0
            Dim Totale4x As Double = 0
            Dim IvaTotale1 As Double = 0
            Dim IvaTotale2 As Double = 0
            Dim IvaTotale3 As Double = 0
            Dim IvaTotale4 As Double = 0
            Dim ivatotale As Double = 0
            Dim perc40x As Double = 0
            Dim perc20x As Double = 0
            Dim perc10x As Double = 0
            Dim perc4x As Double = 0
            Dim TotImpone As String = ""
            Dim Testo2 As String = ""
            Dim ImportoTotale As Double
            Dim TotImpone2 As String
            Dim TotIva2 As String
            Dim ImportoTotaleAlt As String

            Dim i As Integer

            ' gestione IVA PER fine ---------------------*************************************
            For i = 0 To DataGridView1.RowCount - 1

                ' Column 6 is compared as text with each of the four rates. A row adds its column
                ' 5 amount and its column 7 amount to the matching rate's sums; a row whose rate
                ' matches none of them adds to no rate sum.
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString()

                    Case CStr(FIVA1)
                        Totale40x = Totale40x + DataGridView1.Rows(i).Cells(5).Value
                        perc40x = perc40x + DataGridView1.Rows(i).Cells(7).Value

                    Case CStr(FIVA2)
                        Totale20x = Totale20x + DataGridView1.Rows(i).Cells(5).Value
                        perc20x = perc20x + DataGridView1.Rows(i).Cells(7).Value

                    Case CStr(FIVA3)
                        Totale10x = Totale10x + DataGridView1.Rows(i).Cells(5).Value
                        perc10x = perc10x + DataGridView1.Rows(i).Cells(7).Value

                    Case CStr(FIVA4)
                        Totale4x = Totale4x + DataGridView1.Rows(i).Cells(5).Value
                        perc4x = perc4x + DataGridView1.Rows(i).Cells(7).Value

                End Select


                ivatotale = ivatotale + DataGridView1.Rows(i).Cells(7).Value

                ' On the last page ENDC equals NumeroRighe. When that equals the grid's row count,
                ' this block runs once, at the final row, after every row has been added. With
                ' zero rows it never runs.
                If i = ENDC - 1 Then
                    ' FIVA 1 ----------------
                    TotImpone2 = Totale40x.ToString().Substring(0, Totale40x.ToString.IndexOf(",") + 2)
                    ' Padding rule used for every total. This check relies on the current culture
                    ' writing decimals with a comma. One decimal digit gets "0" appended and a
                    ' 10-unit shift, and no comma gets ",00". For example, 12.5 prints as "12,50",
                    ' 12 prints as "12,00", and 12.25 prints unchanged. The x offset uses the
                    ' length of the text up to one digit after the comma.
                    If UBound(Split(CStr(Totale40x), ",")) = 1 Then
                        If Totale40x.ToString.LastIndexOf(",") = Totale40x.ToString.Length - 2 Then
                            spazi = 10
                            sc = "0"
                        ElseIf TotImpone2.LastIndexOf(",") = TotImpone2.Length - 1 Then
                            spazi = 20
                            sc = "00"
                        Else
                            sc = ""
                        End If
                    Else
                        spazi = 0
                        sc = ",00"
                    End If

                    ' The first rate's row also prints ComboBox6's text beside the percentage.
                    e.Graphics.DrawString(CStr(FIVA1) & "% " + ComboBox6.Text, font10, Brushes.Black, 54, 780 + 93)
                    e.Graphics.DrawString(CStr(Totale40x) & sc, font10, Brushes.Black, 210 - Int(TotImpone2.ToString.Length) * 5 + spazi, 780 + 93)

                    spazi = 0

                    ' The tax for the first rate is fixed at zero. The string converts to 0, so
                    ' "0" & ",00" prints "0,00" near x 295.
                    IvaTotale1 = "0,00"
                    e.Graphics.DrawString(CStr(IvaTotale1) & ",00", font10, Brushes.Black, 300 - Int(IvaTotale1.ToString.Length) * 5 + spazi, 780 + 93)

                    ' FIVA 2 ----------------
                    TotImpone2 = Totale20x.ToString().Substring(0, Totale20x.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(Totale20x), ",")) = 1 Then
                        If Totale20x.ToString.LastIndexOf(",") = Totale20x.ToString.Length - 2 Then
                            spazi = 10
                            sc = "0"
                        ElseIf TotImpone2.LastIndexOf(",") = TotImpone2.Length - 1 Then
                            spazi = 20
                            sc = "00"
                        Else
                            sc = ""
                        End If
                    Else
                        spazi = 0
                        sc = ",00"
                    End If

                    e.Graphics.DrawString(CStr(FIVA2) & "%", font10, Brushes.Black, 97, 780 + 115)
                    e.Graphics.DrawString(CStr(Totale20x) & sc, font10, Brushes.Black, 210 - Int(TotImpone2.ToString.Length) * 5 + spazi, 780 + 115)

                    ' The tax is the rate applied to the rate's column 5 sum minus its column 7
                    ' sum. For example, 122 minus 22 at rate 22 gives 100/100*22 = 22, printed as
                    ' "22,00".
                    IvaTotale2 = (((Totale20x - perc20x) / 100) * FIVA2)

                    ' AwayFromZero rounds a midpoint up in size, so 2.125 becomes 2.13 rather than
                    ' 2.12.
                    IvaTotale2 = Math.Round(IvaTotale2, 2, MidpointRounding.AwayFromZero)
                    TotIva2 = IvaTotale2.ToString().Substring(0, IvaTotale2.ToString.IndexOf(",") + 2)

                    If UBound(Split(CStr(IvaTotale2), ",")) = 1 Then
                        If IvaTotale2.ToString.LastIndexOf(",") = IvaTotale2.ToString.Length - 2 Then
                            spazi = 10
                            sc = "0"
                        ElseIf TotIva2.LastIndexOf(",") = TotIva2.Length - 1 Then
                            spazi = 20
                            sc = "00"
                        Else
                            sc = ""
                        End If
                    Else
                        spazi = 0
                        sc = ",00"
                    End If

                    e.Graphics.DrawString(CStr(IvaTotale2) & sc, font10, Brushes.Black, 300 - Int(TotIva2.ToString.Length) * 5 + spazi, 780 + 115)

                    ' FIVA 3 ----------------
                    TotImpone2 = Totale10x.ToString().Substring(0, Totale10x.ToString.IndexOf(",") + 2)
                    If UBound(Split(CStr(Totale10x), ",")) = 1 Then
                        If Totale10x.ToString.LastIndexOf(",") = Totale10x.ToString.Length - 2 Then
                            spazi = 10
                            sc = "0"
                        ElseIf TotImpone2.LastIndexOf(",") = TotImpone2.Length - 1 Then
                            spazi = 20
                            sc = "00"
                        Else
                            sc = ""
                        End If
                    Else
                        spazi = 0
                        sc = ",00"
                    End If

                    e.Graphics.DrawString(CStr(FIVA3) & "%", font10, Brushes.Black, 90, 780 + 137)
                    e.Graphics.DrawString(CStr(Totale10x) & sc, font10, Brushes.Black, 210 - Int(TotImpone2.ToString.Length) * 5 + spazi, 780 + 137)

                    ' Same calculation and rounding for the third rate, printed one row lower at y
                    ' 917.
                    IvaTotale3 = (((Totale10x - perc10x) / 100) * FIVA3)

                    IvaTotale3 = Math.Round(IvaTotale3, 2, MidpointRounding.AwayFromZero)
                    TotIva2 = IvaTotale3.ToString().Substring(0, IvaTotale3.ToString.IndexOf(",") + 2)

                    If UBound(Split(CStr(IvaTotale3), ",")) = 1 Then
                        If IvaTotale3.ToString.LastIndexOf(",") = IvaTotale3.ToString.Length - 2 Then
                            spazi = 10
                            sc = "0"
                        ElseIf TotIva2.LastIndexOf(",") = TotIva2.Length - 1 Then
                            spazi = 20
                            sc = "00"
                        Else
                            sc = ""
                        End If
                    Else
                        spazi = 0
                        sc = ",00"
                    End If

                    e.Graphics.DrawString(CStr(IvaTotale3) & sc, font10, Brushes.Black, 300 - Int(TotIva2.ToString.Length) * 5 + spazi, 780 + 137)

                    ' FIVA 4 ----------------
                    TotImpone2 = Totale4x.ToString().Substring(0, Totale4x.ToString.IndexOf(",") + 2)
                    If UBound(Split(TotImpone2, ",")) = 1 Then
                        If Totale4x.ToString.LastIndexOf(",") = Totale4x.ToString.Length - 2 Then
                            spazi = 10
                            sc = "0"
                        ElseIf TotImpone2.LastIndexOf(",") = TotImpone2.Length - 1 Then
                            spazi = 20
                            sc = "00"
                        Else
                            sc = ""
                        End If
                    Else
                        spazi = 0
                        sc = ",00"
                    End If

                    e.Graphics.DrawString(CStr(FIVA4) & "%", font10, Brushes.Black, 90, 780 + 159)
                    e.Graphics.DrawString(CStr(Totale4x) & sc, font10, Brushes.Black, 210 - Int(TotImpone2.ToString.Length) * 5 + spazi, 780 + 159)

                    ' Same calculation and rounding for the fourth rate, at y 939.
                    IvaTotale4 = (((Totale4x - perc4x) / 100) * FIVA4)

                    IvaTotale4 = Math.Round(IvaTotale4, 2, MidpointRounding.AwayFromZero)
                    TotIva2 = IvaTotale4.ToString().Substring(0, IvaTotale4.ToString.IndexOf(",") + 2)

                    If UBound(Split(CStr(IvaTotale4), ",")) = 1 Then
                        If IvaTotale4.ToString.LastIndexOf(",") = IvaTotale4.ToString.Length - 2 Then
                            spazi = 10
                            sc = "0"
                        ElseIf TotIva2.LastIndexOf(",") = TotIva2.Length - 1 Then
                            spazi = 20
                            sc = "00"
                        Else
                            sc = ""
                        End If
                    Else
                        spazi = 0
                        sc = ",00"
                    End If

                    e.Graphics.DrawString(CStr(IvaTotale4) & sc, font10, Brushes.Black, 300 - Int(TotIva2.ToString.Length) * 5 + spazi, 780 + 159)

                End If


            Next


            ' The VAT total is rebuilt from the four per-rate column 7 sums, which replaces the
            ' running sum from the loop. Rows with an unmatched rate are therefore not included.
            ivatotale = perc40x + perc20x + perc10x + perc4x

            TotIva2 = ivatotale.ToString().Substring(0, ivatotale.ToString.IndexOf(",") + 2)

            If UBound(Split(ivatotale, ",")) = 1 Then
                If ivatotale.ToString.LastIndexOf(",") = ivatotale.ToString.Length - 2 Then
                    spazi = 10
                    sc = "0"
                ElseIf TotIva2.LastIndexOf(",") = TotIva2.Length - 1 Then
                    spazi = 20
                    sc = "00"
                Else
                    sc = ""
                End If
            Else
                spazi = 0
                sc = ",00"
            End If

            e.Graphics.DrawString(CStr(ivatotale) & sc, font10, Brushes.Black, 250 - Int(TotIva2.ToString.Length) * 5 + spazi, 780 + 27)

            Dim TotaleIva As Object
            ' The sum of column 5 over the four rates, held as Object. Split and the string tests
            ' convert it to text using the current culture.
            TotaleIva = Totale40x + Totale20x + Totale10x + Totale4x
            TotImpone = TotaleIva.ToString().Substring(0, TotaleIva.ToString.IndexOf(",") + 2)

            If UBound(Split(TotaleIva, ",")) = 1 Then
                If TotaleIva.ToString.LastIndexOf(",") = TotaleIva.ToString.Length - 2 Then
                    spazi = 10
                    sc = "0"
                ElseIf TotImpone.LastIndexOf(",") = TotImpone.Length - 1 Then
                    spazi = 20
                    sc = "00"
                Else
                    sc = ""
                End If
            Else
                spazi = 0
                sc = ",00"
            End If


            e.Graphics.DrawString(CStr(TotaleIva & sc), font10, Brushes.Black, 90 - Int(TotImpone.ToString.Length) * 5 + spazi, 780 + 27)
            ' CDbl reads the three charge boxes with the current culture. An empty box counts as
            ' 0; a non-numeric box throws, which jumps to L0. Example: 122 - 22 + 5 + 0 + 0 = 105.
            ImportoTotale = (TotaleIva - ivatotale) + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1)

            ' Testo2 keeps the text up to one digit after the comma, used only for the padding
            ' test.
            Testo2 = ImportoTotale.ToString().Substring(0, ImportoTotale.ToString.IndexOf(",") + 2)

            If UBound(Split(ImportoTotale, ",")) = 1 Then
                If ImportoTotale.ToString.LastIndexOf(",") = ImportoTotale.ToString.Length - 2 Then
                    spazi = 10
                    sc = "0"
                ElseIf Testo2.LastIndexOf(",") = Testo2.Length - 1 Then
                    spazi = 20
                    sc = "00"
                Else
                    sc = ""
                End If
            Else
                spazi = 0
                sc = ",00"
            End If

            ' .Importo Totale
            e.Graphics.DrawString(CStr(ImportoTotale) & sc, font10, Brushes.Black, 700 - Int(ImportoTotale.ToString.Length) * 5 + spazi, 780 + 27)


            Dim Imponibile As Double


            ' Adds the four computed taxes. The first one is always zero, so this equals the sum
            ' of the taxes for the second to fourth rates.
            Imponibile = IvaTotale1 + IvaTotale2 + IvaTotale3 + IvaTotale4
            ImportoTotaleAlt = Imponibile.ToString().Substring(0, Imponibile.ToString.IndexOf(",") + 2)

            If UBound(Split(Imponibile, ",")) = 1 Then


                If Imponibile.ToString.LastIndexOf(",") = Imponibile.ToString.Length - 2 Then
                    spazi = 10
                    sc = "0"
                ElseIf ImportoTotaleAlt.LastIndexOf(",") = ImportoTotaleAlt.Length - 1 Then
                    spazi = 20
                    sc = "00"
                Else
                    sc = ""
                End If
            Else
                spazi = 0
                sc = ",00"
            End If

            e.Graphics.DrawString(CStr(Imponibile) & sc, font10, Brushes.Black, 595 - Int(ImportoTotaleAlt.ToString.Length) * 5 + spazi, 780 + 60)

            Dim TotaleComplessivo As Object
            TotaleComplessivo = ImportoTotale + Imponibile
            ' The printed grand total is read from the first row, second column of DataGridView3,
            ' not taken from the sum on the previous line.
            TotaleComplessivo = DataGridView3.Item(1, 0).Value
            If UBound(Split(TotaleComplessivo, ",")) = 1 Then
                spazi = 20
                sc = ""
            Else
                spazi = 0
                sc = ",00"
            End If

            e.Graphics.DrawString(CStr(TotaleComplessivo & sc), font10, Brushes.Black, 700 - Int(TotaleComplessivo.ToString.Length) * 5 + spazi, 780 + 60)

            ' Testo Spese
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                ' The charge boxes are padded from their raw text, so a trailing comma can occur
                ' here. For example, "5," becomes "5,00", "5,5" becomes "5,50" and "5" becomes
                ' "5,00".
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    spazi = 10
                    sc = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    spazi = 20
                    sc = "00"
                Else
                    sc = ""
                End If
            Else
                spazi = 0
                sc = ",00"
            End If

            ' The three charges share the y 840 row at x 100, 250 and 430, without right
            ' alignment.
            e.Graphics.DrawString(TextBox15.Text & sc, font10, Brushes.Black, 100 + 0, 780 + 60)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    spazi = 10
                    sc = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    spazi = 20
                    sc = "00"
                Else
                    sc = ""
                End If
            Else
                spazi = 0
                sc = ",00"
            End If

            e.Graphics.DrawString(TextBox16.Text & sc, font10, Brushes.Black, 100 + 150, 780 + 60)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    spazi = 10
                    sc = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    spazi = 20
                    sc = "00"
                Else
                    sc = ""
                End If
            Else
                spazi = 0
                sc = ",00"
            End If

            e.Graphics.DrawString(TextBox17.Text & sc, font10, Brushes.Black, 100 + 330, 780 + 60)

            ' Ends the print job after the last page.
            e.HasMorePages = False

            ' The counters are reset so the next print run starts at row 0, page 1, with a fresh
            ' row count.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages needed at 20 rows per page. For example, 20 rows gives Int(1.99) = 1, 21 gives
            ' Int(2.04) = 2, 40 gives 2, and 0 rows gives 0.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0

        Else
            ' Asks for another PrintPage call and moves the page counter on. The next call takes
            ' the next 20-row window from the ENDC left here.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' The connection is closed after every page, so each PrintPage call reopens it at the
        ' start.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Reached both by a normal fall-through and by an error jump. Err.Number tells the two apart.
L0:

        If Err.Number <> 0 Then
            ' The reader and connection are closed here because an error skips the normal close
            ' steps above.
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + ControlChars.CrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFilePath As String
            Dim sMessage As String
            ' The log file lives next to the executable and is appended to, never overwritten.
            sFilePath = Application.StartupPath & "\Error.log"

            ' Each entry holds the day/month/year, the hour:minute, the error number, the Erl
            ' value, the form name and the error description, ending with a line break.
            sMessage = System.DateTime.Now.Day.ToString + "/" + System.DateTime.Now.Month.ToString + "/" + System.DateTime.Now.Year.ToString + " Ora:" & _
            CStr(System.DateTime.Now.Hour) & ":" & CStr(System.DateTime.Now.Minute) & " - " & "Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & ControlChars.CrLf 'ControlChars will put in an actual Enter in a text file
            File.AppendAllText(sFilePath, sMessage)
        Else

        End If

        ' The fonts are disposed on both the normal path and the error path, because both reach
        ' this point.
        font6.Dispose()
        font10.Dispose()
        font11f.Dispose()
        font12.Dispose()
        font18.Dispose()
        font8f.Dispose()

    End Sub


#End Region


End Class
