' Handles the part of the VisualOrdinazione form that enters one line and keeps its running
' totals. The unit list (ComboBox2) and the payment list (ComboBox4) are filled from the Nome
' column of the Misura and Pagamento tables over the shared objConnection. Typing in TextBox10,
' TextBox12 and TextBox14 is limited to digits, backspace and the comma. Changes to these boxes or
' to the combos turn Button5 on only when every field is filled and TextBox14 does not exceed
' TextBox12 times TextBox10. Button5 calls inserisciriga and, only when DataGridView1 gained a
' row, calls aggiornatotali to add that row to DataGridView2 and DataGridView3.
Partial Public Class VisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared without a type, so it holds an Object. ComboBox3_SelectedIndexChanged hides the
    ''' extra controls only while this compares equal to 0.
    ''' </summary>
    Dim ARTIVA
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Marking every key as handled stops typing, so this combo and the other two below change only
    ''' by picking an item from their lists.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()

    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is wired up elsewhere. It enables Button3,
    ''' reloads the data through riempidaticlienti, then sets Button6 from the grid and payment
    ''' state.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 needs at least one row in DataGridView1 and a chosen payment. Because this uses
        ' And rather than AndAlso, both operands are always evaluated.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else

            Button6.Enabled = False
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Clears ComboBox2 first, so a repeated call leaves no duplicate entries. It then counts the
    ''' Misura rows and reads that many names into the list.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo errore
        ComboBox2.Items.Clear()
        ' Opens the connection only when it is closed. The method closes it again on both the
        ' normal path and the error path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDb.OleDbCommand, sSQL As String, righeest As Integer
        Dim objReader1 As OleDb.OleDbDataReader

        ' The count is read first because it sets how many rows the loop below reads. A count of 0
        ' skips the second query and leaves the list empty.
        sSQL = "SELECT count(*) FROM Misura "
        objCommand = New OleDb.OleDbCommand(sSQL, objConnection)

        objReader1 = objCommand.ExecuteReader()
        objReader1.Read()
        righeest = objReader1(0)

        objReader1.Close()

        If righeest > 0 Then
            sSQL = "SELECT Nome FROM Misura "
            Dim cmd4 As New OleDb.OleDbCommand(sSQL, objConnection)
            Dim reader4 As OleDb.OleDbDataReader = cmd4.ExecuteReader
            ' Reads exactly righeest rows. If the second query returns fewer, reading a column
            ' after a failed Read raises an error, and control jumps to errore.
            For i As Integer = 0 To righeest - 1
                reader4.Read()

                ComboBox2.Items.Add(reader4(0))
            Next
            reader4.Close()


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' The normal path also falls through this label. Err.Number is 0 then, so the handler body is
' skipped.
errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathstring As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            ' Each failure appends one line to Error.log in the application's startup folder. The
            ' line holds day/month/year, hour:minute, Err.Number, Err.Erl, the form name and
            ' Err.Description.
            IO.File.AppendAllText(pathstring, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, filling ComboBox4 from Pagamento.
    ''' ComboBox4.Text is what Button5_Click and the ComboBox1 handler check before enabling
    ''' Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errore
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDb.OleDbCommand, sSQL As String, righeest As Integer
        Dim objReader1 As OleDb.OleDbDataReader

        sSQL = "SELECT count(*) FROM Pagamento "
        objCommand = New OleDb.OleDbCommand(sSQL, objConnection)

        objReader1 = objCommand.ExecuteReader()
        objReader1.Read()
        righeest = objReader1(0)

        objReader1.Close()

        If righeest > 0 Then
            sSQL = "SELECT Nome FROM Pagamento "
            Dim cmd4 As New OleDb.OleDbCommand(sSQL, objConnection)
            Dim reader4 As OleDb.OleDbDataReader = cmd4.ExecuteReader
            For i As Integer = 0 To righeest - 1
                reader4.Read()

                ComboBox4.Items.Add(reader4(0))
            Next
            reader4.Close()


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathstring As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(pathstring, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Keeps digits, backspace (code 8) and the comma (code 44), and drops every other typed
        ' key.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave

        If TextBox10.Text = "" Then TextBox10.Text = ""

        ' More than one comma is refused. "1,5" splits into two parts (UBound 1) and passes, while
        ' "1,2,3" gives UBound 2, so the box is cleared.
        Dim vett() As String = Split(TextBox10.Text, ",")
        Dim V6 As Integer = UBound(vett)


        If V6 > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        ' With On Error Resume Next, a failed string-to-Double conversion, such as on empty text,
        ' leaves the variable at 0 and execution continues. The conversion follows the current
        ' culture's decimal separator.
        Dim prezzo As Double = TextBox14.Text * 1
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        ' Example: TextBox12 "2,50" and TextBox10 "4" give totale 10 where the comma is the
        ' decimal separator. TextBox14 "8" then allows Button5, and "12" disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text * 1
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An empty box is reset to "0,00" on leave. The same comma check as TextBox10 follows,
        ' resetting to "0,00" instead of clearing.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"

        Dim vett() As String = Split(TextBox12.Text, ",")
        Dim V6 As Integer = UBound(vett)


        If V6 > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking clears the "0,00" placeholder set by the Leave handler, so a value can be typed
        ' straight away.
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub
    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then prezzo = TextBox14.Text
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        ' Same reset-and-check as TextBox12_Leave, applied to the value that is compared against
        ' TextBox12 times TextBox10.
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"

        Dim vett() As String = Split(TextBox14.Text, ",")
        Dim V6 As Integer = UBound(vett)


        If V6 > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub
    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text * 1

        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        ' This handler compares TextBox14 with TextBox12 times TextBox10, as the text-box handlers
        ' do.
        Dim Rprezzo As Double = TextBox14.Text
        Dim Rtotale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Rprezzo <= Rtotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= totale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' "Esente" shows ComboBox6, TextBox13 and the two labels. Any other choice hides them only
        ' when ARTIVA equals 0, and otherwise leaves them as they were.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        ElseIf ARTIVA = 0 Then
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If

    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The row count taken before inserisciriga is compared with the count after it, so the
        ' totals are updated only when a row was really appended.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        ' A line that fails is taken out again by inserisciriga, so it adds nothing to the totals.
        If DataGridView1.Rows.Count > righe Then aggiornatotali()

    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the running totals. DataGridView2 must have at least
    ''' four rows and DataGridView3 at least one, or the error handler runs.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errore
        Dim aliquota As Integer
        Dim riga As Integer = 0

        ' Maps the rate text to a row of DataGridView2: Esente→0, 4→1, 10→2, 20→3. Any other text
        ' matches no case and keeps riga at 0.
        Select Case ComboBox3.Text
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

        ' Example: rate "10", and the new line has cell 7 = 100 and cell 8 = 10. Row 2 of
        ' DataGridView2 then grows by 100 in cell 2 and by 10 in cell 3, and cell 0 grows by the
        ' line's cell 5.
        DataGridView2.Rows(riga).Cells(0).Value = (DataGridView2.Rows(riga).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(riga).Cells(3).Value = (DataGridView2.Rows(riga).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' Row 0 of DataGridView3 accumulates cells 7 and 8 of every added line, whatever its rate.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

' No database is used here, so unlike the loaders this handler has no connection to close. It only
' shows the message and writes the log line.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim pathstring As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(pathstring, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
End Class
