' Builds line rows in DataGridView1 from the input controls and keeps running totals in
' DataGridView2 and DataGridView3. inserisciriga fills columns 0–9 of a new row: 1 is the
' quantity, 4 and 9 the unit price at 2 and 3 decimals, 5 quantity times price, 6 the percentage
' rate, 7 the discount and 8 the rate-inclusive total. aggiornatotaliMOD reads columns 5, 7 and 8
' of the current row and adds them to the totals, so it must run while the row to count is
' selected. DataGridView1_CellClick copies a row back into the inputs and cancellariga clears
' them. Any runtime error is shown in a message box and appended to Error.log in the startup
' folder.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.IO

Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the current row's amounts to the totals row of its rate and to the single overall
    ''' totals row, without subtracting anything first, so each row must be added only once.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Err_Renamed
        Dim aliquota As Integer, indexIVA As Integer
        indexIVA = 0
        ' Each option is compared in turn with the four rates on Principale and the first match
        ' wins; if none matches, indexIVA stays 0, so the amounts go into the first totals row.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                indexIVA = 0
                aliquota = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                indexIVA = 1
                aliquota = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                indexIVA = 2
                aliquota = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                indexIVA = 3
                aliquota = CInt(Principale.IVA4.Text)
        End Select
        DataGridView2.Rows(indexIVA).Cells(0).Value = (DataGridView2.Rows(indexIVA).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
        ' Multiplying the row value by 1 makes it a number, so + adds to the running total instead
        ' of joining text.
        DataGridView2.Rows(indexIVA).Cells(2).Value = DataGridView2.Rows(indexIVA).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView2.Rows(indexIVA).Cells(3).Value = (DataGridView2.Rows(indexIVA).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1

        ' The overall totals take only the discount and the rate-inclusive total; the subtotal
        ' from column 5 goes only into the per-rate rows.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText((Application.StartupPath & "\Error.log"), DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
Exit_Here:
        Exit Sub
' Reached through On Error GoTo; the user sees the error number, and the log line records the
' date, hour:minute, error number, Erl and description.
Err_Renamed:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText((Application.StartupPath & "\Error.log"), DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
            ' Err.Number is 0 on this path, so control leaves through Exit_Here without a message
            ' or log entry.
            Resume Exit_Here
        End If
    End Sub

    ''' <summary>
    ''' Appends a row before reading any input, so on an error the new row stays in the grid holding
    ''' whatever was written before the failure.
    ''' </summary>
    Private Sub inserisciriga()

        On Error GoTo Err_Renamed
        DataGridView1.Rows.Add(1)
        Dim divisorevirgola As String, preunitario As Double, qta As Double
        Dim ivaaliquota As Integer, ivavalore As Double, sommarighe As Double
        If Not IsNumeric(TextBox14.Text) Then TextBox14.Text = "0"
        Dim moltiplicaA As Double, moltiplicaB As Double, moltiplicaC
        ' Appends ",00" when the price text does not contain exactly one comma; "12" is shown as
        ' "12,00" and "12,5" gets no suffix.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            divisorevirgola = ""
        Else
            divisorevirgola = ",00"
        End If
        DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(3).Value = TextBox11.Text
        ' If the text does not parse, TryParse leaves preunitario at 0, so both price columns show
        ' 0.
        Double.TryParse(TextBox12.Text, preunitario)
        DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(4).Value = Round(preunitario, 2, MidpointRounding.AwayFromZero).ToString & divisorevirgola
        DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(9).Value = Round(preunitario, 3, MidpointRounding.AwayFromZero).ToString & divisorevirgola
        ' A rate of "0" stores 0 in the rate column, sets ARTIVA to 1 and turns off ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            divisorevirgola = ""
        Else
            divisorevirgola = ",00"
        End If
        ' Multiplying by 1 turns the discount text into a number; an empty or non-numeric discount
        ' was set to 0 above.
        DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(7).Value = (1 * TextBox14.Text) & divisorevirgola
        ' Column 5 is quantity times the 2-decimal price and comes before any discount or rate.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        sommarighe = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            preunitario = DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(9).Value
            ivavalore = DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(7).Value
            qta = DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(1).Value
            ivaaliquota = DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(6).Value
            ' The discount is a fixed amount for the whole line, not a per-unit or percentage
            ' value.
            moltiplicaA = Round(preunitario * qta - ivavalore, 2, MidpointRounding.AwayFromZero)
            moltiplicaB = Round(moltiplicaA * ivaaliquota / 100, 2, MidpointRounding.AwayFromZero)
            ' Spreads the discount over the units, applies the rate to each discounted unit price,
            ' then takes the discount off the whole line. With price 10, quantity 2, discount 4
            ' and rate 22: 10 − 4/2 = 8, and 8 × 22/100 = 1,76. Then (10 + 1,76) × 2 − 4 = 19,52,
            ' which equals the net 16 plus 3,52.
            moltiplicaC = Round(((preunitario + ((preunitario - (ivavalore / qta)) * ivaaliquota / 100)) * qta - ivavalore), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(8).Value = moltiplicaC
        Else
            ' With no discount, the price is parsed again from TextBox12 and rounded to 3
            ' decimals, matching column 9.
            Double.TryParse(TextBox12.Text, preunitario)
            preunitario = Round(preunitario, 3, MidpointRounding.AwayFromZero)
            ' Rounds the rate-inclusive unit price to cents before multiplying by the quantity.
            ' With price 0,333, rate 22 and quantity 3, the unit price becomes 0,40626, rounded to
            ' 0,41, giving 1,23.
            DataGridView1.Rows((DataGridView1.Rows.Count) - 1).Cells(8).Value = Round(Round((preunitario + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText((Application.StartupPath & "\Error.log"), DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
Exit_Here:
        Exit Sub
Err_Renamed:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText((Application.StartupPath & "\Error.log"), DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
            Resume Exit_Here
        End If
    End Sub
    ''' <summary>
    ''' Empties the line inputs for the next entry; ComboBox5 and the grids keep their values.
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
    ''' Only runs when the grid has rows; it loads the clicked row into the line inputs and shows
    ''' Button10.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            ' The price comes from column 9 (3 decimals) rather than column 4, so reloading a row
            ' keeps the more precise price.
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button10.Visible = True
        End If
    End Sub

End Class
