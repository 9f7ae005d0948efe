' Turns the values typed into the entry controls into rows of DataGridView1 and keeps two summary
' grids in step with those rows. DataGridView2 has four rows, one for each rate held in
' Principale.IVA1 to IVA4, and it sums each row's cells 5, 7 and 8 under its rate. DataGridView3
' row 0 sums cells 7 and 8 over all rows. inserisciriga fills the last row, and aggiornatotali
' must run after it, because it reads cells 5, 7 and 8 from that row. Right-click deletion
' reverses the same sums. Each handler with an error trap shows a message and appends a line to
' Error.log in the startup folder.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the last DataGridView1 row to the rate row picked by ComboBox3 and to the grand totals,
    ''' so call it only after inserisciriga has filled that row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errorh
        Dim i As Integer = 0
        Dim IVAR As Integer
        IVAR = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

        ' When ComboBox3 matches none of the four rates, i stays 0, so the amounts go into the
        ' first rate row.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                i = 0
            Case Principale.IVA2.Text
                i = 1
            Case Principale.IVA3.Text
                i = 2
            Case Principale.IVA4.Text
                i = 3
        End Select
        DataGridView2.Rows(i).Cells(0).Value = (DataGridView2.Rows(i).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying by 1 makes the right side a Double, so += adds numbers even when the cell
        ' holds text such as "0,00".
        DataGridView2.Rows(i).Cells(2).Value += DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(i).Cells(3).Value = (DataGridView2.Rows(i).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        DataGridView3.Rows(0).Cells(0).Value += DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value += DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1

' Execution also reaches this label when no error occurs, and then Err.Number is 0 and nothing is
' reported. After an error, any totals already updated stay applied.
errorh:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Same accumulation as aggiornatotali, but it reads the selected row instead of the last one.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errorh
        Dim i As Integer = 0
        Dim IVAR As Integer
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                i = 0
                IVAR = Principale.IVA1.Text
            Case Principale.IVA2.Text
                i = 1
                IVAR = Principale.IVA2.Text
            Case Principale.IVA3.Text
                i = 2
                IVAR = Principale.IVA3.Text
            Case Principale.IVA4.Text
                i = 3
                IVAR = Principale.IVA4.Text
        End Select
        DataGridView2.Rows(i).Cells(0).Value = (DataGridView2.Rows(i).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
        DataGridView2.Rows(i).Cells(2).Value += DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView2.Rows(i).Cells(3).Value = (DataGridView2.Rows(i).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1

        DataGridView3.Rows(0).Cells(0).Value += DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value += DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1

errorh:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Appends one row built from the entry controls and computes its derived cells 5 and 8. It
    ''' does not touch the summary grids.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errorh
        DataGridView1.Rows.Add(1)
        Dim MiaStringa As Object
        ' The ",00" suffix is added only when the text has no comma. For example, "12" shows as
        ' "12,00", while "12,5" has one comma and gets no suffix.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then MiaStringa = "" Else MiaStringa = ",00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

        Dim numero As Double
        Double.TryParse(TextBox12.Text, numero)
        ' Cell 4 holds the price rounded to 2 places and cell 9 holds it rounded to 3, and cell 9
        ' is the value used in the later formulas. If TryParse fails, numero is 0 and both cells
        ' read "0,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = (Math.Round(numero, 2, MidpointRounding.AwayFromZero).ToString) & MiaStringa
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = (Math.Round(numero, 3, MidpointRounding.AwayFromZero).ToString) & MiaStringa

        ' A zero or non-numeric rate stores 0 in cell 6, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Or Not IsNumeric(ComboBox3.Text) Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        'scorporare iva in prezzo fatto
        If UBound(Split(TextBox14.Text, ",")) = 1 Then MiaStringa = "" Else MiaStringa = ",00"
        ' An empty or non-numeric TextBox14 raises a conversion error here and jumps to errorh,
        ' and the row that was already added stays partly filled.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1.0 * TextBox14.Text) & MiaStringa

        ' Late binding converts both text cells to numbers. For example, quantity "3" times
        ' "12,00" gives 36.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        Dim TOTSCONT As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim DOPPIOARTIVA, PREZZOARTIVA, PREZZOCB, QNTCB, numeroriga As Double, IVARIGA As Integer, PREZZO As Object, TOTRIGA, TOTRIGAARTIVA As Double

            numeroriga = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            TOTSCONT = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            PREZZOCB = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            IVARIGA = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

            TOTRIGA = Math.Round((numeroriga * PREZZOCB) - TOTSCONT, 2, MidpointRounding.AwayFromZero)
            TOTRIGAARTIVA = Math.Round(TOTRIGA * IVARIGA / 100, 2, MidpointRounding.AwayFromZero)

            ' Adds the rate to the unit price minus its share of the discount, then multiplies by
            ' the quantity and subtracts the discount. For example, price 10, quantity 2, discount
            ' 4 and rate 22 give (10 + (10 - 2) * 0,22) * 2 - 4 = 19,52.
            PREZZO = Math.Round(((numeroriga + (numeroriga - TOTSCONT / PREZZOCB) * IVARIGA / 100) * PREZZOCB) - TOTSCONT, 2, MidpointRounding.AwayFromZero)

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = PREZZO
        Else
            Double.TryParse(TextBox12.Text, numero)
            numero = Math.Round(numero, 3, MidpointRounding.AwayFromZero)

            ' With no discount, the price plus rate is rounded, then multiplied by the quantity
            ' and rounded again. For example, price 10, rate 22 and quantity 3 give 12,2 * 3 =
            ' 36,6.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((numero + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

