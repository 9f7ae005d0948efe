' Backs an order-editing form whose grid of order lines feeds two summary grids. DataGridView2
' keeps one totals row per VAT rate, in four fixed rows (exempt, 4, 10, 20). DataGridView3 row 0
' keeps the grand totals. Deleting a line subtracts its amounts from both summaries and resets
' them to "0,00" once no lines remain. Material lookups use the shared MySQL connection
' objConnection, opening it only if it is closed and closing it again afterwards. The ARTIVA flag
' is set by controlloartiva from the rate column and is shared with other form code.
Imports MySql.Data.MySqlClient

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles any mouse-down on the lines grid, but only a right-click with at least one row asks
    ''' to delete the current line. Cell 2 holds the description, cell 6 the rate, and cells 5, 7
    ''' and 8 the amounts.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error GoTo Instr_error
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            Select Case MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo)
                Case MsgBoxResult.Yes
                    Dim riga As Integer = 0
                    Dim aliquota As Integer
                    ' Maps the rate text to its DataGridView2 row. Text matching none of the four
                    ' cases leaves riga at 0, so the amounts come off the exempt row.
                    Dim aliq As String = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    If aliq = "Esente" Then
                        riga = 0
                        aliquota = 0
                    ElseIf aliq = "4" Then
                        riga = 1
                        aliquota = 4
                    ElseIf aliq = "10" Then
                        riga = 2
                        aliquota = 10
                    ElseIf aliq = "20" Then
                        riga = 3
                        aliquota = 20
                    End If
                    'contropartite
                    DataGridView2.Rows(riga).Cells(0).Value = Math.Round(DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)

                    ' Each summary cell loses the matching line cell (0 loses 5, 2 loses 7, 3
                    ' loses 8) and is rounded to two decimals, midpoint away from zero. For
                    ' example, 10 - 2,875 = 7,125 becomes 7,13.
                    DataGridView2.Rows(riga).Cells(2).Value = Math.Round(DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(riga).Cells(3).Value = Math.Round(DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    ' The grand totals take away the same cells 7 and 8, so they stay equal to the
                    ' sum of the per-rate rows.
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    ' The row is removed only after all its cells are read, because CurrentRow
                    ' moves once it is gone.
                    DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                    ' restituire col a 0
                    If DataGridView1.Rows.Count = 0 Then
                        ' The loop stops at 4, so it relies on DataGridView2 having at least four
                        ' rows.
                        Dim indexrow As Integer = 0
                        Do
                            DataGridView2.Rows.Item(indexrow).Cells(0).Value = "0,00"
                            DataGridView2.Rows.Item(indexrow).Cells(2).Value = "0,00"
                            DataGridView2.Rows.Item(indexrow).Cells(3).Value = "0,00"
                            indexrow = indexrow + 1
                        Loop Until indexrow = 4
                        DataGridView3.Rows(0).Cells(0).Value = "0,00"
                        DataGridView3.Rows(0).Cells(1).Value = "0,00"
                        ' With no lines left, the order can no longer be saved.
                        Button6.Enabled = False
                    End If
                Case MsgBoxResult.No
                    'nulla
                Case MsgBoxResult.Cancel
                    'nulla
            End Select
            ' Hidden on every right-click, whether or not the deletion was confirmed.
            Button2.Visible = False
        End If
        ' Runs on every mouse-down, right-click or not, so the exemption controls follow the
        ' current lines.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
        Exit Sub
' Shows the error number, then appends a dated entry with number, line and description to
' Error.log in the startup folder.
Instr_error:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Walks the lines in order. The first line whose rate cell is "0" sets ARTIVA to 1, shows the
    ''' exemption controls and returns. Each other line sets ARTIVA to 0. With no lines the loop
    ''' body never runs, so the earlier state stays.
    ''' </summary>
    Private Sub controlloartiva()
        Dim info As Integer = 0
        Do Until info > DataGridView1.RowCount - 1
            If DataGridView1.Rows(info).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
            info = info + 1
        Loop
    End Sub
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only Yes clears the whole order.
        Select Case MsgBox("Cancellare tutte le righe dell'ordinazione?", MsgBoxStyle.YesNo)
            Case MsgBoxResult.Yes
                cancellafattura()
            Case MsgBoxResult.No
                'nulla
        End Select
    End Sub

    ''' <summary>
    ''' Empties the lines, zeroes the four per-rate rows and the grand totals, blanks the customer
    ''' and sent-document fields, and hides Button2.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        Dim indexrow As Integer = 0
        Do
            DataGridView2.Rows.Item(indexrow).Cells(0).Value = "0,00"
            DataGridView2.Rows.Item(indexrow).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(indexrow).Cells(3).Value = "0,00"
            indexrow = indexrow + 1
        Loop Until indexrow = 4
        'conto economico
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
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
        'datidocinviati
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox22.Text = ""
        TextBox23.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Swallowing every key stops typing in the combo, so a value can only be picked from its
        ' list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Button6 is enabled only when both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Instr_error
        ' The connection is shared, so it is opened only if closed and closed again below, leaving
        ' it closed for the next caller.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'carica tabella
        Dim ComboBoxString As String = Me.ComboBox5.Text
        ' Looks up the material whose CodInterno equals the text currently in ComboBox5.
        Dim sql As String = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        Dim cmdUsers As New MySqlCommand(sql, objConnection)
        ' The combo text is sent as a parameter, not concatenated into the SQL.
        cmdUsers.Parameters.AddWithValue("@CodInterno", ComboBoxString)
        Dim readerUsers As MySqlDataReader = Nothing
        readerUsers = cmdUsers.ExecuteReader()
        ' The result of Read is not checked. With no matching row, reading Item raises an error
        ' that lands in Instr_error.
        readerUsers.Read()
        ' Columns are read by position, 1 and 4, so a change in the Materiale column order changes
        ' what these boxes show.
        Me.TextBox11.Text = readerUsers.Item(1).ToString
        Me.TextBox12.Text = readerUsers.Item(4).ToString
        readerUsers.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Instr_error:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' On error the handler closes the reader and the connection, so the shared connection
            ' is not left open with a reader attached.
            If readerUsers IsNot Nothing AndAlso Not readerUsers.IsClosed Then
                readerUsers.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Exit Sub
        End If
    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation appears only after emettifattura returns.
        emettifattura()
        MsgBox("Ordinazione modificata")
    End Sub

End Class
