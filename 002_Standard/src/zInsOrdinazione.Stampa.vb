' Prints an order document one page per PrintPage event of PrintDocument1. Each page shows company
' data from the first DatiOrdinazione row, recipient and header fields from the form's text and
' combo boxes, and item rows from DataGridView1. Paging fields of the class (STARTC, ENDC,
' NumPagParziale, NumPagine, NumeroRighe, RIGHEfatte) carry state from one call to the next. A
' page that is not the last prints 20 rows and asks for another page. The last page prints the
' remaining rows, the per-rate VAT summary and the totals, then resets those fields for the next
' print job.
Imports MySql.Data.MySqlClient

Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

#Region "Stampa"

    ''' <summary>
    ''' Positions are in page units and use a hand-made right alignment. A value's x is a right edge
    ''' minus 5 units per character, plus an offset (Bordo) that shifts values which get a suffix
    ''' appended. Amounts are handled as text with a comma as decimal separator, and a value with no
    ''' comma gets ',00' appended.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the error handler is enabled below, errors from opening the connection, creating
        ' the fonts or drawing the background are skipped, and drawing goes on.
        On Error Resume Next
        Dim Conta As Integer
        Dim Bordo As Integer

        Dim Stringa As String
        Dim Font As Font
        Dim FontTitolo As Font
        Dim Font1 As Font
        Dim FontIntestazione As Font
        Dim FontIntestazioneSmall As Font
        Dim FontOggetto As Font

        Dim Comando4 As New MySqlCommand

        ' The connection belongs to the class. It is opened here only when closed and is closed
        ' again at the end of the page, so every page opens and closes it once.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Comando4.Connection = objConnection

        Bordo = 0

        Font = New Font("Arial", 8)
        Font1 = New Font("Arial", 10)
        FontTitolo = New Font("Arial", 11, FontStyle.Bold)
        FontOggetto = New Font("Arial", 10)
        FontIntestazione = New Font("Arial", 16, FontStyle.Bold)
        FontIntestazioneSmall = New Font("Arial", 7, FontStyle.Bold)

        ' The background image is drawn first over the whole 800 by 1200 area, so every later
        ' string is painted on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        On Error GoTo ErrorHandler

        Dim Sql As String = "Select * FROM DatiOrdinazione"
        Dim Comando As New MySqlCommand(Sql, objConnection)
        Dim Rs As MySqlDataReader = Comando.ExecuteReader
        ' Only the first row is read, and its columns are used by position: 1 to 9 hold the header
        ' text and 10 holds a logo file path.
        Rs.Read()

        Dim LOGO0 As String = Rs(10)
        ' When the logo file exists, the logo takes the top left and the company lines go below it
        ' in the 7 point font, spaced 10 units apart. Otherwise the same lines start near the top
        ' in the 11 point bold font, spaced 25 units apart.
        If System.IO.File.Exists(LOGO0) = True Then
            Dim ImmagineLogo As Image = System.Drawing.Image.FromFile(LOGO0)
            e.Graphics.DrawImage(ImmagineLogo, 40, 10, 200, 100)
            ' Disposing the image right after drawing releases the file that Image.FromFile keeps
            ' open.
            ImmagineLogo.Dispose()
            Stringa = Rs(1).ToString
            e.Graphics.DrawString(Stringa, FontIntestazioneSmall, Brushes.Black, 40, 111)

            Stringa = Rs(2).ToString & "   N° " & Rs(3).ToString
            e.Graphics.DrawString(Stringa, FontIntestazioneSmall, Brushes.Black, 40, 121)

            Stringa = "CAP " & Rs(4).ToString & " - " & Rs(5).ToString & " - " & Rs(6).ToString
            e.Graphics.DrawString(Stringa, FontIntestazioneSmall, Brushes.Black, 40, 131)

            Stringa = "Piva " & Rs(7).ToString & " - CF " & Rs(8).ToString
            e.Graphics.DrawString(Stringa, FontIntestazioneSmall, Brushes.Black, 40, 141)

            Stringa = Rs(9).ToString
            e.Graphics.DrawString(Stringa, FontIntestazioneSmall, Brushes.Black, 40, 151)

        Else
            Stringa = Rs(1).ToString
            e.Graphics.DrawString(Stringa, FontTitolo, Brushes.Black, 40, 20)

            Stringa = Rs(2).ToString & "   N° " & Rs(3).ToString
            e.Graphics.DrawString(Stringa, FontTitolo, Brushes.Black, 40, 45)

            Stringa = "CAP " & Rs(4).ToString & " - " & Rs(5).ToString & " - " & Rs(6).ToString
            e.Graphics.DrawString(Stringa, FontTitolo, Brushes.Black, 40, 70)

            Stringa = "Piva " & Rs(7).ToString & " - CF " & Rs(8).ToString
            e.Graphics.DrawString(Stringa, FontTitolo, Brushes.Black, 40, 95)

            Stringa = Rs(9).ToString
            e.Graphics.DrawString(Stringa, FontTitolo, Brushes.Black, 40, 120)
        End If
        Rs.Close()

        ' The recipient block at x 450 is built from form text boxes and is repeated on every
        ' page.
        Stringa = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 450, 40)

        Stringa = "Via " & TextBox4.Text & " N° " & TextBox5.Text
        e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 450, 60)

        Stringa = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 450, 80)

        Stringa = TextBox8.Text
        e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 505, 175)

        Stringa = TextBox9.Text
        e.Graphics.DrawString(Stringa, Font, Brushes.Black, 640, 175)

        Stringa = "Ordinazione"
        e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 40, 175)

        Stringa = TextBox1.Text
        e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 210, 175)

        Stringa = TextBox2.Text
        e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 280, 175)

        ' The page counter reads, for example, '2/3'. NumPagParziale is advanced at the end of
        ' each page that is not the last.
        Stringa = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 375, 175)


        Stringa = ComboBox4.Text
        e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 40, 240)

        ' The validity line is drawn only when TextBox23 has text; otherwise its slot at y 205
        ' stays blank.
        If TextBox23.Text <> "" Then
            Stringa = "Validità " & TextBox23.Text
            e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 40, 205)
        End If

        ' This depends on ComboBox6 being visible, not on its text, so a visible but empty combo
        ' still prints the label.
        If ComboBox6.Visible = True Then
            Stringa = "Iva Esente per " & ComboBox6.Text & " : " & TextBox13.Text
            e.Graphics.DrawString(Stringa, Font1, Brushes.Black, 40, 963)
        End If

        '''STAMPA RIGHE
        If NumPagParziale >= NumPagine Then
            ' On the last page the window runs from where the previous page stopped to
            ' NumeroRighe; on other pages it moves forward by 20. With 45 rows and 3 pages, page 1
            ' covers rows 0-19, page 2 covers 20-39 and page 3 covers 40-44.
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If

        ' Rows keep their absolute grid index. The y formula subtracts 500 units (20 rows of 25)
        ' for each previous page, so the first row of every page lands at y 280. Row 23 on page 2
        ' is drawn at 280 + 575 - 500 = 355.
        For Conta = STARTC To ENDC - 1
            ' This is the same as RIGHEfatte < NumeroRighe. RIGHEfatte is set to the absolute
            ' index plus one after each drawn row, so it counts the rows printed so far in the
            ' job.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Columns 0 and 1 are printed together, right-aligned against x 460 by the length
                ' of column 1 only.
                e.Graphics.DrawString(DataGridView1.Rows(Conta).Cells(0).Value & " " & DataGridView1.Rows(Conta).Cells(1).Value, Font1, Brushes.Black, 460 - Int(DataGridView1.Rows(Conta).Cells(1).Value.ToString.Length) * 5, 280 + Conta * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(Conta).Cells(2).Value, Font1, Brushes.Black, 40, 280 + Conta * 25 - (NumPagParziale - 1) * 20 * 25)
                e.Graphics.DrawString(DataGridView1.Rows(Conta).Cells(3).Value, Font1, Brushes.Black, 148, 280 + Conta * 25 - (NumPagParziale - 1) * 20 * 25)

                ' A value with exactly one comma is printed as it is and shifted right by 20; any
                ' other value gets ',00' appended. '12,5' has length 4 and is drawn at 580 - 20 +
                ' 20 = 580, while '12' becomes '12,00' at 580 - 10 = 570.
                If UBound(Split(DataGridView1.Rows(Conta).Cells(4).Value.ToString, ",")) = 1 Then
                    Bordo = 20 : Stringa = ""
                Else
                    Bordo = 0 : Stringa = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(Conta).Cells(4).Value & Stringa, Font1, Brushes.Black, 580 - Int(DataGridView1.Rows(Conta).Cells(4).Value.ToString.Length) * 5 + Bordo, 280 + Conta * 25 - (NumPagParziale - 1) * 20 * 25)

                ' Column 5 follows the same rule against a right edge of 700.
                If UBound(Split(DataGridView1.Rows(Conta).Cells(5).Value.ToString, ",")) = 1 Then
                    Bordo = 20 : Stringa = ""
                Else
                    Bordo = 0 : Stringa = ",00"
                End If
                e.Graphics.DrawString(DataGridView1.Rows(Conta).Cells(5).Value & Stringa, Font1, Brushes.Black, 700 - Int(DataGridView1.Rows(Conta).Cells(5).Value.ToString.Length) * 5 + Bordo, 280 + Conta * 25 - (NumPagParziale - 1) * 20 * 25)

                RIGHEfatte = Conta + 1
            End If
        Next

        'IVE
        If NumPagParziale >= NumPagine Then

            ' Totals are computed only on the last page and over every grid row, not only the rows
            ' on this page.
            Dim Tot0, Tot1, Tot2, Tot3, Airiport, Airiport1, Airiport2, Airiport3, ImportoSconto, Sp, Sp1, Sp2, Sp3, Ttot, TotaleIva As Double
            Dim StringaTot0, StringaTot1, StringaIva1, StringaTot2, StringaIva2, StringaTot3, StringaIva3, StringaSconto, TOTALEstringa, StringaNetto, StringaIva As String
            Dim Imponibile, Totale As Object
            Dim conta1a As Integer
            Tot0 = 0
            Tot1 = 0
            Tot2 = 0
            Tot3 = 0
            Airiport = 0
            Airiport1 = 0
            Airiport2 = 0
            Airiport3 = 0
            ImportoSconto = 0
            Sp = 0
            Sp1 = 0
            Sp2 = 0
            Sp3 = 0
            TOTALEstringa = ""
            StringaNetto = ""

            For conta1a = 0 To DataGridView1.RowCount - 1
                ' Column 6 holds the rate text and is matched against the four rate labels on
                ' Principale. Column 5 is added to the matching rate's taxable total and column 7
                ' to its discount. A row whose rate matches none of the four is left out of all
                ' per-rate totals.
                Dim NUM0matr As String = DataGridView1.Rows(conta1a).Cells(6).Value.ToString
                Select Case NUM0matr
                    Case Principale.IVA1.Text
                        Tot0 = Tot0 + DataGridView1.Rows(conta1a).Cells(5).Value
                        Sp = Sp + DataGridView1.Rows(conta1a).Cells(7).Value
                    Case Principale.IVA2.Text
                        Tot1 = Tot1 + DataGridView1.Rows(conta1a).Cells(5).Value
                        Sp1 = Sp1 + DataGridView1.Rows(conta1a).Cells(7).Value
                    Case Principale.IVA3.Text
                        Tot2 = Tot2 + DataGridView1.Rows(conta1a).Cells(5).Value
                        Sp2 = Sp2 + DataGridView1.Rows(conta1a).Cells(7).Value
                    Case Principale.IVA4.Text
                        Tot3 = Tot3 + DataGridView1.Rows(conta1a).Cells(5).Value
                        Sp3 = Sp3 + DataGridView1.Rows(conta1a).Cells(7).Value
                End Select
                ' This running sum includes every row's discount, but it is replaced after the
                ' loop by the sum of the four per-rate discounts.
                ImportoSconto = ImportoSconto + DataGridView1.Rows(conta1a).Cells(7).Value

                ' The summary block is drawn once, when the loop reaches row ENDC - 1. On the last
                ' page ENDC equals NumeroRighe, so when that matches the grid row count, every row
                ' has already been added.
                If conta1a = ENDC - 1 Then
                    'iva0
                    StringaTot0 = Tot0.ToString.Substring(0, Tot0.ToString.IndexOf(",") + 2)
                    ' The same pattern is used for each amount. The prefix up to one digit after
                    ' the comma gives the width used for alignment. One decimal digit gets '0'
                    ' appended and a shift of 10; no comma gets ',00' and no shift; two or more
                    ' decimals are printed unchanged. 123,5 has the 5-character prefix '123,5' and
                    ' prints as '123,50' at 210 - 25 + 10 = 195. 100 has no comma, so its prefix
                    ' is just '1' and it prints as '100,00' at 205.
                    If UBound(Split(Tot0, ",")) = 1 Then
                        If Tot0.ToString.LastIndexOf(",") = Tot0.ToString.Length - 2 Then
                            Bordo = 10 : Stringa = "0"
                        ElseIf StringaTot0.LastIndexOf(",") = StringaTot0.Length - 1 Then
                            Bordo = 20 : Stringa = "00"
                        Else
                            Stringa = ""
                        End If
                    Else
                        Bordo = 0 : Stringa = ",00"
                    End If
                    ' Only the first rate's line also shows ComboBox6's text.
                    e.Graphics.DrawString(Principale.IVA1.Text & "% " & ComboBox6.Text, Font1, Brushes.Black, 54, 873)

                    e.Graphics.DrawString(Tot0 & Stringa, Font1, Brushes.Black, 210 - Int(StringaTot0.ToString.Length) * 5 + Bordo, 873)
                    Bordo = 0

                    ' The first rate's tax is fixed at zero. The string converts to a Double of 0,
                    ' which is printed with ',00' appended as '0,00'.
                    Airiport = "0,00"

                    e.Graphics.DrawString(Airiport & ",00", Font1, Brushes.Black, 300 - Int(Airiport.ToString.Length) * 5 + Bordo, 873)

                    StringaTot1 = Tot1.ToString.Substring(0, Tot1.ToString.IndexOf(",") + 2)
                    If UBound(Split(Tot1, ",")) = 1 Then
                        If Tot1.ToString.LastIndexOf(",") = Tot1.ToString.Length - 2 Then
                            Bordo = 10 : Stringa = "0"
                        ElseIf StringaTot1.LastIndexOf(",") = StringaTot1.Length - 1 Then
                            Bordo = 20 : Stringa = "00"
                        Else
                            Stringa = ""
                        End If
                    Else
                        Bordo = 0 : Stringa = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA2.Text & "%", Font1, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(Tot1 & Stringa, Font1, Brushes.Black, 210 - Int(StringaTot1.ToString.Length) * 5 + Bordo, 895)

                    ' Tax is computed on the rate total minus its discounts, using the rate label
                    ' read as a number, then rounded to two decimals with halves away from zero. A
                    ' total of 200 with discount 20 at rate 22 gives 180 / 100 * 22 = 39,6,
                    ' printed as '39,60'.
                    Airiport1 = (Tot1 - Sp1) / 100 * Principale.IVA2.Text
                    Airiport1 = Math.Round(Airiport1, 2, MidpointRounding.AwayFromZero)
                    StringaIva1 = Airiport1.ToString.Substring(0, Airiport1.ToString.IndexOf(",") + 2)
                    If UBound(Split(Airiport1, ",")) = 1 Then
                        If Airiport1.ToString.LastIndexOf(",") = Airiport1.ToString.Length - 2 Then
                            Bordo = 10 : Stringa = "0"
                        ElseIf StringaIva1.LastIndexOf(",") = StringaIva1.Length - 1 Then
                            Bordo = 20 : Stringa = "00"
                        Else
                            Stringa = ""
                        End If
                    Else
                        Bordo = 0 : Stringa = ",00"
                    End If
                    e.Graphics.DrawString(Airiport1 & Stringa, Font1, Brushes.Black, 300 - Int(StringaIva1.ToString.Length) * 5 + Bordo, 895)

                    StringaTot2 = Tot2.ToString.Substring(0, Tot2.ToString.IndexOf(",") + 2)
                    If UBound(Split(Tot2, ",")) = 1 Then
                        If Tot2.ToString.LastIndexOf(",") = Tot2.ToString.Length - 2 Then
                            Bordo = 10 : Stringa = "0"
                        ElseIf StringaTot2.LastIndexOf(",") = StringaTot2.Length - 1 Then
                            Bordo = 20 : Stringa = "00"
                        Else
                            Stringa = ""
                        End If
                    Else
                        Bordo = 0 : Stringa = ",00"
                    End If

                    e.Graphics.DrawString(Principale.IVA3.Text & "%", Font1, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Tot2 & Stringa, Font1, Brushes.Black, 210 - Int(StringaTot2.ToString.Length) * 5 + Bordo, 917)

                    ' The third rate uses the same calculation and is drawn on the row at y 917.
                    Airiport2 = (Tot2 - Sp2) / 100 * Principale.IVA3.Text
                    Airiport2 = Math.Round(Airiport2, 2, MidpointRounding.AwayFromZero)
                    StringaIva2 = Airiport2.ToString.Substring(0, Airiport2.ToString.IndexOf(",") + 2)
                    If UBound(Split(Airiport2, ",")) = 1 Then
                        If Airiport2.ToString.LastIndexOf(",") = Airiport2.ToString.Length - 2 Then
                            Bordo = 10 : Stringa = "0"
                        ElseIf StringaIva2.LastIndexOf(",") = StringaIva2.Length - 1 Then
                            Bordo = 20 : Stringa = "00"
                        Else
                            Stringa = ""
                        End If
                    Else
                        Bordo = 0 : Stringa = ",00"
                    End If
                    e.Graphics.DrawString(Airiport2 & Stringa, Font1, Brushes.Black, 300 - Int(StringaIva2.ToString.Length) * 5 + Bordo, 917)

                    StringaTot3 = Tot3.ToString.Substring(0, Tot3.ToString.IndexOf(",") + 2)
                    ' Here the split uses the prefix instead of the full total; both contain a
                    ' comma in the same cases, so the branch taken is the same.
                    If UBound(Split(StringaTot3, ",")) = 1 Then
                        If Tot3.ToString.LastIndexOf(",") = Tot3.ToString.Length - 2 Then
                            Bordo = 10 : Stringa = "0"
                        ElseIf StringaTot3.LastIndexOf(",") = StringaTot3.Length - 1 Then
                            Bordo = 20 : Stringa = "00"
                        Else
                            Stringa = ""
                        End If
                    Else
                        Bordo = 0 : Stringa = ",00"
                    End If
                    e.Graphics.DrawString(Principale.IVA4.Text & "%", Font1, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Tot3 & Stringa, Font1, Brushes.Black, 210 - Int(StringaTot3.ToString.Length) * 5 + Bordo, 939)

                    ' The fourth rate uses the same rounding and is drawn at y 939.
                    Airiport3 = (Tot3 - Sp3) / 100 * Principale.IVA4.Text
                    Airiport3 = Math.Round(Airiport3, 2, MidpointRounding.AwayFromZero)
                    StringaIva3 = Airiport3.ToString.Substring(0, Airiport3.ToString.IndexOf(",") + 2)
                    If UBound(Split(Airiport3, ",")) = 1 Then
                        If Airiport3.ToString.LastIndexOf(",") = Airiport3.ToString.Length - 2 Then
                            Bordo = 10 : Stringa = "0"
                        ElseIf StringaIva3.LastIndexOf(",") = StringaIva3.Length - 1 Then
                            Bordo = 20 : Stringa = "00"
                        Else
                            Stringa = ""
                        End If
                    Else
                        Bordo = 0 : Stringa = ",00"
                    End If
                    e.Graphics.DrawString(Airiport3 & Stringa, Font1, Brushes.Black, 300 - Int(StringaIva3.ToString.Length) * 5 + Bordo, 939)

                End If

            Next

            ' The discount that is printed is the sum of the four per-rate discounts.
            ImportoSconto = Sp + Sp1 + Sp2 + Sp3

            StringaSconto = ImportoSconto.ToString.Substring(0, ImportoSconto.ToString.IndexOf(",") + 2)
            If UBound(Split(ImportoSconto, ",")) = 1 Then
                If ImportoSconto.ToString.LastIndexOf(",") = ImportoSconto.ToString.Length - 2 Then
                    Bordo = 10 : Stringa = "0"
                ElseIf StringaSconto.LastIndexOf(",") = StringaSconto.Length - 1 Then
                    Bordo = 20 : Stringa = "00"
                Else
                    Stringa = ""
                End If
            Else
                Bordo = 0 : Stringa = ",00"
            End If

            e.Graphics.DrawString(ImportoSconto & Stringa, Font1, Brushes.Black, 250 - Int(StringaSconto.ToString.Length) * 5 + Bordo, 807)

            ' Imponibile is an Object, so it holds the boxed Double sum, and its text is formatted
            ' as a Double.
            Imponibile = (Tot0 + Tot1 + Tot2 + Tot3)
            TOTALEstringa = Imponibile.ToString.Substring(0, Imponibile.ToString.IndexOf(",") + 2)
            If UBound(Split(Imponibile, ",")) = 1 Then
                If Imponibile.ToString.LastIndexOf(",") = Imponibile.ToString.Length - 2 Then
                    Bordo = 10 : Stringa = "0"
                ElseIf TOTALEstringa.LastIndexOf(",") = TOTALEstringa.Length - 1 Then
                    Bordo = 20 : Stringa = "00"
                Else
                    Stringa = ""
                End If
            Else
                Bordo = 0 : Stringa = ",00"
            End If

            e.Graphics.DrawString(Imponibile & Stringa, Font1, Brushes.Black, 90 - Int(TOTALEstringa.ToString.Length) * 5 + Bordo, 807)

            'Importo Netto


            Ttot = Imponibile - (ImportoSconto) + (CDbl(TextBox15.Text) * 1) + (CDbl(TextBox16.Text) * 1) + (CDbl(TextBox17.Text) * 1)
            ' The net amount computed just above subtracts the discounts from the sum of the rate
            ' totals and adds the three amounts typed in TextBox15, TextBox16 and TextBox17. CDbl
            ' fails on an empty or non-numeric box, which sends control to the error handler
            ' before any total at y 807 or 840 past this point is drawn.
            StringaNetto = Ttot.ToString.Substring(0, Ttot.ToString.IndexOf(",") + 2)
            If UBound(Split(Ttot, ",")) = 1 Then
                If Ttot.ToString.LastIndexOf(",") = Ttot.ToString.Length - 2 Then
                    Bordo = 10 : Stringa = "0"
                ElseIf StringaNetto.LastIndexOf(",") = StringaNetto.Length - 1 Then
                    Bordo = 20 : Stringa = "00"
                Else
                    Stringa = ""
                End If
            Else
                Bordo = 0 : Stringa = ",00"
            End If

            e.Graphics.DrawString(Ttot & Stringa, Font1, Brushes.Black, 700 - Int(Ttot.ToString.Length) * 5 + Bordo, 807)

            ' Total tax is the sum of the four per-rate taxes, each already rounded, so rounding
            ' is done per rate and not on the total.
            TotaleIva = Airiport + Airiport1 + Airiport2 + Airiport3

            StringaIva = TotaleIva.ToString.Substring(0, TotaleIva.ToString.IndexOf(",") + 2)
            If UBound(Split(TotaleIva, ",")) = 1 Then
                If TotaleIva.ToString.LastIndexOf(",") = TotaleIva.ToString.Length - 2 Then
                    Bordo = 10 : Stringa = "0"
                ElseIf StringaIva.LastIndexOf(",") = StringaIva.Length - 1 Then
                    Bordo = 20 : Stringa = "00"
                Else
                    Stringa = ""
                End If
            Else
                Bordo = 0 : Stringa = ",00"
            End If

            e.Graphics.DrawString(TotaleIva & Stringa, Font1, Brushes.Black, 595 - Int(StringaIva.ToString.Length) * 5 + Bordo, 840)

            Totale = Ttot + TotaleIva

            ' The computed sum is overwritten at once: the grand total printed comes from cell (1,
            ' 0) of DataGridView3.
            Totale = DataGridView3(1, 0).Value
            ' In this single-line If, both statements after Then form the true branch and both
            ' after Else form the false branch.
            If UBound(Split(Totale, ",")) = 1 Then Bordo = 20 : Stringa = "" Else Bordo = 0 : Stringa = ",00"
            e.Graphics.DrawString(Totale & Stringa, Font1, Brushes.Black, 700 - Int(Totale.ToString.Length) * 5 + Bordo, 840)

            ' The three extra amounts are printed from their typed text at fixed x positions. The
            ' suffix rule applies to them, but Bordo plays no part in where they are drawn.
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Bordo = 10 : Stringa = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    Bordo = 20 : Stringa = "00"
                Else
                    Stringa = ""
                End If
            Else
                Bordo = 0 : Stringa = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Stringa, Font1, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Bordo = 10 : Stringa = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    Bordo = 20 : Stringa = "00"
                Else
                    Stringa = ""
                End If
            Else
                Bordo = 0 : Stringa = ",00"
            End If

            e.Graphics.DrawString(TextBox16.Text & Stringa, Font1, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Bordo = 10 : Stringa = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    Bordo = 20 : Stringa = "00"
                Else
                    Stringa = ""
                End If
            Else
                Bordo = 0 : Stringa = ",00"
            End If

            e.Graphics.DrawString(TextBox17.Text & Stringa, Font1, Brushes.Black, 430, 840)


            ' This ends the print job; the fields are then reset so the next job starts from row
            ' 0.
            e.HasMorePages = False

            STARTC = 0 : ENDC = 0 : NumPagParziale = 1 : NumeroRighe = DataGridView1.Rows.Count
            ' The page count is the row count divided by 20, rounded up. 20 rows give Int(1,99) =
            ' 1 page, 21 rows give Int(2,04) = 2, and an empty grid gives 0.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)) : RIGHEfatte = 0

        Else
            ' With HasMorePages set, PrintPage is raised again, and the next call continues from
            ' ENDC on the following page.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' This line is reached only without an error. After an error the handler closes the
        ' reader and the connection.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' Normal flow also falls into this label, with Err.Number at 0, so nothing happens. After an
' error, a message is shown, a line is appended to Error.log in the startup folder and the paging
' fields are reset, so that the next print starts at row 0, page 1.
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFile As String
            NomeFile = Application.StartupPath & "\Error.log"
            ' The log line holds day, month, year, hour and minute without padding, followed by
            ' the error number, Err.Erl and the description.
            System.IO.File.AppendAllText(NomeFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " " & "Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Rs is Nothing when the error happened before the query ran, which is why it is
            ' checked first.
            If Rs IsNot Nothing AndAlso Not Rs.IsClosed Then Rs.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            STARTC = 0 : ENDC = 0 : NumPagParziale = 1 : NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)) : RIGHEfatte = 0
        Else
        End If
        ' Both the normal path and the error path reach this point, so the fonts are disposed
        ' either way.
        Font.Dispose()
        Font1.Dispose()
        FontTitolo.Dispose()
        FontOggetto.Dispose()
        FontIntestazione.Dispose()
        FontIntestazioneSmall.Dispose()
    End Sub

#End Region

End Class
