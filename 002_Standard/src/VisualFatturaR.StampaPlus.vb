' Draws one invoice page each time PrintDocument1 raises PrintPage, over a background image taken
' from ArcImg.PictureBox1. Header data comes from the database: the invoice ID is looked up by
' number and year, then its IntestazioneFatturaR row is read. The issuer block and document fields
' come from the form's text and combo boxes, and the line items come from DataGridView1. Paging
' state is kept in form-level fields (STARTC, ENDC, NumPagParziale, NumPagine, NumeroRighe,
' RIGHEfatte, RigaI, RigheAssegnatePerPagina) that persist between PrintPage calls, so each call
' continues where the previous page stopped. Only the page where NumPagParziale reaches NumPagine
' draws the VAT breakdown and totals, then resets those fields and recomputes the line and page
' counts for the next print run.
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Printing
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class VisualFatturaR
    Inherits System.Windows.Forms.Form


    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Until the next On Error statement, failures are skipped silently, so a failed connection
        ' open or a missing background image does not stop the page.
        On Error Resume Next

        ' objConnection is shared by the form. It is opened only if closed, and it is closed again
        ' at the end of the page on both the normal path and the error path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand1 As New OleDbCommand
        objCommand1.Connection = objConnection

        Dim Appoggio As Integer = 0
        Dim Tmp1 As String
        Dim objsr As OleDbDataReader
        Dim Tmp As String

        Dim FontN1 = New System.Drawing.Font("Arial", 8) 'Normale
        Dim FontN = New System.Drawing.Font("Arial", 10) 'Normale
        Dim FontG = New System.Drawing.Font("Arial", 11, FontStyle.Bold)  'Grassetto
        Dim FontN2 = New System.Drawing.Font("Arial", 10) 'Normale
        Dim FontG2 = New System.Drawing.Font("Arial", 16, FontStyle.Bold)  'Grassetto
        Dim FontGN = New System.Drawing.Font("Arial", 7, FontStyle.Bold)  'Grassetto Piccolo

        ' The background is drawn first so that all text below is painted over the 800 x 1200
        ' image.
        e.Graphics.DrawImage(ArcImg.PictureBox1.Image, 0, 0, 800, 1200)

        ' From here on, an error jumps to error1. The remaining drawing and the HasMorePages update
        ' are then not run, and since HasMorePages is False by default, printing stops after this
        ' page.
        On Error GoTo error1

        Dim Stringa As String
        Dim cmdIntestazione As OleDbCommand
        Dim Reader As OleDbDataReader
        Dim Reader1 As OleDbDataReader
        Dim numfatt As Integer
        Dim cmdNewFatt As OleDbCommand
        ' OleDb binds ? placeholders by position, not by name, so the two AddWithValue calls must
        ' stay in the order Numero, Anno. Only invoices whose Numerazione is empty are matched.
        Stringa = "SELECT ID FROM FattureR WHERE (Numero=? AND Anno=? AND Numerazione ='')"
        cmdNewFatt = New OleDbCommand(Stringa, objConnection)
        ' CInt on non-numeric combo text throws, which jumps to error1.
        cmdNewFatt.Parameters.AddWithValue("@Numero", CInt(ComboBox7.Text))
        cmdNewFatt.Parameters.AddWithValue("@Anno", CInt(ComboBox1.Text))
        Reader1 = cmdNewFatt.ExecuteReader
        ' The result of Read is not checked. If no invoice matches, reading Reader1(0) throws and
        ' control goes to error1.
        Reader1.Read()
        numfatt = Reader1(0)
        Reader1.Close()

        ' numfatt is an Integer, so concatenating it into the SQL adds only digits.
        Stringa = "Select * FROM IntestazioneFatturaR Where " & "Fattura=" & numfatt
        cmdIntestazione = New OleDbCommand(Stringa, objConnection)
        Reader = cmdIntestazione.ExecuteReader

        'STAMPO IL DEST E LA SEDE DI CONsegna

        Reader.Read()
        ' The header row is read by column ordinal: 1 is the first address line, 2 and 3 follow
        ' "Via" and "N°", 4 to 6 follow "CAP", 7 and 8 go on Y 175, and 9 is optional. Reordering
        ' the table's columns changes what is printed where.
        Tmp1 = Reader(1).ToString
        e.Graphics.DrawString(Tmp1, FontG, Brushes.Black, 450, 40)
        Tmp1 = "Via " & Reader(2).ToString & " N° " & Reader(3).ToString
        e.Graphics.DrawString(Tmp1, FontG, Brushes.Black, 450, 60)
        Tmp1 = "CAP " & Reader(4).ToString & " - " & Reader(5).ToString & " - " & Reader(6).ToString
        e.Graphics.DrawString(Tmp1, FontG, Brushes.Black, 450, 80)

        '--- Dati DDT e Conto
        Tmp1 = Reader(7).ToString
        e.Graphics.DrawString(Tmp1, FontN, Brushes.Black, 505, 175)
        Tmp1 = Reader(8).ToString
        e.Graphics.DrawString(Tmp1, FontN1, Brushes.Black, 640, 175)

        ' The "Reg. Sanità" line at Y 100 is drawn only when column 9 is not empty.
        If Reader(9).ToString <> "" Then
            Tmp1 = "Reg. Sanità N° " & Reader(9).ToString
            e.Graphics.DrawString(Tmp1, FontG, Brushes.Black, 450, 100)
        End If

        Reader.Close()

        ''STAMPO LA RAGIONE SOCIALE
        Tmp1 = TextBox20.Text & " " & TextBox19.Text & " " & TextBox21.Text
        e.Graphics.DrawString(Tmp1, FontN, Brushes.Black, 40, 20)
        Tmp1 = TextBox4.Text & "   N° " & TextBox5.Text

        e.Graphics.DrawString(Tmp1, FontN, Brushes.Black, 40, 45)
        Tmp1 = TextBox7.Text & " - " & TextBox3.Text & " (" & TextBox22.Text & ")"

        e.Graphics.DrawString(Tmp1, FontN, Brushes.Black, 40, 70)
        Tmp1 = "Piva " & TextBox8.Text & " - CF " & TextBox9.Text
        e.Graphics.DrawString(Tmp1, FontN, Brushes.Black, 40, 95)

        '--- Dati Documento

        Dim Data As Date
        ' The text is built as day/month/year and converted implicitly to Date, so parsing follows
        ' the current culture. An invalid combination throws and goes to error1.
        Data = GIORNO & "/" & ComboBox9.Text & "/" & ComboBox1.Text

        Tmp1 = "Fattura"
        e.Graphics.DrawString(Tmp1, FontN, Brushes.Black, 40, 175)

        ' The suffix is appended unless ComboBox11 holds exactly one space.
        If ComboBox11.Text <> " " Then
            Tmp1 = TextBox24.Text & "/" & ComboBox11.Text
        Else
            Tmp1 = TextBox24.Text
        End If
        ' Moving left 5 units per character roughly right-aligns the number against X 210. For
        ' example, a 3-character number starts at 195.
        e.Graphics.DrawString(Tmp1, FontN, Brushes.Black, 210 - (TextBox24.Text.Length * 5), 175)
        Tmp1 = Data
        e.Graphics.DrawString(Tmp1, FontN, Brushes.Black, 280, 175)
        ' Prints the page indicator, for example "2/3" while the second of three pages is drawn.
        Tmp1 = NumPagParziale & "/" & NumPagine
        e.Graphics.DrawString(Tmp1, FontN, Brushes.Black, 375, 175)

        '--- Dati Pagamento
        Tmp1 = ComboBox4.Text
        e.Graphics.DrawString(Tmp1, FontN, Brushes.Black, 40, 240)
        If TextBox23.Text <> "" Then
        End If

        If ComboBox6.Visible = True Then
        End If
        '-----------------------------------
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + RigheAssegnatePerPagina
        End If

        For I As Integer = STARTC To ENDC - 1

            ' A row is drawn only while fewer lines than NumeroRighe have been printed. RigaI
            ' still advances at the end of every iteration, even when nothing is drawn.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                ' Y is 280 plus 25 per slot, minus the slots used by earlier pages. Example with
                ' 20 slots per page: on page 2, slot I = 23 gives 280 + 575 - 500 = 355, the
                ' fourth line of the page.
                e.Graphics.DrawString(CStr(DataGridView1.Rows(RigaI).Cells(2).Value), FontN, Brushes.Black, 40, 280 + I * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                ' Descriptions shorter than 35 characters fit on one line; longer ones go to the
                ' wrapping branch below.
                If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length < 35 Then
                    e.Graphics.DrawString(CStr(DataGridView1.Rows(RigaI).Cells(3).Value), FontN, Brushes.Black, 148, 280 + I * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    ' A value with exactly one comma already has decimals, so it is printed as is
                    ' and shifted 20 to the right; otherwise ",00" is appended. For example,
                    ' "12,5" prints unchanged and "12" prints as "12,00". The check assumes a
                    ' comma decimal separator.
                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        Appoggio = 20
                        Tmp1 = ""
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If
                    ' X starts from 580 and moves left 5 units per character, which roughly
                    ' right-aligns the column.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Tmp1, FontN, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + Appoggio, 280 + I * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        Appoggio = 20
                        Tmp1 = ""
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Tmp1, FontN, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + Appoggio, 280 + I * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                    'Stampo la riga

                    RIGHEfatte = RIGHEfatte + 1
                Else 'Va più su
                    Dim Righe As Integer
                    ' Wrapped line count for long descriptions. For example, 80 characters give
                    ' (80 - 1) \ 35 + 1 = 3 lines of 35, 35 and 10.
                    Righe = (DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - 1) \ 35 + 1
                    Dim Len As Integer = 0
                    For K As Integer = 0 To Righe - 1
                        If DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length > (K + 1) * 35 Then
                            Len = 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * K, Len), FontN, Brushes.Black, 148, 280 + I * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                            I = I + 1
                        Else
                            Len = DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Length - K * 35
                            e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(3).Value.ToString.Substring(35 * K, Len), FontN, Brushes.Black, 148, 280 + I * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                        End If
                    Next
                    ' The row uses Righe slots of RIGHEfatte, matching how NumeroRighe counts it
                    ' when the page total is computed.
                    RIGHEfatte = RIGHEfatte + Righe

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(4).Value.ToString, ",")) = 1 Then
                        Appoggio = 20
                        Tmp1 = ""
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If
                    ' These values are drawn after wrapping with the advanced I, so they sit on
                    ' the same Y as the last description chunk.
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(4).Value & Tmp1, FontN, Brushes.Black, 580 - Int(DataGridView1.Rows(RigaI).Cells(4).Value.ToString.Length) * 5 + Appoggio, 280 + I * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))

                    If UBound(Split(DataGridView1.Rows(RigaI).Cells(5).Value.ToString, ",")) = 1 Then
                        Appoggio = 20
                        Tmp1 = ""
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If
                    e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(5).Value & Tmp1, FontN, Brushes.Black, 700 - Int(DataGridView1.Rows(RigaI).Cells(5).Value.ToString.Length) * 5 + Appoggio, 280 + I * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
                End If

                e.Graphics.DrawString(DataGridView1.Rows(RigaI).Cells(0).Value & " " & DataGridView1.Rows(RigaI).Cells(1).Value, FontN, Brushes.Black, 460 - Int(DataGridView1.Rows(RigaI).Cells(1).Value.ToString.Length) * 5, 280 + I * 25 - ((NumPagParziale - 1) * RigheAssegnatePerPagina * 25))
            End If
            RigaI = RigaI + 1

        Next
        '-----------------
        '-------------- TOTALI --------------
        If NumPagParziale >= NumPagine Then
            Dim DiscVal As Double = 0, DiscVal1 As Double = 0, DiscVal2 As Double = 0, DiscVal3 As Double = 0
            Dim DiscPercVal As Double = 0, DiscPercVal1 As Double = 0, DiscPercVal2 As Double = 0, DiscPercVal3 As Double = 0
            Dim DiscImporto, DiscImporto1, DiscImporto2, DiscImporto3 As String
            Dim DiscPercImporto, DiscPercImporto1, DiscPercImporto2, DiscPercImporto3 As String
            Dim TotSenzasconto As Object
            Dim Differenza As Double
            Dim TotIva As Double
            Dim TotImponibile As Double = 0
            Dim Stp As String
            Dim StpCons As String
            Dim ScontoMerce As Double = 0, ScontoMerce1 As Double = 0, ScontoMerce2 As Double = 0, ScontoMerce3 As Double = 0
            Dim ScontoMerceStp As String = "", ScontoMerceStp1 As String = ""
            Dim ScontoMerceStp2 As Object
            Dim ScontoMerceStp3 As String
            Dim TotImponibileStp As String

            ' Each grid row is added to the bucket whose rate in cell 6 matches FIVA1 to FIVA4:
            ' cell 5 goes into DiscVal* and cell 7 into ScontoMerce*. Select Case takes the first
            ' match, so a rate equal to two FIVA values is counted once, and a rate matching none
            ' is added to no bucket.
            For I As Integer = 0 To DataGridView1.RowCount - 1
                Select Case DataGridView1.Rows(I).Cells(6).Value.ToString
                    Case FIVA1
                        DiscVal = DiscVal + DataGridView1.Rows(I).Cells(5).Value
                        ScontoMerce = ScontoMerce + DataGridView1.Rows(I).Cells(7).Value
                    Case FIVA2
                        DiscVal1 = DiscVal1 + DataGridView1.Rows(I).Cells(5).Value
                        ScontoMerce1 = ScontoMerce1 + DataGridView1.Rows(I).Cells(7).Value
                    Case FIVA3
                        DiscVal2 = DiscVal2 + DataGridView1.Rows(I).Cells(5).Value
                        ScontoMerce2 = ScontoMerce2 + DataGridView1.Rows(I).Cells(7).Value
                    Case FIVA4
                        DiscVal3 = DiscVal3 + DataGridView1.Rows(I).Cells(5).Value
                        ScontoMerce3 = ScontoMerce3 + DataGridView1.Rows(I).Cells(7).Value
                End Select
                TotImponibile = TotImponibile + DataGridView1.Rows(I).Cells(7).Value

                ' The breakdown is drawn inside the loop on its last iteration, so with an empty
                ' grid no breakdown lines are printed.
                If I = DataGridView1.RowCount - 1 Then

                    ' Tmp keeps the text only up to one digit after the comma. Its length drives
                    ' the X offset, so the column lines up whatever the number of decimals.
                    Tmp = DiscVal.ToString.Substring(0, If(DiscVal.ToString.IndexOf(",") < 0, DiscVal.ToString.Length, DiscVal.ToString.IndexOf(",") + 2))

                    ' With one comma, "0" is appended and X shifts 10 when the text ends one digit
                    ' after the comma, so 12,5 prints as 12,50; with more decimals nothing is
                    ' appended. Without a comma, ",00" is appended. Example: 12,34 gives Tmp
                    ' "12,3", printed at X 190 plus Appoggio as it currently stands.
                    If UBound(Split(DiscVal, ",")) = 1 Then
                        If DiscVal.ToString.LastIndexOf(",") = DiscVal.ToString.Length - 2 Then
                            Appoggio = 10
                            Tmp1 = "0"
                        ElseIf Tmp.LastIndexOf(",") = Tmp.Length - 1 Then
                            Appoggio = 20
                            Tmp1 = "00"
                        Else
                            Tmp1 = ""
                        End If
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If

                    e.Graphics.DrawString(FIVA1 & "% " & ComboBox6.Text, FontN, Brushes.Black, 54, 873)
                    e.Graphics.DrawString(DiscVal & Tmp1, FontN, Brushes.Black, 210 - (Int(Tmp.ToString.Length) * 5) + Appoggio, 873)

                    Appoggio = 0
                    ' The first bucket's tax is set to zero and printed as "0,00" at Y 873.
                    DiscPercVal = CDbl(("0,00"))
                    e.Graphics.DrawString(DiscPercVal & ",00", FontN, Brushes.Black, 300 - (Int(DiscPercVal.ToString.Length) * 5) + Appoggio, 873)

                    DiscImporto = DiscVal1.ToString.Substring(0, If(DiscVal1.ToString.IndexOf(",") < 0, DiscVal1.ToString.Length, DiscVal1.ToString.IndexOf(",") + 2))

                    If UBound(Split(DiscVal1, ",")) = 1 Then
                        If DiscVal1.ToString.LastIndexOf(",") = DiscVal1.ToString.Length - 2 Then
                            Appoggio = 10
                            Tmp1 = "0"
                        ElseIf DiscImporto.LastIndexOf(",") = DiscImporto.Length - 1 Then
                            Appoggio = 20
                            Tmp1 = "00"
                        Else
                            Tmp1 = ""
                        End If
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If

                    e.Graphics.DrawString(FIVA2 & "%", FontN, Brushes.Black, 97, 895)
                    e.Graphics.DrawString(DiscVal1 & Tmp1, FontN, Brushes.Black, 210 - (Int(DiscImporto.ToString.Length) * 5) + Appoggio, 895)

                    ' Each bucket's tax is its cell-5 total minus its cell-7 total, times the rate
                    ' divided by 100, rounded to 2 decimals with halves away from zero. Example:
                    ' 200 and 50 at rate 22 give 150 / 100 * 22 = 33, printed as "33,00".
                    DiscPercVal1 = (DiscVal1 - ScontoMerce1) / 100 * FIVA2
                    DiscPercVal1 = Math.Round(DiscPercVal1, 2, MidpointRounding.AwayFromZero)
                    DiscPercImporto = DiscPercVal1.ToString.Substring(0, If(DiscPercVal1.ToString.IndexOf(",") < 0, DiscPercVal1.ToString.Length, DiscPercVal1.ToString.IndexOf(",") + 2))

                    If UBound(Split(DiscPercVal1, ",")) = 1 Then
                        If DiscPercVal1.ToString.LastIndexOf(",") = DiscPercVal1.ToString.Length - 2 Then
                            Appoggio = 10
                            Tmp1 = "0"
                        ElseIf DiscPercImporto.LastIndexOf(",") = DiscPercImporto.Length - 1 Then
                            Appoggio = 20
                            Tmp1 = "00"
                        Else
                            Tmp1 = ""
                        End If
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If
                    e.Graphics.DrawString(DiscPercVal1 & Tmp1, FontN, Brushes.Black, 300 - (Int(DiscPercImporto.ToString.Length) * 5) + Appoggio, 895)

                    ' The third bucket repeats the same steps on Y 917, and the fourth bucket
                    ' follows below on Y 939.
                    DiscImporto1 = DiscVal2.ToString.Substring(0, If(DiscVal2.ToString.IndexOf(",") < 0, DiscVal2.ToString.Length, DiscVal2.ToString.IndexOf(",") + 2))

                    If UBound(Split(DiscVal2, ",")) = 1 Then
                        If DiscVal2.ToString.LastIndexOf(",") = DiscVal2.ToString.Length - 2 Then
                            Appoggio = 10
                            Tmp1 = "0"
                        ElseIf DiscImporto1.LastIndexOf(",") = DiscImporto1.Length - 1 Then
                            Appoggio = 20
                            Tmp1 = "00"
                        Else
                            Tmp1 = ""
                        End If
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If

                    e.Graphics.DrawString(FIVA3 & "%", FontN, Brushes.Black, 90, 917)
                    e.Graphics.DrawString(DiscVal2 & Tmp1, FontN, Brushes.Black, 210 - (Int(DiscImporto1.ToString.Length) * 5) + Appoggio, 917)

                    DiscPercVal2 = (DiscVal2 - ScontoMerce2) / 100 * FIVA3
                    DiscPercVal2 = Math.Round(DiscPercVal2, 2, MidpointRounding.AwayFromZero)
                    DiscPercImporto1 = DiscPercVal2.ToString.Substring(0, If(DiscPercVal2.ToString.IndexOf(",") < 0, DiscPercVal2.ToString.Length, DiscPercVal2.ToString.IndexOf(",") + 2))

                    If UBound(Split(DiscPercVal2, ",")) = 1 Then
                        If DiscPercVal2.ToString.LastIndexOf(",") = DiscPercVal2.ToString.Length - 2 Then
                            Appoggio = 10
                            Tmp1 = "0"
                        ElseIf DiscPercImporto1.LastIndexOf(",") = DiscPercImporto1.Length - 1 Then
                            Appoggio = 20
                            Tmp1 = "00"
                        Else
                            Tmp1 = ""
                        End If
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If
                    e.Graphics.DrawString(DiscPercVal2 & Tmp1, FontN, Brushes.Black, 300 - (Int(DiscPercImporto1.ToString.Length) * 5) + Appoggio, 917)

                    DiscImporto2 = DiscVal3.ToString.Substring(0, If(DiscVal3.ToString.IndexOf(",") < 0, DiscVal3.ToString.Length, DiscVal3.ToString.IndexOf(",") + 2))

                    If UBound(Split(DiscImporto2, ",")) = 1 Then
                        If DiscVal3.ToString.LastIndexOf(",") = DiscVal3.ToString.Length - 2 Then
                            Appoggio = 10
                            Tmp1 = "0"
                        ElseIf DiscImporto2.LastIndexOf(",") = DiscImporto2.Length - 1 Then
                            Appoggio = 20
                            Tmp1 = "00"
                        Else
                            Tmp1 = ""
                        End If
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If
                    e.Graphics.DrawString(FIVA4 & "%", FontN, Brushes.Black, 90, 939)
                    e.Graphics.DrawString(DiscVal3 & Tmp1, FontN, Brushes.Black, 210 - (Int(DiscImporto2.ToString.Length) * 5) + Appoggio, 939)

                    DiscPercVal3 = (DiscVal3 - ScontoMerce3) / 100 * FIVA4
                    DiscPercVal3 = Math.Round(DiscPercVal3, 2, MidpointRounding.AwayFromZero)

                    DiscPercImporto2 = DiscPercVal3.ToString.Substring(0, If(DiscPercVal3.ToString.IndexOf(",") < 0, DiscPercVal3.ToString.Length, DiscPercVal3.ToString.IndexOf(",") + 2))

                    If UBound(Split(DiscPercVal3, ",")) = 1 Then
                        If DiscPercVal3.ToString.LastIndexOf(",") = DiscPercVal3.ToString.Length - 2 Then
                            Appoggio = 10
                            Tmp1 = "0"
                        ElseIf DiscPercImporto2.LastIndexOf(",") = DiscPercImporto2.Length - 1 Then
                            Appoggio = 20
                            Tmp1 = "00"
                        Else
                            Tmp1 = ""
                        End If
                    Else
                        Appoggio = 0
                        Tmp1 = ",00"
                    End If
                    e.Graphics.DrawString(DiscPercVal3 & Tmp1, FontN, Brushes.Black, 300 - (Int(DiscPercImporto2.ToString.Length) * 5) + Appoggio, 939)

                End If

            Next
            '---------------------
            TotImponibile = ScontoMerce + ScontoMerce1 + ScontoMerce2 + ScontoMerce3

            ' The printed taxable total is the sum of the four ScontoMerce buckets, so rows whose
            ' rate matched no FIVA value are not included. It is drawn near X 250 on Y 807.
            Stp = TotImponibile.ToString.Substring(0, If(TotImponibile.ToString.IndexOf(",") < 0, TotImponibile.ToString.Length, TotImponibile.ToString.IndexOf(",") + 2))

            If UBound(Split(TotImponibile, ",")) = 1 Then
                If TotImponibile.ToString.LastIndexOf(",") = TotImponibile.ToString.Length - 2 Then
                    Appoggio = 10
                    Tmp1 = "0"
                ElseIf Stp.LastIndexOf(",") = Stp.Length - 1 Then
                    Appoggio = 20
                    Tmp1 = "00"
                Else
                    Tmp1 = ""
                End If
            Else
                Appoggio = 0
                Tmp1 = ",00"
            End If

            e.Graphics.DrawString(TotImponibile & Tmp1, FontN, Brushes.Black, 250 - (Int(Stp.ToString.Length) * 5) + Appoggio, 807)
            '----------------------------------------

            TotSenzasconto = DiscVal + DiscVal1 + DiscVal2 + DiscVal3

            ' TotSenzasconto is the sum of the four cell-5 buckets, printed right-aligned near X
            ' 90 on Y 807.
            ScontoMerceStp = TotSenzasconto.ToString.Substring(0, If(TotSenzasconto.ToString.IndexOf(",") < 0, TotSenzasconto.ToString.Length, TotSenzasconto.ToString.IndexOf(",") + 2))

            If UBound(Split(TotSenzasconto, ",")) = 1 Then
                If TotSenzasconto.ToString.LastIndexOf(",") = TotSenzasconto.ToString.Length - 2 Then
                    Appoggio = 10
                    Tmp1 = "0"
                ElseIf ScontoMerceStp.LastIndexOf(",") = ScontoMerceStp.Length - 1 Then
                    Appoggio = 20
                    Tmp1 = "00"
                Else
                    Tmp1 = ""
                End If
            Else
                Appoggio = 0
                Tmp1 = ",00"
            End If

            e.Graphics.DrawString(TotSenzasconto & Tmp1, FontN, Brushes.Black, 90 - (Int(ScontoMerceStp.ToString.Length) * 5) + Appoggio, 807)
            '------------------------------------

            Differenza = TotSenzasconto - TotImponibile + If(TextBox15.Text = "", 0, CDbl(TextBox15.Text) * 1) + If(TextBox16.Text = "", 0, CDbl(TextBox16.Text) * 1) + If(TextBox17.Text = "", 0, CDbl(TextBox17.Text) * 1)

            ' Differenza is the cell-5 total minus the cell-7 total, plus TextBox15 to TextBox17,
            ' where an empty box counts as zero. Example: 250 - 100 + 5 = 155, printed as
            ' "155,00". Non-numeric text in those boxes makes CDbl throw and goes to error1.
            ScontoMerceStp1 = Differenza.ToString.Substring(0, If(Differenza.ToString.IndexOf(",") < 0, Differenza.ToString.Length, Differenza.ToString.IndexOf(",") + 2))

            If UBound(Split(Differenza, ",")) = 1 Then
                If Differenza.ToString.LastIndexOf(",") = Differenza.ToString.Length - 2 Then
                    Appoggio = 10
                    Tmp1 = "0"
                ElseIf ScontoMerceStp1.LastIndexOf(",") = ScontoMerceStp1.Length - 1 Then
                    Appoggio = 20
                    Tmp1 = "00"
                Else
                    Tmp1 = ""
                End If
            Else
                Appoggio = 0
                Tmp1 = ",00"
            End If

            ' The X offset here uses the full text length of Differenza, not the truncated copy.
            e.Graphics.DrawString(Differenza & Tmp1, FontN, Brushes.Black, 700 - (Int(Differenza.ToString.Length) * 5) + Appoggio, 807)


            '-------------------------
            TotIva = DiscPercVal + DiscPercVal1 + DiscPercVal2 + DiscPercVal3

            ' TotIva sums the four bucket taxes, with the first fixed at zero above. It is printed
            ' near X 595 on Y 840.
            StpCons = TotIva.ToString.Substring(0, If(TotIva.ToString.IndexOf(",") < 0, TotIva.ToString.Length, TotIva.ToString.IndexOf(",") + 2))

            If UBound(Split(TotIva, ",")) = 1 Then
                If TotIva.ToString.LastIndexOf(",") = TotIva.ToString.Length - 2 Then
                    Appoggio = 10
                    Tmp1 = "0"
                ElseIf StpCons.LastIndexOf(",") = StpCons.Length - 1 Then
                    Appoggio = 20
                    Tmp1 = "00"
                Else
                    Tmp1 = ""
                End If
            Else
                Appoggio = 0
                Tmp1 = ",00"
            End If

            e.Graphics.DrawString(TotIva & Tmp1, FontN, Brushes.Black, 595 - (Int(StpCons.ToString.Length) * 5) + Appoggio, 840)

            '----------------------------

            ScontoMerceStp2 = Differenza + TotIva

            ' The grand total drawn near X 700 on Y 840 is the value in column 1, row 0 of
            ' DataGridView3. Only its comma count decides whether ",00" is appended.
            ScontoMerceStp2 = DataGridView3(1, 0).Value

            If UBound(Split(ScontoMerceStp2, ",")) = 1 Then
                Appoggio = 20
                Tmp1 = ""
            Else
                Appoggio = 0
                Tmp1 = ",00"
            End If

            e.Graphics.DrawString(ScontoMerceStp2 & Tmp1, FontN, Brushes.Black, 700 - (Int(ScontoMerceStp2.ToString.Length) * 5) + Appoggio, 840)

            ' The three extra amounts are printed as typed, using the same suffix rule, at fixed X
            ' 100, 250 and 430. For example, "5," prints as "5,00", "5,5" as "5,50", and an empty
            ' box as ",00".
            If UBound(Split(TextBox15.Text, ",")) = 1 Then
                If TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 2 Then
                    Appoggio = 10
                    Tmp1 = "0"
                ElseIf TextBox15.Text.LastIndexOf(",") = TextBox15.Text.Length - 1 Then
                    Appoggio = 20
                    Tmp1 = "00"
                Else
                    Tmp1 = ""
                End If
            Else
                Appoggio = 0
                Tmp1 = ",00"
            End If
            e.Graphics.DrawString(TextBox15.Text & Tmp1, FontN, Brushes.Black, 100, 840)

            If UBound(Split(TextBox16.Text, ",")) = 1 Then
                If TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 2 Then
                    Appoggio = 10
                    Tmp1 = "0"
                ElseIf TextBox16.Text.LastIndexOf(",") = TextBox16.Text.Length - 1 Then
                    Appoggio = 20
                    Tmp1 = "00"
                Else
                    Tmp1 = ""
                End If
            Else
                Appoggio = 0
                Tmp1 = ",00"
            End If
            e.Graphics.DrawString(TextBox16.Text & Tmp1, FontN, Brushes.Black, 250, 840)

            If UBound(Split(TextBox17.Text, ",")) = 1 Then
                If TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 2 Then
                    Appoggio = 10
                    Tmp1 = "0"
                ElseIf TextBox17.Text.LastIndexOf(",") = TextBox17.Text.Length - 1 Then
                    Appoggio = 20
                    Tmp1 = "00"
                Else
                    Tmp1 = ""
                End If
            Else
                Appoggio = 0
                Tmp1 = ",00"
            End If
            e.Graphics.DrawString(TextBox17.Text & Tmp1, FontN, Brushes.Black, 430, 840)

            '----------------

            e.HasMorePages = False
            ' Resets the paging fields to their start values so the next print run begins on page
            ' 1 with the first grid row.
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = 0

            For i As Integer = 0 To DataGridView1.Rows.Count - 1
                ' Each row counts as (length - 1) \ 35 + 1 lines, so long descriptions take more
                ' than one slot in the page count.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(i).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next

            ' NumPagine is the line count divided by the slots per page, plus 1, minus 0.01, then
            ' truncated. Example with 20 slots: 40 lines give Int(2.99) = 2 pages, 41 lines give
            ' Int(3.04) = 3, and 0 lines give 0.
            NumPagine = CInt(Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01)))

            RIGHEfatte = 0
            RigaI = 0
        Else
            ' Setting HasMorePages makes PrintDocument raise PrintPage again for the next page.
            ' NumPagParziale advances, while STARTC, ENDC, RIGHEfatte and RigaI keep their values
            ' for that call.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' After this line the code falls through to error1 with Err.Number at 0, so the handler
        ' block is skipped on success.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
error1:
        ' Reached either by the jump or by falling through. Only a pending error resets the paging
        ' fields, shows the message, and appends a line to Error.log in the executable's folder
        ' with the date, time, error number, Erl and description.
        If Err.Number <> 0 Then
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            RIGHEfatte = 0
            RigaI = 0
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim SavePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(SavePath, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If

        ' Reached on both the normal and the error path, so the six fonts are released whether or
        ' not the page succeeded.
        FontN1.Dispose()
        FontN.Dispose()
        FontG.Dispose()
        FontN2.Dispose()
        FontG2.Dispose()
        FontGN.Dispose()

    End Sub

End Class
