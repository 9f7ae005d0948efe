' Builds and validates the line-entry part of the InsDDT form. riempiMisura and riempiPagamento
' fill ComboBox2 and ComboBox4 from the Misura and Pagamento tables through the shared
' objConnection, opening it when closed and closing it again before they return. The text box and
' combo handlers restrict input to digits and a single comma, and all apply the same rule to
' enable Button5. Button5_Click then calls inserisciriga and, when a row was added, aggiornatotali
' adds that last row's amounts into DataGridView2 and DataGridView3.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class InsDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Untyped, so it holds an Object. The ComboBox3 handler compares it with 0 to decide whether
    ''' to hide ComboBox6, TextBox13, Label17 and Label18, and nothing in this file assigns it.
    ''' </summary>
    Dim ARTIVA

    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Button6 is enabled only when DataGridView1 already has rows and ComboBox4 has text.
    ''' Button5_Click uses the same rule, but checks Button3 (enabled here) instead of the row
    ''' count.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        Button3.Enabled = True
        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads through riempidaticlienti without changing any button state.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Counts the rows first, then performs exactly that many Read calls on a second query. Any
    ''' runtime error jumps to errHandler, which closes the connection, shows a message and appends
    ''' a line to Error.log in the startup folder.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo errHandler

        ComboBox2.Items.Clear()

        ' The empty Then branch means a connection that is already open is reused. It is still
        ' closed at the end of the method.
        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If

        Dim querycount As String
        querycount = "SELECT count(*) FROM Misura "
        Dim countcomart As OleDbCommand
        countcomart = New OleDbCommand(querycount, objConnection)
        Dim rdcountart As OleDbDataReader
        rdcountart = countcomart.ExecuteReader()

        ' count(*) returns a single row, so one Read is enough. The value is converted implicitly
        ' to Integer.
        rdcountart.Read()
        Dim countart As Integer
        countart = rdcountart(0)
        rdcountart.Close()

        ' With zero rows the name query is skipped, and ComboBox2 stays empty after the Clear
        ' above.
        If countart > 0 Then

            Dim query, strSearch As String

            query = "SELECT Nome FROM Misura "

            Dim scmd As OleDbCommand
            scmd = New OleDbCommand(query, objConnection)
            Dim sdr As OleDbDataReader
            sdr = scmd.ExecuteReader()

            For j As Integer = 0 To countart - 1

                sdr.Read()

                ComboBox2.Items.Add(sdr(0))
            Next

            sdr.Close()

        End If

        If Not objConnection.State = ConnectionState.Closed Then
            objConnection.Close()
        End If

' Successful runs also fall through into this label. Err.Number is then 0, so nothing happens.
errHandler:
        If (Err.Number <> 0) Then
            If Not objConnection.State = ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.CrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            ' The date and time parts are not zero-padded, so minute 7 is written as "7", not
            ' "07".
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else
            ' Nessun errore
        End If
    End Sub

    ''' <summary>
    ''' Follows the same count-then-read pattern as riempiMisura, filling ComboBox4 from Pagamento.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errHandler

        ComboBox4.Items.Clear()

        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If

        Dim querycount As String
        querycount = "SELECT count(*) FROM Pagamento "
        Dim countcomart As OleDbCommand
        countcomart = New OleDbCommand(querycount, objConnection)
        Dim rdcountart As OleDbDataReader
        rdcountart = countcomart.ExecuteReader()

        rdcountart.Read()
        Dim countart As Integer
        countart = rdcountart(0)
        rdcountart.Close()

        If countart > 0 Then

            Dim query, strSearch As String

            query = "SELECT Nome FROM Pagamento "

            Dim scmd As OleDbCommand
            scmd = New OleDbCommand(query, objConnection)
            Dim sdr As OleDbDataReader
            sdr = scmd.ExecuteReader()

            For j As Integer = 0 To countart - 1

                sdr.Read()

                ComboBox4.Items.Add(sdr(0))
            Next

            sdr.Close()

            ' Assigned only when Pagamento has rows. ComboBox4.Text being non-empty is one of the
            ' conditions for enabling Button6.
            ComboBox4.Text = "XXX"

        End If

        If Not objConnection.State = ConnectionState.Closed Then
            objConnection.Close()
        End If

