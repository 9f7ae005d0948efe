' Turns input controls into rows of a receipt grid (DataGridView1) and fills item data from the
' MySQL table Materiale when a code is chosen in ComboBox5. Choosing a code fills TextBox11 and
' TextBox12, inserisciriga builds a row with computed amounts from the inputs, and cancellariga
' clears the inputs for the next row. ARTIVA and the enabled state of ComboBox6 are shared by
' inserisciriga and controlloartiva to record whether a row is marked Esente. cancellafattura
' resets the rows, the totals grids and the customer fields. Handled errors are shown in a message
' box and appended to Error.log in the startup folder.
Imports MySql.Data.MySqlClient

Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one row: cell 5 is cell 1 times cell 4, and cell 8 is cell 5 minus cell 7, raised by
    ''' the percentage in cell 6. For example, quantity 2 and price 10,00 give 20; 20 minus 5 gives
    ''' 15; at rate 10 that is 15 + 1,5 = 16,5. The arithmetic runs on cell values through late
    ''' binding, so those texts must convert to numbers.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo Err_Handler
        ' The row is added before any field is read, so an error further down removes it again
        ' in the handler.
        Dim rigaaggiunta As Boolean = False
        DataGridView1.Rows.Add(1)
        rigaaggiunta = True
        Dim lsta
        ' Exactly one comma keeps the price as typed; otherwise ",00" is appended, so "12" becomes
        ' "12,00", and so does any text with two or more commas.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            lsta = ""
        Else
            lsta = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & lsta
        ' Esente stores a rate of 0, sets ARTIVA to 1 and locks ComboBox6; only 4, 10 and 20 are
        ' copied as rates, and any other text leaves cell 6 unset.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            lsta = ""
        Else
            lsta = ",00"
        End If
        ' Multiplying by 1 turns the text into a number first, so "05" is stored as "5,00"; text
        ' that is not a number raises an error, and the handler removes the new row.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & lsta
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim ex As Double
        ex = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = ex + (ex * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))
        Exit Sub
Err_Handler:
        ' Shows the error number, then appends one line with day/month/year, hour:minute, number
        ' and description to Error.log.
        If Err.Number <> 0 Then
            If rigaaggiunta Then
                DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fp As String
            fp = Application.StartupPath() & "\Error.log"
            System.IO.File.AppendAllText(fp, System.DateTime.Now.Day.ToString & "/" & _
            System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & _
            " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - " & _
            "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & ControlChars.NewLine)
        End If
    End Sub
    ''' <summary>
    ''' Clears the inputs for the next row; ComboBox5 and ComboBox6 keep their values.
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
    ''' Scans rows in order and stops at the first whose cell 6 equals "0", setting ARTIVA to 1 and
    ''' showing ComboBox6 (disabled), TextBox13 and both labels. If no row matches, ARTIVA ends at 0
    ''' with those controls hidden; an empty grid changes nothing.
    ''' </summary>
    Private Sub controlloartiva()
        Dim intRow As Integer
        For intRow = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(intRow).Cells(6).Value() = "0" Then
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
        Next
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", vbYesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' DataGridView2 needs at least four rows; an index error there jumps to the handler, which
    ''' skips the remaining resets and the customer fields.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo Err_Handler
        DataGridView1.Rows.Clear()
        For k As Integer = 0 To 3
            DataGridView2.Rows(k).Cells(0).Value = "0,00"
            DataGridView2.Rows(k).Cells(2).Value = "0,00"
            DataGridView2.Rows(k).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
        Exit Sub
Err_Handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fp As String
            fp = Application.StartupPath() & "\Error.log"
            System.IO.File.AppendAllText(fp, System.DateTime.Now.Day.ToString & "/" & _
            System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & _
            " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - " & _
            "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & ControlChars.NewLine)
        End If
    End Sub
    Private Sub cancelladaticliente()
        ComboBox8.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
    End Sub
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Discards every key, so ComboBox4 changes only when an item is picked from its list.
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
        ' A new dialog is made on each click, so settings chosen in an earlier dialog are not kept
        ' in PrintDialog1.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Looks up the chosen code with a query parameter and copies columns 1 and 5 of the first
    ''' match by position, so a change in the table's column order changes what is loaded.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Err_Handler
        ' The form's shared connection is opened only if it is closed, but it is closed at the end
        ' whether or not it was open on entry.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim mySqlString As String
        Dim objCommand As MySqlCommand
        Dim result As MySqlDataReader = Nothing
        Dim CCC As String
        CCC = ComboBox5.Text
        mySqlString = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        objCommand = New MySqlCommand(mySqlString, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", CCC)
        result = objCommand.ExecuteReader()
        ' If no row matches, reading an item raises an error; the handler then closes the reader
        ' and the connection, and the text boxes keep their old values.
        result.Read()
        TextBox11.Text = result.Item(1).ToString
        TextBox12.Text = result.Item(5).ToString
        result.Close()
        ' The reader and connection are closed here, or in the handler when an error occurs.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

Err_Handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim fp As String
            fp = Application.StartupPath() & "\Error.log"
            System.IO.File.AppendAllText(fp, System.DateTime.Now.Day.ToString & "/" & _
            System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & _
            " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - " & _
            "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & ControlChars.NewLine)
        End If
        If Not result Is Nothing AndAlso Not result.IsClosed Then
            result.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' Button6 is only reachable when the ComboBox4 handler has enabled it; the message appears
        ' after emettifattura returns.
        emettifattura()
        MsgBox("Ricevuta Fiscale modificata", vbOKOnly)
    End Sub

End Class
