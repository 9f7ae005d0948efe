' Manages the line items and running totals of the ModRicevutaFiscale form. inserisciriga appends
' a row to DataGridView1 from the input controls and computes its amounts. aggiornatotali then
' reads that last row and adds its amount, discount and final total into one of four rate rows of
' DataGridView2 and into the single totals row of DataGridView3, so it must run only after the row
' is filled. Deleting a row with a right-click subtracts the same cells from the same places, and
' clearing the form resets every total to "0,00". controlloartiva recomputes the shared ARTIVA
' flag from the remaining rows and shows or hides the related controls.
Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the newest row of DataGridView1 into the running totals. It assumes that row is
    ''' complete and has not been counted yet, so calling it twice for one row counts it twice.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errHand

        Dim index, IVA As Integer
        index = 0

        
        ' The rate text chooses the row of DataGridView2 to update: FIVA1 to FIVA4 map to rows 0
        ' to 3. If the text matches none of them, index keeps its starting value of 0 and row 0
        ' receives the amounts.
        Select Case ComboBox3.Text
            Case FIVA1
                index = 0
                IVA = FIVA1
            Case FIVA2
                index = 1
                IVA = FIVA2
            Case FIVA3
                index = 2
                IVA = FIVA3
            Case FIVA4
                index = 3
                IVA = FIVA4
        End Select

        '***modifica aggiornamento totale per nuova tabella *****
        DataGridView2.Rows.Item(index).Cells(0).Value = (DataGridView2.Rows.Item(index).Cells(0).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Cells 7 and 8 of the last row go into cells 2 and 3 of the chosen rate row. Multiplying
        ' the cell by 1 turns its text into a number, so + adds instead of joining strings.
        DataGridView2.Rows.Item(index).Cells(2).Value = (DataGridView2.Rows.Item(index).Cells(2).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows.Item(index).Cells(3).Value = (DataGridView2.Rows.Item(index).Cells(3).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 keeps one grand total across all rates: cell 0 holds the discounts and
        ' cell 1 holds the final line totals.
        DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value * 1


errHand:    ' Error-handling routine.
        ' Without an error, execution falls through into this label with Err.Number at 0, so
        ' nothing happens. After an error, the user sees a message box and a dated line with the
        ' error number and description is appended to Error.log in the startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathErrorFile As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(pathErrorFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    '*********************************************************************************************
    '*********************************Inserisciriga***********************************************
    '*********************************************************************************************
    Private Sub inserisciriga()
        ' Adds one row to DataGridView1 and fills it from the input controls. Cells 0 to 3 are
        ' copied as entered, cell 4 and cell 9 hold the price, cell 6 the rate, cell 7 the
        ' discount, cell 5 quantity times price, and cell 8 the final line total. Any failure
        ' jumps to errHand and leaves the new row partly filled.
        On Error GoTo errHand
        DataGridView1.Rows.Add(1)

        Dim stringheTesto As Object
        Dim doubleIvato, TotaleNoScont As Double


        ' The suffix depends on whether the price text has exactly one comma. "12,5" splits into
        ' two parts, so nothing is added. "12" splits into one part, so ",00" is appended and the
        ' result is "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            stringheTesto = ""
        Else
            stringheTesto = ",00"
        End If

        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

        Double.TryParse(TextBox12.Text, doubleIvato)
        ' Cell 4 keeps the price rounded to 2 decimals for display and arithmetic. Cell 9 keeps 3
        ' decimals and is used later by the total formulas and by CellClick. If the text does not
        ' parse, the price becomes 0 and the cell shows "0,00".
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(doubleIvato, 2, System.MidpointRounding.AwayFromZero).ToString & stringheTesto
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(doubleIvato, 3, System.MidpointRounding.AwayFromZero).ToString & stringheTesto


        ' A rate of "0" is stored as the number 0, sets ARTIVA to 1 and locks ComboBox6.
        ' controlloartiva later tests for this same value.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            stringheTesto = ""
        Else
            stringheTesto = ",00"
        End If
        ' Multiplying by 1 makes the discount text numeric before the suffix is added, so "3"
        ' becomes "3,00". Empty text cannot be converted and jumps to errHand. Cell 5 is then
        ' quantity times the two-decimal price from cell 4.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & stringheTesto

        '******************neutralizza funzione sconto****03-11-2020****************
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(4).Value


        TotaleNoScont = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value


        ' Any nonzero Cells(7), including one such as "0,5", takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then

            Dim Pri, ValScont, Pmens, difference, valoreTasse As Double
            Dim tasse As Integer
            Dim totaleRigaIvato As Object

            ' The line total uses the three-decimal price, the quantity, the whole-line discount
            ' and the rate as a whole-number percentage.
            Pmens = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(9).Value
            difference = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value
            Pri = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value
            tasse = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value


            ValScont = Math.Round((Pmens * Pri) - difference, 2, System.MidpointRounding.AwayFromZero)
            valoreTasse = Math.Round((ValScont) * tasse / 100, 2, System.MidpointRounding.AwayFromZero)
            ' The discount is spread over the quantity before the rate is applied, and the full
            ' discount is subtracted once at the end. With price 10, quantity 2, discount 4 and
            ' rate 22: 4/2 = 2, (10 - 2) * 22/100 = 1.76, (10 + 1.76) * 2 = 23.52, and 23.52 - 4
            ' gives 19.52.
            totaleRigaIvato = Math.Round(((Pmens + ((Pmens - (difference / Pri))) * tasse / 100) * Pri) - difference, 2, System.MidpointRounding.AwayFromZero)


            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value = totaleRigaIvato
        Else
            Double.TryParse(TextBox12.Text, doubleIvato)
            doubleIvato = Math.Round(doubleIvato, 3, System.MidpointRounding.AwayFromZero)
            ' With no discount, the unit price plus its rate is rounded to 2 decimals and then
            ' multiplied by the quantity. With price 10, rate 22 and quantity 2: 10 + 2.2 = 12.2,
            ' and 12.2 * 2 gives 24.4.
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(doubleIvato + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) - DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, System.MidpointRounding.AwayFromZero) * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, System.MidpointRounding.AwayFromZero)
        End If


errHand:    ' Error-handling routine.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathErrorFile As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(pathErrorFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    '*********************************************************************************************
    '*********************************Cancella riga***********************************************
    '*********************************************************************************************
    Private Sub cancellariga()
        ' Empties the line input fields so the next line starts blank; ComboBox5 keeps its value.
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ' Copies the current row back into the input controls so it can be edited, and shows
            ' Button2. The price comes from cell 9, the three-decimal copy, and not from the
            ' display cell 4.
            ComboBox2.SelectedItem = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value)
            TextBox10.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)
            ComboBox5.SelectedItem = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value)
            TextBox11.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value)
            TextBox12.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value)
            ComboBox3.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value)
            TextBox14.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
            Button2.Visible = True
        End If
    End Sub
    '*********************************************************************************************
    '*****************************************Cancella piano ricevuta************************************
    '*********************************************************************************************
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        Dim index, IVA As Integer

        On Error GoTo errHand

        ' A right-click offers to delete DataGridView1.CurrentRow, which is the selected row and
        ' not necessarily the row under the pointer. Other buttons skip the deletion but still
        ' reach controlloartiva below.
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                index = 0
                ' Uses the same rate-to-row mapping as aggiornatotali, so the subtraction reverses
                ' exactly the row that received the amounts, with row 0 as the fallback.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case FIVA1
                        index = 0
                        IVA = FIVA1
                    Case FIVA2
                        index = 1
                        IVA = FIVA2
                    Case FIVA3
                        index = 2
                        IVA = FIVA3
                    Case FIVA4
                        index = 3
                        IVA = FIVA4
                End Select


                ' Each total is reduced by the row's own cells and rounded to 2 decimals. This has
                ' to happen before RemoveAt, while CurrentRow still points at the row being
                ' deleted.
                DataGridView2.Rows(index).Cells(0).Value = Math.Round(DataGridView2.Rows(index).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, System.MidpointRounding.AwayFromZero)

                DataGridView2.Rows(index).Cells(2).Value = Math.Round(DataGridView2.Rows(index).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, System.MidpointRounding.AwayFromZero)
                DataGridView2.Rows(index).Cells(3).Value = Math.Round(DataGridView2.Rows(index).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, System.MidpointRounding.AwayFromZero)

                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, System.MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, System.MidpointRounding.AwayFromZero)

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' When the last row is gone, all four rate rows and the grand total are set to
                ' "0,00" and Button6 is disabled, so no leftover rounding remains.
                If DataGridView1.Rows.Count() = 0 Then

                    Dim i As Integer = 0
                    Do
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                        i = i + 1
                    Loop While i <= 3
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"

                    Button6.Enabled = False
                End If

            End If
            ' Button2 is hidden after any right-click, whether or not the deletion was confirmed.
            Button2.Visible = False
        End If

        ' ARTIVA and the visibility of its controls are recomputed from the rows that remain.
        controlloartiva()

        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
errHand:    ' Error-handling routine.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathErrorFile As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(pathErrorFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub
    
    '************************************************************************
    '***************Controllo percentuale articolo esente iva***************
    '***************Salvo nella variabile ARTIVA se esente iva*************
    '*************************************************************************
    Private Sub controlloartiva()

        Dim i As Integer = 0

        ' The first row whose rate equals "0" sets ARTIVA to 1, shows ComboBox6 (disabled),
        ' TextBox13 and the two labels, and stops the loop. Each other row sets ARTIVA to 0 and
        ' hides them. With no rows the loop does not run, and the previous state stays as it was.
        For i = 0 To DataGridView1.RowCount - 1


            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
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
        ' Clears the whole form only after the user confirms with Yes.
        If MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub


    '*****************************************************************************************
    '***************CANCELLA RICEVUTA FISCALE******************
    '*****************************************************************************************
    Private Sub cancellafattura()

        ' Removes every line and resets all four rate rows of DataGridView2 and the totals row of
        ' DataGridView3 to "0,00", the same reset used when the last row is deleted. The customer
        ' fields are cleared as well.
        DataGridView1.Rows.Clear()

        Dim i As Integer = 0
        Do
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
            i = i + 1

        Loop While i <= 3
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        cancelladaticliente()
        Button2.Visible = False
      
    End Sub

    '************************************************************************
    '***************Cancella dati Cliente**************************************
    '*************************************************************************
    Private Sub cancelladaticliente()

        ' Empties the customer text boxes.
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
        TextBox23.Text = ""

    End Sub

    Private Sub ComboBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking each key press as handled drops typed characters, so the value can only change
        ' through the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Button6 is enabled only when both Button3 and Button5 are enabled at the moment of the
        ' selection.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As System.EventArgs) Handles Button1.Click
        ' A new PrintDialog is created on each click and shown modally.
        PrintDialog1 = New System.Windows.Forms.PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        On Error GoTo errHand
        ' objConnection is shared by the form. It is opened here only if closed, and closed again
        ' below, both on success and in errHand.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim dbCommand As System.Data.OleDb.OleDbCommand

        Dim dbString, Nome As String

        Nome = ComboBox5.Text

        dbString = "SELECT * FROM Materiale WHERE CodInterno=?"


        dbCommand = New OleDb.OleDbCommand(dbString, objConnection)
        ' OleDb binds parameters by position to each ?, so only the order of AddWithValue calls
        ' matters, not the name "@CodInterno".
        dbCommand.Parameters.AddWithValue("@CodInterno", Nome)
        Dim dbReader1 As System.Data.OleDb.OleDbDataReader = dbCommand.ExecuteReader()

       
        ' If no row matches the code, reading Item raises an error handled at errHand, which
        ' then closes the reader and the connection.
        dbReader1.Read()

        ' Column 1 of the first matching row fills TextBox11, the description later stored in cell
        ' 3. Column 3 fills TextBox12, the price that inserisciriga parses.
        TextBox11.Text = dbReader1.Item(1).ToString
        TextBox12.Text = dbReader1.Item(3).ToString

        dbReader1.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errHand:    ' Error-handling routine.
        If Err.Number <> 0 Then
            ' dbReader1 is still Nothing if the failure happened before ExecuteReader returned, so
            ' it is checked before being closed.
            If dbReader1 IsNot Nothing AndAlso Not dbReader1.IsClosed Then dbReader1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathErrorFile As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(pathErrorFile, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' emettifattura runs first, and the confirmation message appears only once it has
        ' returned.
        emettifattura()
        MsgBox("Ricevuta Fiscale modificata")
    End Sub

End Class