errHandler:
        If (Err.Number <> 0) Then
            If Not objConnection.State = ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.CrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else
            ' Nessun errore
        End If
    End Sub

    ''' <summary>
    ''' Lets through digit keys, Backspace and character code 44 (the comma used as decimal
    ''' separator). Every other typed key is discarded.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Text with more than one comma is cleared. For example, Split("1,2,3", ",") has UBound 2,
    ''' which is greater than 1, so it is rejected; "1,5" gives UBound 1 and is kept.
    ''' </summary>
    Private Sub TextBox10_Leave(sender As Object, e As EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        Dim Stringa() As String = Split(TextBox10.Text, ",")
        Dim conta As Integer
        conta = UBound(Stringa)
        If conta > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Button5 needs all six fields non-empty and nn1 &lt;= nn2. With TextBox12 "2,50" and
    ''' TextBox10 "4", nn2 is 10 under a comma-decimal culture. TextBox14 "10" then enables the
    ''' button, while "10,01" disables it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged
        ' If a box is empty or not numeric, the conversion raises an error. That statement is
        ' skipped and the variable stays 0, while the emptiness checks still keep Button5
        ' disabled.
        On Error Resume Next
        Dim nn1 As Double = TextBox14.Text * 1
        Dim nn2 As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And nn1 <= nn2 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox11 is never converted to a number. It counts only through being non-empty.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim nn1 As Double = TextBox14.Text * 1
        Dim nn2 As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And nn1 <= nn2 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key filter as TextBox10.
    ''' </summary>
    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike TextBox10, an empty or multi-comma amount is reset to the placeholder "0,00" instead
    ''' of being left blank.
    ''' </summary>
    Private Sub TextBox12_Leave(sender As Object, e As EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If

        Dim Stringa() As String = Split(TextBox12.Text, ",")
        Dim conta As Integer
        conta = UBound(Stringa)
        If conta > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder so typing starts fresh. The Leave handler restores it if the
    ''' box is left empty.
    ''' </summary>
    Private Sub TextBox12_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        ' When TextBox14 is empty this conversion fails, and valore keeps its default of 0.
        Dim valore As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            valore = TextBox14.Text
        End If

        Dim nn1 As Double = valore
        Dim nn2 As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And nn1 <= nn2 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button4 depends only on TextBox12 having text and ComboBox3 holding a value other than
        ' "Esente".
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Uses the same digits, Backspace and comma filter as the other amount boxes.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> Keys.Back And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the same "0,00" default and single-comma rule as TextBox12.
    ''' </summary>
    Private Sub TextBox14_Leave(sender As Object, e As EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim Stringa() As String = Split(TextBox14.Text, ",")
        Dim conta As Integer
        conta = UBound(Stringa)
        If conta > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim nn1 As Double = TextBox14.Text * 1
        Dim nn2 As Double = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And nn1 <= nn2 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Assigning TextBox14.Text directly converts it to the same Double as the "* 1" form used in
    ''' the other handlers.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim nn1 As Double
        Dim nn2 As Double

        nn1 = TextBox14.Text
        nn2 = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And nn1 <= nn2 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim nn1 As Double
        Dim nn2 As Double

        nn1 = TextBox14.Text
        nn2 = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And nn1 <= nn2 Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' For any value other than "Esente", when ARTIVA equals 0, the four controls are hidden.
        ' Choosing "Esente" leaves their visibility unchanged, so this handler never shows them
        ' again.
        If ComboBox3.Text = "Esente" Then
        Else
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        End If


        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub


    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Button3 becomes enabled once a ComboBox1 selection has been made, so Button6 also
        ' requires that a selection happened.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The row must be inserted first, because aggiornatotali reads the last grid row. A row
        ' that inserisciriga could not fill is taken back out, and then there is nothing to add.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()

        If DataGridView1.Rows.Count > righe Then aggiornatotali()

    End Sub

    ''' <summary>
    ''' Maps ComboBox3 to a DataGridView2 row: "Esente" to 0, "4" to 1, "10" to 2, "20" to 3. Any
    ''' other text leaves t3 at 0, so those amounts go into row 0. It needs at least four rows in
    ''' DataGridView2 and one in DataGridView3; otherwise the index error goes to errHandler.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errHandler

        Dim t3 As Integer
        Dim t4 As Integer
        t3 = 0
        Select Case ComboBox3.Text
            Case Is = "Esente"
                t3 = 0
                t4 = 0
            Case Is = "4"
                t3 = 1
                t4 = 4
            Case Is = "10"
                t3 = 2
                t4 = 10
            Case Is = "20"
                t3 = 3
                t4 = 20
        End Select

        ' Only the last DataGridView1 row is read, so this must run immediately after that row is
        ' added. Otherwise an earlier row would be counted again.
        DataGridView2.Rows(t3).Cells(0).Value = (DataGridView2.Rows(t3).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1 'Prezzo netto
        ' For example, with ComboBox3 "10", a last row whose column 7 holds 50 adds 50 to
        ' DataGridView2 row 2, column 2.
        DataGridView2.Rows(t3).Cells(2).Value = DataGridView2.Rows(t3).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1) 'imponibile
        DataGridView2.Rows(t3).Cells(3).Value = (DataGridView2.Rows(t3).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1 'Iva

        ' DataGridView3 row 0 accumulates the totals across all rates, whatever ComboBox3 holds.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1) 'totale imponibile
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1) 'totale iva

' Unlike the fill methods, this handler does not close objConnection, since aggiornatotali only
' works on grid values.
errHandler:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.CrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else
            ' Nessun errore
        End If
    End Sub

End Class
