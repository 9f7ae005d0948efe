' Builds item rows in DataGridView1 from the entry fields, computes each row's gross amount, and
' adds row amounts into per-rate totals in DataGridView2 and running totals in DataGridView3.
' inserisciriga appends and fills a new last row, and aggiornatotali then reads that last row, so
' it must run after inserisciriga. aggiornatotaliMOD does the same accumulation for the selected
' row. The rate in ComboBox3 picks the DataGridView2 row by matching it against the four
' Principale.IVA texts. Each routine reports any error in a message box and appends a line to
' Error.log in the startup folder.
Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub aggiornatotali()
        On Error GoTo gestioneerrore

        ' importo is never used after it is set, but the Integer conversion on the assignment
        ' below still matters: a non-numeric rate in cell 6 raises an error there, so control
        ' jumps to gestioneerrore before any total is touched.
        Dim importo As Integer
        Dim colonna As Integer
        Dim testo As String

        ' Row 0 is also the fallback when ComboBox3 matches none of the four rate texts, so an
        ' unknown rate is added into the first rate's totals.
        colonna = 0
        importo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        testo = ComboBox3.Text

        If testo = Principale.IVA1.Text Then
            colonna = 0
        ElseIf testo = Principale.IVA2.Text Then
            colonna = 1
        ElseIf testo = Principale.IVA3.Text Then
            colonna = 2
        ElseIf testo = Principale.IVA4.Text Then
            colonna = 3
        End If
        DataGridView2.Rows(colonna).Cells(0).Value = (DataGridView2.Rows(colonna).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the cell by 1 turns its text into a number, so the addition is numeric. Cell
        ' 7 (discount) goes to column 2 and cell 8 (gross total) goes to column 3.
        DataGridView2.Rows(colonna).Cells(2).Value = DataGridView2.Rows(colonna).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(colonna).Cells(3).Value = (DataGridView2.Rows(colonna).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' DataGridView3 row 0 keeps grand totals across all rates: column 0 sums discounts and
        ' column 1 sums gross row totals.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1

        ' Only normal completion reaches this check, and Err.Number is then 0. An error jumps
        ' straight to gestioneerrore.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line is day/month/year, then " Ora:" with hour and minute (not zero-padded),
            ' then the error number, Erl, the form name and the description.
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub

        End If
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Same accumulation as aggiornatotali, but it reads DataGridView1.CurrentRow instead of the
    ''' last row, so the row the user selected is added into the totals.
    ''' </summary>
    Private Sub aggiornatotaliMOD()

        On Error GoTo gestioneerrore
        Dim importo As Integer
        Dim colonna As Integer
        Dim testo As String

        colonna = 0
        testo = ComboBox3.Text
        If testo = Principale.IVA1.Text Then
            colonna = 0
            ' Converting the matched rate text to Integer fails on non-numeric text, and the error
            ' path then skips all the totals below.
            importo = Principale.IVA1.Text
        ElseIf testo = Principale.IVA2.Text Then
            colonna = 1
            importo = Principale.IVA2.Text
        ElseIf testo = Principale.IVA3.Text Then
            colonna = 2
            importo = Principale.IVA3.Text
        ElseIf testo = Principale.IVA4.Text Then
            colonna = 3
            importo = Principale.IVA4.Text
        End If
        DataGridView2.Rows(colonna).Cells(0).Value = (DataGridView2.Rows(colonna).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
        DataGridView2.Rows(colonna).Cells(2).Value = DataGridView2.Rows(colonna).Cells(2).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView2.Rows(colonna).Cells(3).Value = (DataGridView2.Rows(colonna).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub

        End If
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If

    End Sub
    Private Sub inserisciriga()
        On Error GoTo gestioneerrore
        ' Each parsed number goes through the current culture, so with a comma decimal separator
        ' "12,5" parses as 12.5.
        Dim vuoto, importix, sconto, quantita As Double
        Dim impostoriga As Integer
        Dim totali As Object
        Dim scontomontargammax As Double
        Dim scontomontargammin As Double
        Dim stringadecimali As Object
        Dim decimali As Double
        DataGridView1.Rows.Add(1)

        ' If the price text has exactly one comma, no suffix is added. Otherwise ",00" is
        ' appended, so "12" is stored as "12,00" and "12,5" stays "12,5".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            stringadecimali = ""
        Else
            stringadecimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        Double.TryParse(TextBox12.Text, decimali)
        ' Cell 4 keeps the price at 2 decimals for display and for the quantity × price in cell 5.
        ' Cell 9 keeps 3 decimals and feeds the gross calculations below.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(decimali, 2, MidpointRounding.AwayFromZero).ToString & stringadecimali
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(decimali, 3, MidpointRounding.AwayFromZero).ToString & stringadecimali
        ' A rate of "0" is stored as the number 0, sets ARTIVA to 1 and disables ComboBox6. Any
        ' other rate text is stored as typed.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False

        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If


        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            stringadecimali = ""
        Else
            stringadecimali = ",00"
        End If
        ' Cell 7 holds the discount as a whole-row amount, and the same comma rule adds ",00". A
        ' discount of "0" becomes "0,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1.0 * TextBox14.Text & stringadecimali
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        vuoto = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            ' Tax is charged on the discounted amount, with the discount spread over the quantity.
            ' Example: price 10, quantity 2, discount 4, rate 22 gives 10 − 4/2 = 8, then 8 ×
            ' 22/100 = 1.76, then (10 + 1.76) × 2 − 4 = 19.52, which equals 16 net plus 3.52 tax.
            importix = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            sconto = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            quantita = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            impostoriga = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

            scontomontargammax = Math.Round(importix * quantita - sconto, 2, MidpointRounding.AwayFromZero)
            scontomontargammin = Math.Round(scontomontargammax * impostoriga / 100, 2, MidpointRounding.AwayFromZero)
            totali = Math.Round((importix + ((importix - (sconto / quantita)) * impostoriga) / 100) * quantita - sconto, 2, MidpointRounding.AwayFromZero)

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = totali

        Else
            ' Without a discount, the unit gross is rounded to cents first and then multiplied by
            ' the quantity. Example: price 10, rate 22, quantity 3 gives 10 + 2.2 − 0 = 12.20,
            ' then 12.20 × 3 = 36.60. The discount branch instead rounds only once, at the end.
            Double.TryParse(TextBox12.Text, decimali)

            decimali = Math.Round(decimali, 3, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(decimali + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If


        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub

        End If
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Clears the entry fields used by inserisciriga. ComboBox5 keeps its value.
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
    ''' Copies the selected row back into the entry fields and shows Button10. The early exit avoids
    ''' reading CurrentRow when the grid has no rows.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If DataGridView1.RowCount = 0 Then
            Exit Sub
        End If
        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        ' The price field is reloaded from cell 9 (3 decimals), not cell 4. Re-inserting a row
        ' therefore starts from the more precise price.
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        ' The rate is set through Text, unlike the other combo boxes. Whatever rate the row holds
        ' is therefore shown and read back by the totals routines.
        ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
        Button10.Visible = True
    End Sub
End Class
