' Prints a quote (preventivo) one page at a time from the form's printer page event. Each page
' gets a background image, the company header read from the first row of Datipreventivi, and the
' customer and quote fields from the form's controls. It also gets a slice of up to 20
' DataGridView1 rows. The class fields STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe and
' RIGHEfatte carry the row window and page number from one page call to the next, so they must
' hold their starting values before printing begins. The last page adds per-rate and overall
' totals, then resets those fields so the next print starts from the first row.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.IO
Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per printed page; setting e.HasMorePages to True makes the print system call it
    ''' again for the next page, and False ends the job.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until error trapping is switched to L0 below, any failure, such as a missing background
        ' image, is skipped and drawing carries on.
        On Error Resume Next

        Dim Counter As Integer
        ' This command is bound to the connection, but the queries below run through cmd1 instead.
        Dim cmd As New System.Data.OleDb.OleDbCommand
        '******************************************************************************************************************************
        If objConnection.State = ConnectionState.Closed Then
            ' The connection is opened on every page and closed again near the end of the handler.
            ' The error path to L0 closes it there.
            objConnection.Open()
        End If

        ' The same shared objConnection is used by the header query and is closed before the
        ' handler returns.
        cmd.Connection = objConnection
        '******************************************************************************************************************************
        Dim space As String
        ' All six fonts are disposed together at the very end, which both the normal path and the
        ' L0 error path reach.
        Dim FontTesto8 As Font
        Dim FontTesto10 As Font
        Dim FontTesto11 As Font
        Dim FontTesto14 As Font
        Dim FontTesto16B As Font
        Dim FontTesto8B As Font
        ' Extra horizontal shift added to a right-aligned number when a decimal suffix changes its
        ' drawn length; reset by each formatting block below.
        Dim Spazio As Integer
        Spazio = 0
        '******************************************************************************************************************************
        FontTesto8 = New Font("Arial", 8)
        FontTesto10 = New Font("Arial", 10)
        FontTesto11 = New Font("Arial", 11, FontStyle.Bold)
        FontTesto14 = New Font("Arial", 10)
        FontTesto16B = New Font("Arial", 16, FontStyle.Bold)
        FontTesto8B = New Font("Arial", 7, FontStyle.Bold)
        '******************************************************************************************************************************
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here on, any runtime error jumps to L0, which closes the reader and connection,
        ' reports the error and skips the rest of the page.
        On Error GoTo L0

        '******************************************************************************************************************************
        Dim Testo As String
        '******************************************************************************************************************************
        Dim selSQL = "Select * FROM Datipreventivi"
        ' Only the first row of Datipreventivi is used; it holds the issuing company's details,
        ' with the logo path in column 10.
        Dim cmd1 As New OleDbCommand(selSQL, objConnection)

        Dim rd As OleDbDataReader = cmd1.ExecuteReader
        ' The Read result is not checked, so an empty table makes the column reads below fail and
        ' jump to L0.
        rd.Read()
        '******************************************************************************************************************************
        Dim PathLogo As String
        PathLogo = rd(10)
        ' When the logo file exists, it fills the top-left corner and the company lines shrink to
        ' a small bold font below it. Otherwise the lines are drawn larger from the top edge.
        If System.IO.File.Exists(PathLogo) Then
            '******************************************************************************************************************************
            Dim ImgLogo As Image = Image.FromFile(PathLogo)
            e.Graphics.DrawImage(ImgLogo, 40, 10, 200, 100)
            ' Disposing right after drawing releases the file handle that Image.FromFile keeps
            ' open on the logo.
            ImgLogo.Dispose()
            '******************************************************************************************************************************
            Testo = rd(1).ToString
            ' Lines are spaced 10 units apart under the logo, starting at y 111 just below the
            ' 100-unit-high image.
            e.Graphics.DrawString(Testo, FontTesto8B, Brushes.Black, 40, 111)
            Testo = rd(2).ToString & "   N° " & rd(3).ToString
            e.Graphics.DrawString(Testo, FontTesto8B, Brushes.Black, 40, 121)
            Testo = "CAP " & rd(4).ToString & " - " & rd(5).ToString & " - " & rd(6).ToString
            e.Graphics.DrawString(Testo, FontTesto8B, Brushes.Black, 40, 131)
            Testo = "Piva " & rd(7).ToString & " - CF " & rd(8).ToString
            e.Graphics.DrawString(Testo, FontTesto8B, Brushes.Black, 40, 141)
            Testo = rd(9).ToString
            e.Graphics.DrawString(Testo, FontTesto8B, Brushes.Black, 40, 151)
        Else
            '**********Nome Ditta*********************************************************************************************************
            Testo = rd(1).ToString
            ' Without a logo, the company lines use the 11-point bold font and are spaced 25 units
            ' apart from y 20.
            e.Graphics.DrawString(Testo, FontTesto11, Brushes.Black, 40, 20)
            '*********** Indirizzo*********************************************************************************************************
            Testo = rd(2).ToString & "   N° " & rd(3).ToString
            e.Graphics.DrawString(Testo, FontTesto11, Brushes.Black, 40, 45)
            '*******************************************************************************************************************************
            Testo = "CAP " & rd(4).ToString & " - " & rd(5).ToString & " - " & rd(6).ToString
            e.Graphics.DrawString(Testo, FontTesto11, Brushes.Black, 40, 70)
            Testo = "Piva " & rd(7).ToString & " - CF " & rd(8).ToString
            e.Graphics.DrawString(Testo, FontTesto11, Brushes.Black, 40, 95)
            Testo = rd(9).ToString
            e.Graphics.DrawString(Testo, FontTesto11, Brushes.Black, 40, 120)
        End If
        ' The reader is closed before the rest of the page is drawn. The error path checks
        ' IsClosed so it does not close it twice.
        rd.Close()

        '********************************************************************************************************************************************

        '*******Nome Cliente***********************************************************************************************************************
        Testo = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        ' Customer data comes straight from the form's text boxes and is printed in the right-hand
        ' block starting at x 450.
        e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 450, 40)
        '*******Indirizzo Cliente***********************************************************************************************************************
        Testo = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 450, 60)
        'CAP Città Provincia***********************************************************************************************************************
        Testo = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 450, 80)
        'Codice Fiscale******************************************************************************************************************************
        Testo = TextBox8.Text
        e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 505, 175)
        'Piva******************************************************************************************************************************
        Testo = TextBox9.Text
        ' This field uses the 8-point font, unlike its neighbours on the same y 175 line.
        e.Graphics.DrawString(Testo, FontTesto8, Brushes.Black, 640, 175)
        '*********Stampa Preventivo *********
        Testo = "Preventivo"
        e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 40, 175)
        'Stampa Numero Preventivo e Data*********************************************************************************************************
        Testo = TextBox1.Text
        e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 210, 175)
        'Stampa Data del Preventivo*********************************************************************************************************
        Testo = TextBox2.Text
        e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 280, 175)
        '*************Stampa di Page di TOT************************************************************************************************************
        Testo = NumPagParziale & "/" & NumPagine
        ' Page indicator, e.g. "2/3" on the second page of three. NumPagParziale is advanced at
        ' the end of each non-final page.
        e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 375, 175)
        '****************Stampa Tipo pagamento**************************************************
        Testo = ComboBox4.Text
        e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 40, 240)
        '*******************Validità Preventivo*******************************************
        If TextBox23.Text <> "" Then
            Testo = "Validità " & TextBox23.Text & " giorni"
            e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 40, 205)
        End If
        '************STAMPA ESENTE**********************************************************
        If ComboBox6.Visible = True Then
            Testo = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Testo, FontTesto10, Brushes.Black, 40, 963)
        End If

        '*********************************************************************************************************************************************
        'Qui devo capire quante pagine Totali andrò a stampare e quali sono
        'Qui devo incrementare STARTC e ENDC in base alla pagina da stampare

        If NumPagParziale >= NumPagine Then
            ' Picks the window of grid rows for this page. Non-final pages take the next 20 rows;
            ' the final page takes everything left up to NumeroRighe. With 45 rows and 3 pages,
            ' the windows are 0–19, 20–39 and 40–44.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If
        ' ENDC is exclusive, so Counter runs from STARTC to ENDC - 1.
        For Counter = STARTC To ENDC - 1
            ' Equivalent to RIGHEfatte < NumeroRighe. RIGHEfatte is the count of rows already
            ' drawn, so rows at or past the total are skipped.
            If (RIGHEfatte - 1) < (NumeroRighe - 1) Then
                ' The vertical position removes 500 units (20 rows × 25) for every earlier page,
                ' so each page restarts at y 280. For example, row 20 on page 2 gives 280 + 500 −
                ' 500 = 280. Columns 0 and 1 share one string. Its x moves left 5 units per
                ' character of column 1 to approximate right alignment.
                e.Graphics.DrawString(DataGridView1.Rows(Counter).Cells(0).Value & " " & DataGridView1.Rows(Counter).Cells(1).Value, FontTesto10, Brushes.Black, 460 - (Int(DataGridView1.Rows(Counter).Cells(1).Value.ToString.Length) * 5), 280 + (Counter * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(Counter).Cells(2).Value, FontTesto10, Brushes.Black, 40, 280 + (Counter * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(Counter).Cells(3).Value, FontTesto10, Brushes.Black, 148, 280 + (Counter * 25) - ((NumPagParziale - 1) * 20 * 25))

                ' A value whose text has exactly one comma is treated as already having decimals:
                ' nothing is appended and it is shifted right 20. Any other value gets ",00". For
                ' example, "12" prints "12,00" at 580 − 10, and "12,5" prints as-is at 580 − 20 +
                ' 20.
                If UBound(Split(DataGridView1.Rows(Counter).Cells(4).Value.ToString, ",")) = 1 Then
                    Spazio = 20
                    space = ""
                Else
                    Spazio = 0
                    space = ",00"
                End If
                ' Column 4 is right-aligned near x 580 using the character-count shift; column 5
                ' below uses the same rule near x 700.
                e.Graphics.DrawString(DataGridView1.Rows(Counter).Cells(4).Value & space, FontTesto10, Brushes.Black, 580 - (Int(DataGridView1.Rows(Counter).Cells(4).Value.ToString.Length) * 5) + Spazio, 280 + (Counter * 25) - ((NumPagParziale - 1) * 20 * 25))
                If UBound(Split(DataGridView1.Rows(Counter).Cells(5).Value.ToString, ",")) = 1 Then
                    Spazio = 20
                    space = ""
                Else
                    Spazio = 0
                    space = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(Counter).Cells(5).Value & space, FontTesto10, Brushes.Black, 700 - (Int(DataGridView1.Rows(Counter).Cells(5).Value.ToString.Length) * 5) + Spazio, 280 + (Counter * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Records how many rows have been drawn so the guard above stops at the real row
                ' count.
                RIGHEfatte = Counter + 1
            Else

            End If
        Next
        '**************STAMPA PIEDE PREVENTIVO *************************************************************************
        If NumPagParziale >= NumPagine Then
            Dim VTotIVA1 As Double
            Dim VTotIVA2 As Double
            Dim VTotIVA3 As Double
            Dim VTotIVA4 As Double
            Dim VIVA1 As Double
            Dim VIVA2 As Double
            Dim VIVA3 As Double
            Dim VIVA4 As Double
            Dim VTot As Object
            Dim Stringa As String
            Dim TotImposta As Double
            Dim VSCONTO1 As Double
            Dim VSCONTO2 As Double
            Dim VSCONTO3 As Double
            Dim VSCONTO4 As Double
            Dim ANT As String
            Dim ANTSPESE As String
            Dim cent As String

            VTotIVA1 = 0
            VTotIVA2 = 0
            VTotIVA3 = 0
            VTotIVA4 = 0
            VIVA1 = 0
            VIVA2 = 0
            VIVA3 = 0
            VIVA4 = 0
            TotImposta = 0
            VSCONTO1 = 0
            VSCONTO2 = 0
            VSCONTO3 = 0
            VSCONTO4 = 0

            ANT = ""
            ANTSPESE = ""
            ' Sums column 5 (amount) and column 7 for every grid row, not just this page's window.
            ' Rows are grouped by matching column 6 against the four rate texts on the Principale
            ' form. A row whose rate matches none of them is left out of both per-rate sums.
            For RIGA = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(RIGA).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        VTotIVA1 = VTotIVA1 + DataGridView1.Rows(RIGA).Cells(5).Value
                        VSCONTO1 = VSCONTO1 + DataGridView1.Rows(RIGA).Cells(7).Value
                    Case Principale.IVA2.Text

                        VTotIVA2 = VTotIVA2 + DataGridView1.Rows(RIGA).Cells(5).Value

                        VSCONTO2 = VSCONTO2 + DataGridView1.Rows(RIGA).Cells(7).Value
                    Case Principale.IVA3.Text
                        VTotIVA3 = VTotIVA3 + DataGridView1.Rows(RIGA).Cells(5).Value

                        VSCONTO3 = VSCONTO3 + DataGridView1.Rows(RIGA).Cells(7).Value
                    Case Principale.IVA4.Text
                        VTotIVA4 = VTotIVA4 + DataGridView1.Rows(RIGA).Cells(5).Value

                        VSCONTO4 = VSCONTO4 + DataGridView1.Rows(RIGA).Cells(7).Value
                End Select
                ' This running sum is replaced after the loop by the sum of the four per-rate
                ' column 7 totals.
                TotImposta = TotImposta + DataGridView1.Rows(RIGA).Cells(7).Value
                ' The footer figures are drawn once, when RIGA reaches ENDC − 1. On the final page
                ' ENDC is NumeroRighe, so when that equals the grid's row count this is the last
                ' row and all sums are complete.
                If RIGA = ENDC - 1 Then

                    ' Keeps the text up to one digit after the comma, and that length sets the
                    ' right-alignment shift. With no comma, IndexOf returns −1 and only the first
                    ' character is kept.
                    Stringa = VTotIVA1.ToString.Substring(0, VTotIVA1.ToString.IndexOf(",") + 2)
                    ' Decimal padding relies on a comma being the decimal separator in the current
                    ' culture. For example, 12.5 gives "12,5"; the comma is second from the end,
                    ' so "0" is appended with a shift of 10, printing "12,50". A whole number such
                    ' as 12 has no comma and gets ",00".
                    If UBound(Split(VTotIVA1, ",")) = 1 Then
                        If VTotIVA1.ToString.LastIndexOf(",") = VTotIVA1.ToString.Length - 2 Then
                            Spazio = 10
                            space = "0"
                        ElseIf Stringa.LastIndexOf(",") = Stringa.Length - 1 Then
                            Spazio = 20
                            space = "00"
                        Else
                            space = ""
                        End If
                    Else
                        Spazio = 0
                        space = ",00"
                    End If
                    ' The first rate row is labelled with the ComboBox6 text, and its tax column
                    ' is always printed as zero. No tax is computed for it.
                    e.Graphics.DrawString(Principale.IVA1.Text & "% " & ComboBox6.Text, FontTesto10, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(VTotIVA1 & space, FontTesto10, Brushes.Black, 210 - (Int(Stringa.ToString.Length) * 5) + Spazio, 873)
                    Spazio = 0
                    VIVA1 = "0,00"

                    ' VIVA1 holds 0 here, and ",00" is appended directly, so this cell always
                    ' reads as a zero amount.
                    e.Graphics.DrawString(VIVA1 & ",00", FontTesto10, Brushes.Black, 300 - (Int(VIVA1.ToString.Length) * 5) + Spazio, 873)

                    cent = VTotIVA2.ToString.Substring(0, VTotIVA2.ToString.IndexOf(",") + 2)
                    If UBound(Split(VTotIVA2, ",")) = 1 Then
                        If VTotIVA2.ToString.LastIndexOf(",") = VTotIVA2.ToString.Length - 2 Then
                            Spazio = 10
                            space = "0"
                        ElseIf cent.LastIndexOf(",") = cent.Length - 1 Then
                            Spazio = 20
                            space = "00"
                        Else
                            space = ""
                        End If
                    Else
                        Spazio = 0
                        space = ",00"

                    End If
                    e.Graphics.DrawString(Principale.IVA2.Text & "%", FontTesto10, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(VTotIVA2 & space, FontTesto10, Brushes.Black, 210 - (Int(cent.ToString.Length) * 5) + Spazio, 895)
                    ' The tax for a rate applies it to the grouped amount minus the grouped column
                    ' 7 total. For example, 100 minus 10 at rate 22 gives 90 / 100 × 22 = 19.8,
                    ' rounded to two places with halves away from zero and printed as "19,80". The
                    ' rate text is converted implicitly, so a non-numeric rate jumps to L0.
                    VIVA2 = (VTotIVA2 - VSCONTO2) / 100 * Principale.IVA2.Text
                    VIVA2 = Math.Round(VIVA2, 2, MidpointRounding.AwayFromZero)
                    Dim ANT2 As String = VIVA2.ToString.Substring(0, VIVA2.ToString.IndexOf(",") + 2)
                    If UBound(Split(VIVA2, ",")) = 1 Then
                        If VIVA2.ToString.LastIndexOf(",") = VIVA2.ToString.Length - 2 Then
                            Spazio = 10
                            space = "0"
                        ElseIf ANT2.LastIndexOf(",") = ANT2.Length - 1 Then
                            Spazio = 20
                            space = "00"
                        Else
                            space = ""
                        End If
                    Else
                        Spazio = 0
                        space = ",00"
                    End If
                    e.Graphics.DrawString(VIVA2 & space, FontTesto10, Brushes.Black, 300 - (Int(ANT2.ToString.Length) * 5) + Spazio, 895)
                    ' The third and fourth rate rows repeat the same label, taxable and tax layout
                    ' at y 917 and y 939.
                    ANT = VTotIVA3.ToString.Substring(0, VTotIVA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(VTotIVA3, ",")) = 1 Then
                        If VTotIVA3.ToString.LastIndexOf(",") = VTotIVA3.ToString.Length - 2 Then
                            Spazio = 10
                            space = "0"
                        ElseIf ANT.LastIndexOf(",") = ANT.Length - 1 Then
                            Spazio = 20
                            space = "00"
                        Else
                            space = ""
                        End If
                    Else
                        Spazio = 0
                        space = ",00"

                    End If
                    e.Graphics.DrawString(Principale.IVA3.Text & "%", FontTesto10, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(VTotIVA3 & space, FontTesto10, Brushes.Black, 210 - (Int(ANT.ToString.Length) * 5) + Spazio, 917)
                    VIVA3 = (VTotIVA3 - VSCONTO3) / 100 * Principale.IVA3.Text
                    VIVA3 = Math.Round(VIVA3, 2, MidpointRounding.AwayFromZero)
                    Dim ANT3 As String = VIVA3.ToString.Substring(0, VIVA3.ToString.IndexOf(",") + 2)
                    If UBound(Split(VIVA3, ",")) = 1 Then
                        If VIVA3.ToString.LastIndexOf(",") = VIVA3.ToString.Length - 2 Then
                            Spazio = 10
                            space = "0"
                        ElseIf ANT3.LastIndexOf(",") = ANT3.Length - 1 Then
                            Spazio = 20
                            space = "00"
                        Else
                            space = ""
                        End If
                    Else
                        Spazio = 0
                        space = ",00"
                    End If
                    e.Graphics.DrawString(VIVA3 & space, FontTesto10, Brushes.Black, 300 - (Int(ANT3.ToString.Length) * 5) + Spazio, 917)
                    ANT = VTotIVA4.ToString.Substring(0, VTotIVA4.ToString.IndexOf(",") + 2)
                    ' This test splits the already-truncated text rather than the number. The
                    ' truncated text keeps the comma whenever the number has one, so the outcome
                    ' is the same.
                    If UBound(Split(ANT, ",")) = 1 Then
                        If VTotIVA4.ToString.LastIndexOf(",") = VTotIVA4.ToString.Length - 2 Then
                            Spazio = 10
                            space = "0"
                        ElseIf ANT.LastIndexOf(",") = ANT.Length - 1 Then
                            Spazio = 20
                            space = "00"
                        Else
                            space = ""
                        End If
                    Else
                        Spazio = 0
                        space = ",00"

                    End If
                    e.Graphics.DrawString(Principale.IVA4.Text & "%", FontTesto10, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(VTotIVA4 & space, FontTesto10, Brushes.Black, 210 - (Int(ANT.ToString.Length) * 5) + Spazio, 939)
                    VIVA4 = (VTotIVA4 - VSCONTO4) / 100 * Principale.IVA4.Text
                    VIVA4 = Math.Round(VIVA4, 2, MidpointRounding.AwayFromZero)
                    Dim ANT4 As String = VIVA4.ToString.Substring(0, VIVA4.ToString.IndexOf(",") + 2)
                    If UBound(Split(VIVA4, ",")) = 1 Then
                        If VIVA4.ToString.LastIndexOf(",") = VIVA4.ToString.Length - 2 Then
                            Spazio = 10
                            space = "0"
                        ElseIf ANT4.LastIndexOf(",") = ANT4.Length - 1 Then
                            Spazio = 20
                            space = "00"
                        Else
                            space = ""
                        End If
                    Else
                        Spazio = 0
                        space = ",00"

                    End If
                    e.Graphics.DrawString(VIVA4 & space, FontTesto10, Brushes.Black, 300 - (Int(ANT4.ToString.Length) * 5) + Spazio, 939)

                End If
            Next
            ' Overall column 7 total, taken only from rows whose rate matched one of the four
            ' rates and printed at y 807 near x 250.
            TotImposta = VSCONTO1 + VSCONTO2 + VSCONTO3 + VSCONTO4
            Dim ANT5 As String = TotImposta.ToString.Substring(0, TotImposta.ToString.IndexOf(",") + 2)
            If UBound(Split(TotImposta, ",")) = 1 Then
                If TotImposta.ToString.LastIndexOf(",") = TotImposta.ToString.Length - 2 Then
                    Spazio = 10
                    space = "0"
                ElseIf ANT5.LastIndexOf(",") = ANT5.Length - 1 Then
                    Spazio = 20
                    space = "00"
                Else
                    space = ""
                End If
            Else
                Spazio = 0
                space = ",00"
            End If
            e.Graphics.DrawString(TotImposta & space, FontTesto10, Brushes.Black, 250 - (Int(ANT5.ToString.Length) * 5) + Spazio, 807)
            ' Sum of the four grouped amounts, printed at the left of the y 807 line. Declared as
            ' Object, so the comma checks below act on its string form.
            VTot = VTotIVA1 + VTotIVA2 + VTotIVA3 + VTotIVA4

            ANT = VTot.ToString.Substring(0, VTot.ToString.IndexOf(",") + 2)
            If UBound(Split(VTot, ",")) = 1 Then
                If VTot.ToString.LastIndexOf(",") = VTot.ToString.Length - 2 Then
                    Spazio = 10
                    space = "0"
                ElseIf ANT.LastIndexOf(",") = ANT.Length - 1 Then
                    Spazio = 20
                    space = "00"
                Else
                    space = ""
                End If
            Else
                Spazio = 0
                space = ",00"
            End If
            e.Graphics.DrawString(VTot & space, FontTesto10, Brushes.Black, 90 - (Int(ANT.ToString.Length) * 5) + Spazio, 807)
            Dim VSPESETRASP As Double

            ' Multiplying by 1 turns each text box into a number, so the values are added rather
            ' than joined as text. An empty box counts as 0; a non-numeric box raises an error that jumps to L0,
            ' so the rest of the footer is not drawn.
            VSPESETRASP = VTot - TotImposta + If(TextBox15.Text = "", 0, 1 * TextBox15.Text) + If(TextBox16.Text = "", 0, 1 * TextBox16.Text) + If(TextBox17.Text = "", 0, 1 * TextBox17.Text)

            '************PORTO SPESE TRASPORTO E VARIE********************************************************************************************
            ANTSPESE = VSPESETRASP.ToString.Substring(0, VSPESETRASP.ToString.IndexOf(",") + 2)
            If UBound(Split(VSPESETRASP, ",")) = 1 Then
                If VSPESETRASP.ToString.LastIndexOf(",") = VSPESETRASP.ToString.Length - 2 Then
                    Spazio = 10
                    space = "0"
                ElseIf ANTSPESE.LastIndexOf(",") = ANTSPESE.Length - 1 Then
                    Spazio = 20
                    space = "00"
                Else
                    space = ""
                End If
            Else
                Spazio = 0
                space = ",00"
            End If
            e.Graphics.DrawString(VSPESETRASP & space, FontTesto10, Brushes.Black, 700 - (Int(VSPESETRASP.ToString.Length) * 5) + Spazio, 807)
            '****************************************************************************************************************************************
            Dim ANTIVA As String
            Dim VTOTIVA As Double
            ' Sum of the four computed tax amounts; the first rate always contributes zero.
            VTOTIVA = VIVA1 + VIVA2 + VIVA3 + VIVA4

            ANTIVA = VTOTIVA.ToString.Substring(0, VTOTIVA.ToString.IndexOf(",") + 2)
            If UBound(Split(VTOTIVA, ",")) = 1 Then
                If VTOTIVA.ToString.LastIndexOf(",") = VTOTIVA.ToString.Length - 2 Then
                    Spazio = 10
                    space = "0"
                ElseIf ANTIVA.LastIndexOf(",") = ANTIVA.Length - 1 Then
                    Spazio = 20
                    space = "00"
                Else
                    space = ""
                End If
            Else
                Spazio = 0
                space = ",00"
            End If
            '*******************IMPONIBILE************************************************************
            e.Graphics.DrawString(VTOTIVA & space, FontTesto10, Brushes.Black, 595 - (Int(ANTIVA.ToString.Length) * 5) + Spazio, 840)
            ' '*******************IVA************************************************************
            Dim VTOTDOC As Object
            VTOTDOC = VSPESETRASP + VTOTIVA
            '****************************TOTALE DOCUMENTO*****************************************************************************
            VTOTDOC = DataGridView3(1, 0).Value
            If UBound(Split(VTOTDOC, ",")) = 1 Then
                Spazio = 20
                space = ""
            Else
                Spazio = 0
                space = ",00"
            End If
            '***************************FINE TOTALE DOCUMENTO **********************************************************************
            e.Graphics.DrawString(VTOTDOC & space, FontTesto10, Brushes.Black, 700 - (Int(VTOTDOC.ToString.Length) * 5) + Spazio, 840)

            ' The three extra-cost boxes are printed as typed, with "0" or ",00" appended by the
            ' same comma rule. They are drawn at fixed x positions, so the shift computed here
            ' does not move them.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Spazio = 10
                    space = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    Spazio = 20
                    space = "00"
                Else
                    space = ""
                End If
            Else
                Spazio = 0
                space = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & space, FontTesto10, Brushes.Black, 100, 840)
            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Spazio = 10
                    space = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    Spazio = 20
                    space = "00"
                Else
                    space = ""
                End If
            Else
                Spazio = 0
                space = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & space, FontTesto10, Brushes.Black, 250, 840)
            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Spazio = 10
                    space = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    Spazio = 20
                    space = "00"
                Else
                    space = ""
                End If
            Else
                Spazio = 0
                space = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & space, FontTesto10, Brushes.Black, 430, 840)

            ' Final page: stop the job and reset the shared paging fields for the next print.
            ' STARTC and ENDC go back to zero and the page counter to 1. RIGHEfatte also restarts
            ' at 0.
            e.HasMorePages = False
            '*************'TERMINA STAMPA***
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' Page count is the integer part of 1 + rows / 20 − 0.01. For example, 20 rows give
            ' 1.99, which is 1 page; 21 rows give 2.04, which is 2 pages; 45 rows give 3.24, which
            ' is 3 pages. Zero rows give 0.
            NumPagine = Int((1 + (DataGridView1.Rows.Count / 20 - (1 / 100))))
            RIGHEfatte = 0
        Else
            ' More rows remain, so another page is requested. The bumped NumPagParziale makes the
            ' next call draw the next window of 20 rows.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        '***********************************************************************************************************************************
        '               Chiude Connessione***************************************************************************************************
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()

        End If
' Reached by falling through after a normal page or by any runtime error after error trapping
' switched to L0. When an error lands here, e.HasMorePages has not been set to True, so no further
' page is requested.
L0:
        If Err.Number <> 0 Then
            ' The reader may be open if the failure happened while reading the company header, so
            ' it is closed only when it still exists and is open.
            If rd IsNot Nothing AndAlso Not rd.IsClosed Then rd.Close()
            If (objConnection.State = ConnectionState.Open) Then objConnection.Close()
            ' Msgbox is an easy way to show an error, however you may wish to
            ' log this error or handle it in some other manner
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim messaggio As String = Application.StartupPath & "\Error.log"

            ' Appends one line per error to Error.log in the application's startup folder. The
            ' line holds the day/month/year, hour:minute, Err.Number, Err.Erl, the form name and
            ' the error description.
            File.AppendAllText(messaggio, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            ' No error, so nothing to see here
        End If
        ' Runs on both paths, after a normal page and after an error report, so the page's fonts
        ' are always released.
        FontTesto8.Dispose() : FontTesto10.Dispose() : FontTesto11.Dispose() : FontTesto14.Dispose() : FontTesto16B.Dispose() : FontTesto8B.Dispose()

    End Sub

End Class
