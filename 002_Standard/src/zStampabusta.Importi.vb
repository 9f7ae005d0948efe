' Drives the record-editing part of the form. Six amount fields accept only digits and commas,
' show a 0,00 placeholder that clears on click and comes back when the field is left empty, and
' are reset when they hold more than one comma. Clicking a grid row copies that row's columns into
' the text boxes, check boxes, radio buttons and date pickers, and selects the matching customer
' in ComboBox1. Choosing a customer fills TextBox1 from the CLIENTE array, then calls riempilista
' and Calcolanumerazione in that order. PreparaPerNuova resets the fields and button states for a
' new entry, and errors during a grid click are shown and appended to Error.log.
Imports System.IO

Partial Public Class zStampabusta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach to these controls; the checkboxes,
    ''' date pickers and radio buttons are set from grid columns in DataGridView1_MouseClick.
    ''' </summary>
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        ' Keeps a key only if it is a digit, backspace (code 8) or a comma (code 44); any other
        ' key is swallowed by setting Handled. Repeated commas still get through here, so the
        ' Leave handler checks for them. The same rule is repeated for TextBox7 through TextBox11.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub
    Private Sub TextBox6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Leave
        ' An empty field falls back to the 0,00 placeholder that the MouseClick handler clears.
        If TextBox6.Text = "" Then TextBox6.Text = "0,00"
        Dim INIZIO() As String
        Dim QUANTE As Integer
        INIZIO = Split(TextBox6.Text, ",")
        ' UBound of the split gives the number of commas: "12,50" splits into two parts, so UBound
        ' is 1 and the value stays; "1,2,3" splits into three, so UBound is 2 and the field is
        ' reset to 0,00 with a message. An empty field has already become "0,00", which passes.
        QUANTE = UBound(INIZIO)
        If QUANTE > 1 Then
            TextBox6.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Leave
        ' Same empty-to-placeholder and one-comma check as TextBox6_Leave, applied to TextBox7;
        ' the next four Leave handlers repeat it for TextBox8 to TextBox11.
        If TextBox7.Text = "" Then TextBox7.Text = "0,00"
        Dim INIZIO() As String
        Dim QUANTE As Integer
        INIZIO = Split(TextBox7.Text, ",")
        QUANTE = UBound(INIZIO)
        If QUANTE > 1 Then
            TextBox7.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Leave
        If TextBox8.Text = "" Then TextBox8.Text = "0,00"
        Dim INIZIO() As String
        Dim QUANTE As Integer
        INIZIO = Split(TextBox8.Text, ",")
        QUANTE = UBound(INIZIO)
        If QUANTE > 1 Then
            TextBox8.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox9_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Leave
        If TextBox9.Text = "" Then TextBox9.Text = "0,00"
        Dim INIZIO() As String
        Dim QUANTE As Integer
        INIZIO = Split(TextBox9.Text, ",")
        QUANTE = UBound(INIZIO)
        If QUANTE > 1 Then
            TextBox9.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = "0,00"
        Dim INIZIO() As String
        Dim QUANTE As Integer
        INIZIO = Split(TextBox10.Text, ",")
        QUANTE = UBound(INIZIO)
        If QUANTE > 1 Then
            TextBox10.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox11_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Leave
        If TextBox11.Text = "" Then TextBox11.Text = "0,00"
        Dim INIZIO() As String
        Dim QUANTE As Integer
        INIZIO = Split(TextBox11.Text, ",")
        QUANTE = UBound(INIZIO)
        If QUANTE > 1 Then
            TextBox11.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox6_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox6.MouseClick
        ' Clears the placeholder on click so the user types into an empty field; any other value
        ' is left as it is. Leaving the field empty brings 0,00 back through the Leave handler.
        If TextBox6.Text = "0,00" Then TextBox6.Text = ""
    End Sub
    Private Sub TextBox7_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox7.MouseClick
        If TextBox7.Text = "0,00" Then TextBox7.Text = ""
    End Sub
    Private Sub TextBox8_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox8.MouseClick
        If TextBox8.Text = "0,00" Then TextBox8.Text = ""
    End Sub
    Private Sub TextBox9_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox9.MouseClick
        If TextBox9.Text = "0,00" Then TextBox9.Text = ""
    End Sub
    Private Sub TextBox10_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox10.MouseClick
        If TextBox10.Text = "0,00" Then TextBox10.Text = ""
    End Sub
    Private Sub TextBox11_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox11.MouseClick
        If TextBox11.Text = "0,00" Then TextBox11.Text = ""
    End Sub
    ''' <summary>
    ''' Puts the form in new-entry state: code fields become "0", amounts become "0,00", the
    ''' customer selection is cleared, and Button4 is enabled while Button3 and Button5 are
    ''' disabled, the reverse of what a grid click sets.
    ''' </summary>
    Private Sub PreparaPerNuova()
        TextBox1.Text = "0"
        TextBox2.Text = "0"
        TextBox3.Text = "0"
        TextBox4.Text = "0"
        TextBox5.Text = "0"
        TextBox12.Text = "0"
        TextBox6.Text = "0,00"
        TextBox7.Text = "0,00"
        TextBox8.Text = "0,00"
        TextBox9.Text = "0,00"
        TextBox10.Text = "0,00"
        TextBox11.Text = "0,00"
        ' Setting the index to -1 raises SelectedIndexChanged, which writes "0" to TextBox1 and
        ' runs riempilista and Calcolanumerazione.
        ComboBox1.SelectedIndex = -1
        Button3.Enabled = False
        Button4.Enabled = True
        Button5.Enabled = False
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Swallows every key so the customer can only be chosen from the list, which keeps
        ' SelectedIndex aligned with the CLIENTE array.
        e.Handled = True
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex = -1 Then
            TextBox1.Text = "0"
        Else
            ' CLIENTE is indexed in step with the ComboBox items, so the selected position picks
            ' the matching entry.
            TextBox1.Text = CLIENTE(ComboBox1.SelectedIndex).ToString
        End If
        ' Runs only after TextBox1 has been updated, and on every index change, including the -1
        ' reset from PreparaPerNuova.
        riempilista()
        Calcolanumerazione()
    End Sub
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub
    Private Sub DataGridView1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        ' With no customer chosen and more than one grid row, the user is asked to confirm;
        ' answering No disables Button3 and Button5 and stops before any field is loaded.
        If ComboBox1.SelectedIndex = -1 And DataGridView1.RowCount > 1 Then
            If MsgBox("Prima di visualizzare i dettagli selezionare un cliente." & Chr(13) & "Selezionare il cliente della busta indicata?", vbYesNo) = vbYes Then
                Button3.Enabled = True
                Button5.Enabled = True
            Else
                Button3.Enabled = False
                Button5.Enabled = False
                Exit Sub
            End If
        Else
            Button3.Enabled = True
            Button5.Enabled = True
        End If
        ' From here on, any runtime error jumps to the schifo label instead of propagating, so a
        ' bad cell value stops the loading partway through.
        On Error GoTo schifo
        If e.Button = MouseButtons.Left And DataGridView1.Rows.Count > 0 Then
            ' Scans CLIENTE for the value in column 4 of the clicked row, leaving out the final
            ' element; a match selects that customer, which fires SelectedIndexChanged. If nothing
            ' matches, the selection is left unchanged.
            For I = 0 To CLIENTE.Length - 2
                If CLIENTE(I) = DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value Then
                    ComboBox1.SelectedIndex = I
                    Exit For
                End If
            Next
            Button3.Enabled = True
            Button4.Enabled = False
            Button5.Enabled = True
        End If
        ' Columns are read by fixed position, so this code depends on the grid's column order;
        ' column 4 is the same value matched against CLIENTE above.
        TextBox1.Text = DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value
        TextBox2.Text = DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value
        TextBox4.Text = DataGridView1.Item(9, DataGridView1.CurrentRow.Index).Value
        TextBox5.Text = DataGridView1.Item(11, DataGridView1.CurrentRow.Index).Value
        TextBox12.Text = DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value

        ' Columns 16 to 21 hold "Si" for checked; any other value clears the matching checkbox.
        If DataGridView1.Item(16, DataGridView1.CurrentRow.Index).Value = "Si" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
        If DataGridView1.Item(17, DataGridView1.CurrentRow.Index).Value = "Si" Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If
        If DataGridView1.Item(18, DataGridView1.CurrentRow.Index).Value = "Si" Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If
        If DataGridView1.Item(19, DataGridView1.CurrentRow.Index).Value = "Si" Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If
        If DataGridView1.Item(20, DataGridView1.CurrentRow.Index).Value = "Si" Then
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If
        If DataGridView1.Item(21, DataGridView1.CurrentRow.Index).Value = "Si" Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If

        ' Column 35 picks one of the three radio buttons; a value other than "1", "2" or "3"
        ' leaves the current radio selection unchanged.
        Select Case DataGridView1.Item(35, DataGridView1.CurrentRow.Index).Value
            Case "1"
                RadioButton1.Checked = True
            Case "2"
                RadioButton2.Checked = True
            Case "3"
                RadioButton3.Checked = True
        End Select
        ' Column 15 is a stage that builds up: Compilata ticks CheckBox7 and loads the date from
        ' column 3; each later stage (Inviata, Rientrata, Ritirata) ticks one more checkbox and
        ' loads one more date, from columns 32, 33 and 34 in turn. An unrecognised stage leaves
        ' the checkboxes and dates as they were.
        Select Case DataGridView1.Item(15, DataGridView1.CurrentRow.Index).Value
            Case "Compilata"
                CheckBox7.Checked = True
                CheckBox8.Checked = False
                CheckBox9.Checked = False
                CheckBox10.Checked = False
                DateTimePicker1.Value = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value
            Case "Inviata"
                CheckBox7.Checked = True
                CheckBox8.Checked = True
                CheckBox9.Checked = False
                CheckBox10.Checked = False
                DateTimePicker1.Value = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value
                DateTimePicker2.Value = DataGridView1.Item(32, DataGridView1.CurrentRow.Index).Value

            Case "Rientrata"
                CheckBox7.Checked = True
                CheckBox8.Checked = True
                CheckBox9.Checked = True
                CheckBox10.Checked = False
                DateTimePicker1.Value = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value
                DateTimePicker2.Value = DataGridView1.Item(32, DataGridView1.CurrentRow.Index).Value
                DateTimePicker3.Value = DataGridView1.Item(33, DataGridView1.CurrentRow.Index).Value

            Case "Ritirata"
                CheckBox7.Checked = True
                CheckBox8.Checked = True
                CheckBox9.Checked = True
                CheckBox10.Checked = True
                DateTimePicker1.Value = DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value
                DateTimePicker2.Value = DataGridView1.Item(32, DataGridView1.CurrentRow.Index).Value
                DateTimePicker3.Value = DataGridView1.Item(33, DataGridView1.CurrentRow.Index).Value
                DateTimePicker4.Value = DataGridView1.Item(34, DataGridView1.CurrentRow.Index).Value
        End Select
        TextBox3.Text = DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value
        TextBox13.Text = DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value
        TextBox6.Text = DataGridView1.Item(22, DataGridView1.CurrentRow.Index).Value
        TextBox7.Text = DataGridView1.Item(23, DataGridView1.CurrentRow.Index).Value
        TextBox8.Text = DataGridView1.Item(24, DataGridView1.CurrentRow.Index).Value
        TextBox9.Text = DataGridView1.Item(25, DataGridView1.CurrentRow.Index).Value
        TextBox10.Text = DataGridView1.Item(26, DataGridView1.CurrentRow.Index).Value
        ' Only the last amount is rounded to two decimals, so a stored 3.14159 becomes 3.14 before
        ' it is turned into text.
        TextBox11.Text = Math.Round(DataGridView1.Item(27, DataGridView1.CurrentRow.Index).Value, 2)

' Normal completion also reaches this label, and Err.Number is then 0, so nothing happens; only a
' trapped error shows the message and writes to the log.
schifo:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.") 'un qualunque messaggio che indichi
            'l'errore avvenuto
            Dim NomeFile As String
            NomeFile = Application.StartupPath & "\Error.log"
            ' Appends one line per error to Error.log beside the executable, creating the file if
            ' it does not exist. The line holds the day/month/year date, the hour:minute time, the
            ' error number, Err.Erl, the form name and the error description.
            File.AppendAllText(NomeFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
            Exit Sub
        Else
        End If
    End Sub
End Class
