' Prints a delivery document (DDT) page by page from a PrintDocument's PrintPage event. Each call
' draws the page background, a company header from the DatiDDT table and customer and transport
' details from the form's controls. It then prints up to 20 rows of DataGridView1, placed by the
' form-level counters STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe and RIGHEfatte. On the
' last page it adds totals grouped by VAT code and resets those counters for the next print job.
' Any error after the header query goes to one handler that resets the same counters, logs the
' error and releases the reader, connection, logo and fonts.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page and keeps no local state between pages, so progress is carried in
    ''' the form fields. Before the first page they must hold the values that the reset blocks at
    ''' the end of this method assign.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the next On Error statement, failures are skipped. If the connection fails to open
        ' here, the later query fails and goes to fineErrore.
        On Error Resume Next
        Dim cmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        Dim campospazio As Integer = 0
        Dim righe As String
        Dim DatoSplit As Double
        Dim stringsplit As String
        Dim I As Integer
        Dim KK As Integer
        Dim TotaleImponibileT As Double
        Dim TotaleImponibileT2 As Double
        Dim TotaleImponibileT3 As Double
        Dim TotaleImponibileT4 As Double
        Dim TotaleIvaT As Double
        Dim TotaleIvaT1 As Double
        Dim TotaleIvaT2 As Double
        Dim TotaleIvaT12 As Double
        Dim TotaleIvaT13 As Double
        Dim TotaleIvaT14 As Double
        Dim ImpostaT4 As Double
        Dim ImpostaT10 As Double
        Dim ImpostaT20 As Double
        Dim STRINGTOTALE As String
        Dim STRINGTOTALE1 As String
        Dim STRINGTOTALE2 As String
        Dim STRINGTOTALE3 As String
        Dim STRINGTOTALE4 As String
        Dim STRINGTOTALE5 As String
        Dim STRINGTOTALE6 As String
        Dim STRINGTOTALE7 As String
        Dim STRINGIPONIBILE As String
        Dim STRINGTOTALEPARZIALI As String
        Dim STRINGTOTALEIPONIBILE As String
        Dim TotaleScaricoDblStr As Double
        Dim TotaleImponibileTStr As Double
        Dim TotaleDocumento As Object
        Dim COLONNA1 As New Font("Arial", 8)
        Dim COLONNA2 As New Font("Arial", 10)
        Dim TITOLO1 As New Font("Arial", 11, FontStyle.Bold)
        Dim TITOLO2 As New Font("Arial", 10)
        Dim TITOLO3 As New Font("Arial", 16, FontStyle.Bold)
        Dim TITOLOPICCOLISSIMO As New Font("Arial", 7, FontStyle.Bold)
        Dim logo As Image = Nothing
        ' Draws the image held by ArcImg's PictureBox1 as a background stretched to 800x1200,
        ' before any text, so all text prints on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on, any runtime error jumps to the shared cleanup and logging block at
        ' fineErrore.
        On Error GoTo fineErrore
        ' Only the first row is read, and its fields are taken by position: ordinals 1 to 9 are
        ' header text and ordinal 10 is a logo file path. The column order of DatiDDT must
        ' therefore match these indexes.
        Dim stringa As String = "Select * FROM DatiDDT"
        Dim comand As New MySqlCommand(stringa, objConnection)
        Dim myrreader As MySqlDataReader
        myrreader = comand.ExecuteReader
        myrreader.Read()
        Dim dove As String = (myrreader(10))
        ' If the logo file exists, it is scaled into a 200x100 box and the header lines are
        ' printed below it in a 7-point font. Otherwise the same lines start near the top in an
        ' 11-point bold font with 25-pixel spacing.
        If System.IO.File.Exists(dove) Then
            logo = Image.FromFile(dove)
            e.Graphics.DrawImage(logo, 40, 10, 200, 100)
            Dim str As String
            str = (myrreader(1)).ToString
            e.Graphics.DrawString(str, TITOLOPICCOLISSIMO, Brushes.Black, 40, 111)
            str = (myrreader(2)).ToString + "   N° " + (myrreader(3)).ToString
            e.Graphics.DrawString(str, TITOLOPICCOLISSIMO, Brushes.Black, 40, 121)
            str = "CAP " + (myrreader(4)).ToString + " - " + (myrreader(5)).ToString + " - " + (myrreader(6)).ToString
            e.Graphics.DrawString(str, TITOLOPICCOLISSIMO, Brushes.Black, 40, 131)
            str = "Piva " + (myrreader(7)).ToString + " - CF " + (myrreader(8)).ToString
            e.Graphics.DrawString(str, TITOLOPICCOLISSIMO, Brushes.Black, 40, 141)
            str = "Reg. Sanità N° " + (myrreader(9)).ToString
            e.Graphics.DrawString(str, TITOLOPICCOLISSIMO, Brushes.Black, 40, 151)
        Else
            Dim str As String
            str = (myrreader(1)).ToString
            e.Graphics.DrawString(str, TITOLO1, Brushes.Black, 40, 20)
            str = (myrreader(2)).ToString + "   N° " + (myrreader(3)).ToString
            e.Graphics.DrawString(str, TITOLO1, Brushes.Black, 40, 45)
            str = "CAP " + (myrreader(4)).ToString + " - " + (myrreader(5)).ToString + " - " + (myrreader(6)).ToString
            e.Graphics.DrawString(str, TITOLO1, Brushes.Black, 40, 70)
            str = "Piva " + (myrreader(7)).ToString + " - CF " + (myrreader(8)).ToString
            e.Graphics.DrawString(str, TITOLO1, Brushes.Black, 40, 95)
            str = "Reg. Sanità N° " + (myrreader(9)).ToString
            e.Graphics.DrawString(str, TITOLO1, Brushes.Black, 40, 120)
        End If

        ' The reader is closed before the rest of the page is drawn, so the shared connection is
        ' free again. Its fields are not needed after this point.
        myrreader.Close()

        Dim st1 As String
        st1 = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(st1, TITOLO2, Brushes.Black, 450, 40)
        st1 = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(st1, TITOLO2, Brushes.Black, 450, 60)
        st1 = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(st1, TITOLO2, Brushes.Black, 450, 80)
        st1 = TextBox8.Text
        e.Graphics.DrawString(st1, TITOLO2, Brushes.Black, 505, 175)
        st1 = TextBox9.Text
        e.Graphics.DrawString(st1, COLONNA1, Brushes.Black, 640, 175)

        Dim dataformatoDDT As Date
        ' Builds the date from GIORNO and two combo boxes and converts it to Date implicitly. A
        ' combination that does not parse as a date raises an error and stops the page at
        ' fineErrore.
        dataformatoDDT = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        st1 = "DDT"
        e.Graphics.DrawString(st1, TITOLO2, Brushes.Black, 40, 175)
        st1 = ComboBox7.Text
        e.Graphics.DrawString(st1, TITOLO2, Brushes.Black, 210, 175)
        st1 = dataformatoDDT
        e.Graphics.DrawString(st1, TITOLO2, Brushes.Black, 280, 175)
        ' Page label in the form current/total, for example 2/3 on the second of three pages.
        st1 = NumPagParziale & "/" & NumPagine

        e.Graphics.DrawString(st1, TITOLO2, Brushes.Black, 375, 175)

        st1 = "Motivo del DDT : " + TextBox23.Text
        e.Graphics.DrawString(st1, TITOLO2, Brushes.Black, 280, 235)

        st1 = "Vettore : " + TextBox26.Text
        e.Graphics.DrawString(st1, COLONNA1, Brushes.Black, 40, 205)
        st1 = "Porto : " + TextBox25.Text
        e.Graphics.DrawString(st1, COLONNA1, Brushes.Black, 280, 205)
        st1 = "Destinazione : " + TextBox24.Text
        e.Graphics.DrawString(st1, COLONNA1, Brushes.Black, 505, 205)
        ' Day, month and year are joined without zero padding, so day 5 of month 3 prints as 5/3
        ' followed by the year.
        st1 = "Inizio Trasporto : " + DateTimePicker1.Value.Date.Day.ToString + "/" + DateTimePicker1.Value.Date.Month.ToString + "/" + DateTimePicker1.Value.Date.Year.ToString
        e.Graphics.DrawString(st1, COLONNA1, Brushes.Black, 40, 240)
        st1 = "Timbro e Firma"
        e.Graphics.DrawString(st1, COLONNA1, Brushes.Black, 390, 860)


        '   Stampa righe
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        For I = STARTC To ENDC - 1
            ' Equivalent to RIGHEfatte < NumeroRighe. Rows already counted as printed are not
            ' drawn again.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Y places each row 25 pixels apart and subtracts 500 (20 rows × 25) per earlier
                ' page, so every page starts at y=280. For example, row I=20 on page 2 gives
                ' 280+500-500=280. Cells 0 and 1 are drawn together and right-aligned near x=460,
                ' estimating 5 pixels per character of cell 1.
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(0).Value & " " & DataGridView1.Rows(I).Cells(1).Value, COLONNA2, Brushes.Black, 460 - Int(DataGridView1.Rows(I).Cells(1).Value.ToString.Length) * 5, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(2).Value, COLONNA2, Brushes.Black, 40, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(3).Value, COLONNA2, Brushes.Black, 148, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)

                stringsplit = DataGridView1.Rows(I).Cells(4).Value.ToString
                ' Counts the comma-separated parts. One comma (UBound 1) means the value already
                ' has decimals: it prints as is, shifted 20 pixels right. With no comma, ",00" is
                ' appended. For example, "12" prints as "12,00" at 580-10=570, and "12,5" prints
                ' as "12,5" at 580-20+20=580.
                DatoSplit = UBound(Split(stringsplit, ","))
                If DatoSplit = 1 Then
                    campospazio = 20
                    righe = ""
                Else
                    campospazio = 0
                    righe = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(4).Value & righe, COLONNA2, Brushes.Black, 580 - Int(DataGridView1.Rows(I).Cells(4).Value.ToString.Length) * 5 + campospazio, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)

                stringsplit = DataGridView1.Rows(I).Cells(5).Value.ToString
                DatoSplit = UBound(Split(stringsplit, ","))
                If DatoSplit = 1 Then
                    campospazio = 20
                    righe = ""
                Else
                    campospazio = 0
                    righe = ",00"
                End If

                e.Graphics.DrawString(DataGridView1.Rows(I).Cells(5).Value & righe, COLONNA2, Brushes.Black, 700 - Int(DataGridView1.Rows(I).Cells(5).Value.ToString.Length) * 5 + campospazio, 280 + I * 25 - (NumPagParziale - 1) * 20 * 25)
                RIGHEfatte = I + 1
            End If
        Next

        '   FINE Stampa righe

        If NumPagParziale >= NumPagine Then


            TotaleImponibileT = 0
            TotaleImponibileT2 = 0
            TotaleImponibileT3 = 0
            TotaleImponibileT4 = 0
            TotaleIvaT2 = 0
            ImpostaT4 = 0
            ImpostaT10 = 0
            ImpostaT20 = 0
            TotaleIvaT1 = 0
            TotaleIvaT = 0
            TotaleIvaT12 = 0
            TotaleIvaT13 = 0
            TotaleIvaT14 = 0
            STRINGIPONIBILE = ""
            STRINGTOTALEPARZIALI = ""

            For KK = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(KK).Cells(6).Value.ToString
                    Case "0"
                        TotaleImponibileT = TotaleImponibileT + DataGridView1.Rows(KK).Cells(5).Value
                        TotaleIvaT = TotaleIvaT + DataGridView1.Rows(KK).Cells(7).Value
                    Case "Esente"
                        TotaleImponibileT = TotaleImponibileT + DataGridView1.Rows(KK).Cells(5).Value
                        TotaleIvaT = TotaleIvaT + DataGridView1.Rows(KK).Cells(7).Value
                    Case "4"
                        TotaleImponibileT2 = TotaleImponibileT2 + DataGridView1.Rows(KK).Cells(5).Value
                        TotaleIvaT12 = TotaleIvaT12 + DataGridView1.Rows(KK).Cells(7).Value
                    Case "10"
                        TotaleImponibileT3 = TotaleImponibileT3 + DataGridView1.Rows(KK).Cells(5).Value
                        TotaleIvaT13 = TotaleIvaT13 + DataGridView1.Rows(KK).Cells(7).Value
                    Case "20"
                        TotaleImponibileT4 = TotaleImponibileT4 + DataGridView1.Rows(KK).Cells(5).Value
                        TotaleIvaT14 = TotaleIvaT14 + DataGridView1.Rows(KK).Cells(7).Value
                End Select
                TotaleIvaT1 = TotaleIvaT1 + DataGridView1.Rows(KK).Cells(7).Value
                ' The VAT table is drawn when the loop reaches row ENDC-1. On the last page ENDC
                ' equals NumeroRighe, which is the final row, so all sums are complete when it is
                ' drawn.
                If KK = ENDC - 1 Then
                    ' The prefix up to one character after the comma is used only for its length,
                    ' to place the number. For example, "123,45" gives "123,4" (length 5). The
                    ' comma searches assume numbers format with a comma decimal separator.
                    STRINGTOTALE = TotaleImponibileT.ToString.Substring(0, TotaleImponibileT.ToString.IndexOf(",") + 2)
                    DatoSplit = UBound(Split(TotaleImponibileT, ","))

                    If DatoSplit = 1 Then
                        campospazio = 20
                        righe = ""
                    Else
                        campospazio = 0
                        righe = ",00"
                    End If

                    e.Graphics.DrawString("Esente " & ComboBox6.Text, COLONNA2, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(TotaleImponibileT & righe, COLONNA2, Brushes.Black, 210 - Int(STRINGTOTALE.ToString.Length) * 5 + campospazio, 873)
                    campospazio = 0
                    ' The exempt line always shows zero tax, printed as "0,00".
                    TotaleIvaT2 = "0,00"
                    e.Graphics.DrawString(TotaleIvaT2 & ",00", COLONNA2, Brushes.Black, 300 - Int(TotaleIvaT2.ToString.Length) * 5 + campospazio, 873)

                    STRINGTOTALE1 = TotaleImponibileT2.ToString.Substring(0, TotaleImponibileT2.ToString.IndexOf(",") + 2)

                    DatoSplit = UBound(Split(TotaleImponibileT2, ","))

                    If DatoSplit = 1 Then
                        campospazio = 20
                        righe = ""
                    Else
                        campospazio = 0
                        righe = ",00"
                    End If

                    e.Graphics.DrawString("4%", COLONNA2, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(TotaleImponibileT2 & righe, COLONNA2, Brushes.Black, 210 - Int(STRINGTOTALE1.ToString.Length) * 5 + campospazio, 895)

                    ' Tax is computed on the bucket's taxable sum minus its column-7 sum, then
                    ' rounded to 2 decimals with halves away from zero. For example, 150 - 50 =
                    ' 100 gives 4,00 at 4%, and a raw value of 0,125 rounds to 0,13. The 10% and
                    ' 20% lines follow the same pattern.
                    ImpostaT4 = ((TotaleImponibileT2 - TotaleIvaT12) / 100) * 4
                    ImpostaT4 = Math.Round(ImpostaT4, 2, MidpointRounding.AwayFromZero)
                    STRINGTOTALE2 = ImpostaT4.ToString.Substring(0, ImpostaT4.ToString.IndexOf(",") + 2)

                    DatoSplit = UBound(Split(ImpostaT4, ","))
                    If DatoSplit = 1 Then
                        campospazio = 20
                        righe = ""
                    Else
                        campospazio = 0
                        righe = ",00"
                    End If

                    e.Graphics.DrawString(ImpostaT4 & righe, COLONNA2, Brushes.Black, 300 - Int(STRINGTOTALE2.ToString.Length) * 5 + campospazio, 895)

                    STRINGTOTALE3 = TotaleImponibileT3.ToString.Substring(0, TotaleImponibileT3.ToString.IndexOf(",") + 2)

                    DatoSplit = UBound(Split(TotaleImponibileT3, ","))

                    If DatoSplit = 1 Then
                        campospazio = 20
                        righe = ""
                    Else
                        campospazio = 0
                        righe = ",00"
                    End If

                    e.Graphics.DrawString("10%", COLONNA2, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(TotaleImponibileT3 & righe, COLONNA2, Brushes.Black, 210 - Int(STRINGTOTALE3.ToString.Length) * 5 + campospazio, 917)

                    ImpostaT10 = ((TotaleImponibileT3 - TotaleIvaT13) / 100) * 10
                    ImpostaT10 = Math.Round(ImpostaT10, 2, MidpointRounding.AwayFromZero)
                    STRINGTOTALE4 = ImpostaT10.ToString.Substring(0, ImpostaT10.ToString.IndexOf(",") + 2)

                    DatoSplit = UBound(Split(ImpostaT10, ","))
                    If DatoSplit = 1 Then
                        campospazio = 20
                        righe = ""
                    Else
                        campospazio = 0
                        righe = ",00"
                    End If

                    e.Graphics.DrawString(ImpostaT10 & righe, COLONNA2, Brushes.Black, 300 - Int(STRINGTOTALE4.ToString.Length) * 5 + campospazio, 917)

                    STRINGTOTALE5 = TotaleImponibileT4.ToString.Substring(0, TotaleImponibileT4.ToString.IndexOf(",") + 2)

                    DatoSplit = UBound(Split(STRINGTOTALE5, ","))

                    If DatoSplit = 1 Then
                        campospazio = 20
                        righe = ""
                    Else
                        campospazio = 0
                        righe = ",00"
                    End If
                    e.Graphics.DrawString("20%", COLONNA2, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(TotaleImponibileT4 & righe, COLONNA2, Brushes.Black, 210 - Int(STRINGTOTALE5.ToString.Length) * 5 + campospazio, 939)

                    ImpostaT20 = ((TotaleImponibileT4 - TotaleIvaT14) / 100) * 20
                    ImpostaT20 = Math.Round(ImpostaT20, 2, MidpointRounding.AwayFromZero)
                    STRINGTOTALE6 = ImpostaT20.ToString.Substring(0, ImpostaT20.ToString.IndexOf(",") + 2)

                    DatoSplit = UBound(Split(ImpostaT20, ","))
                    If DatoSplit = 1 Then
                        campospazio = 20
                        righe = ""

                    Else
                        campospazio = 0
                        righe = ",00"
                    End If

                    e.Graphics.DrawString(ImpostaT20 & righe, COLONNA2, Brushes.Black, 300 - Int(STRINGTOTALE6.ToString.Length) * 5 + campospazio, 939)
                End If
            Next

            ' Recomputes the column-7 total from the four buckets only. This replaces the running
            ' sum, so rows with unlisted VAT codes drop out of the printed figure.
            TotaleIvaT1 = TotaleIvaT + TotaleIvaT12 + TotaleIvaT13 + TotaleIvaT14
            STRINGTOTALE7 = TotaleIvaT1.ToString.Substring(0, TotaleIvaT1.ToString.IndexOf(",") + 2)
            DatoSplit = UBound(Split(TotaleIvaT1, ","))
            If DatoSplit = 1 Then
                campospazio = 20
                righe = ""
            Else
                campospazio = 0
                righe = ",00"
            End If

            e.Graphics.DrawString(TotaleIvaT1 & righe, COLONNA2, Brushes.Black, 250 - Int(STRINGTOTALE7.ToString.Length) * 5 + campospazio, 807)

            ' Grand taxable amount across all four buckets, trimmed the same way only to measure
            ' its width for placement at x≈90.
            STRINGIPONIBILE = (TotaleImponibileT + TotaleImponibileT2 + TotaleImponibileT3 + TotaleImponibileT4).ToString.Substring(0, (TotaleImponibileT + TotaleImponibileT2 + TotaleImponibileT3 + TotaleImponibileT4).ToString.IndexOf(",") + 2)

            DatoSplit = UBound(Split(TotaleImponibileT + TotaleImponibileT2 + TotaleImponibileT3 + TotaleImponibileT4, ","))
            If DatoSplit = 1 Then
                campospazio = 20
                righe = ""
            Else
                campospazio = 0
                righe = ",00"
            End If


            e.Graphics.DrawString((TotaleImponibileT + TotaleImponibileT2 + TotaleImponibileT3 + TotaleImponibileT4) & righe, COLONNA2, Brushes.Black, 90 - Int(STRINGIPONIBILE.ToString.Length) * 5 + campospazio, 807)


            ' Taxable total minus the column-7 total, plus the numeric values of TextBox15–17.
            ' Multiplying by 1 forces the text to a number, so an empty or non-numeric box raises
            ' an error and goes to fineErrore.
            TotaleScaricoDblStr = (TotaleImponibileT + TotaleImponibileT2 + TotaleImponibileT3 + TotaleImponibileT4 - TotaleIvaT1) + (TextBox15.Text * 1) + (TextBox16.Text * 1) + (TextBox17.Text * 1)
            STRINGTOTALEPARZIALI = TotaleScaricoDblStr.ToString.Substring(0, STRINGTOTALEPARZIALI.ToString.IndexOf(",") + 2)
            DatoSplit = UBound(Split(TotaleScaricoDblStr, ","))
            If DatoSplit = 1 Then
                campospazio = 20
                righe = ""
            Else
                campospazio = 0
                righe = ",00"
            End If

            e.Graphics.DrawString(TotaleScaricoDblStr & righe, COLONNA2, Brushes.Black, 700 - Int(TotaleScaricoDblStr.ToString.Length) * 5 + campospazio, 807)
            ' Total tax is the sum of the per-rate amounts. The exempt share is always zero.
            TotaleImponibileTStr = TotaleIvaT2 + ImpostaT4 + ImpostaT10 + ImpostaT20

            STRINGTOTALEIPONIBILE = TotaleImponibileTStr.ToString.Substring(0, TotaleImponibileTStr.ToString.IndexOf(",") + 2)
            DatoSplit = UBound(Split(TotaleImponibileTStr, ","))

            If DatoSplit = 1 Then
                campospazio = 20
                righe = ""
            Else
                campospazio = 0
                righe = ",00"
            End If

            e.Graphics.DrawString(TotaleImponibileTStr & righe, COLONNA2, Brushes.Black, 595 - Int(STRINGTOTALEIPONIBILE.ToString.Length) * 5 + campospazio, 840)
            TotaleDocumento = (TotaleScaricoDblStr + TotaleImponibileTStr)
            ' The document total that gets printed is taken from column 1 of the first row of
            ' DataGridView3.
            TotaleDocumento = DataGridView3(1, 0).Value
            DatoSplit = UBound(Split(TotaleDocumento, ","))
            If DatoSplit = 1 Then
                campospazio = 20
                righe = ""
            Else
                campospazio = 0
                righe = ",00"
            End If
            e.Graphics.DrawString(TotaleDocumento & righe, COLONNA2, Brushes.Black, 700 - Int(TotaleDocumento.ToString.Length) * 5 + campospazio, 840)


            ' The three extra amounts are printed as typed at fixed x positions. Only the ",00"
            ' suffix depends on the comma check; the 20-pixel shift is not applied here.
            DatoSplit = UBound(Split(TextBox15.Text, ","))
            If DatoSplit = 1 Then
                campospazio = 20
                righe = ""
            Else
                campospazio = 0
                righe = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & righe, COLONNA2, Brushes.Black, 100, 840)

            DatoSplit = UBound(Split(TextBox16.Text, ","))
            If DatoSplit = 1 Then
                campospazio = 20
                righe = ""
            Else
                campospazio = 0
                righe = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & righe, COLONNA2, Brushes.Black, 250, 840)

            DatoSplit = UBound(Split(TextBox17.Text, ","))
            If DatoSplit = 1 Then
                campospazio = 20
                righe = ""
            Else
                campospazio = 0
                righe = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & righe, COLONNA2, Brushes.Black, 430, 840)

            ' Ends the job and restores the starting state for the next print. The page count is
            ' Int(1 + rows/20 - 0.01): 20 rows give 1 page, 21 rows give 2, and 0 rows give 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = CInt(Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01)))
            RIGHEfatte = 0
        Else
            ' Asks PrintDocument to raise PrintPage again. The page counter advances so the next
            ' call selects the next 20-row window.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' On the normal path, execution falls through into the label below with Err.Number 0, so
        ' only the cleanup runs.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
fineErrore:
        ' On error, the pagination state is reset the same way as after a finished job, so the
        ' next print starts from page 1. HasMorePages is left false, so no further pages are
        ' requested. A line with the date, time, error number and description is appended to
        ' Error.log in the application folder.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = CInt(Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01)))
            RIGHEfatte = 0
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' The reader may still be open if the error occurred while the header was being drawn.
        ' Closing it here releases the shared connection.
        If myrreader IsNot Nothing AndAlso Not myrreader.IsClosed Then
            myrreader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Disposing the logo releases the image file that Image.FromFile keeps open. The fonts are
        ' created on every page call, so they are disposed on every call as well.
        If logo IsNot Nothing Then
            logo.Dispose()
        End If
        COLONNA1.Dispose()
        COLONNA2.Dispose()
        TITOLO1.Dispose()
        TITOLO2.Dispose()
        TITOLO3.Dispose()
        TITOLOPICCOLISSIMO.Dispose()
    End Sub

End Class
