' Renders one page of an invoice per call of the PrintDocument2 PrintPage event, drawing text over
' a full-page background image. The issuer block comes from the database, found through the
' invoice number and year in the form's combo boxes. The customer block, invoice number and date
' come from form controls, item rows come from DataGridView1 twenty at a time, and the grand total
' comes from the first row of DataGridView3. Form-level fields STARTC, ENDC, NumPagParziale,
' NumPagine, NumeroRighe and RIGHEfatte carry the paging position from one call to the next, and
' the last page draws the tax summary and resets them. The shared objConnection is opened at the
' start of each page and closed before the handler returns.
Imports MySql.Data.MySqlClient

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each call sets or leaves e.HasMorePages; when it is True the print system raises this event
    ''' again for the next page, so page progress lives only in the form fields this handler
    ''' updates.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Errors up to the background image are ignored, so a missing image or a failed Open does
        ' not stop the page; a failed Open then shows up as an error at the first query.
        On Error Resume Next
        Dim MyConn2 As New MySqlCommand

        Dim M As MySqlCommand
        Dim Arow As Integer


        ' The connection belongs to the form and is closed again at the end of every page and at
        ' L0.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        MyConn2.Connection = objConnection
        Dim X As Integer = 0
        Dim Y As String
        Dim Font1 As New Drawing.Font("Arial", 8)
        Dim Font = New System.Drawing.Font("Arial", 10)
        Dim FontI = New System.Drawing.Font("Arial", 11, FontStyle.Bold)
        Dim Font2 = New System.Drawing.Font("Arial", 10)
        Dim Font3 = New System.Drawing.Font("Arial", 16, FontStyle.Bold)
        Dim Fontp7 = New System.Drawing.Font("Arial", 7, FontStyle.Bold)
        Dim NumeroFattura As Integer

        ' The background is stretched to 800 by 1200 from the origin, and every coordinate below
        ' is placed on that surface.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)
        ' From here any error jumps to L0 and the rest of the page is skipped; since HasMorePages
        ' starts False for each page and is only set further down, the print job ends with that
        ' page.
        On Error GoTo L0

        Dim CmdCAPs As String
        Dim CmdCAPr As MySqlDataReader

        ' Only invoices with an empty Numerazione match, looked up by number and year; the ID
        ' found keys the header table below.
        CmdCAPs = "SELECT ID FROM FattureR WHERE (Numero=@Numero AND Anno=@Anno AND Numerazione ='')"
        M = New MySqlCommand(CmdCAPs, objConnection)
        M.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        M.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        CmdCAPr = M.ExecuteReader
        ' If no invoice matches, Read returns False and reading column 0 raises an error, which
        ' sends control to L0.
        CmdCAPr.Read()
        NumeroFattura = CmdCAPr(0)

        CmdCAPr.Close()

        ' Header columns 1 to 9 are read by position from Select *, so the column order of
        ' IntestazioneFatturaR must stay as used here.
        CmdCAPs = "Select * FROM IntestazioneFatturaR Where Fattura=" & NumeroFattura
        M = New MySqlCommand(CmdCAPs, objConnection)
        CmdCAPr = M.ExecuteReader
        CmdCAPr.Read()
        Dim rigasx As String

        rigasx = CmdCAPr(1).ToString()
        e.Graphics.DrawString(rigasx, FontI, Brushes.Black, 450, 40)
        rigasx = "Via " & CmdCAPr(2).ToString() & " N° " & CmdCAPr(3).ToString()
        e.Graphics.DrawString(rigasx, FontI, Brushes.Black, 450, 60)
        rigasx = "CAP " & CmdCAPr(4).ToString() & " - " & CmdCAPr(5).ToString() & " - " & CmdCAPr(6).ToString()
        e.Graphics.DrawString(rigasx, FontI, Brushes.Black, 450, 80)
        rigasx = CmdCAPr(7).ToString()
        e.Graphics.DrawString(rigasx, Font, Brushes.Black, 505, 175)
        rigasx = CmdCAPr(8).ToString()
        e.Graphics.DrawString(rigasx, Font1, Brushes.Black, 640, 175)
        ' The registration line is drawn only when column 9 has text, leaving its slot at y 100
        ' blank otherwise.
        If CmdCAPr(9).ToString() <> "" Then
            rigasx = "Reg. Sanità N° " & CmdCAPr(9).ToString()
            e.Graphics.DrawString(rigasx, FontI, Brushes.Black, 450, 100)
        End If
        CmdCAPr.Close()


        ' Customer block at the top left, one line every 25 units, taken from the text boxes as
        ' they stand at print time.
        rigasx = (TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text)
        e.Graphics.DrawString(rigasx, Font, Brushes.Black, 40, 20)

        rigasx = TextBox4.Text & "   N° " & TextBox5.Text
        e.Graphics.DrawString(rigasx, Font, Brushes.Black, 40, 45)

        rigasx = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(rigasx, Font, Brushes.Black, 40, 70)

        rigasx = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text

        e.Graphics.DrawString(rigasx, Font, Brushes.Black, 40, 95)
        ' The date text is built as day/month/year and converted implicitly to Date, so parsing
        ' follows the current culture and an invalid day sends control to L0.
        Dim DATAFAT As Date = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        rigasx = "Fattura"
        e.Graphics.DrawString(rigasx, Font, Brushes.Black, 40, 175)

        ' A combo showing a single space means no suffix; any other value, an empty one included,
        ' is appended after a slash.
        If ComboBox10.Text = " " Then
            rigasx = TextBox24.Text
        Else
            rigasx = TextBox24.Text & "/" & ComboBox10.Text
        End If

        ' Moves left five units per character of the number alone, so the number ends near x 210
        ' and any suffix runs to the right; for "125" the text starts at 195.
        e.Graphics.DrawString(rigasx, Font, Brushes.Black, 210 - (TextBox24.Text.Length * 5), 175)


        rigasx = DATAFAT
        e.Graphics.DrawString(rigasx, Font, Brushes.Black, 280, 175)

        ' Page counter such as 2/3, using the paging fields before they are advanced at the end of
        ' this call.
        rigasx = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(rigasx, Font, Brushes.Black, 375, 175)


        rigasx = ComboBox4.Text
        e.Graphics.DrawString(rigasx, Font, Brushes.Black, 40, 240)

        If TextBox23.Text <> "" Then
            rigasx = "Pagamento " & TextBox23.Text
        End If
        Dim i As Integer
        Dim JJ As Object

        Dim LARGDATAGRID1 As Integer
        If ComboBox6.Visible = True Then
            LARGDATAGRID1 = 5

        Else
            LARGDATAGRID1 = 0

        End If

        ' Pages hold twenty rows: earlier pages take the next twenty and the last takes what
        ' remains up to NumeroRighe. With 45 rows and ENDC starting at 0, the pages cover rows
        ' 0-19, 20-39 and 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe

        Else
            STARTC = ENDC
            ENDC = ENDC + 20
        End If



        ' The vertical position subtracts the rows of earlier pages, so the first row of each page
        ' lands at y 280 and rows sit 25 units apart; row 23 on page 2 goes to 280 + 575 - 500 =
        ' 355.
        For i = STARTC To ENDC - 1 Step 1
            ' RIGHEfatte counts rows drawn so far in this job; once it reaches NumeroRighe no
            ' further rows are drawn even if the range runs past them.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Columns 0 and 1 are drawn as one string shifted left five units per character of
                ' column 1; columns 2 and 3 start at fixed left positions.
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(0).Value & " " & DataGridView1.Rows(i).Cells(1).Value, Font, Brushes.Black, 460 - (Int(DataGridView1.Rows(i).Cells(1).Value.ToString.Length) * 5), 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, Font, Brushes.Black, 40, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, Font, Brushes.Black, 148, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))

                JJ = DataGridView1.Rows(i).Cells(4).Value.ToString
                Dim K() As String = Split(JJ, ",")
                ' A value with exactly one comma is drawn as it is, shifted 20 units right; any
                ' other value gets ",00" appended. For example "12,5" in column 4 is drawn at 580
                ' - 20 + 20 = 580, while "12" becomes "12,00" at 570.
                If UBound(K) = 1 Then X = 20 : Y = "" Else X = 0 : Y = ",00"
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value & Y, Font, Brushes.Black, 580 - (Int(DataGridView1.Rows(i).Cells(4).Value.ToString.Length) * 5) + X, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                JJ = DataGridView1.Rows(i).Cells(5).Value.ToString
                Dim KK() As String = Split(JJ, ",")
                If UBound(KK) = 1 Then X = 20 : Y = "" Else X = 0 : Y = ",00"
                e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value & Y, Font, Brushes.Black, 700 - (Int(DataGridView1.Rows(i).Cells(5).Value.ToString.Length) * 5) + X, 280 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))
                ' Stored after each drawn row so the count carries into the next page's call.
                RIGHEfatte = i + 1
            End If

        Next
        ' Only the last page draws the rate summary and the totals, then resets the paging fields.
        If NumPagParziale >= NumPagine Then
            Dim Str As String
            Dim Strx As String
            Dim K As String = ""
            Dim Imponibile As Double = 0
            Dim Imposta As Double = 0
            Dim Imponibile20 As Double = 0
            Dim Imposta20 As Double = 0
            Dim Imponibile10 As Double = 0
            Dim Imposta10 As Double = 0
            Dim Imponibile4 As Double = 0
            Dim Imposta4 As Double = 0

            Dim ImposteTot As Double = 0
            Dim Totale As Double = 0
            Dim K1, K2 As String
            Dim ImponibileStampa As Double = 0
            Dim ImposteTot1 As Double = 0
            Dim ImposteTot4 As Double = 0
            Dim ImposteTot10 As Double = 0
            Dim ImposteTot20 As Double = 0
            Dim StringaTOT As Double
            Dim K4 As String


            ' The summary scans every grid row, not only this page's slice, so the sums cover the
            ' whole invoice.
            For Arow = 0 To DataGridView1.RowCount - 1

                ' Rows are grouped by comparing column 6 as text with each of FIVA1 to FIVA4;
                ' column 5 is summed into the matching Imponibile variable and column 7 into the
                ' matching ImposteTot variable, and a row matching no rate adds to none of the
                ' groups.
                Select Case (DataGridView1.Rows(Arow).Cells(6).Value.ToString())
                    Case Is = CStr(FIVA1)

                        Imponibile = Imponibile + (DataGridView1.Rows(Arow).Cells(5).Value)
                        ImposteTot1 = ImposteTot1 + (DataGridView1.Rows(Arow).Cells(7).Value)
                    Case Is = CStr(FIVA2)
                        Imponibile20 = Imponibile20 + (DataGridView1.Rows(Arow).Cells(5).Value)
                        ImposteTot20 = ImposteTot20 + (DataGridView1.Rows(Arow).Cells(7).Value)
                    Case Is = CStr(FIVA3)
                        Imponibile10 = Imponibile10 + (DataGridView1.Rows(Arow).Cells(5).Value)
                        ImposteTot10 = ImposteTot10 + (DataGridView1.Rows(Arow).Cells(7).Value)
                    Case Is = CStr(FIVA4)
                        Imponibile4 = Imponibile4 + (DataGridView1.Rows(Arow).Cells(5).Value)
                        ImposteTot4 = ImposteTot4 + (DataGridView1.Rows(Arow).Cells(7).Value)
                End Select

                ImposteTot = ImposteTot + DataGridView1.Rows(Arow).Cells(7).Value

                ' The summary rows are drawn once, at row index ENDC - 1, which on the last page
                ' is NumeroRighe - 1, so all sums are complete by then; if the grid has fewer rows
                ' than that, this block never runs.
                If Arow = ENDC - 1 Then


                    ' Padding used for each amount below, which expects the current culture to
                    ' write a comma as decimal separator: one digit after the comma gets "0"
                    ' appended and a 10-unit shift, no comma gets ",00", and two or more digits
                    ' stay as they are. For example 12.5 prints as "12,50" at 210 - 4*5 + 10 =
                    ' 200, and 1250 prints as "1250,00".
                    Str = Imponibile.ToString.Substring(0, Imponibile.ToString.IndexOf(",") + 2)
                    Dim TT() As String = Split(Imponibile, ",")
                    If UBound(TT) = 1 Then
                        If Imponibile.ToString.LastIndexOf(",") = Imponibile.ToString.Length - 2 Then
                            X = 10 : Y = "0"
                        ElseIf Str.LastIndexOf(",") = Str.Length - 1 Then
                            X = 20 : Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0 : Y = ",00"
                    End If
                    ' First-rate row: the label adds ComboBox6's text, and its tax column always
                    ' shows 0,00 whatever was summed for that rate.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, Font, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(Imponibile & Y, Font, Brushes.Black, 210 - (Int(Str.ToString.Length) * 5) + X, 873)
                    X = 0
                    ' The string "0,00" converts to zero under a comma culture, and ",00" is
                    ' appended when it is drawn, giving "0,00".
                    Imposta = "0,00"
                    e.Graphics.DrawString(Imposta & ",00", Font, Brushes.Black, 300 - (Int(Imposta.ToString.Length) * 5) + X, 873)

                    Str = Imponibile20.ToString.Substring(0, Imponibile20.ToString.IndexOf(",") + 2)
                    Dim TT20() As String = Split(Imponibile20, ",")
                    If UBound(TT20) = 1 Then
                        If Imponibile20.ToString.LastIndexOf(",") = Imponibile20.ToString.Length - 2 Then
                            X = 10 : Y = "0"
                        ElseIf Str.LastIndexOf(",") = Str.Length - 1 Then
                            X = 20 : Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0 : Y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA2 & "%", Font, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(Imponibile20 & Y, Font, Brushes.Black, 210 - (Int(Str.ToString.Length) * 5) + X, 895)

                    'imposta20
                    Imposta20 = ((Imponibile20 - ImposteTot20) / 100) * FIVA2

                    ' The tax just computed is FIVA2 percent of summed column 5 minus summed
                    ' column 7, rounded to cents with halves away from zero: sums of 122 and 22 at
                    ' 22 percent give 100 / 100 * 22 = 22.
                    Imposta20 = Math.Round(Imposta20, 2, MidpointRounding.AwayFromZero)

                    Strx = Imposta20.ToString.Substring(0, Imposta20.ToString.IndexOf(",") + 2)
                    Dim TI() As String = Split(Imposta20, ",")
                    If UBound(TI) = 1 Then
                        If Imposta20.ToString.LastIndexOf(",") = Imposta20.ToString.Length - 2 Then
                            X = 10 : Y = "0"
                        ElseIf Strx.LastIndexOf(",") = Strx.Length - 1 Then
                            X = 20 : Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0 : Y = ",00"
                    End If

                    ' Tax figures sit in the column near x 300 and taxable figures near x 210, on
                    ' the same row as their rate label.
                    e.Graphics.DrawString(Imposta20 & Y, Font, Brushes.Black, 300 - (Int(Strx.ToString.Length) * 5) + X, 895)

                    ' The two groups that follow repeat the same sum, tax formula, rounding and
                    ' padding for FIVA3 and FIVA4 on rows at y 917 and 939.
                    Str = Imponibile10.ToString.Substring(0, Imponibile10.ToString.IndexOf(",") + 2)
                    Dim TT10() As String = Split(Imponibile10, ",")
                    If UBound(TT10) = 1 Then
                        If Imponibile10.ToString.LastIndexOf(",") = Imponibile10.ToString.Length - 2 Then
                            X = 10 : Y = "0"
                        ElseIf Str.LastIndexOf(",") = Str.Length - 1 Then
                            X = 20 : Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0 : Y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", Font, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Imponibile10 & Y, Font, Brushes.Black, 210 - (Int(Str.ToString.Length) * 5) + X, 917)
                    'imposta10
                    Imposta10 = ((Imponibile10 - ImposteTot10) / 100) * FIVA3

                    Imposta10 = Math.Round(Imposta10, 2, MidpointRounding.AwayFromZero)

                    Strx = Imposta10.ToString.Substring(0, Imposta10.ToString.IndexOf(",") + 2)
                    Dim TI10() As String = Split(Imposta10, ",")
                    If UBound(TI10) = 1 Then
                        If Imposta10.ToString.LastIndexOf(",") = Imposta10.ToString.Length - 2 Then
                            X = 10 : Y = "0"
                        ElseIf Strx.LastIndexOf(",") = Strx.Length - 1 Then
                            X = 20 : Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0 : Y = ",00"
                    End If

                    e.Graphics.DrawString(Imposta10 & Y, Font, Brushes.Black, 300 - (Int(Strx.ToString.Length) * 5) + X, 917)

                    Str = Imponibile4.ToString.Substring(0, Imponibile4.ToString.IndexOf(",") + 2)
                    Dim TT4() As String = Split(Imponibile4, ",")
                    If UBound(TT4) = 1 Then
                        If Imponibile4.ToString.LastIndexOf(",") = Imponibile4.ToString.Length - 2 Then
                            X = 10 : Y = "0"
                        ElseIf Str.LastIndexOf(",") = Str.Length - 1 Then
                            X = 20 : Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0 : Y = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", Font, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Imponibile4 & Y, Font, Brushes.Black, 210 - (Int(Str.ToString.Length) * 5) + X, 939)

                    'imposta4
                    Imposta4 = ((Imponibile4 - ImposteTot4) / 100) * FIVA4

                    ' Rounding comes before the padding check, so the printed tax is already
                    ' rounded to cents.
                    Imposta4 = Math.Round(Imposta4, 2, MidpointRounding.AwayFromZero)

                    Strx = Imposta4.ToString.Substring(0, Imposta4.ToString.IndexOf(",") + 2)

                    Dim TI4() As String = Split(Imposta4, ",")
                    If UBound(TI4) = 1 Then
                        If Imposta4.ToString.LastIndexOf(",") = Imposta4.ToString.Length - 2 Then
                            X = 10 : Y = "0"
                        ElseIf Strx.LastIndexOf(",") = Strx.Length - 1 Then
                            X = 20 : Y = "00"
                        Else
                            Y = ""
                        End If
                    Else
                        X = 0 : Y = ",00"
                    End If
                    e.Graphics.DrawString(Imposta4 & Y, Font, Brushes.Black, 300 - (Int(Strx.ToString.Length) * 5) + X, 939)
                End If
            Next

            ' Totale adds only the four per-rate column 7 sums, so rows whose rate matched none of
            ' FIVA1 to FIVA4 are left out.
            Totale = ImposteTot1 + ImposteTot20 + ImposteTot10 + ImposteTot4
            K4 = Totale.ToString.Substring(0, Totale.ToString.IndexOf(",") + 2)
            Dim TITot() As String = Split(Totale, ",")
            If UBound(TITot) = 1 Then
                If Totale.ToString.LastIndexOf(",") = Totale.ToString.Length - 2 Then
                    X = 10 : Y = "0"
                ElseIf K4.LastIndexOf(",") = K4.Length - 1 Then
                    X = 20 : Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0 : Y = ",00"
            End If
            e.Graphics.DrawString(Totale & Y, Font, Brushes.Black, 250 - (Int(K4.ToString.Length) * 5) + X, 807)
            Dim TOTTOT
            ' TOTTOT is declared without a type and holds the Double sum as an Object; its
            ' ToString follows the same comma culture.
            TOTTOT = (Imponibile + Imponibile20 + Imponibile10 + Imponibile4)
            K = TOTTOT.ToString.Substring(0, TOTTOT.ToString.IndexOf(",") + 2)
            Dim TITOTT() As String = Split(TOTTOT, ",")
            If UBound(TITOTT) = 1 Then
                If TOTTOT.ToString.LastIndexOf(",") = TOTTOT.ToString.Length - 2 Then
                    X = 10 : Y = "0"
                ElseIf K.LastIndexOf(",") = K.Length - 1 Then
                    X = 20 : Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0 : Y = ",00"
            End If
            e.Graphics.DrawString(TOTTOT & Y, Font, Brushes.Black, 90 - (Int(K.ToString.Length) * 5) + X, 807)
            ' An empty box counts as 0; CDbl on a non-numeric box raises an error and jumps to L0. The page stops
            ' there, and the paging fields are left as they were.
            ImponibileStampa = (TOTTOT - Totale) + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1)
            ' The sum above takes the column 5 total, subtracts the column 7 total and adds the
            ' three boxes: sums of 1220 and 220 with only TextBox17 set to 10 give 1010.
            K1 = ImponibileStampa.ToString.Substring(0, ImponibileStampa.ToString.IndexOf(",") + 2)

            Dim NINIOS() As String = Split(ImponibileStampa, ",")

            If UBound(NINIOS) = 1 Then
                If ImponibileStampa.ToString.LastIndexOf(",") = ImponibileStampa.ToString.Length - 2 Then
                    X = 10 : Y = "0"
                ElseIf K1.LastIndexOf(",") = K1.Length - 1 Then
                    X = 20 : Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0 : Y = ",00"
            End If
            ' This position uses the full string length rather than the trimmed K1, so the figure
            ' ends near x 700.
            e.Graphics.DrawString(ImponibileStampa & Y, Font, Brushes.Black, 700 - (Int(ImponibileStampa.ToString.Length) * 5) + X, 807)

            ' The tax total adds the four rate taxes; the first is always zero here, so only FIVA2
            ' to FIVA4 contribute.
            StringaTOT = (Imposta + Imposta20 + Imposta10 + Imposta4)
            K2 = StringaTOT.ToString.Substring(0, StringaTOT.ToString.IndexOf(",") + 2)
            Dim ITOT() As String = Split(StringaTOT, ",")


            If UBound(ITOT) = 1 Then
                If StringaTOT.ToString.LastIndexOf(",") = StringaTOT.ToString.Length - 2 Then
                    X = 10 : Y = "0"
                ElseIf K2.LastIndexOf(",") = K2.Length - 1 Then
                    X = 20 : Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0 : Y = ",00"
            End If
            e.Graphics.DrawString(StringaTOT & Y, Font, Brushes.Black, 595 - (Int(K2.ToString.Length) * 5) + X, 840)

            JJ = (ImponibileStampa + StringaTOT)
            ' The figure printed as grand total is the second column of DataGridView3's first row,
            ' not a sum from above; a grid with no row there raises an error and goes to L0.
            JJ = DataGridView3.Item(1, 0).Value
            Dim KJ1() As String = Split(JJ, ",")
            If UBound(KJ1) = 1 Then X = 20 : Y = "" Else X = 0 : Y = ",00"

            e.Graphics.DrawString(JJ & Y, Font, Brushes.Black, 700 - (Int(JJ.ToString.Length) * 5) + X, 840)

            ' The three text box amounts are drawn left-aligned at x 100, 250 and 430 with the
            ' same suffix rule as above.
            Dim ARDRAD() As String = Split(TextBox15.Text, ",")

            If UBound(ARDRAD) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    X = 10 : Y = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    X = 20 : Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0 : Y = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Y, Font, Brushes.Black, 100, 840)

            ARDRAD = Split(TextBox16.Text, ",")

            If UBound(ARDRAD) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    X = 10 : Y = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    X = 20 : Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0 : Y = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Y, Font, Brushes.Black, 250, 840)

            ARDRAD = Split(TextBox17.Text, ",")

            If UBound(ARDRAD) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    X = 10 : Y = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    X = 20 : Y = "00"
                Else
                    Y = ""
                End If
            Else
                X = 0 : Y = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Y, Font, Brushes.Black, 430, 840)
            ' The reset readies the fields for another print of this form: 45 rows give NumPagine
            ' = Int(1 + 2.25 - 0.01) = 3, exactly 40 give Int(2.99) = 2, and no rows give 0.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
            RIGHEfatte = 0

        Else
            ' Requests another page; the next call draws the following twenty rows under the page
            ' number just incremented.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1

        End If
        ' Closed after a complete page as well, so the next page's call opens it again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If



' Reached both by falling through after a finished page and by any error after the background
' draw, so the cleanup below runs in either case.
L0:
        ' The reader can still be open when an error struck between ExecuteReader and its Close.
        If CmdCAPr IsNot Nothing AndAlso Not CmdCAPr.IsClosed Then CmdCAPr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Font1.Dispose() : Font.Dispose() : FontI.Dispose() : Font2.Dispose() : Font3.Dispose() : Fontp7.Dispose()
        ' Err.Number is zero after a normal pass, so the message and the log entry appear only
        ' after an error; the entry is appended to Error.log in the application's startup folder
        ' with the day/month/year and time.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

End Class
