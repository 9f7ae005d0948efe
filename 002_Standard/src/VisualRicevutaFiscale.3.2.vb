' Fills the measure and payment combo boxes from the Misura and Pagamento tables, limits the
' quantity and amount boxes to digits with at most one decimal comma, and keeps running totals as
' rows are added. Button5 calls inserisciriga and then aggiornatotali, which adds the last row of
' DataGridView1 into one VAT bucket of DataGridView2, picked by ComboBox3, and into the grand
' totals in DataGridView3. Button6 can only be enabled once a payment method is chosen in
' ComboBox4. Database reads use the shared objConnection, which each loader opens if it is closed
' and closes again when done, on success or error.
Imports System.Data.OleDb

Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marking every key as handled stops typed characters from reaching the combo box, so a value
    ''' can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Choosing a customer enables Button3 and reloads the customer fields. Button6 is enabled only
    ''' when the grid already has rows and a payment method is chosen.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()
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
    ''' Counts the Misura rows first, then reads exactly that many Nome values into ComboBox2. With
    ''' zero rows the second query is skipped and the list stays empty.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo Errore
        Dim objCommand As Data.OleDb.OleDbCommand
        Dim objReader As OleDbDataReader
        Dim num As Integer
        Dim strSQL As String
        Dim objCommand1 As Data.OleDb.OleDbCommand
        Dim objReader1 As OleDbDataReader
        Dim n As Integer
        ComboBox2.Items.Clear()
        ' The connection is opened only if it is closed, and closed again after loading, so it is
        ' not left open between calls.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strSQL = "SELECT count(*) FROM Misura "
        objCommand = New Data.OleDb.OleDbCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        num = objReader.Item(0)
        objReader.Close()
        If num > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            objCommand1 = New Data.OleDb.OleDbCommand(strSQL, objConnection)
            objReader1 = objCommand1.ExecuteReader()

            ' The loop runs count times rather than until Read returns False, so it relies on the
            ' table not changing between the two queries.
            For n = 0 To num - 1
                objReader1.Read()
                ComboBox2.Items.Add(objReader1.Item(0))
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

' The error path closes whichever readers are still open and the connection, then reports the
' error and appends one line to Error.log.
Errore:
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objReader1 IsNot Nothing AndAlso Not objReader1.IsClosed Then objReader1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim _lettore As System.IO.StreamWriter
            _lettore = System.IO.File.AppendText(Application.StartupPath & "\Error.log")
            ' The timestamp is built from separate parts, so minutes are not zero-padded. For
            ' example, 9:05 is written as "9:5".
            _lettore.Write(DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            _lettore.Close()

            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, but reading the Pagamento names into
    ''' ComboBox4.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo Errore
        Dim objCommand As Data.OleDb.OleDbCommand
        Dim objReader As OleDbDataReader
        Dim num As Integer
        Dim strSQL As String
        Dim objCommand1 As Data.OleDb.OleDbCommand
        Dim objReader1 As OleDbDataReader
        Dim n As Integer
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strSQL = "SELECT count(*) FROM Pagamento "
        objCommand = New Data.OleDb.OleDbCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        num = objReader.Item(0)
        objReader.Close()
        If num > 0 Then
            strSQL = "SELECT Nome FROM Pagamento "
            objCommand1 = New Data.OleDb.OleDbCommand(strSQL, objConnection)
            objReader1 = objCommand1.ExecuteReader()

            For n = 0 To num - 1
                objReader1.Read()
                ComboBox4.Items.Add(objReader1.Item(0))
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

Errore:
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objReader1 IsNot Nothing AndAlso Not objReader1.IsClosed Then objReader1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim _lettore As System.IO.StreamWriter
            _lettore = System.IO.File.AppendText(Application.StartupPath & "\Error.log")
            _lettore.Write(DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            _lettore.Close()

            Exit Sub
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Accepts digits, backspace (8) and comma (44) only. The comma is the decimal separator
        ' these fields expect.
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""

        Dim element() As String
        ' Split on the comma gives one more element than there are commas. "1,5" gives UBound 1
        ' and is kept, while "1,5,2" gives UBound 2 and is cleared with a warning.
        element = Split(TextBox10.Text, ",")
        Dim number As Integer = UBound(element)
        If number > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        Else
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An empty amount is restored to the "0,00" placeholder, which the MouseClick handler
        ' clears again on the next click.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"

        Dim element() As String
        element = Split(TextBox12.Text, ",")
        Dim number As Integer = UBound(element)
        If number > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        Else
        End If
    End Sub
    ''' <summary>
    ''' Clears the placeholder on click so the user types over it instead of appending to "0,00".
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub


    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same single-comma check as TextBox12. An empty or invalid value falls back to "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"

        Dim element() As String
        element = Split(TextBox14.Text, ",")
        Dim number As Integer = UBound(element)
        If number > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        Else
        End If
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Button3 is enabled once a customer is selected, so Button6 needs both a customer and a
        ' payment method.
        If Button3.Enabled And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' aggiornatotali reads the last row of DataGridView1, so it is called after inserisciriga.
        inserisciriga()
        aggiornatotali()
    End Sub
    ''' <summary>
    ''' Adds the newest DataGridView1 row into the totals. Cells 5, 7 and 8 go into columns 0, 2 and
    ''' 3 of the VAT row in DataGridView2, and cells 7 and 8 also go into DataGridView3 row 0.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo Errore

        Dim iva, elemento As Integer
        Dim y As String
        elemento = 0
        y = ComboBox3.Text
        ' Maps the ComboBox3 text to a row in DataGridView2: Esente to row 0, 4 to row 1, 10 to
        ' row 2 and 20 to row 3. Any other text leaves elemento at 0, so the amounts are added to
        ' the Esente row.
        Select Case y
            Case "Esente"
                elemento = 0
                iva = 0
            Case "4"
                elemento = 1
                iva = 4
            Case "10"
                elemento = 2
                iva = 10
            Case "20"
                elemento = 3
                iva = 20
        End Select

        ' Totals only grow here. Each call adds the last row once, so calling it twice for the
        ' same row would count that row twice.
        DataGridView2.Rows(elemento).Cells(0).Value = (DataGridView2.Rows(elemento).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(elemento).Cells(2).Value = DataGridView2.Rows(elemento).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(elemento).Cells(3).Value = (DataGridView2.Rows(elemento).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 row 0 holds the grand totals across all VAT rates, taken from the same two
        ' cells, 7 and 8, used for the bucket.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        Exit Sub

' There are no readers or connection in use here, so the error path only shows the message and
' writes the log line.
Errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim _lettore As System.IO.StreamWriter
            _lettore = System.IO.File.AppendText(Application.StartupPath & "\Error.log")
            _lettore.Write(DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            _lettore.Close()

            Exit Sub
        End If
    End Sub
End Class
