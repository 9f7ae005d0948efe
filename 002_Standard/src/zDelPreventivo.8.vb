' Fills the unit and payment combo boxes from the Misura and Pagamento tables, restricts the
' quantity, price and discount boxes to digits and a single comma, and builds line rows in
' DataGridView1. Button5_Click calls inserisciriga, which copies the entry controls into a new
' last row and works out its amount and total; aggiornatotali then adds that last row into
' DataGridView2, one row per rate, and into the grand totals in DataGridView3. The two fill
' routines share objConnection, opening it only when it is closed and closing it on both the
' normal and the error path. cancellariga empties the entry controls so the next line can be
' typed.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zDelPreventivo
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------
    Private Sub riempiMisura()
        ' Any runtime error, such as a failed Open or query, jumps to Error_Handler instead of
        ' reaching the caller.
        On Error GoTo Error_Handler
        ComboBox2.Items.Clear()
        Dim sqlcmd As MySqlCommand
        Dim sqlrd As MySqlDataReader
        Dim TtRec As Integer
        Dim sqlstr As String
        ' The shared connection is opened only when its state is Closed, and any other state is
        ' left as it is.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'conto le righe
        sqlstr = "SELECT count(*) FROM Misura "
        ' The count is read first because the loop below makes exactly that many Read calls,
        ' rather than looping until Read returns False.
        sqlcmd = New MySqlCommand(sqlstr, objConnection)
        sqlrd = sqlcmd.ExecuteReader()
        sqlrd.Read()
        TtRec = sqlrd.Item(0)
        ' This reader must be closed before the next command runs, because a MySqlConnection
        ' allows only one open reader at a time.
        sqlrd.Close()
        ' With an empty table the second query is skipped, and the combo stays empty after the
        ' Clear above.
        If TtRec > 0 Then
            sqlstr = "SELECT Nome FROM Misura "
            Dim cmdMember As MySqlCommand = New MySqlCommand(sqlstr, objConnection)
            Dim MemberReader As MySqlDataReader = cmdMember.ExecuteReader
            ' Each Read moves to the next row, and its Nome column, field 0, becomes one combo
            ' item in query order.
            For i As Integer = 0 To TtRec - 1
                MemberReader.Read()
                ComboBox2.Items.Add(MemberReader.Item(0))
            Next
            MemberReader.Close()
        End If
        ' The connection is closed only if it is open, so the next fill can reopen it.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
' Exit_Sub is the shared exit, reached at the end of the normal path and through Resume from the
' handler.
Exit_Sub:
        Exit Sub
' Shows the error, appends a day/month/year line to Error.log in the startup folder, then leaves
' through Exit_Sub.
Error_Handler:
        ' The connection is closed before the message is shown, so a failure in the middle of a
        ' read does not leave it open for the next fill.
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Day, month, hour and minute are not zero-padded, so a time of 9:07 is written as 9:7
            ' in the log.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Resume Exit_Sub
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub riempiPagamento()
        ' Works like riempiMisura. It counts the Pagamento rows, then reads that many Nome values
        ' into ComboBox4, whose text Button5_Click checks as the payment choice.
        On Error GoTo Error_Handler
        ComboBox4.Items.Clear()
        Dim sqlcmd As MySqlCommand
        Dim sqlrd As MySqlDataReader
        Dim TtRec As Integer
        Dim sqlstr As String
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'conto le righe
        sqlstr = "SELECT count(*) FROM Pagamento "
        sqlcmd = New MySqlCommand(sqlstr, objConnection)
        sqlrd = sqlcmd.ExecuteReader()
        sqlrd.Read()
        TtRec = sqlrd.Item(0)
        sqlrd.Close()
        If TtRec > 0 Then
            sqlstr = "SELECT Nome FROM Pagamento "
            Dim cmdMember As MySqlCommand = New MySqlCommand(sqlstr, objConnection)
            Dim MemberReader As MySqlDataReader = cmdMember.ExecuteReader
            For i As Integer = 0 To TtRec - 1
                MemberReader.Read()
                ComboBox4.Items.Add(MemberReader.Item(0))
            Next
            MemberReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
Exit_Sub:
        Exit Sub
