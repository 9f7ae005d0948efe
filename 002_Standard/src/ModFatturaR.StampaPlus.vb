' Draws one page of an invoice each time the PrintDocument raises PrintPage, on top of a
' background image scaled to 800 by 1200. The customer header comes from the database, looked up
' through the invoice ID. The issuer header and invoice data come from form controls, and the line
' items come from DataGridView1, with descriptions wrapped at 35 characters per printed line. Page
' progress is kept in form-level counters that persist between calls: STARTC, ENDC, RigaI,
' RIGHEfatte, NumPagParziale, NumPagine and NumeroRighe. Each call prints the next slice of lines
' and then either asks for another page or, on the last page, prints the tax summary and totals
' and resets the counters.
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Office.Interop


Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On the first page the shared counters are read as they stand; this method sets them only at
    ''' the end of a finished job, so RigheAssegnatePerPagina, NumeroRighe and NumPagine must
    ''' already describe the current grid when printing starts.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the On Error GoTo below, errors are ignored, so a failed connection open or a
        ' missing background image does not stop the page; the database reads that follow would
        ' then raise into Err_.
        On Error Resume Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As New OleDbCommand
        cmd.Connection = objConnection
        Dim Data As Date
        ' Spazio is an x offset in pixels and Zeri is the suffix that makes a number show two
        ' decimals; both are recomputed before each amount is drawn.
        Dim Spazio As Integer = 0
        Dim Zeri As String
        Dim VB1 As Double
        Dim VB2 As Double
        Dim VB3 As Double
        Dim VB4 As Double


        Dim Imposta1 As Double
        Dim Imposta2 As Double
        Dim Imposta3 As Double
        Dim Imposta4 As Double

        Dim Impon1 As Double
        Dim Impon2 As Double
        Dim Impon3 As Double
        Dim Impon4 As Double

        Dim ImpTot As Double

        Dim STotale As String
        Dim Slocale As String
        Dim ImposteT As Double
        Dim ImposteS As String
        Dim TotalePagamento As Object
        Dim TotaleF As Object
        Dim SpeseV As Double
        Dim ImporPS As String
        Dim Salt As String
        Dim Stot As String
        Dim CaratteriP As Integer
        Dim Chek As Integer

        Dim F1 As New Font("Arial", 8)
        Dim F2 As New Font("Arial", 10)
        Dim F3 As New Font("Arial", 11, FontStyle.Bold)
        Dim F4 As New Font("Arial", 10)
        Dim F5 As New Font("Arial", 16, FontStyle.Bold)
        Dim F6 As New Font("Arial", 7, FontStyle.Bold)

        ' The background is drawn first so that every string below lands on top of it.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)


        Dim MySQL As String
        Dim objCmdSelect As OleDbCommand
        Dim objCmdSelect2 As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim objReader2 As OleDbDataReader
        Dim Stampa As String
        Dim NumeroFattura As Integer
        On Error GoTo Err_

        ' Finds the invoice record ID from its number and year, matching only a record whose
        ' Numerazione is empty; if nothing matches, Read returns False and Item(0) raises an error
        ' that goes to Err_.
        MySQL = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')"
        objCmdSelect2 = New OleDbCommand(MySQL, objConnection)
        objCmdSelect2.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        objCmdSelect2.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        objReader2 = objCmdSelect2.ExecuteReader()
        objReader2.Read()
        NumeroFattura = objReader2.Item(0)
        objReader2.Close()

        ' Columns are read by position, so their order in IntestazioneFatturaR matters: 1 is drawn
        ' alone, 2 and 3 after "Via" and "N°", 4 to 6 after "CAP", 7 and 8 on the invoice data row
        ' at y 175, and 9 only when it is not empty.
        MySQL = "Select * FROM IntestazioneFatturaR Where Fattura=" & NumeroFattura

        objCmdSelect = New OleDbCommand(MySQL, objConnection)
        objReader = objCmdSelect.ExecuteReader()
        objReader.Read()

        Stampa = objReader.Item(1).ToString
        e.Graphics.DrawString(Stampa, F3, Brushes.Black, 450, 40) '40
        Stampa = "Via " & objReader.Item(2).ToString & " N° " & objReader.Item(3).ToString
        e.Graphics.DrawString(Stampa, F3, Brushes.Black, 450, 60) '60
        Stampa = "CAP " & objReader.Item(4).ToString & " - " & objReader.Item(5).ToString & " - " & objReader.Item(6).ToString
        e.Graphics.DrawString(Stampa, F3, Brushes.Black, 450, 80) '80
        Stampa = objReader.Item(7).ToString
        e.Graphics.DrawString(Stampa, F2, Brushes.Black, 505, 175)
        Stampa = objReader.Item(8).ToString
        e.Graphics.DrawString(Stampa, F1, Brushes.Black, 640, 175)
        If objReader.Item(9).ToString <> "" Then
            Stampa = "Reg. Sanità N° " & objReader.Item(9).ToString
            e.Graphics.DrawString(Stampa, F3, Brushes.Black, 450, 100)
        End If

        objReader.Close()

        'intestazione ditta
        Stampa = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Stampa, F2, Brushes.Black, 40, 20)
        Stampa = TextBox4.Text & "   N° " & TextBox5.Text
        e.Graphics.DrawString(Stampa, F2, Brushes.Black, 40, 45)
        Stampa = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"
        e.Graphics.DrawString(Stampa, F2, Brushes.Black, 40, 70)
        Stampa = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text
        e.Graphics.DrawString(Stampa, F2, Brushes.Black, 40, 95)

        'dati fattura
        Data = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text
        Stampa = "Fattura"
        e.Graphics.DrawString(Stampa, F2, Brushes.Black, 40, 175)

        ' ComboBox10 holds a suffix that follows a slash; a single space means there is no suffix.
        If ComboBox10.Text <> " " Then
            Stampa = TextBox24.Text & "/" & ComboBox10.Text
        Else
            Stampa = TextBox24.Text
        End If

        ' Subtracting 5 px per character right-aligns the text roughly against x 210, so a
        ' 3-character number starts at 195. The same pattern, a base x minus length times 5, is
        ' used for every number on the page.
        e.Graphics.DrawString(Stampa, F2, Brushes.Black, 210 - TextBox24.Text.Length * 5, 175)
        ' Data was built as day/month/year text and converted implicitly to Date, so both that
        ' conversion and this conversion back to text follow the current culture.
        Stampa = Data
        e.Graphics.DrawString(Stampa, F2, Brushes.Black, 280, 175)
        Stampa = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Stampa, F2, Brushes.Black, 375, 175)

        'dati pagamento
        Stampa = ComboBox4.Text
        e.Graphics.DrawString(Stampa, F2, Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then
        End If
        If ComboBox6.Visible = True Then
        End If

        ' Chooses the range of printed-line indexes for this page. Except on the last page, the
        ' range is RigheAssegnatePerPagina lines long and starts where the previous page ended.
        ' With 20 lines per page and 45 lines in all, the pages cover 0-19, 20-39 and 40-44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If
        ' y counts printed lines across the whole job, while RigaI counts grid rows. A wrapped
        ' description moves y forward inside this loop; VB re-reads the changed loop variable, but
        ' ENDC - 1 is evaluated only once, so a page can consume fewer grid rows than lines.
        For y As Integer = STARTC To ENDC - 1

            ' Once RIGHEfatte reaches NumeroRighe, nothing more is drawn, but RigaI still advances
            ' on each pass.
            If (RIGHEfatte - 1) < (NumeroRighe - 1) Then
                ' The vertical position is 280 plus 25 px per line, minus one full page of lines
                ' for each earlier page. With 20 lines per page on page 2, y = 23 gives 280 + 575
                ' - 500 = 355, which is the fourth line of the page.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(2).Value, F2, Brushes.Black, 40, 280 + y * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25) ' codice
                ' A description shorter than 35 characters fits on one line; a longer one goes to
                ' the else branch, which splits it into 35-character pieces.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value, F2, Brushes.Black, 148, 280 + y * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25) ' descrizione
                    ' A value whose text has exactly one comma already shows decimals, so it is
                    ' drawn as it is and shifted 20 px right; any other text gets ",00" added. For
                    ' example, "12" is drawn as "12,00" at 580 - 10 = 570, and "12,50" is drawn
                    ' unchanged at 580 - 25 + 20 = 575. The check relies on the comma being the
                    ' decimal separator in the cell text.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        Spazio = 20
                        Zeri = ""
                    Else
                        Spazio = 0
                        Zeri = ",00"
                    End If

                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Zeri, F2, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + Spazio, 280 + y * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25) ' pre unitario

                    ' The same two-decimal rule applies to the amount, which is aligned against x
                    ' 700.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        Spazio = 20
                        Zeri = ""
                    Else
                        Spazio = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Zeri, F2, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + Spazio, 280 + y * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25) ' importo
                    ' A description that fits on one line counts as one printed line.
                    RIGHEfatte = RIGHEfatte + 1
                Else
                    ' Number of 35-character chunks for a long description. A 71-character text
                    ' gives Int(71 / 35) + 1 = 3 chunks: 0-34, 35-69 and 70.
                    CaratteriP = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    Chek = 0
                    ' Each piece except the last is 35 characters and moves y down a line. The
                    ' last piece takes what remains and leaves y on its own line, so the prices
                    ' and the cell 0 and 1 text are drawn beside the last piece. For 71
                    ' characters, y advances twice and then Chek = 71 - 70 = 1.
                    For ó As Integer = 0 To CaratteriP - 1

                        ' The test is strictly greater, so a text of exactly 70 characters prints
                        ' its second piece here with Chek = 70 - 35 = 35, and no empty line
                        ' follows.
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (ó + 1) * 35 Then
                            Chek = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * ó, Chek), F2, Brushes.Black, 148, 280 + y * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                            y = y + 1
                        Else
                            Chek = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - ó * 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * ó, Chek), F2, Brushes.Black, 148, 280 + y * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
                        End If

                    Next
                    ' Counts every line the row used, using the same formula that sets NumeroRighe
                    ' at the end of the job.
                    RIGHEfatte = RIGHEfatte + CaratteriP
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        Spazio = 20
                        Zeri = ""
                    Else
                        Spazio = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Zeri, F2, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + Spazio, 280 + y * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25) ' pre unitario

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        Spazio = 20
                        Zeri = ""
                    Else
                        Spazio = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Zeri, F2, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + Spazio, 280 + y * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25) ' importo
                End If

                ' Cells 0 and 1 are joined by a space and placed against x 460 using only the
                ' length of cell 1, on the last line the row used.
                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, F2, Brushes.Black, 460 - Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, 280 + y * 25 - (NumPagParziale - 1) * RigheAssegnatePerPagina * 25)
            End If

            ' RigaI is kept across pages, so the next page resumes at the following grid row.
            RigaI = RigaI + 1
        Next


        ' Only the last page gets the summary, and it is computed from every grid row, not only
        ' from this page's slice.
        If NumPagParziale >= NumPagine Then


            ' dati fiscali
            Impon1 = 0
            Impon2 = 0
            Impon3 = 0
            Impon4 = 0
            Imposta1 = 0
            Imposta2 = 0
            Imposta3 = 0
            Imposta4 = 0
            ImpTot = 0
            VB1 = 0
            VB2 = 0
            VB3 = 0
            VB4 = 0
            STotale = ""
            Slocale = ""

            ' Groups rows by the rate text in cell 6. Cell 5 adds to the taxable amount and cell 7
            ' to the VB amount of the first FIVA value the rate equals. A row that matches none of
            ' the four goes into no group, and if two FIVA values are equal, only the first one
            ' receives rows.
            For GNum As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(GNum).Cells(6).Value.ToString
                    Case FIVA1
                        Impon1 = Impon1 + DataGridView1.Rows(GNum).Cells(5).Value
                        VB1 = VB1 + DataGridView1.Rows(GNum).Cells(7).Value
                    Case FIVA2
                        Impon2 = Impon2 + DataGridView1.Rows(GNum).Cells(5).Value
                        VB2 = VB2 + DataGridView1.Rows(GNum).Cells(7).Value
                    Case FIVA3
                        Impon3 = Impon3 + DataGridView1.Rows(GNum).Cells(5).Value
                        VB3 = VB3 + DataGridView1.Rows(GNum).Cells(7).Value
                    Case FIVA4
                        Impon4 = Impon4 + DataGridView1.Rows(GNum).Cells(5).Value
                        VB4 = VB4 + DataGridView1.Rows(GNum).Cells(7).Value
                End Select
                ' The ImpTot summed here is replaced after the loop by the sum of the four VB
                ' groups.
                ImpTot = ImpTot + DataGridView1.Rows(GNum).Cells(7).Value


                ' The summary lines are drawn once, after the last row has been added; an empty
                ' grid draws none of them.
                If GNum = DataGridView1.RowCount - 1 Then
                    ' Salt keeps the text up to one digit after the comma and is used to size the
                    ' x offset. For example, 1234,56 gives "1234,5"; with no comma, IndexOf is -1
                    ' and Salt is just the first character. Zeri then adds "0" after a single
                    ' decimal digit, nothing after two or more, and ",00" when there is no comma.
                    Salt = Impon1.ToString.Substring(0, Impon1.ToString.IndexOf(",") + 2)
                    If UBound(Split(Impon1, ",")) = 1 Then
                        If Impon1.ToString.LastIndexOf(",") = Impon1.ToString.Length - 2 Then
                            Spazio = 10
                            Zeri = "0"
                        ElseIf Salt.LastIndexOf(",") = Salt.Length - 1 Then
                            Spazio = 20
                            Zeri = "00"
                        Else
                            Zeri = ""
                        End If

                    Else
                        Spazio = 0
                        Zeri = ",00"
                    End If
                    ' The first rate's line also shows ComboBox6's text.
                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, F2, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(Impon1 & Zeri, F2, Brushes.Black, 210 - Int(Salt.ToString.Length) * 5 + Spazio, 873)
                    Spazio = 0
                    ' The first rate's tax is assigned from the text "0,00" and drawn with ",00"
                    ' added, so this group adds nothing to ImposteT.
                    Imposta1 = "0,00"
                    e.Graphics.DrawString(Imposta1 & ",00", F2, Brushes.Black, 300 - Int(Imposta1.ToString.Length) * 5 + Spazio, 873)

                    Salt = Impon2.ToString.Substring(0, Impon2.ToString.IndexOf(",") + 2)
                    If UBound(Split(Impon2, ",")) = 1 Then
                        If Impon2.ToString.LastIndexOf(",") = Impon2.ToString.Length - 2 Then
                            Spazio = 10
                            Zeri = "0"
                        ElseIf Salt.LastIndexOf(",") = Salt.Length - 1 Then
                            Spazio = 20
                            Zeri = "00"
                        Else
                            Zeri = ""
                        End If

                    Else
                        Spazio = 0
                        Zeri = ",00"
                    End If
                    ' The four rate lines sit 22 px apart, at y 873, 895, 917 and 939.
                    e.Graphics.DrawString(FIVA2 & "%", F2, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(Impon2 & Zeri, F2, Brushes.Black, 210 - Int(Salt.ToString.Length) * 5 + Spazio, 895)
                    ' Tax for a rate is the taxable amount minus its VB amount, times the rate as
                    ' a percent, rounded to cents with halves away from zero. For example, 100 -
                    ' 10 at 22 gives 90 / 100 * 22 = 19,8, which is printed as 19,80. The third
                    ' and fourth rates are computed the same way.
                    Imposta2 = (Impon2 - VB2) / 100 * FIVA2
                    Imposta2 = Math.Round(Imposta2, 2, MidpointRounding.AwayFromZero) 'arrotondo
                    ' Stot plays the same sizing role for the tax amount that Salt plays for the
                    ' taxable amount.
                    Stot = Imposta2.ToString.Substring(0, Imposta2.ToString.IndexOf(",") + 2)
                    If UBound(Split(Imposta2, ",")) = 1 Then
                        If Imposta2.ToString.LastIndexOf(",") = Imposta2.ToString.Length - 2 Then
                            Spazio = 10 : Zeri = "0"
                        ElseIf Stot.LastIndexOf(",") = Stot.Length - 1 Then
                            Spazio = 20 : Zeri = "00"
                        Else
                            Zeri = ""
                        End If
                    Else
                        Spazio = 0 : Zeri = ",00"
                    End If
                    e.Graphics.DrawString(Imposta2 & Zeri, F2, Brushes.Black, 300 - Int(Stot.ToString.Length) * 5 + Spazio, 895)

                    Salt = Impon3.ToString.Substring(0, Impon3.ToString.IndexOf(",") + 2)
                    If UBound(Split(Impon3, ",")) = 1 Then
                        If Impon3.ToString.LastIndexOf(",") = Impon3.ToString.Length - 2 Then
                            Spazio = 10
                            Zeri = "0"
                        ElseIf Salt.LastIndexOf(",") = Salt.Length - 1 Then
                            Spazio = 20
                            Zeri = "00"
                        Else
                            Zeri = ""
                        End If

                    Else
                        Spazio = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(FIVA3 & "%", F2, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(Impon3 & Zeri, F2, Brushes.Black, 210 - Int(Salt.ToString.Length) * 5 + Spazio, 917)
                    Imposta3 = (Impon3 - VB3) / 100 * FIVA3
                    Imposta3 = Math.Round(Imposta3, 2, MidpointRounding.AwayFromZero) 'arrotondo
                    Stot = Imposta3.ToString.Substring(0, Imposta3.ToString.IndexOf(",") + 2)
                    If UBound(Split(Imposta3, ",")) = 1 Then
                        If Imposta3.ToString.LastIndexOf(",") = Imposta3.ToString.Length - 2 Then
                            Spazio = 10 : Zeri = "0"
                        ElseIf Stot.LastIndexOf(",") = Stot.Length - 1 Then
                            Spazio = 20 : Zeri = "00"
                        Else
                            Zeri = ""
                        End If
                    Else
                        Spazio = 0 : Zeri = ",00"
                    End If
                    e.Graphics.DrawString(Imposta3 & Zeri, F2, Brushes.Black, 300 - Int(Stot.ToString.Length) * 5 + Spazio, 917)

                    Salt = Impon4.ToString.Substring(0, Impon4.ToString.IndexOf(",") + 2)
                    If UBound(Split(Salt, ",")) = 1 Then
                        If Impon4.ToString.LastIndexOf(",") = Impon4.ToString.Length - 2 Then
                            Spazio = 10
                            Zeri = "0"
                        ElseIf Salt.LastIndexOf(",") = Salt.Length - 1 Then
                            Spazio = 20
                            Zeri = "00"
                        Else
                            Zeri = ""
                        End If

                    Else
                        Spazio = 0
                        Zeri = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", F2, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(Impon4 & Zeri, F2, Brushes.Black, 210 - Int(Salt.ToString.Length) * 5 + Spazio, 939)
                    Imposta4 = (Impon4 - VB4) / 100 * FIVA4
                    Imposta4 = Math.Round(Imposta4, 2, MidpointRounding.AwayFromZero) 'arrotondo
                    Stot = Imposta4.ToString.Substring(0, Imposta4.ToString.IndexOf(",") + 2)
                    If UBound(Split(Imposta4, ",")) = 1 Then
                        If Imposta4.ToString.LastIndexOf(",") = Imposta4.ToString.Length - 2 Then
                            Spazio = 10 : Zeri = "0"
                        ElseIf Stot.LastIndexOf(",") = Stot.Length - 1 Then
                            Spazio = 20 : Zeri = "00"
                        Else
                            Zeri = ""
                        End If
                    Else
                        Spazio = 0 : Zeri = ",00"
                    End If
                    e.Graphics.DrawString(Imposta4 & Zeri, F2, Brushes.Black, 300 - Int(Stot.ToString.Length) * 5 + Spazio, 939)
                End If
            Next
            ' From here on, ImpTot counts only rows whose rate matched one of the four groups.
            ImpTot = VB1 + VB2 + VB3 + VB4


            'scrivo totali sommario
            ImporPS = ImpTot.ToString.Substring(0, ImpTot.ToString.IndexOf(",") + 2)
            If UBound(Split(ImpTot, ",")) = 1 Then
                If ImpTot.ToString.LastIndexOf(",") = ImpTot.ToString.Length - 2 Then
                    Spazio = 10
                    Zeri = "0"
                ElseIf ImporPS.LastIndexOf(",") = ImporPS.Length - 1 Then
                    Spazio = 20
                    Zeri = "00"
                Else
                    Zeri = ""
                End If
            Else
                Spazio = 0
                Zeri = ",00"
            End If
            e.Graphics.DrawString(ImpTot & Zeri, F2, Brushes.Black, 250 - Int(ImporPS.ToString.Length) * 5 + Spazio, 807)

            'Tot imponibile
            TotalePagamento = Impon1 + Impon2 + Impon3 + Impon4
            ' TotalePagamento is an Object holding the Double sum of the four taxable groups; it
            ' is printed at x 90 on the same row as ImpTot.
            STotale = TotalePagamento.ToString.Substring(0, TotalePagamento.ToString.IndexOf(",") + 2)
            If UBound(Split(TotalePagamento, ",")) = 1 Then
                If TotalePagamento.ToString.LastIndexOf(",") = TotalePagamento.ToString.Length - 2 Then
                    Spazio = 10
                    Zeri = "0"
                ElseIf STotale.LastIndexOf(",") = STotale.Length - 1 Then
                    Spazio = 20
                    Zeri = "00"
                Else
                    Zeri = ""
                End If
            Else
                Spazio = 0
                Zeri = ",00"
            End If
            e.Graphics.DrawString(TotalePagamento & Zeri, F2, Brushes.Black, 90 - Int(STotale.ToString.Length) * 5 + Spazio, 807)

            'imponibile netto più spese varie
            SpeseV = TotalePagamento - ImpTot + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1)
            ' SpeseV is the taxable total minus the VB total, plus the three expense boxes. An
            ' empty box counts as zero; any other text goes through CDbl under the current
            ' culture, and text that is not a number raises into Err_. Example: 500 - 50 + 10 + 0
            ' + 5,5 = 465,5.
            Slocale = SpeseV.ToString.Substring(0, SpeseV.ToString.IndexOf(",") + 2)
            If UBound(Split(SpeseV, ",")) = 1 Then
                If SpeseV.ToString.LastIndexOf(",") = SpeseV.ToString.Length - 2 Then
                    Spazio = 10
                    Zeri = "0"
                ElseIf Slocale.LastIndexOf(",") = Slocale.Length - 1 Then
                    Spazio = 20
                    Zeri = "00"
                Else
                    Zeri = ""
                End If
            Else
                Spazio = 0
                Zeri = ",00"
            End If
            e.Graphics.DrawString(SpeseV & Zeri, F2, Brushes.Black, 700 - Int(SpeseV.ToString.Length) * 5 + Spazio, 807)

            'totale imposta
            ImposteT = Imposta1 + Imposta2 + Imposta3 + Imposta4
            ' ImposteT adds the four tax amounts; the first one is always zero here.
            ImposteS = ImposteT.ToString.Substring(0, ImposteT.ToString.IndexOf(",") + 2)
            If UBound(Split(ImposteT, ",")) = 1 Then
                If ImposteT.ToString.LastIndexOf(",") = ImposteT.ToString.Length - 2 Then
                    Spazio = 10
                    Zeri = "0"
                ElseIf ImposteS.LastIndexOf(",") = ImposteS.Length - 1 Then
                    Spazio = 20
                    Zeri = "00"
                Else
                    Zeri = ""
                End If
            Else
                Spazio = 0
                Zeri = ",00"
            End If
            e.Graphics.DrawString(ImposteT & Zeri, F2, Brushes.Black, 595 - Int(ImposteS.ToString.Length) * 5 + Spazio, 840)

            'totale fattura
            TotaleF = SpeseV + ImposteT
            ' The printed invoice total comes from column 1, row 0 of DataGridView3, replacing the
            ' sum on the previous line, and it gets only the comma check below.
            TotaleF = DataGridView3.Item(1, 0).Value
            If UBound(Split(TotaleF, ",")) = 1 Then
                Spazio = 20
                Zeri = ""
            Else
                Spazio = 0
                Zeri = ",00"
            End If

            e.Graphics.DrawString(TotaleF & Zeri, F2, Brushes.Black, 700 - Int(TotaleF.ToString.Length) * 5 + Spazio, 840)

            ' The three expense boxes are printed as typed, padded the same way, at fixed x
            ' positions of 100, 250 and 430 instead of being right-aligned; a text that ends in a
            ' comma gets "00".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Spazio = 10
                    Zeri = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    Spazio = 20
                    Zeri = "00"
                Else
                    Zeri = ""
                End If
            Else
                Spazio = 0
                Zeri = ",00"
            End If

            e.Graphics.DrawString(TextBox15.Text & Zeri, F2, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Spazio = 10
                    Zeri = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    Spazio = 20
                    Zeri = "00"
                Else
                    Zeri = ""
                End If
            Else
                Spazio = 0
                Zeri = ",00"
            End If

            e.Graphics.DrawString(TextBox16.Text & Zeri, F2, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Spazio = 10
                    Zeri = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    Spazio = 20
                    Zeri = "00"
                Else
                    Zeri = ""
                End If
            Else
                Spazio = 0
                Zeri = ",00"
            End If


            e.Graphics.DrawString(TextBox17.Text & Zeri, F2, Brushes.Black, 430, 840)
            ' Ends the job and resets the counters, so the next print starts again from the first
            ' grid row and page 1.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0
            For Crw As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Recounts printed lines with the wrap formula; an empty description still counts
                ' as one line, because (0 - 1) \ 35 + 1 = 1.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(Crw).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next
            ' The page count rounds lines divided by lines per page upward by subtracting 0,01
            ' before truncating. With 20 lines per page, 40 lines give Int(2,99) = 2, 41 give
            ' Int(3,04) = 3, and 0 lines give 0.
            NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))
            RIGHEfatte = 0
            RigaI = 0

        Else
            ' Requests another page, so the event runs again with the next page number and
            ' continues from ENDC and RigaI.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1

        End If
        ' On success the code falls through to Err_ with Err.Number at 0, so only the fonts are
        ' disposed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


Err_:
        ' On error, the open readers and the connection are closed, a message is shown, and a line
        ' is appended to Error.log in the startup folder; the page counters are not reset on this
        ' path.
        If Err.Number <> 0 Then
            If objReader2 IsNot Nothing AndAlso Not objReader2.IsClosed Then objReader2.Close()
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & _
                " in Form " & Name.ToString & vbCrLf & _
                "Contattare il Fornitore del Software per segnalare l'errore.")

            'Scrive sul file log del programma

            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        Else
            '-- ok no error --
        End If
        ' Both paths reach this line, so the fonts are always released.
        F1.Dispose() : F2.Dispose() : F3.Dispose() : F4.Dispose() : F5.Dispose() : F6.Dispose()
    End Sub

End Class
