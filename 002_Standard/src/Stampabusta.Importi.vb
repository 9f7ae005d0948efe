' Lets the user pick a customer and a row from a grid, then loads that row's columns into the
' form's text boxes, check boxes, radio buttons and date pickers. Six amount boxes (TextBox6 to
' TextBox11) share one input pattern: typing accepts only digits, backspace and comma, clicking
' clears the "0,00" placeholder, and leaving restores it when empty or resets it when the text has
' more than one comma. Choosing a customer in ComboBox1 copies the matching CLIENTE element into
' TextBox1, then calls riempilista and Calcolanumerazione in that order. A grid click selects the
' row's customer in ComboBox1 before copying the fields, and PreparaPerNuova puts the main fields
' back to zeros with no customer.
Partial Public Class Stampabusta
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Together with TextBox1, these whole-number boxes are reset to "0" by PreparaPerNuova and
    ''' filled by a grid click: TextBox1 from column 4, TextBox2 from 6, TextBox3 from 1, TextBox4
    ''' from 9, TextBox5 from 11 and TextBox12 from 7.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' CheckBox1 to CheckBox6 mirror the "Si" flags held in grid columns 16 to 21.
    ''' </summary>
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' TextBox6, 7, 9, 10 and 11 are amount boxes that share the KeyPress, Leave and MouseClick
    ''' pattern below.
    ''' </summary>
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    ''' <summary>
    ''' DateTimePicker1 to DateTimePicker4 pair with CheckBox7 to CheckBox10 as the dated steps of
    ''' the status in grid column 15.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' The three radio buttons are chosen from the text "1", "2" or "3" in grid column 35.
    ''' </summary>
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Filled from grid column 2 on a grid click; PreparaPerNuova does not reset it.
    ''' </summary>
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Cancels every typed character except digits, backspace (code 8) and comma (code 44), so the
    ''' comma is the only separator that can be typed. The same test is repeated for TextBox7 to
    ''' TextBox11.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the box. An empty box becomes "0,00", and the text is split on commas
    ''' so that UBound equals the number of commas.
    ''' </summary>
    Private Sub TextBox6_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Leave
        If TextBox6.Text = "" Then TextBox6.Text = "0,00"
        'controllo se ci sono SOLO 2 cifre
        Dim valore As Integer
        Dim array() As String
        array = Split(TextBox6.Text, ",")
        ' "12,50" gives UBound 1 and is kept. "1,2,3" gives 2, so the box is reset to "0,00" and
        ' "Cifra NON corretta" is shown. Only the number of commas is checked, so "12,505" passes
        ' unchanged.
        valore = UBound(array)

        ' Prende in considerazione valori composti da 2 valori e non di più.
        If valore > 1 Then
            TextBox6.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Applies the same rule as TextBox6_Leave to TextBox7; the handlers for TextBox8 to TextBox11
    ''' below repeat it.
    ''' </summary>
    Private Sub TextBox7_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Leave
        If TextBox7.Text = "" Then TextBox7.Text = "0,00"

        'controllo se ci sono SOLO 2 cifre
        Dim valore As Integer
        Dim array() As String
        array = Split(TextBox7.Text, ",")

        valore = UBound(array)

        ' Prende in considerazione valori composti da 2 valori e non di più.
        If valore > 1 Then
            TextBox7.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    Private Sub TextBox8_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Leave
        If TextBox8.Text = "" Then TextBox8.Text = "0,00"

        'controllo se ci sono SOLO 2 cifre
        Dim valore As Integer
        Dim array() As String
        array = Split(TextBox8.Text, ",")

        valore = UBound(array)

        ' Prende in considerazione valori composti da 2 valori e non di più.
        If valore > 1 Then
            TextBox8.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox9_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Leave
        If TextBox9.Text = "" Then TextBox9.Text = "0,00"
        'controllo se ci sono SOLO 2 cifre
        Dim valore As Integer
        Dim array() As String
        array = Split(TextBox9.Text, ",")

        valore = UBound(array)

        ' Prende in considerazione valori composti da 2 valori e non di più.
        If valore > 1 Then
            TextBox9.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = "0,00"
        'controllo se ci sono SOLO 2 cifre
        Dim valore As Integer
        Dim array() As String
        array = Split(TextBox10.Text, ",")

        valore = UBound(array)

        ' Prende in considerazione valori composti da 2 valori e non di più.
        If valore > 1 Then
            TextBox10.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox11_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.Leave
        If TextBox11.Text = "" Then TextBox11.Text = "0,00"
        'controllo se ci sono SOLO 2 cifre
        Dim valore As Integer
        Dim array() As String
        array = Split(TextBox11.Text, ",")

        valore = UBound(array)

        ' Prende in considerazione valori composti da 2 valori e non di più.
        If valore > 1 Then
            TextBox11.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on a click so typing starts from an empty box; the matching
    ''' Leave handler puts "0,00" back if the box is left empty. Any other value is kept. Entering
    ''' with Tab raises no MouseClick, so in that case the placeholder stays.
    ''' </summary>
    Private Sub TextBox6_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox6.MouseClick
        If TextBox6.Text = "0,00" Then TextBox6.Text = ""
    End Sub

    Private Sub TextBox7_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox7.MouseClick
        If TextBox7.Text = "0,00" Then TextBox7.Text = ""
    End Sub

    Private Sub TextBox8_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox8.MouseClick
        If TextBox8.Text = "0,00" Then TextBox8.Text = ""
    End Sub

    Private Sub TextBox9_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox9.MouseClick
        If TextBox9.Text = "0,00" Then TextBox9.Text = ""
    End Sub

    Private Sub TextBox10_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox10.MouseClick
        If TextBox10.Text = "0,00" Then TextBox10.Text = ""
    End Sub

    Private Sub TextBox11_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox11.MouseClick
        If TextBox11.Text = "0,00" Then TextBox11.Text = ""
    End Sub
    ''' <summary>
    ''' Returns the form to a blank entry state: integer boxes set to "0", amounts set to "0,00", no
    ''' customer, and Button4 the only one of the three buttons enabled. Check boxes, radio buttons,
    ''' date pickers and TextBox13 keep their values.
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


        ' When a customer was selected, this raises ComboBox1_SelectedIndexChanged, which writes
        ' "0" to TextBox1 again and calls riempilista and Calcolanumerazione.
        ComboBox1.SelectedIndex = -1
        Button3.Enabled = False
        Button4.Enabled = True
        Button5.Enabled = False
    End Sub

    ''' <summary>
    ''' Discards every typed character so no text can be entered. Arrow keys raise KeyDown rather
    ''' than KeyPress, so they can still move the selection.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' CLIENTE is indexed with the combo's SelectedIndex, so its elements must stay in the same
    ''' order as the combo items. Index -1 writes "0" instead. riempilista and then
    ''' Calcolanumerazione run after TextBox1 is set, on every change, including changes made in
    ''' code by PreparaPerNuova and the grid click.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        If ComboBox1.SelectedIndex = -1 Then
            TextBox1.Text = "0"
        Else
            TextBox1.Text = CLIENTE(ComboBox1.SelectedIndex).ToString
        End If
        riempilista()
        Calcolanumerazione()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
    ''' <summary>
    ''' Copies the clicked grid row into the form. Every value is read from DataGridView1.CurrentRow
    ''' by a fixed column index, so the grid's column order must match these indexes.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        ' Se un cliente e` gia` visibile sulla maschera, ma successivamente si seleziona una busta di un altro cliente..
        If ComboBox1.SelectedIndex = -1 And DataGridView1.RowCount > 1 Then
            If MsgBox("Prima di visualizzare i dettagli selezionare un cliente." & vbCr & "Selezionare il cliente della busta indicata?", vbYesNo) = vbYes Then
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

        ' From here any runtime error jumps to errore. Assignments after the failing one are
        ' skipped, so the form can show a mix of the new row and older values. Errors in the
        ' prompt above are not caught.
        On Error GoTo errore
        Dim Contatore As Integer
        ' Only a left click with rows present looks up the customer. The loop runs from 0 to
        ' UBound(CLIENTE) - 1, so for CLIENTE with indexes 0 to 4 only elements 0 to 3 are
        ' compared.
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView1.Rows.Count > 0 Then
            For Contatore = 0 To UBound(CLIENTE) - 1
                If CLIENTE(Contatore) = DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value Then
                    ' If the index changes, this runs ComboBox1_SelectedIndexChanged and its
                    ' riempilista and Calcolanumerazione calls before any field below is copied.
                    ComboBox1.SelectedIndex = Contatore
                    Exit For
                End If
            Next
            ' Leaves the buttons in the reverse of the PreparaPerNuova state: Button3 and Button5
            ' on, Button4 off.
            Button3.Enabled = True
            Button4.Enabled = False
            Button5.Enabled = True
        End If

        ' TextBox1 takes column 4, the value compared with CLIENTE above, so it is set even when
        ' no element matched. These copies run for any mouse button.
        TextBox1.Text = DataGridView1.Item(4, DataGridView1.CurrentRow.Index).Value
        TextBox2.Text = DataGridView1.Item(6, DataGridView1.CurrentRow.Index).Value
        TextBox4.Text = DataGridView1.Item(9, DataGridView1.CurrentRow.Index).Value
        TextBox5.Text = DataGridView1.Item(11, DataGridView1.CurrentRow.Index).Value
        TextBox12.Text = DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value


        ' Each flag column from 16 to 21 checks its box only when the cell equals "Si"; any other
        ' value unchecks it. Column 21 feeds CheckBox3, out of step with the numbering of the
        ' other flags.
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
        ' Any value other than "1", "2" or "3" leaves the current radio selection unchanged.
        Select Case DataGridView1.Item(35, DataGridView1.CurrentRow.Index).Value
            Case "1"
                RadioButton1.Checked = True
            Case "2"
                RadioButton2.Checked = True
            Case "3"
                RadioButton3.Checked = True
        End Select
        ' The status steps are cumulative. "Compilata" checks CheckBox7, "Inviata" also checks
        ' CheckBox8, "Rientrata" also CheckBox9, and "Ritirata" all four. Each step loads one more
        ' date, from columns 3, 32, 33 and 34, into DateTimePicker1 to 4. For "Rientrata", pickers
        ' 1 to 3 are loaded and DateTimePicker4 keeps its old value. An unknown status changes no
        ' box or picker.
        Select Case DataGridView1.Item(15, DataGridView1.CurrentRow.Index).Value
            Case "Compilata"
                CheckBox7.Checked = True
                CheckBox8.Checked = False
                CheckBox9.Checked = False
                CheckBox10.Checked = False
                ' A cell that cannot be converted to a date raises an error here, which jumps to
                ' errore and skips the text boxes below.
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


        ' Amounts come from columns 22 to 27. Only TextBox11 is rounded, to two decimals before
        ' becoming text; for example, 3.14159 becomes 3.14.
        TextBox6.Text = DataGridView1.Item(22, DataGridView1.CurrentRow.Index).Value
        TextBox7.Text = DataGridView1.Item(23, DataGridView1.CurrentRow.Index).Value
        TextBox8.Text = DataGridView1.Item(24, DataGridView1.CurrentRow.Index).Value
        TextBox9.Text = DataGridView1.Item(25, DataGridView1.CurrentRow.Index).Value
        TextBox10.Text = DataGridView1.Item(26, DataGridView1.CurrentRow.Index).Value
        TextBox11.Text = Math.Round(DataGridView1.Item(27, DataGridView1.CurrentRow.Index).Value, 2)

' Reached both after a normal finish and by the On Error jump. Err.Number is 0 only on the normal
' path, so nothing happens then.
errore:
        If Err.Number = 0 Then
            'D'altra parte, senza errori..
        Else
            ' On error, shows the error number and form name, then appends one line to Error.log
            ' in the application's startup folder, creating the file if it does not exist. The
            ' timestamp is built from separate parts without padding, so 9:05 is written as 9:5.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim TestoErrore As String = System.Windows.Forms.Application.StartupPath & "\Error.log"

            ' Aggiunge la riga al file Error.log.
            System.IO.File.AppendAllText(TestoErrore, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
    End Sub
End Class
