' Draws each printed page of an order document from the form's current contents: a background
' image, a company header from the first DatiOrdinazione row, the customer block, the header
' fields, and up to 20 DataGridView1 rows per page. The PrintDocument raises PrintPage once per
' page. This handler keeps its place between calls in shared fields (STARTC, ENDC, NumPagParziale,
' NumPagine, NumeroRighe, RIGHEfatte) and sets HasMorePages to ask for the next call. On the last
' page it also sums the lines by VAT band, draws the tax summary and totals, and resets the paging
' fields for the next job. Errors after the header query are logged and end the job.
Imports System.Data.OleDb
Imports System.ComponentModel

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called by the print engine once per page. At the start of a job it expects STARTC and ENDC
    ''' at 0, NumPagParziale at 1, NumeroRighe equal to the row count of DataGridView1 and NumPagine
    ''' computed from it, which is the state the final-page branch leaves behind. Amounts are
    ''' formatted by looking for a comma in ToString output, so the layout depends on a culture
    ''' whose decimal separator is a comma.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the handler switch further down, a failure such as a connection that won't open or
        ' a missing background image is skipped silently and drawing goes on.
        On Error Resume Next
        Dim cmd1 As New OleDbCommand

        ' The connection is closed at the end of every completed page, so each page reopens it
        ' here.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd1.Connection = objConnection
        Dim rs1 As OleDbDataReader

        Dim dataoggi As Date
        Dim x1 As Integer
        Dim x2 As Integer
        Dim PartIVAC As String
        Dim cmd2 As OleDbCommand
        Dim ReadR As OleDbDataReader

        x1 = 0
        ' All six fonts are disposed at the end, on both the normal and the error path.
        Dim pf1 As New Font("Arial", 8)
        Dim pf2 As New Font("Arial", 10)
        Dim pf2bold As New Font("Arial", 11, FontStyle.Bold)
        Dim pf22 As New Font("Arial", 10)
        Dim pf1titolo As New Font("Arial", 16, FontStyle.Bold)
        Dim pfNext As New Font("Arial", 7, FontStyle.Bold)

        'Disegna immagine di sfondo
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        'Disegna intestazione
        On Error GoTo Errore1

        ' From here on a runtime error jumps to Errore1 instead of being skipped. Only the first
        ' row of DatiOrdinazione is used, and its columns are read by position: 1 to 9 are header
        ' text, 10 is a logo file path.
        cmd2 = New OleDbCommand("Select * FROM DatiOrdinazione", objConnection)
        ReadR = cmd2.ExecuteReader

        ' The result of Read is not checked; with no row, the column access below raises an error
        ' and control goes to Errore1.
        ReadR.Read()

        ' PartIVAC is reused as the scratch string for every piece of text drawn. Assigning a null
        ' column to this String raises a conversion error.
        PartIVAC = ReadR(10)
        ' With a logo file present, the logo fills a 200x100 area at the top left and the header
        ' lines move below it in 7pt type at 10-unit steps; without it they are drawn in 11pt bold
        ' from y 20 at 25-unit steps.
        If System.IO.File.Exists(PartIVAC) = True Then
            Dim ImgLogo As Image = Bitmap.FromFile(PartIVAC)
            e.Graphics.DrawImage(ImgLogo, 40, 10, 200, 100)
            ' Disposing right after drawing releases the file that Bitmap.FromFile keeps open.
            ImgLogo.Dispose()
            PartIVAC = ReadR(1).ToString
            e.Graphics.DrawString(PartIVAC, pfNext, Brushes.Black, 40, 111)
            PartIVAC = ReadR(2).ToString + "   N° " + ReadR(3).ToString
            e.Graphics.DrawString(PartIVAC, pfNext, Brushes.Black, 40, 121)
            PartIVAC = "CAP " + ReadR(4).ToString + " - " + ReadR(5).ToString + " - " + ReadR(6).ToString
            e.Graphics.DrawString(PartIVAC, pfNext, Brushes.Black, 40, 131)
            PartIVAC = "Piva " + ReadR(7).ToString + " - CF " + (ReadR(8).ToString)
            e.Graphics.DrawString(PartIVAC, pfNext, Brushes.Black, 40, 141)
            PartIVAC = ReadR(9).ToString
            e.Graphics.DrawString(PartIVAC, pfNext, Brushes.Black, 40, 151)
        Else
            ' No logo: the same five header lines, larger and starting at the top of the page.
            PartIVAC = ReadR(1).ToString
            e.Graphics.DrawString(PartIVAC, pf2bold, Brushes.Black, 40, 20)
            PartIVAC = ReadR(2).ToString + "   N° " + ReadR(3).ToString
            e.Graphics.DrawString(PartIVAC, pf2bold, Brushes.Black, 40, 45)
            PartIVAC = "CAP " + ReadR(4).ToString + " - " + ReadR(5).ToString + " - " + ReadR(6).ToString
            e.Graphics.DrawString(PartIVAC, pf2bold, Brushes.Black, 40, 70)
            PartIVAC = "Piva " + ReadR(7).ToString + " - CF " + (ReadR(8).ToString)
            e.Graphics.DrawString(PartIVAC, pf2bold, Brushes.Black, 40, 95)
            PartIVAC = ReadR(9).ToString
            e.Graphics.DrawString(PartIVAC, pf2bold, Brushes.Black, 40, 120)
        End If
        ' Closed here on the normal path; the error handler closes it if an error struck while it
        ' was still open.
        ReadR.Close()

        'Riquadro cliente
        PartIVAC = TextBox20.Text + " " + TextBox19.Text + " " + TextBox21.Text
        e.Graphics.DrawString(PartIVAC, pf2, Brushes.Black, 450, 40)
        PartIVAC = "Via " + TextBox4.Text + " N° " + TextBox5.Text
        e.Graphics.DrawString(PartIVAC, pf2, Brushes.Black, 450, 60)
        PartIVAC = TextBox7.Text + " - " + TextBox3.Text + " (" + TextBox22.Text + ")"
        e.Graphics.DrawString(PartIVAC, pf2, Brushes.Black, 450, 80)

        ' TextBox8 and TextBox9 share the y 175 row with the document fields drawn below; TextBox9
        ' uses the smaller 8pt font.
        e.Graphics.DrawString(TextBox8.Text, pf2, Brushes.Black, 505, 175)
        e.Graphics.DrawString(TextBox9.Text, pf1, Brushes.Black, 640, 175)

        'Informazioni Iniziali
        dataoggi = CDate(CStr(GIORNO) + "/" + ComboBox9.Text + "/" + ComboBox1.Text)
        PartIVAC = "Ordinazione"
        e.Graphics.DrawString(PartIVAC, pf2, Brushes.Black, 40, 175)
        PartIVAC = ComboBox7.Text
        e.Graphics.DrawString(PartIVAC, pf2, Brushes.Black, 210, 175)
        ' dataoggi was parsed by CDate from GIORNO, ComboBox9 and ComboBox1 joined as
        ' day/month/year, so the current culture decides how the parts are read, and an unparsable
        ' string jumps to Errore1. Assigning it to a String gives the culture's short date text.
        PartIVAC = dataoggi
        e.Graphics.DrawString(PartIVAC, pf2, Brushes.Black, 280, 175)
        ' Page counter such as "2/3"; NumPagParziale is advanced at the end of every non-final
        ' page.
        PartIVAC = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(PartIVAC, pf2, Brushes.Black, 375, 175)

        ' ComboBox4 goes at y 240, below the optional validity line at y 205.
        e.Graphics.DrawString(ComboBox4.Text, pf2, Brushes.Black, 40, 240)
        ' The validity line appears only when TextBox23 holds text.
        If TextBox23.Text <> "" Then
            PartIVAC = "Validità " + TextBox23.Text
            e.Graphics.DrawString(PartIVAC, pf2, Brushes.Black, 40, 205)
        End If


        ' The VAT exemption note is printed only while ComboBox6 is visible on the form.
        If ComboBox6.Visible = True Then
            e.Graphics.DrawString("Iva Esente per " + ComboBox6.Text + " : " + TextBox13.Text, pf2, Brushes.Black, 40, 963)
        End If

        ' Picks this page's rows as the half-open range STARTC to ENDC - 1: a non-final page takes
        ' the next 20 rows, the final page takes what remains up to NumeroRighe. Example with 45
        ' rows and NumPagine 3: page 1 covers rows 0-19, page 2 rows 20-39, page 3 rows 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        For i = STARTC To ENDC - 1
            ' Same as RIGHEfatte < NumeroRighe. RIGHEfatte counts the rows drawn so far in the
            ' job, so an index past the total is skipped.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Each line's y is 280 + 25 * i minus 500 for every earlier page, so the first row
                ' of each page lands at 280: on page 2, row 20 gives 280 + 500 - 500. The
                ' description (cells 0 and 1) is pulled left 5 units per character of cell 1 to
                ' roughly right-align it near x 460.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, pf2, Brushes.Black, 460 - Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                'Quantita
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, pf2, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                'unita misura
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, pf2, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                'Stampa Prezzo (se non ha una virgola aggiunge ,00)
                If UBound(Split(DataGridView1.Rows(i).Cells(4).Value.ToString, ",")) = 1 Then
                    ' A value with exactly one comma already has decimals and is shifted 20 units
                    ' right; any other value gets ",00" appended and no shift. Example: "12,5" is
                    ' drawn at 580 - 20 + 20 = 580, and "12" is drawn as "12,00" at 580 - 10 =
                    ' 570.
                    x1 = 20
                    PartIVAC = ""
                Else
                    x1 = 0
                    PartIVAC = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & PartIVAC, pf2, Brushes.Black, 580 - Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5 + x1, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' Line amount in cell 5 follows the same rule as the price, aligned near x 700.
                If UBound(Split(DataGridView1.Rows(i).Cells(5).Value.ToString, ",")) = 1 Then
                    x1 = 20
                    PartIVAC = ""
                Else
                    x1 = 0
                    PartIVAC = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & PartIVAC, pf2, Brushes.Black, 700 - Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5 + x1, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Records progress so the guard above stops drawing once every row is done.
                RIGHEfatte = i + 1
            End If

        Next

        ' The tax summary and totals are drawn only on the last page, after the whole grid has
        ' been summed.
        If NumPagParziale >= NumPagine Then

            ' Per-band accumulators: PBIVA sums line amounts, T sums the cell 7 values, and TotIva
            ' holds the tax computed for each band.
            Dim PBIVA4 As Double
            Dim StringgioneIVA4 As String
            Dim PBIVA3 As Double
            Dim StringgioneIVA3 As String
            Dim PBIVA2 As Double
            Dim StringgioneIVA2 As String
            Dim PBIVA1 As Double
            Dim StringgioneIVA1 As String

            Dim TotIvaA As Double
            Dim TotIvaB As Double
            Dim TotIvaC As Double
            Dim TotIvaD As Double

            Dim T1 As Double
            Dim T2 As Double
            Dim T3 As Double
            Dim T4 As Double
            Dim TOTTOT As Double
            Dim StringgioneTotf As String
            Dim TotImponibile As Object
            Dim StringgioneImp As String
            Dim TotaleDoc As Double
            Dim StringgioneTotDoc As String
            PBIVA1 = 0
            PBIVA2 = 0
            PBIVA3 = 0
            PBIVA4 = 0
            TotIvaA = 0
            TotIvaB = 0
            TotIvaC = 0
            TotIvaD = 0
            TOTTOT = 0
            T1 = 0
            T2 = 0
            T3 = 0
            T4 = 0
            StringgioneImp = ""
            StringgioneTotDoc = ""
            ' Every grid row is summed here, not just this page's. Cell 6 holds the VAT rate as
            ' text and selects one of the four bands FIVA1 to FIVA4; cell 5 adds to that band's
            ' amount and cell 7 to its discount. A row whose rate matches no band adds only to
            ' TOTTOT, which is replaced after the loop.
            For i = 0 To DataGridView1.RowCount - 1
                'Calcolo tassazione
                Select Case DataGridView1.Rows(i).Cells(6).Value.ToString
                    Case CStr(FIVA1)
                        PBIVA1 = CDbl(PBIVA1 + DataGridView1.Rows(i).Cells(5).Value)
                        T1 = CDbl(T1 + DataGridView1.Rows(i).Cells(7).Value)
                    Case CStr(FIVA2)
                        PBIVA2 = CDbl(PBIVA2 + (DataGridView1.Rows(i).Cells(5).Value))
                        T2 = CDbl(T2 + DataGridView1.Rows(i).Cells(7).Value)
                    Case CStr(FIVA3)
                        PBIVA3 = CDbl(PBIVA3 + DataGridView1.Rows(i).Cells(5).Value)
                        T3 = CDbl(T3 + DataGridView1.Rows(i).Cells(7).Value)
                    Case CStr(FIVA4)
                        PBIVA4 = CDbl(PBIVA4 + (DataGridView1.Rows(i).Cells(5).Value))
                        T4 = CDbl(T4 + DataGridView1.Rows(i).Cells(7).Value)
                End Select
                TOTTOT = CDbl(TOTTOT + (DataGridView1.Rows(i).Cells(7).Value))
                ' On the final page ENDC equals NumeroRighe, so when that matches the grid's row
                ' count this runs once, at the last row, after all four bands are complete. It
                ' draws the band lines at y 873, 895, 917 and 939.
                If i = ENDC - 1 Then
                    ' Formatting used for every total below: the full ToString text is drawn,
                    ' padded to two decimals, while the width estimate uses the text cut one digit
                    ' after the comma. "123,5" becomes "123,50" with x1 = 10, drawn at 210 - 25 +
                    ' 10 = 195. With no comma IndexOf gives -1, the cut keeps only the first
                    ' character and ",00" is appended, so 100 is drawn as "100,00" at 210 - 5 =
                    ' 205.
                    StringgioneIVA1 = PBIVA1.ToString.Substring(0, PBIVA1.ToString.IndexOf(",") + 2)
                    If UBound(Split(PBIVA1, ",")) = 1 Then
                        If PBIVA1.ToString.LastIndexOf(",") = PBIVA1.ToString.Length - 2 Then
                            x1 = 10
                            PartIVAC = "0"
                        ElseIf StringgioneIVA1.LastIndexOf(",") = StringgioneIVA1.Length - 1 Then
                            x1 = 20
                            PartIVAC = "00"
                        Else
                            PartIVAC = ""
                        End If
                    Else
                        x1 = 0
                        PartIVAC = ",00"
                    End If
                    ' Band 1 prints the exemption text from ComboBox6 after its rate.
                    e.Graphics.DrawString(CStr(FIVA1) + "% " + ComboBox6.Text, pf2, Brushes.Black, 54, 873)



                    e.Graphics.DrawString(CStr(PBIVA1) + PartIVAC, pf2, Brushes.Black, 210 - Int(StringgioneIVA1.ToString.Length) * 5 + x1, 873)
                    x1 = 0
                    ' The tax for band 1 is always printed as zero: the string converts to 0 under
                    ' a comma-decimal culture, and the line shows "0,00" at x 295.
                    TotIvaA = "0,00"
                    e.Graphics.DrawString(CStr(TotIvaA) + ",00", pf2, Brushes.Black, 300 - Int(TotIvaA.ToString.Length) * 5 + x1, 873)

                    ' Band 2 amount uses the same padding and width rule on the y 895 row.
                    StringgioneIVA2 = PBIVA2.ToString.Substring(0, PBIVA2.ToString.IndexOf(",") + 2)
                    If UBound(Split(PBIVA2, ",")) = 1 Then
                        If PBIVA2.ToString.LastIndexOf(",") = PBIVA2.ToString.Length - 2 Then
                            x1 = 10
                            PartIVAC = "0"
                        ElseIf StringgioneIVA2.LastIndexOf(",") = StringgioneIVA2.Length - 1 Then
                            x1 = 20
                            PartIVAC = "00"
                        Else
                            PartIVAC = ""
                        End If
                    Else
                        x1 = 0
                        PartIVAC = ",00"
                    End If

                    e.Graphics.DrawString(CStr(FIVA2) + "%", pf2, Brushes.Black, 97, 895)

                    e.Graphics.DrawString(CStr(PBIVA2) + PartIVAC, pf2, Brushes.Black, 210 - Int(StringgioneIVA2.ToString.Length) * 5 + x1, 895)

                    'prezzo scontato -> prezzo - sconto
                    TotIvaB = ((PBIVA2 - T2) / 100) * FIVA2
                    ' Band tax is (amount - discount) / 100 * rate, rounded to cents with halves
                    ' away from zero. Example: amount 200, discount 20, rate 22 gives 180 / 100 *
                    ' 22 = 39,6, drawn as "39,60".
                    TotIvaB = Math.Round(TotIvaB, 2, MidpointRounding.AwayFromZero)
                    ' StringgioneIVA1 is reused as the width text for the band 2 tax, since band 1
                    ' is already drawn.
                    StringgioneIVA1 = TotIvaB.ToString.Substring(0, TotIvaB.ToString.IndexOf(",") + 2)
                    If UBound(Split(TotIvaB, ",")) = 1 Then
                        If TotIvaB.ToString.LastIndexOf(",") = TotIvaB.ToString.Length - 2 Then
                            x1 = 10
                            PartIVAC = "0"
                        ElseIf StringgioneIVA1.LastIndexOf(",") = StringgioneIVA1.Length - 1 Then
                            x1 = 20
                            PartIVAC = "00"
                        Else
                            PartIVAC = ""
                        End If
                    Else
                        x1 = 0
                        PartIVAC = ",00"
                    End If


                    e.Graphics.DrawString(CStr(TotIvaB) + PartIVAC, pf2, Brushes.Black, 300 - Int(StringgioneIVA1.ToString.Length) * 5 + x1, 895)

                    StringgioneIVA3 = PBIVA3.ToString.Substring(0, PBIVA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(PBIVA3, ",")) = 1 Then
                        If PBIVA3.ToString.LastIndexOf(",") = PBIVA3.ToString.Length - 2 Then
                            x1 = 10
                            PartIVAC = "0"
                        ElseIf StringgioneIVA3.LastIndexOf(",") = StringgioneIVA3.Length - 1 Then
                            x1 = 20
                            PartIVAC = "00"
                        Else
                            PartIVAC = ""
                        End If
                    Else
                        x1 = 0
                        PartIVAC = ",00"
                    End If
                    e.Graphics.DrawString(CStr(FIVA3) + "%", pf2, Brushes.Black, 90, 917)


                    e.Graphics.DrawString(CStr(PBIVA3) + PartIVAC, pf2, Brushes.Black, 210 - Int(StringgioneIVA3.ToString.Length) * 5 + x1, 917)
                    'eurotxt
                    TotIvaC = ((PBIVA3 - T3) / 100) * FIVA3
                    ' Band 3 tax uses the same formula with T3 and FIVA3.
                    TotIvaC = Math.Round(TotIvaC, 2, MidpointRounding.AwayFromZero)
                    ' StringgioneIVA2 is reused as the width text for the band 3 tax.
                    StringgioneIVA2 = TotIvaC.ToString.Substring(0, TotIvaC.ToString.IndexOf(",") + 2)
                    If UBound(Split(TotIvaC, ",")) = 1 Then
                        If TotIvaC.ToString.LastIndexOf(",") = TotIvaC.ToString.Length - 2 Then
                            x1 = 10
                            PartIVAC = "0"
                        ElseIf StringgioneIVA2.LastIndexOf(",") = StringgioneIVA2.Length - 1 Then
                            x1 = 20
                            PartIVAC = "00"
                        Else
                            PartIVAC = ""
                        End If
                    Else
                        x1 = 0
                        PartIVAC = ",00"
                    End If

                    e.Graphics.DrawString(CStr(TotIvaC) + PartIVAC, pf2, Brushes.Black, 300 - Int(StringgioneIVA2.ToString.Length) * 5 + x1, 917)


                    StringgioneIVA4 = PBIVA4.ToString.Substring(0, PBIVA4.ToString.IndexOf(",") + 2)
                    ' The comma test splits the cut text rather than PBIVA4; the answer is the
                    ' same because the cut keeps the comma whenever there is one.
                    If UBound(Split(StringgioneIVA4, ",")) = 1 Then
                        If PBIVA4.ToString.LastIndexOf(",") = PBIVA4.ToString.Length - 2 Then
                            x1 = 10
                            PartIVAC = "0"
                        ElseIf StringgioneIVA4.LastIndexOf(",") = StringgioneIVA4.Length - 1 Then
                            x1 = 20
                            PartIVAC = "00"
                        Else
                            PartIVAC = ""
                        End If
                    Else
                        x1 = 0
                        PartIVAC = ",00"
                    End If
                    e.Graphics.DrawString(CStr(FIVA4) + "%", pf2, Brushes.Black, 90, 939)


                    e.Graphics.DrawString(CStr(PBIVA4) + PartIVAC, pf2, Brushes.Black, 210 - Int(StringgioneIVA4.ToString.Length) * 5 + x1, 939)
                    'eurotxt
                    TotIvaD = ((PBIVA4 - T4) / 100) * FIVA4
                    ' Band 4 tax uses the same formula with T4 and FIVA4.
                    TotIvaD = Math.Round(TotIvaD, 2, MidpointRounding.AwayFromZero)
                    Dim StringgioneTotIvaTotIVA4 As String
                    StringgioneTotIvaTotIVA4 = TotIvaD.ToString.Substring(0, TotIvaD.ToString.IndexOf(",") + 2)

                    If UBound(Split(TotIvaD, ",")) = 1 Then
                        If TotIvaD.ToString.LastIndexOf(",") = TotIvaD.ToString.Length - 2 Then
                            x1 = 10
                            PartIVAC = "0"
                        ElseIf StringgioneTotIvaTotIVA4.LastIndexOf(",") = StringgioneTotIvaTotIVA4.Length - 1 Then
                            x1 = 20
                            PartIVAC = "00"
                        Else
                            PartIVAC = ""
                        End If
                    Else
                        x1 = 0
                        PartIVAC = ",00"
                    End If

                    e.Graphics.DrawString(CStr(TotIvaD) + PartIVAC, pf2, Brushes.Black, 300 - Int(StringgioneTotIvaTotIVA4.ToString.Length) * 5 + x1, 939)

                End If


            Next i
            ' The loop's running TOTTOT is replaced by the four band discounts, so cell 7 values
            ' on rows outside the four bands are left out of the printed discount total.
            TOTTOT = T1 + T2 + T3 + T4
            StringgioneTotf = TOTTOT.ToString.Substring(0, TOTTOT.ToString.IndexOf(",") + 2)


            If UBound(Split(TOTTOT, ",")) = 1 Then
                If TOTTOT.ToString.LastIndexOf(",") = TOTTOT.ToString.Length - 2 Then
                    x1 = 10
                    PartIVAC = "0"
                ElseIf StringgioneTotf.LastIndexOf(",") = StringgioneTotf.Length - 1 Then
                    x1 = 20
                    PartIVAC = "00"
                Else
                    PartIVAC = ""
                End If
            Else
                x1 = 0
                PartIVAC = ",00"
            End If
            ' Discount total goes near x 250 on the y 807 totals row, with the same padding and
            ' width rule.
            e.Graphics.DrawString(CStr(TOTTOT) + PartIVAC, pf2, Brushes.Black, 250 - Int(StringgioneTotf.ToString.Length) * 5 + x1, 807)

            'Totale

            TotImponibile = PBIVA1 + PBIVA2 + PBIVA3 + PBIVA4
            ' TotImponibile is an Object holding the Double sum of the four band amounts; it is
            ' drawn near x 90 on the y 807 row.
            StringgioneImp = TotImponibile.ToString.Substring(0, TotImponibile.ToString.IndexOf(",") + 2)
            If UBound(Split(TotImponibile, ",")) = 1 Then
                If TotImponibile.ToString.LastIndexOf(",") = TotImponibile.ToString.Length - 2 Then
                    x1 = 10
                    PartIVAC = "0"
                ElseIf StringgioneImp.LastIndexOf(",") = StringgioneImp.Length - 1 Then
                    x1 = 20
                    PartIVAC = "00"
                Else
                    PartIVAC = ""
                End If
            Else
                x1 = 0
                PartIVAC = ",00"
            End If
            e.Graphics.DrawString(TotImponibile & PartIVAC, pf2, Brushes.Black, 90 - Int(StringgioneImp.ToString.Length) * 5 + x1, 807)

            ' The document total is the taxable amount minus discounts plus the three extra
            ' charges in TextBox15-17. The "* 1" forces numeric conversion. An empty box counts
            ' as 0; a non-numeric box raises a conversion error, which jumps to Errore1 before any
            ' totals after this point are drawn.
            TotaleDoc = CDbl(TotImponibile - TOTTOT + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text * 1)) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text * 1)) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text * 1)))
            StringgioneTotDoc = TotaleDoc.ToString.Substring(0, TotaleDoc.ToString.IndexOf(",") + 2)

            If UBound(Split(TotaleDoc, ",")) = 1 Then
                If TotaleDoc.ToString.LastIndexOf(",") = TotaleDoc.ToString.Length - 2 Then
                    x1 = 10
                    PartIVAC = "0"
                ElseIf StringgioneTotDoc.LastIndexOf(",") = StringgioneTotDoc.Length - 1 Then
                    x1 = 20
                    PartIVAC = "00"
                Else
                    PartIVAC = ""
                End If
            Else
                x1 = 0
                PartIVAC = ",00"
            End If

            ' Unlike the other totals, the width here comes from the full text of TotaleDoc rather
            ' than the cut text.
            e.Graphics.DrawString(CStr(TotaleDoc) + PartIVAC, pf2, Brushes.Black, 700 - Int(TotaleDoc.ToString.Length) * 5 + x1, 807)


            'Totale Iva
            Dim StringgioneTot As Double
            ' Total VAT adds the four band taxes, band 1 being zero, and is drawn near x 595 on
            ' the y 840 row.
            StringgioneTot = CDbl(TotIvaA + TotIvaB + TotIvaC + TotIvaD)

            Dim StringgioneTotT As String
            StringgioneTotT = StringgioneTot.ToString.Substring(0, StringgioneTot.ToString.IndexOf(",") + 2)
            If UBound(Split(StringgioneTot, ",")) = 1 Then
                If StringgioneTot.ToString.LastIndexOf(",") = StringgioneTot.ToString.Length - 2 Then
                    x1 = 10
                    PartIVAC = "0"
                ElseIf StringgioneTotT.LastIndexOf(",") = StringgioneTotT.Length - 1 Then
                    x1 = 20
                    PartIVAC = "00"
                Else
                    PartIVAC = ""
                End If
            Else
                x1 = 0
                PartIVAC = ",00"
            End If
            e.Graphics.DrawString(CStr(StringgioneTot) + PartIVAC, pf2, Brushes.Black, 595 - Int(StringgioneTotT.ToString.Length) * 5 + x1, 840)

            'Totale Ord
            Dim StringgioneTotTT As Object
            ' The computed sum is replaced at once by column 1 of the first row of DataGridView3.
            ' The printed order total is that cell's value, padded with ",00" when it has no
            ' comma.
            StringgioneTotTT = CDbl(TotaleDoc + StringgioneTot)
            StringgioneTotTT = DataGridView3.Item(1, 0).Value
            If UBound(Split(StringgioneTotTT, ",")) = 1 Then
                x1 = 20
                PartIVAC = ""
            Else
                x1 = 0
                PartIVAC = ",00"
            End If
            e.Graphics.DrawString(StringgioneTotTT & PartIVAC, pf2, Brushes.Black, 700 - Int(StringgioneTotTT.ToString.Length) * 5 + x1, 840)

            ' The three extra charges are drawn as typed at fixed x 100, 250 and 430, checked on
            ' the raw text. A trailing comma counts here: "5," prints as "5,00" and "5,5" as
            ' "5,50". An empty box has no comma and prints ",00".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    x1 = 10
                    PartIVAC = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    x1 = 20
                    PartIVAC = "00"
                Else
                    PartIVAC = ""
                End If
            Else
                x1 = 0
                PartIVAC = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text + PartIVAC, pf2, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    x1 = 10
                    PartIVAC = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    x1 = 20
                    PartIVAC = "00"
                Else
                    PartIVAC = ""
                End If
            Else
                x1 = 0
                PartIVAC = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text + PartIVAC, pf2, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    x1 = 10
                    PartIVAC = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    x1 = 20
                    PartIVAC = "00"
                Else
                    PartIVAC = ""
                End If
            Else
                x1 = 0
                PartIVAC = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text + PartIVAC, pf2, Brushes.Black, 430, 840)

            ' Ends the job and restores the paging fields to their start state, so the next print
            ' begins at page 1. NumPagine is recomputed as Int(1 + rows / 20 - 0.01): 20 rows give
            ' 1 page, 21 and 40 give 2, and 41 give 3.
            e.HasMorePages = False

            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((((DataGridView1.Rows.Count) / 20) - 0.01)))
            RIGHEfatte = 0
        Else
            ' Asks for another PrintPage call. ENDC keeps this page's end, so the next call
            ' continues from that row.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' Runs after both branches, so the connection is closed after every page that completes
        ' without error.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore1:
        ' The label is also reached by falling through on success; Err.Number is non-zero only
        ' when an error jump brought control here.
        If Err.Number <> 0 Then
            ' An error shows a message box and appends a line to Error.log in the application's
            ' startup folder with the date, time, error number and description.
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath + "\Error.log", Now.Day.ToString + "/" + Now.Month.ToString + "/" + Now.Year.ToString + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbCrLf)
            ' Releases the reader and connection if the error struck while they were open, then
            ' resets the paging fields. HasMorePages keeps its default of false, so the job ends
            ' with this page. NumeroRighe and NumPagine are not reset here.
            If Not ReadR Is Nothing AndAlso Not ReadR.IsClosed Then ReadR.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
        End If
        ' Reached on both the normal and the error path, so the fonts are released either way.
        pf1.Dispose()
        pf2.Dispose()
        pf2bold.Dispose()
        pf22.Dispose()
        pf1titolo.Dispose()
        pfNext.Dispose()

    End Sub

End Class
