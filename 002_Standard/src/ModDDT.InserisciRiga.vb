' Keeps the line grid of a delivery document form in step with its entry controls and totals
' grids. inserisciriga turns the entry fields into a new DataGridView1 row, with quantity, article
' code, description, unit price, VAT rate, discount, line amount and line total. Clicking a row
' copies it back into the fields. Right-clicking removes the row and subtracts its amounts from
' the per-rate rows of DataGridView2 and the grand totals in DataGridView3. controlloartiva then
' rebuilds the shared ARTIVA flag and the exempt-only controls. ComboBox5 fills description and
' price from the Materiale table through the shared objConnection.
Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button1_Click replaces this field with a new dialog on each click.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' Its text becomes column 2 of a new row. Changing its selection looks up the article in
    ''' Materiale.
    ''' </summary>
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Appends one row to DataGridView1 from the entry controls. Any runtime error jumps to the
    ''' handler, so a row that was already added stays in the grid with only some of its cells set.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ERR_Button1_Click
        Dim aliq As Integer
        Dim rata As String
        Dim sconto As Double = CDbl(TextBox14.Text)
        DataGridView1.Rows.Add(1)
        ' Splitting the price on commas gives UBound 1 only when there is exactly one comma. So
        ' "12" is stored as "12,00", while "12,5" is stored unchanged.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then rata = "" Else rata = ",00"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & rata
        ' An exempt line stores the number 0 as its rate and sets ARTIVA at once, without waiting
        ' for controlloartiva. Any rate text other than the four listed leaves column 6 empty.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        If UBound(Split(TextBox14.Text, ",")) = 1 Then rata = "" Else rata = ",00"
        ' An empty discount has already made CDbl raise an error before the row was added.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * CDbl(TextBox14.Text)) & rata
        ' The line amount is quantity times unit price, multiplied late-bound from the cell
        ' values. For example, 3 and "12,00" give 36.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim s As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any discount other than 0, one below 1 as well, takes this branch.
        If sconto <> 0 Then
            Dim impg As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

            Dim imps As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            Dim impqs As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ' A rate text that matches no Case leaves aliq at its default of 0.
            Select Case ComboBox3.Text
                Case "Esente"
                    aliq = 0
                Case "4"
                    aliq = 4
                Case "10"
                    aliq = 10
                Case "20"
                    aliq = 20
            End Select
            Dim netit As Double = Math.Round(impg * impqs - imps, 2, MidpointRounding.AwayFromZero)
            Dim totiva As Double = Math.Round(netit * (aliq / 100), 2, MidpointRounding.AwayFromZero)
            ' The discount is spread per unit, VAT is added on the discounted unit price, and the
            ' total discount is taken off once. For example, price 10, quantity 2, discount 4 and
            ' rate 20 give (10 + (10 − 2) × 0.2) × 2 − 4 = 19.2, which is the net 16 plus 3.2 VAT.
            Dim totdoc As Object = Math.Round(((impg + (impg - (imps / impqs)) * (aliq / 100))) * impqs - imps, 2, MidpointRounding.AwayFromZero)

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = totdoc
        Else
            ' With no discount, the unit price plus VAT is rounded to two places before it is
            ' multiplied by the quantity. For example, price 10, rate 20 and quantity 3 give 12 ×
            ' 3 = 36.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
        End If


ERR_Button1_Click:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If

    End Sub
    ''' <summary>
    ''' Empties the entry fields for the next line. The article selection in ComboBox5 is left as it
    ''' is.
    ''' </summary>
    Private Sub cancellariga()
        'cancello il contenuto del campo
        TextBox10.Text = "" 'qta
        TextBox11.Text = "" 'descrizione
        TextBox12.Text = "" 'prezzo unitario
        TextBox14.Text = "" 'importo sconto
        ComboBox2.Text = "" 'codice iva testata
        ComboBox3.Text = "" 'aliquota percentuale iva riga
    End Sub


    ''' <summary>
    ''' Copies the current row back into the entry controls and shows Button2. A stored rate of "0"
    ''' is shown as the "Esente" choice, so the value goes through inserisciriga unchanged when the
    ''' row is entered again.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString() 'codice iva testata
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString() 'quantità
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString() 'codice articolo
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString() 'descrizione
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value.ToString() 'prezzo unitario
            If DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString() = "0" Then
                ComboBox3.SelectedItem = "Esente"
            Else
                ComboBox3.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString() 'aliquota iva
            End If
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString() 'importo sconto
            Button2.Visible = True

        End If
    End Sub
    ''' <summary>
    ''' On a right-click over a non-empty grid, and only after confirmation, removes the current
    ''' row. Its line amount, discount and total are first taken off the matching DataGridView2 row
    ''' and its discount and total off DataGridView3 row 0.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo ERR_Button1_Click
        Dim riga As Integer
        Dim aliq As Integer
        Dim contariga As Integer
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata?" & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Exempt rows carry 0 in column 6, which matches no Case, so riga keeps this 0 and
                ' DataGridView2 row 0 is the one updated. The rates 4, 10 and 20 map to rows 1, 2
                ' and 3.
                riga = 0
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case "Esente"
                        riga = 0
                        aliq = 0
                    Case "4"
                        riga = 1
                        aliq = 4
                    Case "10"
                        riga = 2
                        aliq = 10
                    Case "20"
                        riga = 3
                        aliq = 20
                End Select

                ' The subtraction is late-bound between cell values, so text totals such as "0,00"
                ' are converted to numbers before the result is stored.
                DataGridView2.Rows(riga).Cells(0).Value = DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(riga).Cells(3).Value = DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the last row goes, every total is reset to the text "0,00" instead of being
                ' left as the result of the subtractions. Button6 is disabled until ComboBox4
                ' enables it again.
                If DataGridView1.Rows.Count = 0 Then
                    For contariga = 0 To 3
                        DataGridView2.Rows(contariga).Cells(0).Value = "0,00"
                        DataGridView2.Rows(contariga).Cells(2).Value = "0,00"
                        DataGridView2.Rows(contariga).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button2 is hidden after any right-click on a non-empty grid, even if the deletion
            ' was refused.
            Button2.Visible = False
        End If
        ' Runs after every mouse down on the grid, with any button, so ARTIVA and the exempt-only
        ' controls follow the rows that remain.
        controlloartiva()

ERR_Button1_Click:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Sub

    Private Sub controlloartiva()
        Dim contariga As Integer


        ' The loop stops at the first line with rate 0, so ARTIVA is 1 if any line is exempt.
        ' Otherwise the last line leaves it at 0. With no lines it is cleared as well.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For contariga = 0 To DataGridView1.RowCount - 1
            ' Exempt rows hold the integer 0. The late-bound comparison with "0" converts the text
            ' to a number, so those rows count as equal.
            If DataGridView1.Rows(contariga).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next


    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        ' The value 6 is MsgBoxResult.Yes.
        If MsgBox("Cancellare tutte le righe del DDT?", MsgBoxStyle.YesNo) = 6 Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Empties the line grid, resets the four per-rate rows and the grand totals to "0,00", and
    ''' clears TextBox23 and the customer fields. ARTIVA and the exempt-only controls are left
    ''' untouched here.
    ''' </summary>
    Private Sub cancellafattura()
        Dim contariga As Integer
        DataGridView1.Rows.Clear()
        For contariga = 0 To 3
            DataGridView2.Rows(contariga).Cells(0).Value = "0,00"
            DataGridView2.Rows(contariga).Cells(2).Value = "0,00"
            DataGridView2.Rows(contariga).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
        Button2.Visible = False
    End Sub
    Private Sub cancelladaticliente()
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox22.Text = ""
    End Sub

    ''' <summary>
    ''' Marking every key as handled stops typing in the box, so a value can only be chosen from its
    ''' list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled. In any other case
        ' this handler disables it.
        If Button3.Enabled = True And Button5.Enabled = True Then Button6.Enabled = True Else Button6.Enabled = False

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Fills description and price from the first Materiale row whose CodInterno equals the chosen
    ''' code. The shared connection is opened when needed and closed afterwards.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ERR_ComboBox1_SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim dove2 As String
        dove2 = ComboBox5.Text

        Dim query As String
        query = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim objCommand3 As New OleDb.OleDbCommand(query, objConnection)
        ' OleDb binds "?" placeholders by position, so the name given here plays no part.
        objCommand3.Parameters.AddWithValue("?", dove2)
        Dim objDataReader1 As OleDb.OleDbDataReader
        objDataReader1 = objCommand3.ExecuteReader()
        ' If no row matches, Read returns False and reading Item raises an error. Control then
        ' goes to the handler before either text box is changed.
        objDataReader1.Read()
        ' Column 1 of the row gives the description and column 3 gives the price.
        TextBox11.Text = objDataReader1.Item(1).ToString 'descrizione
        TextBox12.Text = objDataReader1.Item(3).ToString 'prezzo
        objDataReader1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

ERR_ComboBox1_SelectedIndexChanged:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Sub

    ''' <summary>
    ''' Button6 becomes available through ComboBox4's handler and is disabled when the last row is
    ''' right-click deleted. The confirmation is shown only after emettifattura returns, and ricerca
    ''' is called after the message is closed.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("DDT modificato")
        NumerazioniDateContabilità.ricerca()
    End Sub
End Class
