' Prints one page of a quote each time the print document raises its page event. It draws the
' company header, customer, document data and item rows, and on the final page only, the tax
' summary and totals. Company details come from the first row of the Datipreventivi table over
' objConnection; everything else is read from the form's controls and DataGridView1. Page state
' carries over between calls in the form-level fields STARTC, ENDC, NumPagParziale, NumPagine,
' NumeroRighe and RIGHEfatte, at twenty rows per page. The last page or an error resets that state
' for the next print run, and amounts are padded and aligned by treating a comma as the decimal
' separator.
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.DataRowState

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles one page per call; the printing engine calls it again while HasMorePages is left
    ''' True, so which rows are already printed must survive between calls in form-level fields
    ''' rather than locals.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the switch to GoTo L0 below, a failure such as opening the connection or drawing
        ' the background is skipped and drawing simply continues.
        On Error Resume Next
        Dim cmd As New OleDbCommand
        Dim dtrDati As OleDbDataReader

        ' The connection is opened here only when closed, and it is closed again before returning,
        ' both on the normal path and at L0.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        cmd.Connection = objConnection

        Dim lunghezza As Integer = 0
        ' All six fonts are disposed at L0, which the normal path also falls through to, so they
        ' are released on every page.
        Dim fontS8 As New Font("Arial", 8)
        Dim fontP10 As New Font("Arial", 10)
        Dim fontG11 As New Font("Arial", 11, FontStyle.Bold)
        Dim fontG10 As New Font("Arial", 10)
        Dim fontG16 As New Font("Arial", 16, FontStyle.Bold)
        Dim fontG7 As New Font("Arial", 7, FontStyle.Bold)
        Dim MyString As String

        ' The background image is drawn first so all text drawn afterwards lands on top of it,
        ' stretched to a fixed 800 by 1200 page units.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on a runtime error jumps to L0, which closes resources, resets the page state
        ' and logs the error instead of finishing the page.
        On Error GoTo L0
        Dim TestoQuery = "Select * FROM Datipreventivi"
        'preleviamo la path del logo
        cmd = New OleDbCommand(TestoQuery, objConnection)
        ' Runs on objConnection; if Datipreventivi has no rows, Read returns False and the Item
        ' access below raises, which ends the page at L0.
        dtrDati = cmd.ExecuteReader

        dtrDati.Read()
        Dim PathLogo As String
        ' Only the first row of Datipreventivi is read; column 10 holds the logo file path and
        ' columns 1 to 9 feed the header lines drawn below.
        PathLogo = dtrDati.Item(10)

        ' With a logo on disk the company lines are squeezed into 7-point bold text 10 units apart
        ' under the 200 by 100 logo; without it they use 11-point bold from y 20, 25 units apart.
        If System.IO.File.Exists(PathLogo) = True Then
            Dim Logo As Image = Bitmap.FromFile(PathLogo)
            e.Graphics.DrawImage(Logo, 40, 10, 200, 100)
            ' Disposing the bitmap right after drawing releases the file that Bitmap.FromFile
            ' keeps open.
            Logo.Dispose()

            MyString = dtrDati.Item(1).ToString
            e.Graphics.DrawString(MyString, fontG7, Brushes.Black, 40, 111)
            MyString = dtrDati.Item(2).ToString & "   N° " & dtrDati.Item(3).ToString
            e.Graphics.DrawString(MyString, fontG7, Brushes.Black, 40, 121)
            MyString = "CAP " & dtrDati.Item(4).ToString & " - " & dtrDati.Item(5).ToString & " - " & dtrDati.Item(6).ToString
            e.Graphics.DrawString(MyString, fontG7, Brushes.Black, 40, 131)
            MyString = "Piva " & dtrDati.Item(7).ToString & " - CF " & dtrDati.Item(8).ToString
            e.Graphics.DrawString(MyString, fontG7, Brushes.Black, 40, 141)
            MyString = dtrDati.Item(9).ToString
            e.Graphics.DrawString(MyString, fontG7, Brushes.Black, 40, 151)

        Else
            MyString = dtrDati.Item(1).ToString
            e.Graphics.DrawString(MyString, fontG11, Brushes.Black, 40, 20)
            MyString = dtrDati.Item(2).ToString & "   N° " & dtrDati.Item(3).ToString
            e.Graphics.DrawString(MyString, fontG11, Brushes.Black, 40, 45)
            MyString = "CAP " & dtrDati.Item(4).ToString & " - " & dtrDati.Item(5).ToString & " - " & dtrDati.Item(6).ToString
            e.Graphics.DrawString(MyString, fontG11, Brushes.Black, 40, 70)
            MyString = "Piva " & dtrDati.Item(7).ToString & " - CF " & dtrDati.Item(8).ToString
            e.Graphics.DrawString(MyString, fontG11, Brushes.Black, 40, 95)
            MyString = dtrDati.Item(9).ToString
            e.Graphics.DrawString(MyString, fontG11, Brushes.Black, 40, 120)

        End If


        ' The reader is closed as soon as the header is drawn; L0 checks IsClosed, so it is not
        ' closed twice.
        dtrDati.Close()

        '--------------cliente-----------------
        MyString = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(MyString, fontP10, Brushes.Black, 450, 40)
        MyString = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(MyString, fontP10, Brushes.Black, 450, 60)

        MyString = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(MyString, fontP10, Brushes.Black, 450, 80)

        '----------------Doc--------------
        MyString = TextBox8.Text
        ' Document fields share the y 175 row with the quote label, number, date and page counter
        ' drawn below.
        e.Graphics.DrawString(MyString, fontP10, Brushes.Black, 505, 175)
        MyString = TextBox9.Text
        e.Graphics.DrawString(MyString, fontS8, Brushes.Black, 640, 175)
        '--------------definizione data preventivo------
        Dim DataDoc As Date = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        '------------DATA PREVENTIVO -------------


        e.Graphics.DrawString("Preventivo", fontP10, Brushes.Black, 40, 175)
        e.Graphics.DrawString(ComboBox7.Text, fontP10, Brushes.Black, 210, 175)
        e.Graphics.DrawString(DataDoc, fontP10, Brushes.Black, 280, 175)
        ' Page counter printed as current/total, for example "2/3" on the second of three pages.
        e.Graphics.DrawString(NumPagParziale & "/" & NumPagine, fontP10, Brushes.Black, 375, 175)
        e.Graphics.DrawString(ComboBox4.Text, fontP10, Brushes.Black, 40, 240)


        ' The validity line is printed only when TextBox23 holds text.
        If Not TextBox23.Text = "" Then
            MyString = "Validità " & TextBox23.Text
            e.Graphics.DrawString(MyString, fontP10, Brushes.Black, 40, 205)
        End If
        '------------------------PIE' DI PAGINA --------------------------
        If ComboBox6.Visible = True Then
            MyString = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(MyString, fontP10, Brushes.Black, 40, 963)
        End If

        '----------------scrittura dati nella stampa-------------
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20

        End If

        ' ENDC is exclusive, so the loop covers STARTC through ENDC - 1.
        For i As Integer = STARTC To ENDC - 1

            ' A row is drawn only while the count already printed (RIGHEfatte) is below
            ' NumeroRighe, which keeps drawing from going past the last row.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Y is 280 + i*25 minus 500 for each earlier page, so every page's first row sits
                ' at 280: on page 2, row 20 gives 280 + 500 - 500 = 280. X moves left 5 units per
                ' character of cell 1 to roughly right-align the text near 460.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, fontP10, Brushes.Black, 460 - (Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5), 280 + ((i) * 25) - ((NumPagParziale - 1) * 20 * 25))

                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, fontP10, Brushes.Black, 40, 280 + ((i) * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, fontP10, Brushes.Black, 148, 280 + ((i) * 25) - ((NumPagParziale - 1) * 20 * 25))


                'prezzo unitario
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    lunghezza = 20
                    MyString = ""
                Else
                    lunghezza = 0
                    MyString = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & MyString, fontP10, Brushes.Black, 580 - (Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5) + lunghezza, 280 + ((i) * 25) - ((NumPagParziale - 1) * 20 * 25))

                'importo IVA esclusa 
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    lunghezza = 20
                    MyString = ""
                Else
                    lunghezza = 0
                    MyString = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & MyString, fontP10, Brushes.Black, 700 - (Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5) + lunghezza, 280 + ((i) * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' Records how many rows are printed so far, which the guard above relies on for
                ' this and later pages.
                RIGHEfatte = i + 1
            End If

        Next

        '-----------------------------------RIEPILOGO---------------------
        'faccio riepilogo solo all'ultima pagina
        If NumPagParziale >= NumPagine Then
            Dim TotImp1 As Double = 0
            Dim TotImp2 As Double = 0
            Dim TotImp3 As Double = 0
            Dim TotImp4 As Double = 0
            Dim ImponibileIva1 As Double = 0.0
            Dim ImponibileIva2 As Double = 0.0
            Dim ImponibileIva3 As Double = 0.0
            Dim ImponibileIva4 As Double = 0.0


            Dim TotSpeseTrasp As Double = 0.0
            Dim SpeseTrasp1 As Double = 0
            Dim SpeseTrasp2 As Double = 0
            Dim SpeseTrasp3 As Double = 0
            Dim SpeseTrasp4 As Double = 0
            Dim TotMargine As Double
            Dim Totale As Object
            Dim TotMerce As Object
            Dim TotIva As Double
            Dim TotMerceStr As String = ""
            Dim TotMargineStr As String = ""
            Dim TotImp1Str As String
            Dim TotImp2Str As String
            Dim TotImp3Str As String
            Dim TotImp4Str As String
            Dim ImponibileIva2Str As String
            Dim ImponibileIva3Str As String
            Dim ImponibileIva4Str As String
            Dim TotSpeseTraspStr As String
            Dim TotIvaStr As String

            ' Walks every grid row, not just this page's. Cells 5 and 7 are added to one of four
            ' buckets chosen by whether cell 6's text equals FIVA1, FIVA2, FIVA3 or FIVA4; a row
            ' matching none stays out of the per-rate sums.
            For i As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case FIVA1
                        TotImp1 = TotImp1 + DataGridView1.Rows(i).Cells(5).Value
                        SpeseTrasp1 = SpeseTrasp1 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA2
                        TotImp2 = TotImp2 + DataGridView1.Rows(i).Cells(5).Value
                        SpeseTrasp2 = SpeseTrasp2 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA3
                        TotImp3 = TotImp3 + DataGridView1.Rows(i).Cells(5).Value
                        SpeseTrasp3 = SpeseTrasp3 + DataGridView1.Rows(i).Cells(7).Value
                    Case FIVA4
                        TotImp4 = TotImp4 + DataGridView1.Rows(i).Cells(5).Value
                        SpeseTrasp4 = SpeseTrasp4 + DataGridView1.Rows(i).Cells(7).Value
                End Select
                TotSpeseTrasp = TotSpeseTrasp + DataGridView1.Rows(i).Cells(7).Value
                ' The per-rate lines are drawn once, when the loop reaches row ENDC - 1, which on
                ' the last page is the final row NumeroRighe - 1.
                If i = ENDC - 1 Then

                    ' Keeps the text up to one digit after the comma and is used only to measure
                    ' width for alignment. For 12,5 it is "12,5"; with no comma IndexOf returns -1
                    ' and the result is just the first character.
                    TotImp1Str = TotImp1.ToString.Substring(0, TotImp1.ToString.IndexOf(",") + 2)

                    ' Pads to two decimals: a single decimal digit gets "0" and a 10-unit shift,
                    ' and no comma gets ",00". Example: 12,5 prints "12,50" at x = 210 - 4*5 + 10
                    ' = 200, and 12 prints "12,00" at x = 210 - 1*5 = 205.
                    If UBound(Split(TotImp1, ",")) = 1 Then
                        If TotImp1.ToString.LastIndexOf(",") = TotImp1.ToString.Length - 2 Then
                            lunghezza = 10
                            MyString = "0"
                        ElseIf TotImp1Str.LastIndexOf(",") = TotImp1Str.Length - 1 Then
                            lunghezza = 20
                            MyString = "00"
                        Else
                            MyString = ""
                        End If
                    Else
                        lunghezza = 0
                        MyString = ",00"
                    End If
                    ' The first rate line is labelled with FIVA1 followed by the exemption text
                    ' chosen in ComboBox6.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, fontP10, Brushes.Black, 54, 873)

                    e.Graphics.DrawString(TotImp1 & MyString, fontP10, Brushes.Black, 210 - (Int(TotImp1Str.ToString.Length) * 5) + lunghezza, 873)
                    lunghezza = 0

                    ' The tax for the first rate is fixed at zero and printed as "0,00".
                    ImponibileIva1 = "0,00"
                    e.Graphics.DrawString(ImponibileIva1 & ",00", fontP10, Brushes.Black, 300 - (Int(ImponibileIva1.ToString.Length) * 5) + lunghezza, 873)

                    TotImp2Str = TotImp2.ToString.Substring(0, TotImp2.ToString.IndexOf(",") + 2)

                    If UBound(Split(TotImp2, ",")) = 1 Then
                        If TotImp2.ToString.LastIndexOf(",") = TotImp2.ToString.Length - 2 Then
                            lunghezza = 10
                            MyString = "0"
                        ElseIf TotImp2Str.LastIndexOf(",") = TotImp2Str.Length - 1 Then
                            lunghezza = 20
                            MyString = "00"
                        Else
                            MyString = ""
                        End If
                    Else
                        lunghezza = 0
                        MyString = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", fontP10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TotImp2 & MyString, fontP10, Brushes.Black, 210 - (Int(TotImp2Str.ToString.Length) * 5) + lunghezza, 895)
                    ' Tax for a rate is computed on goods minus that rate's transport costs, then
                    ' rounded to cents with halves away from zero. Example: goods 110, transport
                    ' 10 and FIVA2 = 22 give (110 - 10) / 100 * 22 = 22.
                    ImponibileIva2 = (TotImp2 - SpeseTrasp2) / 100 * FIVA2
                    ImponibileIva2 = Math.Round(ImponibileIva2, 2, MidpointRounding.AwayFromZero)
                    ImponibileIva2Str = ImponibileIva2.ToString.Substring(0, ImponibileIva2.ToString.IndexOf(",") + 2)
                    If UBound(Split(ImponibileIva2, ",")) = 1 Then
                        If ImponibileIva2.ToString.LastIndexOf(",") = ImponibileIva2.ToString.Length - 2 Then
                            lunghezza = 10
                            MyString = "0"
                        ElseIf ImponibileIva2Str.LastIndexOf(",") = ImponibileIva2Str.Length - 1 Then
                            lunghezza = 20
                            MyString = "00"
                        Else
                            MyString = ""
                        End If
                    Else
                        lunghezza = 0
                        MyString = ",00"
                    End If
                    e.Graphics.DrawString(ImponibileIva2 & MyString, fontP10, Brushes.Black, 300 - (Int(ImponibileIva2Str.ToString.Length) * 5) + lunghezza, 895)

                    ' The third rate repeats the same amount, tax and padding sequence on the y
                    ' 917 line.
                    TotImp3Str = TotImp3.ToString.Substring(0, TotImp3.ToString.IndexOf(",") + 2)

                    If UBound(Split(TotImp3, ",")) = 1 Then
                        If TotImp3.ToString.LastIndexOf(",") = TotImp3.ToString.Length - 2 Then
                            lunghezza = 10
                            MyString = "0"
                        ElseIf TotImp3Str.LastIndexOf(",") = TotImp3Str.Length - 1 Then
                            lunghezza = 20
                            MyString = "00"
                        Else
                            MyString = ""
                        End If
                    Else
                        lunghezza = 0
                        MyString = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", fontP10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TotImp3 & MyString, fontP10, Brushes.Black, 210 - (Int(TotImp3Str.ToString.Length) * 5) + lunghezza, 917)
                    ImponibileIva3 = (TotImp3 - SpeseTrasp3) / 100 * FIVA3
                    ImponibileIva3 = Math.Round(ImponibileIva3, 2, MidpointRounding.AwayFromZero)
                    ImponibileIva3Str = ImponibileIva3.ToString.Substring(0, ImponibileIva3.ToString.IndexOf(",") + 2)
                    If UBound(Split(ImponibileIva3, ",")) = 1 Then
                        If ImponibileIva3.ToString.LastIndexOf(",") = ImponibileIva3.ToString.Length - 2 Then
                            lunghezza = 10
                            MyString = "0"
                        ElseIf ImponibileIva3Str.LastIndexOf(",") = ImponibileIva3Str.Length - 1 Then
                            lunghezza = 20
                            MyString = "00"
                        Else
                            MyString = ""
                        End If
                    Else
                        lunghezza = 0
                        MyString = ",00"
                    End If
                    e.Graphics.DrawString(ImponibileIva3 & MyString, fontP10, Brushes.Black, 300 - (Int(ImponibileIva3Str.ToString.Length) * 5) + lunghezza, 917)

                    ' The fourth rate follows the same pattern on the y 939 line.
                    TotImp4Str = TotImp4.ToString.Substring(0, TotImp4.ToString.IndexOf(",") + 2)

                    If UBound(Split(TotImp4Str, ",")) = 1 Then
                        If TotImp4.ToString.LastIndexOf(",") = TotImp4.ToString.Length - 2 Then
                            lunghezza = 10
                            MyString = "0"
                        ElseIf TotImp4Str.LastIndexOf(",") = TotImp4Str.Length - 1 Then
                            lunghezza = 20
                            MyString = "00"
                        Else
                            MyString = ""
                        End If
                    Else
                        lunghezza = 0
                        MyString = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", fontP10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(TotImp4 & MyString, fontP10, Brushes.Black, 210 - (Int(TotImp4Str.ToString.Length) * 5) + lunghezza, 939)
                    ImponibileIva4 = (TotImp4 - SpeseTrasp4) / 100 * FIVA4
                    ImponibileIva4 = Math.Round(ImponibileIva4, 2, MidpointRounding.AwayFromZero)
                    ImponibileIva4Str = ImponibileIva4.ToString.Substring(0, ImponibileIva4.ToString.IndexOf(",") + 2)
                    If UBound(Split(ImponibileIva4, ",")) = 1 Then
                        If ImponibileIva4.ToString.LastIndexOf(",") = ImponibileIva4.ToString.Length - 2 Then
                            lunghezza = 10
                            MyString = "0"
                        ElseIf ImponibileIva4Str.LastIndexOf(",") = ImponibileIva4Str.Length - 1 Then
                            lunghezza = 20
                            MyString = "00"
                        Else
                            MyString = ""
                        End If
                    Else
                        lunghezza = 0
                        MyString = ",00"
                    End If
                    e.Graphics.DrawString(ImponibileIva4 & MyString, fontP10, Brushes.Black, 300 - (Int(ImponibileIva4Str.ToString.Length) * 5) + lunghezza, 939)

                End If


            Next
            ' The printed transport total is rebuilt from the four per-rate sums, replacing the
            ' running total built in the loop.
            TotSpeseTrasp = SpeseTrasp1 + SpeseTrasp2 + SpeseTrasp3 + SpeseTrasp4

            TotSpeseTraspStr = TotSpeseTrasp.ToString.Substring(0, TotSpeseTrasp.ToString.IndexOf(",") + 2)

            If UBound(Split(TotSpeseTrasp, ",")) = 1 Then
                If TotSpeseTrasp.ToString.LastIndexOf(",") = TotSpeseTrasp.ToString.Length - 2 Then
                    lunghezza = 10
                    MyString = "0"
                ElseIf TotSpeseTraspStr.LastIndexOf(",") = TotSpeseTraspStr.Length - 1 Then
                    lunghezza = 20
                    MyString = "00"
                Else
                    MyString = ""
                End If
            Else
                lunghezza = 0
                MyString = ",00"
            End If
            e.Graphics.DrawString(TotSpeseTrasp & MyString, fontP10, Brushes.Black, 250 - (Int(TotSpeseTraspStr.ToString.Length) * 5) + lunghezza, 807)

            ' TotMerce is declared Object, but adding four Doubles stores a Double, so the same
            ' comma-based padding applies.
            TotMerce = TotImp1 + TotImp2 + TotImp3 + TotImp4
            TotMerceStr = TotMerce.ToString.Substring(0, TotMerce.ToString.IndexOf(",") + 2)
            If UBound(Split(TotMerce, ",")) = 1 Then
                If TotMerce.ToString.LastIndexOf(",") = TotMerce.ToString.Length - 2 Then
                    lunghezza = 10
                    MyString = "0"
                ElseIf TotMerceStr.LastIndexOf(",") = TotMerceStr.Length - 1 Then
                    lunghezza = 20
                    MyString = "00"
                Else
                    MyString = ""
                End If
            Else
                lunghezza = 0
                MyString = ",00"
            End If
            e.Graphics.DrawString(TotMerce & MyString, fontP10, Brushes.Black, 90 - (Int(TotMerceStr.ToString.Length) * 5) + lunghezza, 807)

            ' Multiplying each text box by 1 forces a numeric conversion. An empty box counts
            ' as 0; non-numeric text raises an error and jumps to L0.
            TotMargine = TotMerce - TotSpeseTrasp + If(TextBox15.Text = "", 0, TextBox15.Text * 1) + If(TextBox16.Text = "", 0, TextBox16.Text * 1) + If(TextBox17.Text = "", 0, TextBox17.Text * 1)
            ' The margin is padded like the other totals and printed right-aligned near x 700 on
            ' the y 807 line.
            TotMargineStr = TotMargine.ToString.Substring(0, TotMargine.ToString.IndexOf(",") + 2)
            If UBound(Split(TotMargine, ",")) = 1 Then
                If TotMargine.ToString.LastIndexOf(",") = TotMargine.ToString.Length - 2 Then
                    lunghezza = 10
                    MyString = "0"
                ElseIf TotMargineStr.LastIndexOf(",") = TotMargineStr.Length - 1 Then
                    lunghezza = 20
                    MyString = "00"
                Else
                    MyString = ""
                End If
            Else
                lunghezza = 0
                MyString = ",00"
            End If
            e.Graphics.DrawString(TotMargine & MyString, fontP10, Brushes.Black, 700 - (Int(TotMargine.ToString.Length) * 5) + lunghezza, 807)

            ' Total tax is the sum of the four per-rate taxes, with the first always zero.
            TotIva = ImponibileIva1 + ImponibileIva2 + ImponibileIva3 + ImponibileIva4
            TotIvaStr = TotIva.ToString.Substring(0, TotIva.ToString.IndexOf(",") + 2)
            If UBound(Split(TotIva, ",")) = 1 Then
                If TotIva.ToString.LastIndexOf(",") = TotIva.ToString.Length - 2 Then
                    lunghezza = 10
                    MyString = "0"
                ElseIf TotIvaStr.LastIndexOf(",") = TotIvaStr.Length - 1 Then
                    lunghezza = 20
                    MyString = "00"
                Else
                    MyString = ""
                End If
            Else
                lunghezza = 0
                MyString = ",00"
            End If
            e.Graphics.DrawString(TotIva & MyString, fontP10, Brushes.Black, 595 - (Int(TotIvaStr.ToString.Length) * 5) + lunghezza, 840)

            Totale = TotMargine + TotIva

            ' The printed grand total is read from DataGridView3, column 1 of row 0, and padded
            ' with the simpler one-comma rule used for item rows.
            Totale = DataGridView3.Item(1, 0).Value
            If UBound(Split(Totale, ",")) = 1 Then
                lunghezza = 20
                MyString = ""
            Else
                lunghezza = 0
                MyString = ",00"
            End If
            e.Graphics.DrawString(Totale & MyString, fontP10, Brushes.Black, 700 - (Int(Totale.ToString.Length) * 5) + lunghezza, 840)

            ' The three extra amounts from TextBox15 to TextBox17 are printed as typed and padded
            ' to two decimals; their x positions are fixed, so lunghezza has no effect on them.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    lunghezza = 10
                    MyString = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    lunghezza = 20
                    MyString = "00"
                Else
                    MyString = ""
                End If
            Else
                lunghezza = 0
                MyString = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & MyString, fontP10, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    lunghezza = 10
                    MyString = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    lunghezza = 20
                    MyString = "00"
                Else
                    MyString = ""
                End If
            Else
                lunghezza = 0
                MyString = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & MyString, fontP10, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    lunghezza = 10
                    MyString = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    lunghezza = 20
                    MyString = "00"
                Else
                    MyString = ""
                End If
            Else
                lunghezza = 0
                MyString = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & MyString, fontP10, Brushes.Black, 430, 840)

            ' Last page: printing stops and the page state is reset so a later run starts at row
            ' 0, page 1. NumPagine rounds the page count up: 20 rows give Int(1 + 1 - 0.01) = 1,
            ' and 21 rows give Int(2.04) = 2.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0
        Else
            ' Not the last page: another page is requested and the counter advances, while STARTC
            ' and ENDC keep their values for the next call.
            e.HasMorePages = True

            NumPagParziale = NumPagParziale + 1

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Reached both after an error and by falling through from the normal path, so the cleanup below
' runs on every page.
L0:
        If dtrDati IsNot Nothing AndAlso Not dtrDati.IsClosed Then dtrDati.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        fontS8.Dispose()
        fontP10.Dispose()
        fontG11.Dispose()
        fontG10.Dispose()
        fontG16.Dispose()
        fontG7.Dispose()
        ' After an error only, the page state is reset as on the last page and the user is told. A
        ' line with the time, error number, Erl and description is then appended to Error.log in
        ' the application folder.
        If Not Err.Number = 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            RIGHEfatte = 0

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim mypath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(mypath,
                                         DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else

        End If


    End Sub

End Class
