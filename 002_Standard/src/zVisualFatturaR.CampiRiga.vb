' Handles line entry on this form. riempiMisura and riempiPagamento load the Nome column of the
' MySQL tables Misura and Pagamento into ComboBox2 and ComboBox4. The key, leave and text-change
' handlers filter and check the quantity and amount boxes, and they enable Button5 only when the
' line is complete and consistent. Button5 inserts the line through inserisciriga, and if
' DataGridView1 gained a row, aggiornatotali adds that last row into the per-rate rows of
' DataGridView2 and the overall row of DataGridView3. Both loaders share objConnection: each opens
' it if it is closed and closes it when done. Failures in the loaders and in aggiornatotali are
' shown to the user and appended to Error.log in the startup folder.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Windows
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class zVisualFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TextBox13, Label17 and Label18 are shown or hidden together with ComboBox6 by
    ''' ComboBox3_SelectedIndexChanged, depending on whether the rate is Esente.
    ''' </summary>
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' ComboBox2 is refilled by riempiMisura and ComboBox4 by riempiPagamento, and their KeyPress
    ''' handlers block typing, so their text comes from the list.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Button6 is re-enabled or disabled by the customer selection and by Button5_Click, and it
    ''' needs ComboBox4 to have a value. Button5 adds the current line and is driven by the shared
    ''' enabling check.
    ''' </summary>
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Marking every key press as handled stops the user from typing free text into the combo, so
    ''' its value comes from picking an item.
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
    ''' Button6 needs both at least one line already in DataGridView1 and a payment chosen in
    ''' ComboBox4. `And` evaluates both sides, which is harmless here because neither side has side
    ''' effects.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Toggling CheckBox1 reloads the customer data in the same way a new selection in ComboBox1
    ''' does.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Clears ComboBox2 and then refills it in two queries on the shared connection. The first
    ''' query counts the rows of Misura, and the second reads Nome that many times.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ErrorHandler

        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim intContaRecord As Integer
        Dim strSelectC As String
        ' The count taken here fixes how many Read calls the loop below makes. If the count is
        ' zero, the second query is skipped and the combo stays empty.
        strSelectC = "SELECT count(*) FROM Misura "
        Dim objCommandC As New MySqlCommand(strSelectC, objConnection)
        Dim objReaderC As MySqlDataReader
        objReaderC = objCommandC.ExecuteReader()
        objReaderC.Read()
        intContaRecord = objReaderC.Item(0)
        objReaderC.Close()

        If intContaRecord > 0 Then

            strSelectC = "SELECT Nome FROM Misura "
            Dim objCommand As New MySqlCommand(strSelectC, objConnection)
            Dim objReader As MySqlDataReader
            objReader = objCommand.ExecuteReader()

            For intConta As Integer = 0 To intContaRecord - 1 Step 1
                objReader.Read()
                ComboBox2.Items.Add(objReader.Item(0))
            Next
            objReader.Close()

        End If

        ' On success the connection is closed here, and execution then falls through into
        ' ErrorHandler, where Err.Number is 0 and nothing more happens.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ErrorHandler:
        ' On a failure the connection is closed first, so the next routine that checks for Closed
        ' reopens it instead of reusing a half-used one.
        If Not Err.Number = 0 Then
            If Not objConnection.State = ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each failure appends one line with day/month/year and hour:minute (not zero-padded),
            ' the error number, Erl, the form name and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same two-query pattern as riempiMisura, but it reads Pagamento into ComboBox4, the combo
    ''' whose text Button6 depends on.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo ErrorHandler

        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim intContaRecord As Integer
        Dim strSelectC As String
        strSelectC = "SELECT count(*) FROM Pagamento "
        Dim objCommandC As New MySqlCommand(strSelectC, objConnection)
        Dim objReaderC As MySqlDataReader
        objReaderC = objCommandC.ExecuteReader()
        objReaderC.Read()
        intContaRecord = objReaderC.Item(0)
        objReaderC.Close()

        If intContaRecord > 0 Then

            strSelectC = "SELECT Nome FROM Pagamento "
            Dim objCommand As New MySqlCommand(strSelectC, objConnection)
            Dim objReader As MySqlDataReader
            objReader = objCommand.ExecuteReader()

            For intConta As Integer = 0 To intContaRecord - 1 Step 1
                objReader.Read()
                ComboBox4.Items.Add(objReader.Item(0))
            Next
            objReader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ErrorHandler:
        If Not Err.Number = 0 Then
            If Not objConnection.State = ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        Else
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Only digits, backspace (code 8) and comma (code 44) reach the box. A dot and every other
        ' character are discarded, so a comma is the only decimal separator that can be typed.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' Splitting on the comma catches a second separator. "12,5" gives two parts with upper
        ' bound 1 and is kept, "1,2,3" gives upper bound 2 and is cleared, and empty text gives
        ' one part.
        Dim strArray() As String = Split(TextBox10.Text, ",")
        Dim lArray As Integer
        lArray = UBound(strArray)
        If lArray > 1 Then '--- Syntax error
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' With Resume Next, a conversion that fails, for example on empty text, skips its assignment
    ''' and leaves the variable at 0. Example: TextBox12 "5,00" and TextBox10 "3" give 15, so
    ''' TextBox14 "10,00" enables Button5 and "20,00" disables it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim intValPresente As Double
        intValPresente = CType(TextBox14.Text, Double) * 1.0
        Dim intValNum As Double
        intValNum = CType(TextBox12.Text, Double) * 1.0 * CType(TextBox10.Text, Double)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not intValPresente > intValNum Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox11 only has to be non-empty, and its change re-runs the same Button5 rule so the
    ''' button follows whichever field was edited last.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim intValPresente As Double
        intValPresente = CType(TextBox14.Text, Double) * 1.0
        Dim intValNum As Double
        intValNum = CType(TextBox12.Text, Double) * 1.0 * CType(TextBox10.Text, Double)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not intValPresente > intValNum Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            ' An empty amount becomes "0,00". Assigning Text raises TextChanged, so Button5 is
            ' re-evaluated against the new value.
            TextBox12.Text = "0,00"
        End If
        Dim strArray() As String = Split(TextBox12.Text, ",")
        Dim lArray As Integer
        lArray = UBound(strArray)
        If lArray > 1 Then '--- Syntax error
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking on the "0,00" placeholder clears it so the user can type a value without deleting
    ''' it first.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same Button5 rule as TextBox10_TextChanged, re-evaluated when the unit amount changes.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim intValPresente As Double
        intValPresente = CType(TextBox14.Text, Double) * 1.0
        If TextBox14.Text <> "" Then
            intValPresente = CType(TextBox14.Text, Double)
        End If
        Dim intValNum As Double
        intValNum = CType(TextBox12.Text, Double) * 1.0 * CType(TextBox10.Text, Double)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not intValPresente > intValNum Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rules as TextBox12_Leave: empty text or text with more than one comma is reset to
    ''' "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim strArray() As String = Split(TextBox14.Text, ",")
        Dim lArray As Integer
        lArray = UBound(strArray)
        If lArray > 1 Then '--- Syntax error
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same Button5 rule, re-evaluated when the value compared against quantity times amount
    ''' changes.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim intValPresente As Double
        intValPresente = CType(TextBox14.Text, Double) * 1.0
        Dim intValNum As Double
        intValNum = CType(TextBox12.Text, Double) * 1.0 * CType(TextBox10.Text, Double)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not intValPresente > intValNum Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The same rule runs on a unit change because ComboBox2 is one of the required fields. A
    ''' failed conversion in a Dim initializer leaves that variable at 0.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next

        Dim intValPresente As Double = CType(TextBox14.Text, Double)
        Dim intvalNum As Double = CType(TextBox12.Text, Double) * CType(TextBox10.Text, Double)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not intValPresente > intvalNum Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next

        Dim intValPresente As Double = CType(TextBox14.Text, Double)
        Dim intvalNum As Double = CType(TextBox12.Text, Double) * CType(TextBox10.Text, Double)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not intValPresente > intvalNum Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' The Esente rate shows the extra controls. Any other rate hides them only when ARTIVA is
        ' 0; otherwise their current visibility is left as it was.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        Else
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Button3 is enabled when a customer is picked in ComboBox1, so Button6 here needs a
        ' customer and a payment.
        If Button3.Enabled And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The line must be inserted before the totals are updated, because aggiornatotali reads
        ' the last row of DataGridView1 as the line just added; a line that failed is not there.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        ' Comparing the row count before and after the insert is how a rejected line is detected.
        ' In that case the totals are left untouched.
        If DataGridView1.Rows.Count = righe Then Exit Sub
        aggiornatotali()

    End Sub

    ''' <summary>
    ''' Adds the newest row of DataGridView1 to the totals. The rate row is chosen from the current
    ''' text of ComboBox3, not from anything stored in that row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo ErrorHandler

        Dim intConta As Integer
        Dim intIva As Integer = 0
        ' Esente maps to row 0, "4" to row 1, "10" to row 2 and "20" to row 3 of DataGridView2.
        ' Text matching none of these leaves intIva at 0 and so falls into the Esente row.
        Select Case ComboBox3.Text
            Case "Esente"
                intIva = 0
                intConta = 0
            Case "4"
                intIva = 1
                intConta = 4
            Case "10"
                intIva = 2
                intConta = 10
            Case "20"
                intIva = 3
                intConta = 20
        End Select

        ' Example: if the new row holds 2, 100 and 20 in cells 5, 7 and 8 at rate "20", then row 3
        ' of DataGridView2 gains 2, 100 and 20 in cells 0, 2 and 3, and DataGridView3 row 0 gains
        ' 100 and 20. The factor of 1 applies numeric conversion to the late-bound cell values.
        DataGridView2.Rows(intIva).Cells(0).Value() = (DataGridView2.Rows(intIva).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(intIva).Cells(2).Value() = DataGridView2.Rows(intIva).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(intIva).Cells(3).Value() = (DataGridView2.Rows(intIva).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        DataGridView3.Rows(0).Cells(0).Value() = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value() = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

' No connection is used in this routine, so the handler only reports the error and logs it. A
' failure can leave some cells updated and others not.
ErrorHandler:
        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        Else
        End If
    End Sub

End Class
