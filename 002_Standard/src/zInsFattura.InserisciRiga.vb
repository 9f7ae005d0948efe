' Keeps the invoice line grid DataGridView1 and its totals in step as lines are added, reloaded or
' removed. inserisciriga builds a line from the editor controls: the quantity (column 1) times the
' price gives column 5, and the rate-inclusive total goes in column 8. aggiornatotali then adds
' the last line to the per-rate summary in DataGridView2 and to the grand totals in DataGridView3,
' and aggiornatotaliMOD does the same for the current row. Clicking a line copies it back into the
' editor, and a confirmed right-click subtracts it from both summaries before removing it. Errors
' caught by On Error show a message box and are appended to Error.log in the application folder.
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System.IO
Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills column 2, which the delete prompt shows as the line's description.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Adds the last row of DataGridView1 to the totals, so it must run after that row's columns 5,
    ''' 7 and 8 are filled, as inserisciriga does. The summary row comes from ComboBox3, not from
    ''' the row's column 6, so the editor must still show that line's rate.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errHandler
        Dim tr, ivaind As Integer
        ivaind = 0
        tr = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        ' The rate text is compared with the four Principale.IVA texts, giving rows 0 to 3. If
        ' none matches, ivaind stays 0 and the amounts go to the first summary row.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                ivaind = 0
            Case Principale.IVA2.Text
                ivaind = 1
            Case Principale.IVA3.Text
                ivaind = 2
            Case Principale.IVA4.Text
                ivaind = 3
        End Select
        DataGridView2.Rows(ivaind).Cells(0).Value = (DataGridView2.Rows(ivaind).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the late-bound cell value by 1 makes it a number, so the + adds instead of
        ' joining two strings.
        DataGridView2.Rows(ivaind).Cells(2).Value = DataGridView2.Rows(ivaind).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(ivaind).Cells(3).Value = (DataGridView2.Rows(ivaind).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' Row 0 of DataGridView3 holds the grand totals: column 0 sums the discounts and column 1
        ' sums the rate-inclusive line totals.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
' Also reached on normal completion, where Err.Number is 0 and nothing is reported.
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim mydocpath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(mydocpath, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Applies the same totals update as aggiornatotali, but to the current row, which suits a line
    ''' picked in the grid. If there is no current row, reading its index raises an error that goes
    ''' to errHandler.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errHandler
        Dim tr, ivaind As Integer
        ivaind = 0
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                ivaind = 0
                tr = Principale.IVA1.Text
            Case Principale.IVA2.Text
                ivaind = 1
                tr = Principale.IVA2.Text
            Case Principale.IVA3.Text
                ivaind = 2
                tr = Principale.IVA3.Text
            Case Principale.IVA4.Text
                ivaind = 3
                tr = Principale.IVA4.Text
        End Select
        DataGridView2.Rows(ivaind).Cells(0).Value = (DataGridView2.Rows(ivaind).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
        DataGridView2.Rows(ivaind).Cells(2).Value = DataGridView2.Rows(ivaind).Cells(2).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView2.Rows(ivaind).Cells(3).Value = (DataGridView2.Rows(ivaind).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim mydocpath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(mydocpath, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Appends one line to DataGridView1 and computes its amounts but does not touch the totals.
    ''' Amounts are stored as text and converted by late binding each time they are read, so the
    ''' comma must be the current culture's decimal separator.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errHandler
        Dim deci, i1, i2, i3, valoreimp As Double
        Dim devi As Object
        Dim aliq, ivid As Integer
        DataGridView1.Rows.Add(1)
        Dim vettdec() As String
        ' A price with exactly one comma splits into two parts (UBound 1) and gets no suffix;
        ' otherwise ",00" is appended. For example, "12" becomes "12,00" in columns 4 and 9, while
        ' "12,5" stays "12,5".
        vettdec = Split(TextBox12.Text, ",")
        If UBound(vettdec) = 1 Then
            devi = ""
        Else
            devi = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        ' If parsing fails, deci is left at 0, so non-numeric price text gives a zero price
        ' instead of an error.
        Double.TryParse(TextBox12.Text, deci)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(CDbl(deci), 2, MidpointRounding.AwayFromZero).ToString & devi
        ' Column 9 keeps the price to three decimals for the rate calculation, while column 4
        ' holds the two-decimal price.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(CDbl(deci), 3, MidpointRounding.AwayFromZero).ToString & devi
        ' A rate of "0" or non-numeric text stores 0, sets ARTIVA to 1 and disables ComboBox6.
        If (ComboBox3.Text = "0" Or Not IsNumeric(ComboBox3.Text)) Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        vettdec = Split(TextBox14.Text, ",")
        If UBound(vettdec) = 1 Then
            devi = ""
        Else
            devi = ",00"
        End If
        ' The discount is converted to a number first and then joined with devi, because & binds
        ' more loosely than *. Empty or non-numeric text raises a conversion error here, after the
        ' row has already been added.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & devi
        ' Quantity times the two-decimal price, for example 3 × "10,26" = 30,78.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        i1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            valoreimp = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            i3 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            i2 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            aliq = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            Dim nocel As Double = Math.Round(valoreimp * i2 - i3, 2, MidpointRounding.AwayFromZero)
            Dim noiva As Double = Math.Round((nocel * aliq / 100), 2, MidpointRounding.AwayFromZero)
            ' The rate applies to the price less each unit's share of the discount, and the
            ' discount itself is taken once off the total. For price 10, quantity 2, discount 4
            ' and rate 22: (10 + (10 − 2) × 0,22) × 2 − 4 = 11,76 × 2 − 4 = 19,52.
            Dim valoreimpu As Object = Math.Round((valoreimp + (valoreimp - (i3 / i2)) * aliq / 100) * i2 - i3, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = valoreimpu
        Else
            ' With no discount, the rate-inclusive unit price is rounded to two decimals before it
            ' is multiplied by the quantity. For example, 10,255 at rate 22 gives 12,5111, which
            ' rounds to 12,51; times 3 that is 37,53.
            Double.TryParse(TextBox12.Text, deci)
            deci = Math.Round(deci, 3, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((deci + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim mydocpath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(mydocpath, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Empties the editor fields for the next line, but ComboBox5 keeps its text.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub
    ''' <summary>
    ''' Loads the current row back into the editor and shows Button10. An empty cell is loaded
    ''' as empty text.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value)
            TextBox10.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)
            ComboBox5.SelectedItem = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value)
            TextBox11.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value)
            ' The price is reloaded from column 9, so the three-decimal value is what
            ' inserisciriga would parse again.
            TextBox12.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value)
            ComboBox3.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value)
            TextBox14.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
            Button10.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' A right-click on a non-empty grid asks before deleting the current line. The summary row is
    ''' chosen from the line's own column 6 text and falls back to row 0 when none of the four texts
    ''' matches.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errHandler
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo) = vbYes Then
                Dim ivaind, tot As Integer
                ivaind = 0
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        ivaind = 0
                        tot = Principale.IVA1.Text
                    Case Principale.IVA2.Text
                        ivaind = 1
                        tot = Principale.IVA2.Text
                    Case Principale.IVA3.Text
                        ivaind = 2
                        tot = Principale.IVA3.Text
                    Case Principale.IVA4.Text
                        ivaind = 3
                        tot = Principale.IVA4.Text
                End Select
                ' Each subtraction is rounded to two decimals, away from zero, so floating-point
                ' remainders do not build up in the totals.
                DataGridView2.Rows(ivaind).Cells(0).Value = Math.Round(DataGridView2.Rows(ivaind).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(ivaind).Cells(2).Value = Math.Round(DataGridView2.Rows(ivaind).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(ivaind).Cells(3).Value = Math.Round(DataGridView2.Rows(ivaind).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                ' The row is removed only after the subtractions above have read its cells.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' With no lines left, every total is reset to "0,00" text, which clears any
                ' rounding leftovers, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    Dim n As Integer
                    For n = 0 To 3
                        DataGridView2.Rows(n).Cells(0).Value = "0,00"
                        DataGridView2.Rows(n).Cells(2).Value = "0,00"
                        DataGridView2.Rows(n).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button10 is hidden whether or not the deletion was confirmed.
            Button10.Visible = False
        End If
        ' controlloartiva runs on every mouse press with any button, and sistemadecimaliMOD runs
        ' only while lines remain.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim mydocpath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(mydocpath, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
