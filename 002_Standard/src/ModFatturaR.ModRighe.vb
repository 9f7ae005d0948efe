' Recalculates invoice lines whose rate in column 6 is above FIVA3, moves them to the rate FIVA4
' and keeps the summary grids in step; a few handlers also guard input fields. For each such line,
' MODrighe first takes the line's old amounts out of row 3 of DataGridView2 and row 0 of
' DataGridView3. It then recomputes column 8 and adds the new amounts back, so the summaries stay
' consistent only if both halves run. Every amount it touches is then rewritten as text with two
' decimals after a comma. The remaining handlers fill TextBox24 from TextBox1 when it is left
' blank, block typing in ComboBox2, and decide whether Button5 is enabled when ComboBox2's
' selection changes.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.IO
Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works through DataGridView1 one row at a time. DataGridView2 must hold at least four rows
    ''' and DataGridView3 at least one, or the first matching line raises an error that the handler
    ''' at the end reports. Lines whose rate is at or below FIVA3 are left untouched.
    ''' </summary>
    Private Sub MODrighe()
        ' Any runtime error jumps to Errore and ends the sub, so lines processed before it keep
        ' their new values and later lines are not visited.
        On Error GoTo Errore
        If DataGridView1.RowCount > 0 Then
            Dim DiffeReb As String
            Dim Diffeb As String
            Dim DiffeC As String
            Dim DiffeA As String

            For RD = 0 To DataGridView1.RowCount - 1
                ' The rate is converted through its text, so an empty cell or non-numeric text in
                ' column 6 raises an error here and stops the loop.
                If CDbl(DataGridView1.Rows(RD).Cells(6).Value.ToString) > FIVA3 Then
                    Dim IVForfe As Object
                    Dim cai As Integer
                    Dim QTA As Double
                    Dim NUMAc As Integer
                    Dim PrezzoTOTAL As Double
                    Dim PrezzoTOTALXPeriod As Double
                    Dim IVAT As Double
                    Dim qtavz As Object
                    cai = 0
                    ' Row 3 of DataGridView2 is the only summary row whose figures change; rows 0
                    ' to 2 are only reformatted further down.
                    cai = 3
                    NUMAc = FIVA4
                    ' Price and quantity are read before the totals change, so text that is
                    ' not a number stops here and leaves the totals as they were.
                    Dim prezzoriga As Double = DataGridView1.Rows(RD).Cells(4).Value
                    Dim quantitariga As Double = DataGridView1.Rows(RD).Cells(1).Value
                    ' The line's old column 5, 7 and 8 amounts come off the summaries here and are
                    ' added back after column 8 is recomputed, so each total moves by the change
                    ' in the line.
                    DataGridView2.Rows(cai).Cells(0).Value = Math.Round(DataGridView2.Rows(cai).Cells(0).Value - DataGridView1.Rows(RD).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(cai).Cells(2).Value = Math.Round(DataGridView2.Rows(cai).Cells(2).Value - DataGridView1.Rows(RD).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(cai).Cells(3).Value = Math.Round(DataGridView2.Rows(cai).Cells(3).Value - DataGridView1.Rows(RD).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(RD).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(RD).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        IVForfe = ""
                    Else
                        IVForfe = ",00"
                    End If
                    ' The rate is set before the recalculation, so both branches below use FIVA4
                    ' rather than the line's old rate.
                    DataGridView1.Rows(RD).Cells(6).Value = FIVA4
                    ' A non-zero column 7 is spread over the quantity, and tax applies only to the
                    ' unit price less that share. For example, with price 10, quantity 2, column 7
                    ' at 4 and rate 22: 4/2 = 2 per unit, (10 + 8 × 22/100) × 2 = 23,52, and minus
                    ' 4 that gives 19,52 in column 8.
                    If DataGridView1.Rows(RD).Cells(7).Value <> 0 Then
                        Dim PrezzoUnitario_TMP As Double
                        PrezzoUnitario_TMP = CDbl(DataGridView1.Rows(RD).Cells(4).Value)
                        'Prezzo per la quantità!
                        PrezzoTOTAL = CDbl(DataGridView1.Rows(RD).Cells(7).Value)
                        QTA = CDbl(DataGridView1.Rows(RD).Cells(1).Value)
                        NUMAc = FIVA4
                        'Totale senza IVA
                        PrezzoTOTALXPeriod = System.Math.Round(((PrezzoUnitario_TMP * QTA) - PrezzoTOTAL), 2, MidpointRounding.AwayFromZero)
                        'Calcolo IVA
                        IVAT = System.Math.Round(PrezzoTOTALXPeriod * NUMAc / 100, 2, MidpointRounding.AwayFromZero)
                        'Totale Litro IVACOMPRESA
                        'Quantita Per Il Prezzo + IVA
                        qtavz = Math.Round(((PrezzoUnitario_TMP + (PrezzoUnitario_TMP - (PrezzoTOTAL / QTA)) * NUMAc / 100) * QTA) - PrezzoTOTAL, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(RD).Cells(8).Value = qtavz
                    Else
                        ' With column 7 at zero, the unit price plus tax is rounded to two
                        ' decimals before it is multiplied by the quantity, then rounded again;
                        ' price 10, quantity 3 and rate 22 give 12,20 × 3 = 36,60.
                        DataGridView1.Rows(RD).Cells(8).Value = Math.Round(Math.Round(((DataGridView1.Rows(RD).Cells(4).Value + ((DataGridView1.Rows(RD).Cells(4).Value) * (DataGridView1.Rows(RD).Cells(6).Value / 100))) - DataGridView1.Rows(RD).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(RD).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
                    End If
                    DataGridView2.Rows(cai).Cells(0).Value = (DataGridView2.Rows(cai).Cells(0).Value + DataGridView1.Rows(RD).Cells(5).Value) * 1
                    DataGridView2.Rows(cai).Cells(2).Value = (DataGridView2.Rows(cai).Cells(2).Value + (DataGridView1.Rows(RD).Cells(7).Value * 1))
                    DataGridView2.Rows(cai).Cells(3).Value = (DataGridView2.Rows(cai).Cells(3).Value + DataGridView1.Rows(RD).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(RD).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(RD).Cells(8).Value * 1)
                    IVForfe = ""
                    DiffeReb = CStr(DataGridView1.Rows(RD).Cells(4).Value)
                    ' Pads the text to two decimals after a comma: "12,5" gets "0", "12," gets
                    ' "00", "12" gets ",00", and two or more decimals are left as they are. Text
                    ' with no comma, or with more than one, gets ",00", so the padding relies on
                    ' CStr producing a comma decimal separator under the current culture.
                    If UBound(Split(DiffeReb, ",")) = 1 Then
                        If DiffeReb.LastIndexOf(",") = DiffeReb.Length - 2 Then
                            IVForfe = "0"
                        ElseIf DiffeReb.LastIndexOf(",") = DiffeReb.Length - 1 Then
                            IVForfe = "00"
                        Else
                            IVForfe = ""
                        End If
                    Else
                        IVForfe = ",00"
                    End If
                    DataGridView1.Rows(RD).Cells(4).Value = DiffeReb & IVForfe
                    ' The same padding is repeated for columns 5, 7 and 8, so after this point
                    ' those cells hold strings rather than numbers.
                    Diffeb = CStr(DataGridView1.Rows(RD).Cells(5).Value)
                    IVForfe = ""
                    If UBound(Split(Diffeb, ",")) = 1 Then
                        If Diffeb.LastIndexOf(",") = Diffeb.Length - 2 Then
                            IVForfe = "0"
                        ElseIf Diffeb.LastIndexOf(",") = Diffeb.Length - 1 Then
                            IVForfe = "00"
                        Else
                            IVForfe = ""
                        End If
                    Else
                        IVForfe = ",00"
                    End If
                    DataGridView1.Rows(RD).Cells(5).Value = Diffeb & IVForfe
                    DiffeC = CStr(DataGridView1.Rows(RD).Cells(7).Value)
                    IVForfe = ""
                    If UBound(Split(DiffeC, ",")) = 1 Then
                        If DiffeC.LastIndexOf(",") = DiffeC.Length - 2 Then
                            IVForfe = "0"
                        ElseIf DiffeC.LastIndexOf(",") = DiffeC.Length - 1 Then
                            IVForfe = "00"
                        Else
                            IVForfe = ""
                        End If
                    Else
                        IVForfe = ",00"
                    End If
                    DataGridView1.Rows(RD).Cells(7).Value = DiffeC & IVForfe
                    DiffeA = CStr(DataGridView1.Rows(RD).Cells(8).Value)
                    IVForfe = ""
                    If UBound(Split(DiffeA, ",")) = 1 Then
                        If DiffeA.LastIndexOf(",") = DiffeA.Length - 2 Then
                            IVForfe = "0"
                        ElseIf DiffeA.LastIndexOf(",") = DiffeA.Length - 1 Then
                            IVForfe = "00"
                        Else
                            IVForfe = ""
                        End If
                    Else
                        IVForfe = ",00"
                    End If
                    DataGridView1.Rows(RD).Cells(8).Value = DiffeA & IVForfe
                    Dim RIGA As Integer
                    Dim Collona As Integer
                    Dim STRINGOO As String = ""
                    ' All four summary rows of DataGridView2 are reformatted on every matching
                    ' line; column 1 is skipped, and it is neither changed nor padded here.
                    For RIGA = 0 To 3
                        For Collona = 0 To 3
                            If Collona <> 1 Then
                                STRINGOO = CStr(DataGridView2.Rows(RIGA).Cells(Collona).Value)
                                IVForfe = ""
                                If UBound(Split(STRINGOO, ",")) = 1 Then
                                    If STRINGOO.LastIndexOf(",") = STRINGOO.Length - 2 Then
                                        IVForfe = "0"
                                    ElseIf STRINGOO.LastIndexOf(",") = STRINGOO.Length - 1 Then
                                        IVForfe = "00"
                                    Else
                                        IVForfe = ""
                                    End If
                                Else
                                    IVForfe = ",00"
                                End If
                                DataGridView2.Rows(RIGA).Cells(Collona).Value = STRINGOO & IVForfe
                            End If
                        Next
                    Next
                    STRINGOO = ""
                    ' Both totals cells of DataGridView3 get the same padding.
                    For Collona = 0 To 1
                        STRINGOO = CStr(DataGridView3.Rows(0).Cells(Collona).Value)
                        IVForfe = ""
                        If UBound(Split(STRINGOO, ",")) = 1 Then
                            If STRINGOO.LastIndexOf(",") = STRINGOO.Length - 2 Then
                                IVForfe = "0"
                            ElseIf STRINGOO.LastIndexOf(",") = STRINGOO.Length - 1 Then
                                IVForfe = "00"
                            Else
                                IVForfe = ""
                            End If
                        Else
                            IVForfe = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(Collona).Value = (STRINGOO & IVForfe)
                    Next
                End If
            Next
        End If
' This label is reached both after a normal run and after an error, so Err.Number tells the two
' apart. On error the user sees a message, and a line with the date, error number and description
' is appended to Error.log in the application's startup folder.
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
    End Sub

    Private Sub TextBox24_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Leave
        ' TrimEnd removes only trailing spaces, so a field made only of spaces counts as empty and
        ' is replaced with TextBox1's text, while tabs or other whitespace are kept.
        If TextBox24.Text.TrimEnd(" ") = "" Then
            TextBox24.Text = TextBox1.Text
        End If
    End Sub

    Private Sub TextBox24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged
    End Sub

    Private Sub ComboBox2_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' Marking every key press as handled stops typed characters, so ComboBox2 changes only
        ' when an item is chosen.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Errors raised in this handler are skipped silently rather than reported.
        On Error Resume Next
        ' Text that does not convert in the quantity or either amount field keeps the button disabled.
        Dim bb As Double
        Dim BBB As Double
        Dim QTA As Double
        ' And, rather than AndAlso, runs all three parses even when one fails, and a failed parse
        ' leaves its variable at 0. TryParse follows the current culture, so the decimal separator
        ' it accepts is the culture's own.
        Dim Convertiti As Boolean = Double.TryParse(TextBox14.Text, bb) And Double.TryParse(TextBox12.Text, BBB) And Double.TryParse(TextBox10.Text, QTA)
        ' The button is enabled only when all six fields are filled and TextBox14 does not exceed
        ' TextBox12 times TextBox10, unless TextBox12 is negative. For example, 60 against 50 × 2
        ' enables it and 110 against 50 × 2 disables it.
        If Convertiti And (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (bb <= BBB * QTA Or BBB < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
End Class
