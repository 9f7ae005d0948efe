' Fills two combo boxes from the Misura and Pagamento tables, limits several text boxes to decimal
' input with a comma separator, and keeps running totals as lines are added to the document grid.
' Both loaders share the form-level objConnection. They open it only if it is closed and close it
' again on both the normal path and the error path. Button5 drives the line flow: inserisciriga
' adds a row to DataGridView1, then aggiornatotali reads that last row and adds its amounts into
' DataGridView2 and DataGridView3. Errors in the loaders and in the totals update show a message
' and append a line to Error.log in the application's startup folder.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the Nome column of every Misura row into ComboBox2, replacing the previous items. It
    ''' counts the rows first, then reads exactly that many from a second query; with zero rows the
    ''' list stays empty and the second query is skipped.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ErrorHandler

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim n, i As Integer
        ComboBox2.Items.Clear()
        ' The connection is opened only if it is closed, and it is closed again at the end
        ' whatever its state was on entry.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlstr As String
        sqlstr = "SELECT count(*) FROM Misura "
        objCommand = New OleDbCommand(sqlstr, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' The count comes back as the first column of the single result row, and assigning it to
        ' an Integer converts it.
        n = objReader.Item(0)
        objReader.Close()
        If n > 0 Then
            sqlstr = "SELECT Nome FROM Misura "
            Dim objCommand1 As OleDbCommand
            Dim objReader1 As OleDbDataReader
            objCommand1 = New OleDbCommand(sqlstr, objConnection)
            objReader1 = objCommand1.ExecuteReader()
            ' The loop reads count times instead of looping on Read's result, so the number of
            ' items added equals the earlier count.
            For i = 0 To n - 1
                objReader1.Read()
                ComboBox2.Items.Add(objReader1.Item(0))
            Next i
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            Dim errore As String
            errore = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(errore)
            'Scrivo il log in Error.log dentro la cartella del Programma
            Dim pathFile As String = Application.StartupPath + ("\Error.log")
            ' Each log line holds the day/month/year, Ora: with hour:minute, the error number,
            ' Err.Erl, the form name and Err.Description, with no zero padding on any field.
            File.AppendAllText(pathFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString() + "/" + Date.Now.Year.ToString() + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        End If
        Exit Sub

ErrorHandler:
        ' Only the count reader is checked here. The connection is closed so that the next loader
        ' call again finds it closed and opens it itself.
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            Dim errore As String
            errore = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(errore)
            'Scrivo il log in Error.log dentro la cartella del Programma
            Dim pathFile As String = Application.StartupPath + ("\Error.log")
            File.AppendAllText(pathFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString() + "/" + Date.Now.Year.ToString() + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Uses the same count-then-read steps as riempiMisura, filling ComboBox4 from the Nome column
    ''' of Pagamento.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo ErrorHandler

        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim n, i As Integer
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlstr As String
        sqlstr = "SELECT count(*) FROM Pagamento "
        objCommand = New OleDbCommand(sqlstr, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        n = objReader.Item(0)
        objReader.Close()
        If n > 0 Then
            sqlstr = "SELECT Nome FROM Pagamento "
            Dim objCommand1 As OleDbCommand
            Dim objReader1 As OleDbDataReader
            objCommand1 = New OleDbCommand(sqlstr, objConnection)
            objReader1 = objCommand1.ExecuteReader()
            For i = 0 To n - 1
                objReader1.Read()
                ComboBox4.Items.Add(objReader1.Item(0))
            Next i
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            Dim errore As String
            errore = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(errore)
            'Scrivo il log in Error.log dentro la cartella del Programma
            Dim pathFile As String = Application.StartupPath + ("\Error.log")
            File.AppendAllText(pathFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString() + "/" + Date.Now.Year.ToString() + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        End If
        Exit Sub

ErrorHandler:
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            Dim errore As String
            errore = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(errore)
            'Scrivo il log in Error.log dentro la cartella del Programma
            Dim pathFile As String = Application.StartupPath + ("\Error.log")
            File.AppendAllText(pathFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString() + "/" + Date.Now.Year.ToString() + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits, backspace (code 8) and the comma (code 44); any other key is dropped by
    ''' setting Handled.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Rejects a quantity with more than one comma. "1,5" splits into two parts (UBound 1) and is
    ''' kept, while "1,5,2" gives UBound 2 and is cleared with a message. An empty box stays empty.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim p As String()
        Dim j, UB As Integer

        With TextBox10
            If .Text = "" Then .Text = ""
            p = Split(.Text, ",")
            j = UBound(p)
            If j > 1 Then
                .Text = ""
                MsgBox("Quantità NON corretta")
            End If
        End With

    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Applies the same comma check as TextBox10, but an empty or rejected value becomes the 0,00
    ''' placeholder instead of staying empty.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim p As String()
        Dim j, UB As Integer

        With TextBox12
            If .Text = "" Then .Text = "0,00"
            p = Split(.Text, ",")
            j = UBound(p)
            If j > 1 Then
                .Text = "0,00"
                MsgBox("Cifra NON corretta")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clears the 0,00 placeholder on click so that typing starts from an empty box; any other
    ''' value is left alone.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick

        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Applies the same key filter as TextBox10 and TextBox12: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Mirrors TextBox12_Leave: empty input, or input with more than one comma, becomes 0,00.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim p As String()
        Dim j, UB As Integer

        With TextBox14
            If .Text = "" Then .Text = "0,00"
            p = Split(.Text, ",")
            j = UBound(p)
            If j > 1 Then
                .Text = "0,00"
                MsgBox("Cifra NON corretta")
            End If
        End With
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick

        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Button6 is enabled only when Button3 is enabled and ComboBox4 has text; in every other case
    ''' it is disabled.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The order matters. aggiornatotali reads the last row of DataGridView1, so calling it
        ' before inserisciriga would add the previous line's amounts a second time.
        inserisciriga()
        aggiornatotali()
    End Sub
    ''' <summary>
    ''' Adds the amounts of the newest DataGridView1 row into the totals grids. The ComboBox3 text
    ''' picks the DataGridView2 row: Esente gives 0, 4 gives 1, 10 gives 2 and 20 gives 3. Any other
    ''' text leaves MyInt at 0, so those amounts go into the Esente row. Totals only grow here;
    ''' nothing in this method subtracts a line.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo ErrorHandler
        Dim MyInt As Integer = 0, MyStringValue As String
        MyStringValue = ComboBox3.Text

        Select Case MyStringValue
            Case "Esente"
                MyInt = 0

            Case "4"
                MyInt = 1

            Case "10"
                MyInt = 2

            Case "20"
                MyInt = 3
        End Select


        ' Cell 5 of the new line is added into column 0 of the chosen row. For example, with 10
        ' selected, an existing total of 100 and a new value of 50, row 2 column 0 becomes 150.
        DataGridView2.Rows(MyInt).Cells(0).Value = (DataGridView2.Rows(MyInt).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying by 1 turns the late-bound cell value into a number before the +, so the +
        ' adds the values instead of joining strings.
        DataGridView2.Rows(MyInt).Cells(2).Value = DataGridView2.Rows(MyInt).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(MyInt).Cells(3).Value = (DataGridView2.Rows(MyInt).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' Row 0 of DataGridView3 holds totals across all choices. Column 0 accumulates cell 7 and
        ' column 1 accumulates cell 8 of every inserted line, whatever ComboBox3 says.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        If Err.Number <> 0 Then
            Dim errore As String
            errore = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(errore)
            'Scrivo il log in Error.log dentro la cartella del Programma
            Dim pathFile As String = Application.StartupPath + ("\Error.log")
            File.AppendAllText(pathFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString() + "/" + Date.Now.Year.ToString() + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        End If
        Exit Sub
ErrorHandler:
        ' This method uses no connection, so the handler only reports and logs. If a failure
        ' happens partway through, the cells updated before it keep their new values.
        If Err.Number <> 0 Then
            Dim errore As String
            errore = "Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(errore)
            'Scrivo il log in Error.log dentro la cartella del Programma
            Dim pathFile As String = Application.StartupPath + ("\Error.log")
            File.AppendAllText(pathFile, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString() + "/" + Date.Now.Year.ToString() + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            Exit Sub
        End If
    End Sub
End Class
