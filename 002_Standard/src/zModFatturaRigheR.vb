' Recalculates invoice lines on a form that keeps a line grid, a per-rate summary grid and a
' totals grid in step, and handles a few input fields. MODrighe walks the lines of DataGridView1.
' For each line whose rate cell compares greater than FIVA3, it sets the rate to FIVA4, takes the
' line's old amounts off row 3 of DataGridView2 and off DataGridView3, recomputes the gross
' amount, adds the amounts back and rewrites the figures as comma-decimal text with two places. A
' runtime error ends the pass, is shown in a message box and is appended to Error.log beside the
' executable. The other handlers fill a blank TextBox24 from TextBox1, block typing into
' ComboBox2, and enable Button5 only when the line fields are complete and the amounts fit the
' quantity.
Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    Private Sub MODrighe()
        ' Rows already changed before an error keep their changes, because the handler below only
        ' reports the error and undoes nothing.
        On Error GoTo errHand
        Dim Righe As Integer
        If Me.DataGridView1.RowCount > 0 Then
            For Righe = 0 To Me.DataGridView1.RowCount - 1
                ' Only lines whose rate cell compares greater than FIVA3 are rewritten; every
                ' other line and its share of the summary is left as it is.
                If DataGridView1.Rows(Righe).Cells(6).Value.ToString > FIVA3 Then
                    Dim I As Integer
                    Dim Y As Integer
                    Dim IVARiga As Integer
                    I = 0
                    Y = 0

                    ' Row 3 of DataGridView2 receives both the removal of the line's old amounts
                    ' and the adding back of its new ones.
                    Y = 3
                    IVARiga = FIVA4
                    ' Price and quantity are read before the totals change, so text that is
                    ' not a number stops here and leaves the totals as they were.
                    Dim prezzoriga As Double = DataGridView1.Rows(Righe).Cells(4).Value
                    Dim quantitariga As Double = DataGridView1.Rows(Righe).Cells(1).Value
                    'IMPONIBILE
                    DataGridView2.Rows(Y).Cells(0).Value = Math.Round(DataGridView2.Rows(Y).Cells(0).Value - DataGridView1.Rows(Righe).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(Y).Cells(2).Value = Math.Round(DataGridView2.Rows(Y).Cells(2).Value - DataGridView1.Rows(Righe).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    'IVA
                    DataGridView2.Rows(Y).Cells(3).Value = Math.Round(DataGridView2.Rows(Y).Cells(3).Value - DataGridView1.Rows(Righe).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    'TOTALE
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(Righe).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(Righe).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    Dim TextPosition As String
                    Dim TextPosition2 As String
                    Dim TextPosition3 As String
                    Dim TextPosition4 As String
                    Dim Appoggio As String

                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        TextPosition = ""
                    Else
                        TextPosition = ",00"
                    End If

                    ' The new rate has to be stored before the branch below, because the
                    ' no-discount formula reads the rate back from cell 6.
                    DataGridView1.Rows(Righe).Cells(6).Value = FIVA4

                    ' A non-zero discount in cell 7 is spread over the quantity before tax is
                    ' applied; with a zero discount the simpler per-unit formula in the else
                    ' branch is used.
                    If DataGridView1.Rows(Righe).Cells(7).Value <> 0 Then
                        Dim PREZZODIVALOREIVA As Double
                        Dim SCONTOVALOREIVA As Double
                        Dim PREZZOQ As Double
                        Dim IVA As Integer
                        Dim TOTALESCONTOTOT As Double
                        Dim VALORESCONTOTOT As Double
                        Dim PREZZOLORDOTOT As Object

                        PREZZODIVALOREIVA = DataGridView1.Rows(Righe).Cells(4).Value
                        SCONTOVALOREIVA = DataGridView1.Rows(Righe).Cells(7).Value
                        PREZZOQ = DataGridView1.Rows(Righe).Cells(1).Value
                        IVA = FIVA4
                        TOTALESCONTOTOT = Math.Round(PREZZODIVALOREIVA * PREZZOQ - SCONTOVALOREIVA, 2, MidpointRounding.AwayFromZero)
                        VALORESCONTOTOT = Math.Round(TOTALESCONTOTOT * IVA / 100, 2, MidpointRounding.AwayFromZero)
                        ' Worked example: price 10, quantity 2, discount 5, rate 22 gives (10 +
                        ' (10 − 5/2) × 22/100) × 2 − 5 = (10 + 1.65) × 2 − 5 = 18.3, which is the
                        ' 15 discounted taxable amount plus 3.3 tax.
                        PREZZOLORDOTOT = Math.Round(((PREZZODIVALOREIVA + ((PREZZODIVALOREIVA - SCONTOVALOREIVA / PREZZOQ) * IVA / 100)) * PREZZOQ) - SCONTOVALOREIVA, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(Righe).Cells(8).Value = PREZZOLORDOTOT
                    Else
                        ' Without a discount, tax is added to the unit price and the result is
                        ' rounded before it is multiplied by the quantity, so rounding happens per
                        ' unit. For example, price 10, rate 22, quantity 3 gives 12.2 × 3 = 36.6.
                        DataGridView1.Rows(Righe).Cells(8).Value = Math.Round(Math.Round((DataGridView1.Rows(Righe).Cells(4).Value + ((DataGridView1.Rows(Righe).Cells(4).Value * (DataGridView1.Rows(Righe).Cells(6).Value / 100))) - DataGridView1.Rows(Righe).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(Righe).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
                    End If
                    ' The line's amounts, with the new gross in cell 8, are now added back to row
                    ' 3 of the summary and to the two totals.
                    DataGridView2.Rows(Y).Cells(0).Value = (DataGridView2.Rows(Y).Cells(0).Value + DataGridView1.Rows(Righe).Cells(5).Value) * 1
                    DataGridView2.Rows(Y).Cells(2).Value = DataGridView2.Rows(Y).Cells(2).Value + (DataGridView1.Rows(Righe).Cells(7).Value * 1)
                    DataGridView2.Rows(Y).Cells(3).Value = (DataGridView2.Rows(Y).Cells(3).Value + DataGridView1.Rows(Righe).Cells(8).Value) * 1
                    'TOTALE
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(Righe).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(Righe).Cells(8).Value * 1)
                    'PREZZO UNITARIO
                    TextPosition = ""
                    ' Each amount is stored back as text with two decimals after a comma. "12,5"
                    ' gets "0", "12," gets "00", "12" gets ",00", and a value that already has two
                    ' or more decimals is left as it is; the comma is treated as the decimal
                    ' separator.
                    Appoggio = DataGridView1.Rows(Righe).Cells(4).Value
                    If UBound(Split(Appoggio, ",")) = 1 Then
                        If Appoggio.LastIndexOf(",") = Appoggio.Length - 2 Then
                            TextPosition = "0"
                        ElseIf Appoggio.LastIndexOf(",") = Appoggio.Length - 1 Then
                            TextPosition = "00"
                        Else
                            TextPosition = ""
                        End If
                    Else
                        TextPosition = ",00"
                    End If
                    DataGridView1.Rows(Righe).Cells(4).Value = Appoggio & TextPosition
                    'IMPORTO
                    Dim Appoggio2 As String
                    ' The amount in cell 5 gets the same two-decimal padding as the unit price.
                    Appoggio2 = DataGridView1.Rows(Righe).Cells(5).Value
                    TextPosition2 = ""
                    If UBound(Split(Appoggio2, ",")) = 1 Then
                        If Appoggio2.LastIndexOf(",") = Appoggio2.Length - 2 Then
                            TextPosition2 = "0"
                        ElseIf Appoggio2.LastIndexOf(",") = Appoggio2.Length - 1 Then
                            TextPosition2 = "00"
                        Else
                            TextPosition2 = ""
                        End If
                    Else
                        TextPosition2 = ",00"
                    End If
                    DataGridView1.Rows(Righe).Cells(5).Value = Appoggio2 & TextPosition2

                    'SCONTO
                    Dim Appoggio3 As String
                    ' The discount in cell 7 is padded the same way after its numeric value has
                    ' already been used in the totals above.
                    Appoggio3 = DataGridView1.Rows(Righe).Cells(7).Value
                    TextPosition3 = ""
                    If UBound(Split(Appoggio3, ",")) = 1 Then
                        If Appoggio3.LastIndexOf(",") = Appoggio3.Length - 2 Then
                            TextPosition3 = "0"
                        ElseIf Appoggio3.LastIndexOf(",") = Appoggio3.Length - 1 Then
                            TextPosition3 = "00"
                        Else
                            TextPosition3 = ""
                        End If
                    Else
                        TextPosition3 = ",00"
                    End If
                    DataGridView1.Rows(Righe).Cells(7).Value = Appoggio3 & TextPosition3
                    Dim Appoggio4 As String
                    ' The gross just computed in cell 8 is padded last, after its numeric value
                    ' has been added to the totals, so turning it into text does not change this
                    ' pass's sums.
                    Appoggio4 = DataGridView1.Rows(Righe).Cells(8).Value
                    TextPosition4 = ""
                    If UBound(Split(Appoggio4, ",")) = 1 Then
                        If Appoggio4.LastIndexOf(",") = Appoggio4.Length - 2 Then
                            TextPosition4 = "0"
                        ElseIf Appoggio4.LastIndexOf(",") = Appoggio4.Length - 1 Then
                            TextPosition4 = "00"
                        Else
                            TextPosition4 = ""
                        End If
                    Else
                        TextPosition4 = ",00"
                    End If
                    DataGridView1.Rows(Righe).Cells(8).Value = Appoggio4 & TextPosition4
                    Dim appoggio5 As String
                    appoggio5 = ""
                    'TOTALE PANNELLO
                    Dim TextPosition5 As String
                    ' Rows 0 to 3 of the summary grid are all reformatted, not only row 3, in
                    ' columns 0, 2 and 3; column 1 is skipped and keeps whatever it holds.
                    For I = 0 To 3
                        For Y = 0 To 3

                            If Y <> 1 Then
                                appoggio5 = DataGridView2.Rows(I).Cells(Y).Value
                                TextPosition5 = ""
                                If UBound(Split(appoggio5, ",")) = 1 Then
                                    If appoggio5.LastIndexOf(",") = appoggio5.Length - 2 Then
                                        TextPosition5 = "0"
                                    ElseIf appoggio5.LastIndexOf(",") = appoggio5.Length - 1 Then
                                        TextPosition5 = "00"
                                    Else
                                        TextPosition5 = ""
                                    End If
                                Else
                                    TextPosition5 = ",00"
                                End If
                                DataGridView2.Rows(I).Cells(Y).Value = appoggio5 & TextPosition5
                            End If
                        Next
                    Next
                    appoggio5 = ""
                    ' Both cells of the totals grid get the same padding once their sums have been
                    ' updated.
                    For Y = 0 To 1
                        appoggio5 = DataGridView3.Rows(0).Cells(Y).Value
                        TextPosition5 = ""
                        If UBound(Split(appoggio5, ",")) = 1 Then
                            If appoggio5.LastIndexOf(",") = appoggio5.Length - 2 Then
                                TextPosition5 = "0"
                            ElseIf appoggio5.LastIndexOf(",") = appoggio5.Length - 1 Then
                                TextPosition5 = "00"
                            Else
                                TextPosition5 = ""
                            End If
                        Else
                            TextPosition5 = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(Y).Value = appoggio5 & TextPosition5
                    Next
                End If

            Next
        End If
' Control also reaches this label when the loop finishes normally; Err.Number is then 0 and
' nothing is reported.
errHand:
        If Err.Number <> 0 Then
            Dim errName As String
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            errName = Application.StartupPath & "\Error.log"
            ' The entry is appended to Error.log in the application's startup folder, which is
            ' created if absent. It records the day/month/year and hour:minute, the error number,
            ' Err.Erl, the form name and the error description.
            System.IO.File.AppendAllText(errName, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress
    End Sub
    Private Sub TextBox24_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Leave
        ' A field holding only spaces counts as blank here and is replaced entirely by TextBox1's
        ' text.
        If TextBox24.Text.TrimEnd(" "c) = "" Then
            TextBox24.Text = TextBox1.Text
        End If
    End Sub
    Private Sub TextBox24_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged
    End Sub
    Private Sub ComboBox2_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' Marking each key press as handled stops typed characters from reaching the combo box, so
        ' typing cannot change its text.
        e.Handled = True
    End Sub
    Private Sub ComboBox2_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Text that does not convert in the quantity or either amount field keeps the button disabled.
        On Error Resume Next
        Dim dip1 As Double
        Dim dip2 As Double
        Dim dip3 As Double
        ' And does not short-circuit, so all three parses always run. A failed parse leaves its
        ' variable at 0, but it also makes Convertiti false, which by itself keeps the button
        ' disabled.
        Dim Convertiti As Boolean = Double.TryParse(TextBox14.Text, dip1) And Double.TryParse(TextBox12.Text, dip2) And Double.TryParse(TextBox10.Text, dip3)
        ' The button is enabled only when all six fields are filled and the TextBox14 value is not
        ' greater than the TextBox12 value times the TextBox10 quantity, or when TextBox12 is
        ' negative. For example, 90 against 40 × 2 disables it, while 70 against 40 × 2 enables it.
        If Convertiti And TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (Not (dip1 > dip2 * dip3) Or dip2 < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
End Class
