' Manages the line items of a document held in DataGridView1: inserisciriga appends a row built
' from the editing controls, clicking a row copies it back into them, and a right-click deletes it
' after taking its amounts off the per-rate grid DataGridView2 and the totals grid DataGridView3.
' ARTIVA and the exempt-related controls are shared state, set by inserisciriga and recomputed by
' controlloartiva after every deletion and after a failed insertion. Choosing a code in ComboBox5
' fills the description and price fields from the MySQL table Materiale through the shared
' objConnection. Amounts are kept as text with a comma as decimal separator, and every reset
' writes "0,00".
Imports MySql.Data.MySqlClient

Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills one new row: cells 0 to 3 come straight from the controls, cell 4 is the price, cell 6
    ''' the rate, cell 7 the discount, cell 5 the multiplier in cell 1 times the price, and cell 8
    ''' the line total with VAT, worked out by one of two formulas depending on whether a discount
    ''' is given.
    ''' </summary>
    Private Sub inserisciriga()
        'inserimento riga dettaglio prodotto
        On Error GoTo errore
        Dim aliquota As Integer
        Dim virgola As Object
        Dim d_value As Double
        Dim perciva As Double
        Dim imposta As Double
        Dim valoreiva As Double
        Dim prezzototale As Double
        Dim prezzounitario As Double
        Dim impo As Object
        ' Every later write targets the last row, and the error handler removes that same last
        ' row, so a failed insertion leaves no half-filled line behind.
        DataGridView1.Rows.Add(1)
        ' UBound of the split is 1 only when the text has exactly one comma. Then it already
        ' carries decimals and is left as it is, while "12" becomes "12,00". Text with no comma or
        ' with several commas gets the suffix too.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            virgola = ""
        Else
            virgola = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & virgola

        ' An exempt line stores the number 0 in the rate cell, not the word, and that 0 is what
        ' controlloartiva and the delete handler later read.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If

        ' Rate text other than these three and "Esente" leaves cell 6 empty.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            virgola = ""
        Else
            virgola = ",00"
        End If
        ' Multiplication binds tighter than &, so the text is first turned into a number and then
        ' the suffix is added: "5" gives "5,00". Non-numeric text raises an error here and ends in
        ' the handler below.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & virgola
        ' Both operands are late-bound conversions of cell text, for example 3 * "10,00" gives 30.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        d_value = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        ' Any discount other than 0, one below 1 such as "0,5" as well, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            'calcolo imponibile con omaggio
            prezzounitario = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
            ' Despite the names, prezzototale holds the discount from cell 7 and perciva the
            ' multiplier from cell 1.
            prezzototale = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            perciva = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ' There is no Case Else, so a rate matching none of the cases keeps aliquota at its
            ' default of 0.
            Select Case ComboBox3.Text
                Case "Esente"
                    aliquota = 0
                Case "4"
                    aliquota = 4
                Case "10"
                    aliquota = 10
                Case "20"
                    aliquota = 20
            End Select

            imposta = Math.Round((prezzounitario * perciva) - prezzototale, 2, MidpointRounding.AwayFromZero)
            valoreiva = Math.Round((imposta * aliquota) / 100, 2, MidpointRounding.AwayFromZero)
            ' VAT is charged only on the unit price net of the discount share. Example: price 10,
            ' multiplier 2, discount 4, rate 20 gives 10 - 4/2 = 8, then 8 * 20 / 100 = 1,6, then
            ' (10 + 1,6) * 2 - 4 = 19,2, which is net 16 plus VAT 3,2.
            impo = Math.Round(((prezzounitario + ((prezzounitario - (prezzototale / perciva)) * aliquota / 100)) * perciva) - prezzototale, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = impo
        Else
            ' The unit amount with VAT is rounded to 2 places and multiplied by quantity, then the
            ' discount comes off once. Example: price 10, rate 20, discount 0, quantity 3 gives 12
            ' * 3 = 36.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        End If
' The label is also reached on the normal path, and only a nonzero Err.Number marks a real
' failure.
errore:
        If Err.Number <> 0 Then
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            ' Needed because the exempt case may already have set ARTIVA and disabled ComboBox6
            ' before the failure. Recomputing from the remaining rows puts them back.
            Call controlloartiva()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyFile As String = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log in the program folder, with day/month/year,
            ' hour:minute, the number, Erl and the description.
            IO.File.AppendAllText(MyFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Clears the editing fields but leaves ComboBox5 and its selection as they are.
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
    ''' Reads from CurrentRow instead of the clicked index, and Button2 is shown only once a row has
    ''' been loaded back into the controls.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value.ToString
            ComboBox3.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button2.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Deletes a line on a right-click only, and only after a Yes answer, then reverses that line's
    ''' share of the summary grids.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        'cancellazione riga dettaglio prodotto
        On Error GoTo errore
        Dim s_aliquota As String
        Dim aliquota As Integer
        Dim riga As Integer
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            ' A No answer still reaches the lines below, so Button2 is hidden and controlloartiva
            ' runs either way.
            Select Case MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes
                    Dim i As Integer
                    ' riga picks the row of DataGridView2: 0 for Esente, 1 for 4, 2 for 10, 3 for
                    ' 20. A rate matching no case, including the 0 stored for exempt lines, keeps
                    ' the preset 0.
                    riga = 0
                    s_aliquota = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Select Case s_aliquota
                        Case "Esente"
                            riga = 0
                            aliquota = 0
                        Case "4"
                            riga = 1
                            aliquota = 4
                        Case "10"
                            riga = 2
                            aliquota = 10
                        Case "20"
                            riga = 3
                            aliquota = 20
                    End Select
                    ' These reads use the current row, so they must come before RemoveAt. Columns
                    ' 0, 2 and 3 take cells 5, 7 and 8, and column 1 is left as it is.
                    DataGridView2.Rows(riga).Cells(0).Value = DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                    DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                    DataGridView2.Rows(riga).Cells(3).Value = DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                    DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                    ' Once the last line is gone, all four rate rows and the totals are written
                    ' back to "0,00" and Button6 is disabled.
                    If DataGridView1.Rows.Count = 0 Then
                        For i = 0 To 3
                            DataGridView2.Rows(i).Cells(0).Value = "0,00"
                            DataGridView2.Rows(i).Cells(2).Value = "0,00"
                            DataGridView2.Rows(i).Cells(3).Value = "0,00"
                        Next
                        DataGridView3.Rows(0).Cells(0).Value = "0,00"
                        DataGridView3.Rows(0).Cells(1).Value = "0,00"
                        Button6.Enabled = False
                    End If

            End Select
            Button2.Visible = False
        End If
        ' Runs on every mouse down, not only after a deletion, so the exempt controls always match
        ' the current rows.
        Call controlloartiva()
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyFile As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(MyFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' ARTIVA ends at 1 if any line has rate 0, because Exit For stops at the first one. With no
    ''' lines ARTIVA and the controls are reset to the non-exempt state.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer
        ' With no rows the loop below does nothing, so this block alone sets the non-exempt state.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For i = 0 To DataGridView1.RowCount - 1
            ' The comparison is late-bound: the text is turned into a number, so the Integer 0
            ' written for exempt lines matches "0".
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
        Next i
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Only Yes clears. Any other answer leaves the rows and the customer fields unchanged.
        Select Case MsgBox("Cancellare tutte le righe del DDT?", MsgBoxStyle.YesNo)
            Case MsgBoxResult.Yes
                Call cancellafattura()
        End Select
    End Sub

    ''' <summary>
    ''' Empties the line grid, resets the four rate rows and the totals to "0,00", clears TextBox23
    ''' and the customer fields, and hides Button2.
    ''' </summary>
    Private Sub cancellafattura()
        Dim i As Integer
        DataGridView1.Rows.Clear()
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next i
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        Call cancelladaticliente()
        Button2.Visible = False
    End Sub

    ''' <summary>
    ''' Clears eleven text boxes in one go.
    ''' </summary>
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

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every key as handled blocks typing, so ComboBox4 can change only by picking an
        ' item from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new instance replaces PrintDialog1 each time, so choices made in an earlier dialog are
        ' not carried over.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo errore
        ' objConnection is shared with the rest of the form. It is opened only if closed and
        ' closed again below, on both the success path and the error path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim CODICE As String = ComboBox5.Text
        ' The code is passed as a parameter instead of being pasted into the SQL text.
        Dim queryString = "SELECT * FROM Materiale WHERE CodInterno=@codice"
        Dim objCommand = New MySqlCommand(queryString, objConnection)
        objCommand.Parameters.AddWithValue("@codice", CODICE)
        Dim objDataReader As MySqlDataReader = objCommand.ExecuteReader()
        ' If no row matches, Read returns False and the Item access below raises an error, which
        ' ends in the handler.
        objDataReader.Read()
        ' Columns are taken by position from SELECT *, so 1 and 3 depend on the column order of
        ' Materiale.
        TextBox11.Text = objDataReader.Item(1).ToString
        TextBox12.Text = objDataReader.Item(3).ToString
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            ' Closes the reader and the shared connection before reporting, so a failed lookup
            ' does not leave them open for the next call.
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim MyFile As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(MyFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Button6 can only be clicked while it is enabled: ComboBox4's handler and the last-line
        ' deletion control that.
        Call emettifattura()
        MsgBox("DDT modificato")
        NumerazioniDateContabilità.ricerca()
    End Sub
End Class