errorh:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Clears the entry fields after a row is handled. ComboBox5 and ComboBox6 are left as they
    ''' are.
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
    ''' Copies the selected row back into the entry controls and shows Button10. It reads
    ''' CurrentRow, not e.RowIndex, and it has no error trap.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If Me.DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            ' TextBox12 receives the 3-decimal price from cell 9, not the 2-decimal display from
            ' cell 4.
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button10.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' A right-click, once confirmed, deletes the selected row and subtracts its amounts from the
    ''' rate row and the grand totals.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        On Error GoTo errorh
        If (e.Button = System.Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0) Then
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim IVARIGA As Integer = 0, contatore As Integer, impostacb, numero As Double, IVA As Integer, TOTRIGAARTIVA As Double, TOTALE As Double
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        IVARIGA = 0
                        IVA = Principale.IVA1.Text
                    Case Principale.IVA2.Text
                        IVARIGA = 1
                        IVA = Principale.IVA2.Text
                    Case Principale.IVA3.Text
                        IVARIGA = 2
                        IVA = Principale.IVA3.Text
                    Case Principale.IVA4.Text
                        IVARIGA = 3
                        IVA = Principale.IVA4.Text
                End Select

                ' Unlike the additions, these subtractions round to 2 places. They must run before
                ' RemoveAt, because they read the row through CurrentRow.
                DataGridView2.Rows(IVARIGA).Cells(0).Value = Math.Round(DataGridView2.Rows(IVARIGA).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(IVARIGA).Cells(2).Value = Math.Round(DataGridView2.Rows(IVARIGA).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(IVARIGA).Cells(3).Value = Math.Round(DataGridView2.Rows(IVARIGA).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                If DataGridView1.Rows.Count = 0 Then
                    ' When the last row is gone, all four rate rows and the grand totals are reset
                    ' to "0,00" and Button6 is disabled.
                    For contatore = 0 To 3
                        DataGridView2.Rows(contatore).Cells(0).Value = "0,00"
                        DataGridView2.Rows(contatore).Cells(2).Value = "0,00"
                        DataGridView2.Rows(contatore).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button10 is hidden after any right-click, even when the deletion is declined.
            Button10.Visible = False
        End If
        ' This runs after every mouse-down, whatever the button, and sistemadecimaliMOD runs only
        ' while rows remain. An error jumps past both calls.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then sistemadecimaliMOD()
errorh:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        Else
        End If
    End Sub
End Class