Error_Handler:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Resume Exit_Sub
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through only digits, backspace (8) and the comma (44), which the code uses as the
        ' decimal separator.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' Split on the comma gives UBound 0 for "12", 1 for "12,5" and 2 for "1,2,5". Anything
        ' above 1 has more than one comma and is rejected.
        Dim test() As String = Split(TextBox10.Text, ",")
        Dim i As Integer = UBound(test)
        If i > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' The price box uses the same key filter as the quantity box: digits, backspace and the
        ' comma only.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An empty price falls back to "0,00". The quantity box above falls back to "" instead.
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        ' The default "0,00" splits into two parts, UBound 1, so it passes this check.
        Dim test() As String = Split(TextBox12.Text, ",")
        Dim i As Integer = UBound(test)
        If i > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clears the "0,00" placeholder so a click starts a fresh entry.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' The discount box uses the same key filter.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        ' An empty discount becomes "0,00", so the 1 * conversion in inserisciriga gets a number.
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim test() As String = Split(TextBox14.Text, ",")
        Dim i As Integer = UBound(test)
        If i > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        ' Clears the discount placeholder on click, as the price box does.
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub
    '----------------------------------------------------------------------
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button6 is enabled only when Button3 is enabled and a payment method is chosen. This is
        ' decided before the new line is added.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' aggiornatotali reads the last grid row, so it must run after inserisciriga has added it.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        ' When inserisciriga fails, its handler removes the partial row. The count is then
        ' unchanged and the totals are not touched.
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub
    '-----------------------------------------------------------------------
    Private Sub aggiornatotali()
        ' i chooses the DataGridView2 row that takes this line's amounts. ComboBox3 is read now,
        ' so this must run before cancellariga clears it.
        Dim i As Integer = 0
        Dim aliqIVA As Integer
        ' Maps the rate text to a totals row: "Esente" is 0, "4" is 1, "10" is 2 and "20" is 3.
        ' Any other text, including "0" or empty, leaves i at 0.
        Select Case ComboBox3.Text
            Case "Esente"
                i = 0
                aliqIVA = 0
            Case "4"
                i = 1
                aliqIVA = 4
            Case "10"
                i = 2
                aliqIVA = 10
            Case "20"
                i = 3
                aliqIVA = 20
        End Select
        ' Multiplying by 1 forces a numeric result from cells that hold text, such as the discount
        ' in cell 7.
        DataGridView2.Rows(i).Cells(0).Value = (DataGridView2.Rows(i).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)) * 1
        ' Cell 2 of the rate row adds up the discounts.
        DataGridView2.Rows(i).Cells(2).Value = DataGridView2.Rows(i).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        ' Cell 3 of the rate row adds up the totals with tax.
        DataGridView2.Rows(i).Cells(3).Value = (DataGridView2.Rows(i).Cells(3).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)) * 1
        ' DataGridView3 has a single row with totals across all rates: cell 0 holds discounts and
        ' cell 1 holds totals with tax. For example, lines with totals 16,5 and 11 leave 27,5 in
        ' cell 1.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        Exit Sub
    End Sub
    '-----------------------------------------------------------------------
    Private Sub inserisciriga()
        On Error GoTo Error_Handler

        Dim TempTot As Double
        ' righeprima records the count, so the handler removes a row only if this call added it.
        Dim righeprima As Integer = DataGridView1.Rows.Count
        ' Adds one row, which every write below reaches as the row at index Rows.Count - 1.
        DataGridView1.Rows.Add(1)
        Dim i As Object
        ' A price with no comma gets ",00" appended, so "10" becomes "10,00". One with a comma is
        ' kept as typed.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            i = ""
        Else
            i = ",00"
        End If
        ' Cell layout: 0 holds the ComboBox2 text, 1 the quantity, 2 the ComboBox5 text, 3 the
        ' TextBox11 text and 4 the price.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        ' i holds the price suffix chosen above: "" when the price already has a comma, or ",00"
        ' when it has none.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & i
        ' A rate of "0" stores 0, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        ' The discount gets the same suffix rule as the price.
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            i = ""
        Else
            i = ",00"
        End If
        ' The discount is turned into a number first, then the suffix is added, so "5" becomes
        ' "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & i
        ' Example: quantity 2 and price 10,00 give 20. A discount of 5,00 leaves 15. At rate 10
        ' the total is 15 + 1,5 = 16,5.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' String cells are converted under the current culture, so the comma typed in the boxes is
        ' read as a decimal point only where that culture uses it.
        TempTot = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Cell 6 holds the rate as a number or text such as "10", and dividing by 100 turns it
        ' into the tax fraction on TempTot.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = TempTot + TempTot * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)

        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

Exit_Sub:
        Exit Sub
Error_Handler:
        If Err.Number Then
            ' Only the row this call added is removed. This keeps the grid and the totals in step,
            ' because Button5_Click updates the totals only when the count has grown.
            If DataGridView1.Rows.Count > righeprima Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Resume Exit_Sub
        End If
    End Sub
    '------------------------------------------------------------------------
    Private Sub cancellariga()
        ' Clears the line entry controls. ComboBox4, ComboBox5 and the grids keep their values.
        TextBox10.Text = ""
        TextBox11.Text = ""
        ' The price and discount boxes are left empty here, not set to "0,00", until they next
        ' lose focus.
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub
End Class
