' Fills the measure and payment combo boxes from the MySQL tables Misura and Pagamento, keeps
' three quantity and amount text boxes to digits and a single decimal comma, and adds each newly
' inserted line of DataGridView1 into the summary grids. The two fill routines share the form's
' objConnection: each opens it only if it is closed and closes it again on both the normal and the
' error path, so neither leaves it open for the next caller. Button5_Click enables Button6 from
' Button3 and the payment choice in ComboBox4, then calls inserisciriga and, only when a row was
' really added, aggiornatotali. Errors are shown to the user and appended to Error.log in the
' application's startup folder.
Imports MySql.Data.MySqlClient
Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"
#End Region

    ''' <summary>
    ''' Clears ComboBox2 first, so calling this again reloads the list instead of appending
    ''' duplicates.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo bykey
        Dim oDbDatareader As MySqlDataReader
        Dim oDbCommand As MySqlCommand
        Dim result As Integer
        Dim Ssql As String

        ComboBox2.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The row count is read first and then drives the loop below, which reads exactly that
        ' many rows from the second query.
        Ssql = "SELECT count(*) FROM Misura "
        oDbCommand = New MySqlCommand(Ssql, objConnection)
        oDbDatareader = oDbCommand.ExecuteReader()
        oDbDatareader.Read()

        result = oDbDatareader.Item(0) 'numero progressivo 
        oDbDatareader.Close()

        ' With an empty table the second query is skipped and ComboBox2 stays empty.
        If result > 0 Then
            Ssql = "SELECT Nome FROM Misura "
            oDbCommand = New MySqlCommand(Ssql, objConnection)
            oDbDatareader = oDbCommand.ExecuteReader()
            For i = 0 To result - 1
                oDbDatareader.Read()
                ComboBox2.Items.Add(oDbDatareader.Item(0))
            Next
            oDbDatareader.Close()

        End If

        ' The connection is closed here even if it was already open before the call.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'appendo all'errore
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
' On any runtime error control jumps here: an open reader and the connection are closed before the
' message and log entry, and Err.Clear resets the error so the form keeps running.
bykey:
        If Err.Number <> 0 Then
            If oDbDatareader IsNot Nothing AndAlso Not oDbDatareader.IsClosed Then oDbDatareader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'appendo all'errore
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If
    End Sub


    ''' <summary>
    ''' Same steps as riempiMisura, applied to the Pagamento table and ComboBox4; Button5_Click
    ''' reads ComboBox4.Text to decide whether Button6 is enabled.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo bykey
        Dim oDbDatareader As MySqlDataReader
        Dim oDbCommand As MySqlCommand
        Dim result As Integer
        Dim Ssql As String

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' As in riempiMisura, the count fixes how many Nome rows the loop below reads.
        Ssql = "SELECT count(*) FROM Pagamento "
        oDbCommand = New MySqlCommand(Ssql, objConnection)
        oDbDatareader = oDbCommand.ExecuteReader()
        oDbDatareader.Read()

        result = oDbDatareader.Item(0) 'numero progressivo 
        oDbDatareader.Close()

        If result > 0 Then
            Ssql = "SELECT Nome FROM Pagamento "
            oDbCommand = New MySqlCommand(Ssql, objConnection)
            oDbDatareader = oDbCommand.ExecuteReader()
            For i = 0 To result - 1
                oDbDatareader.Read()
                ComboBox4.Items.Add(oDbDatareader.Item(0))
            Next
            oDbDatareader.Close()

        End If

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'appendo all'errore
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
' Closes any open reader and the shared connection before reporting, so later queries on
' objConnection can reopen it.
bykey:
        If Err.Number <> 0 Then
            If oDbDatareader IsNot Nothing AndAlso Not oDbDatareader.IsClosed Then oDbDatareader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'appendo all'errore
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and the comma (code 44); setting e.Handled
    ''' drops every other key.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On leaving the box, the text is split on commas: "1,5" gives two parts (upper bound 1) and
    ''' is kept, while "1,2,3" gives upper bound 2, so the box is cleared and a message is shown.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim tempo As Array
        Dim ub As Integer
        If TextBox10.Text = "" Then TextBox10.Text = ""
        tempo = Split(TextBox10.Text, ",")
        ub = UBound(tempo)
        If ub > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox10: digits, backspace and the decimal comma.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty box becomes "0,00". A value with more than one comma, such as "12,3,4" (upper bound
    ''' 2), is reset to "0,00" with a message.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim tempo As Array
        Dim ub As Integer
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        tempo = Split(TextBox12.Text, ",")
        ub = UBound(tempo)
        If ub > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Removes the "0,00" placeholder on click, so typing does not append to it; text other than
    ''' the placeholder is left as is.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox10 and TextBox12.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as TextBox12_Leave: empty becomes "0,00", and more than one comma resets it to
    ''' "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim tempo As Array
        Dim ub As Integer
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        tempo = Split(TextBox14.Text, ",")
        ub = UBound(tempo)
        If ub > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click, as TextBox12 does.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    ''' <summary>
    ''' Button6 becomes usable only when Button3 is enabled and a payment has been chosen in
    ''' ComboBox4; this check runs before the new line is inserted.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If


        ' The order matters: aggiornatotali takes the last grid row as the line to add, so the
        ' line must be inserted first. A line that inserisciriga could not add leaves the totals.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()


    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the running totals. The ComboBox3 text picks the
    ''' DataGridView2 row: "Esente" gives row 0, "4" row 1, "10" row 2, "20" row 3. Any other text
    ''' leaves ind at its initial 0, so the amounts go to the "Esente" row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo bykey
        Dim totale As Integer
        Dim ind As Integer
        ind = 0

        Select Case ComboBox3.Text
            Case "Esente"
                ind = 0
                totale = 0
            Case "4"
                ind = 1
                totale = 4
            Case "10"
                ind = 2
                totale = 10
            Case "20"
                ind = 3
                totale = 20
        End Select


        ' Example: with ComboBox3 set to "10" and a last line whose cells 5, 7 and 8 hold 100, 80
        ' and 5, row 2 of DataGridView2 gains 100 in cell 0, 80 in cell 2 and 5 in cell 3. Row 0
        ' of DataGridView3 gains 80 in cell 0 and 5 in cell 1.
        DataGridView2.Rows(ind).Cells(0).Value = (DataGridView2.Rows(ind).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)) * 1     'imponibile
        DataGridView2.Rows(ind).Cells(2).Value = DataGridView2.Rows(ind).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1   'costo
        DataGridView2.Rows(ind).Cells(3).Value = (DataGridView2.Rows(ind).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1 'sconto
        ' DataGridView3 row 0 sums cost and discount over every line regardless of rate, while
        ' DataGridView2 keeps them per rate row.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1 'costo riepilogo
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1 'sconto riepilogo

        If Err.Number <> 0 Then
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'appendo all'errore
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
' Unlike the fill routines there is no database work here, so the handler only reports and logs
' the error; totals updated before the failing step stay changed.
bykey:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'appendo all'errore
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If
    End Sub

End Class
