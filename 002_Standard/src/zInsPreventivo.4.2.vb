' Builds the line items of a quote in DataGridView1 and keeps running totals for them.
' inserisciriga appends a row from the input boxes and computes the line amount (cell 5) and the
' amount with the rate applied (cell 8); cancellariga clears the inputs. aggiornatotaliMOD then
' adds the current row's amount, discount and final amount to the DataGridView2 row chosen by the
' rate in ComboBox3, and to the overall figures in row 0 of DataGridView3. Clicking a row copies
' its values back into the inputs and shows Button10. Both computing methods report errors with a
' message box and a line appended to Error.log in the startup folder.
Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ComboBox3 is compared in turn with the four rate texts on Principale, and the first match
    ''' picks DataGridView2 row 0 to 3. With no match, reparti stays 0, so the figures fall into row
    ''' 0. The method reads DataGridView1.CurrentRow, so that row and ComboBox3 must refer to the
    ''' same line when it is called.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        Dim reparti As Integer
        Dim iva As Integer
        Try
            reparti = 0
            Select Case ComboBox3.Text
                Case Principale.IVA1.Text
                    reparti = 0
                    iva = Principale.IVA1.Text
                Case Principale.IVA2.Text
                    reparti = 1
                    iva = Principale.IVA2.Text
                Case Principale.IVA3.Text
                    reparti = 2
                    iva = Principale.IVA3.Text
                Case Principale.IVA4.Text
                    reparti = 3
                    iva = Principale.IVA4.Text
            End Select
            ' Each target cell is a running total: the current row's value is added to what the
            ' cell already holds, so calling this twice for one row counts it twice.
            DataGridView2.Rows(reparti).Cells(0).Value = (DataGridView2.Rows(reparti).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
            ' Cell 7 holds the discount as text, such as "5,00". Multiplying by 1 turns it into a
            ' number first, so + adds the values instead of joining strings.
            DataGridView2.Rows(reparti).Cells(2).Value = (DataGridView2.Rows(reparti).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))
            DataGridView2.Rows(reparti).Cells(3).Value = (DataGridView2.Rows(reparti).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1

            ' Row 0 of DataGridView3 collects the discount (cell 0) and the final amount (cell 1)
            ' across all rates.
            DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))
            DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1))
            If Err.Number Then
                MsgBox("Unexpected error" & _
                    Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim path As String = Application.StartupPath & "\Error.log"
                IO.File.AppendAllText(path, _
                                      Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & _
                                      Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & _
                                      Date.Now.Minute & " - Error Number: " & Err.Number & _
                                      " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & _
                                      " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            End If
        Catch
            ' The message and the log line are built from Err, which the Catch fills with the
            ' caught exception's number and description; the log entry starts with day/month/year
            ' and hour:minute.
            If Err.Number Then
                MsgBox("Unexpected error" & _
                    Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim path As String = Application.StartupPath & "\Error.log"
                IO.File.AppendAllText(path, _
                                      Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & _
                                      Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & _
                                      Date.Now.Minute & " - Error Number: " & Err.Number & _
                                      " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & _
                                      " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            End If
        End Try
    End Sub
    Private Sub inserisciriga()
        Dim aggiuncentesimo
        Dim prezzo As Double
        Dim impricarichifinali As Double
        Dim act As Double
        Dim moltori As Integer
        Dim scontoE1, scontoT1, scontoefinalio, moltiplicazioneprezzofinale As Double
        Dim prezzofinale2
        Try
            If Not IsNumeric(TextBox14.Text) Then TextBox14.Text = "0"
            DataGridView1.Rows.Add(1)
            ' Splitting on commas gives an upper bound of 1 only when the price text has exactly
            ' one comma, such as "12,5", and then no suffix is added; "12" gets ",00" appended to
            ' the displayed value instead.
            If UBound(Split(TextBox12.Text, ",")) = 1 Then
                aggiuncentesimo = ""
            Else
                aggiuncentesimo = ",00"
            End If
            'inserimento valori
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text 'argomento
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text 'scaglione
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text 'unmis
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text 'qta1
            Double.TryParse(TextBox12.Text, prezzo)
            ' Cell 4 shows the price rounded to two places, while cell 9 keeps three places; cell
            ' 9 is the one used in the final-amount formulas and reloaded on row click.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(prezzo, 2, MidpointRounding.AwayFromZero).ToString & aggiuncentesimo 'unperc
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(prezzo, 3, MidpointRounding.AwayFromZero).ToString & aggiuncentesimo 'unperc
            ' A rate of "0" stores 0 in cell 6, sets the form-level ARTIVA to 1 and disables
            ' ComboBox6; any other text is stored as typed.
            If ComboBox3.Text = "0" Then
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0 'reparto
                ARTIVA = 1
                ComboBox6.Enabled = False
            Else
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text ' reparto
            End If
            If UBound(Split(TextBox14.Text, ",")) = 1 Then
                aggiuncentesimo = ""
            Else
                aggiuncentesimo = ",00"
            End If
            ' An empty or non-numeric discount was set to 0 above, so CDbl does not raise here.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = ((1 * CDbl(TextBox14.Text)) & aggiuncentesimo) 'sconti
            ' Cell 5 is cell 1 times the two-decimal price in cell 4; for example, 2 times 10,00
            ' gives 20.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
            act = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
            If CDbl(TextBox14.Text) <> 0 Then
                impricarichifinali = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
                scontoT1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
                moltiplicazioneprezzofinale = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
                ' moltori is an Integer, so the rate from cell 6 is converted to a whole number
                ' here.
                moltori = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
                scontoE1 = Math.Round((impricarichifinali) * moltiplicazioneprezzofinale - scontoT1, 2, MidpointRounding.AwayFromZero)
                scontoefinalio = Math.Round((scontoE1) * moltori / 100, 2, MidpointRounding.AwayFromZero)
                ' The rate is applied to the unit price minus each unit's share of the discount,
                ' and then the whole discount is taken off. For example, price 10, cell 1 = 2,
                ' discount 4 and rate 22 give (10 + (10 - 2) * 22 / 100) * 2 - 4 = 11,76 * 2 - 4 =
                ' 19,52, which is 16 net plus 3,52.
                prezzofinale2 = Math.Round(((impricarichifinali + ((impricarichifinali - scontoT1 / moltiplicazioneprezzofinale) * moltori / 100)) * moltiplicazioneprezzofinale) - scontoT1, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = prezzofinale2
            Else
                ' The price is parsed again and rounded to three places so it matches the value
                ' written to cell 9.
                Double.TryParse(TextBox12.Text, prezzo)
                prezzo = Math.Round(prezzo, 3, MidpointRounding.AwayFromZero)
                ' Here the discount is 0 and the unit amount is rounded before the multiplication by
                ' cell 1. For example, price 10, rate 22 and cell 1 = 2 give round(10 + 2,2) = 12,2,
                ' and 12,2 times 2 = 24,4.
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(prezzo + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
            End If
            If Err.Number Then
                MsgBox("Unexpected error" & _
                    Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim path As String = Application.StartupPath & "\Error.log"
                IO.File.AppendAllText(path, _
                                      Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & _
                                      Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & _
                                      Date.Now.Minute & " - Error Number: " & Err.Number & _
                                      " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & _
                                      " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            End If
        Catch
            If Err.Number Then
                MsgBox("Unexpected error" & _
                    Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim path As String = Application.StartupPath & "\Error.log"
                IO.File.AppendAllText(path, _
                                      Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & _
                                      Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & _
                                      Date.Now.Minute & " - Error Number: " & Err.Number & _
                                      " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & _
                                      " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Clears the inputs for the next entry, but ComboBox5 keeps its value. Clearing ComboBox3
    ''' changes which DataGridView2 row aggiornatotaliMOD would pick, so totals should be updated
    ''' before this runs.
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
    ''' With no rows nothing happens; otherwise the current row is copied back into the input boxes.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount = 0 Then

        Else
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            ' The price is taken from cell 9, with three decimals, not from the two-decimal cell
            ' 4, so the box gets the value the cell 8 formulas use.
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ' Cell 6 holds 0 when the row was entered with rate "0", so ComboBox3 then reads "0".
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button10.Visible = True
        End If
    End Sub
End Class
