' Handles the line-entry part of the order form. It fills the lists from the Misura and Pagamento
' tables in MySQL, limits and checks the numeric fields, and decides when Button5 may add a line;
' after a line is added, it adds that line into the per-rate and overall totals grids. The two
' list loaders share the form's objConnection: each opens it only if it is closed and closes it
' before returning. The TextChanged handlers of TextBox10, TextBox11, TextBox12 and TextBox14 and
' the SelectedIndexChanged handlers of ComboBox2 and ComboBox3 each repeat the same check. That
' check enables Button5 only when all six controls hold text and TextBox14 is no greater than
' TextBox12 times TextBox10. aggiornatotali reads the last row of DataGridView1, so inserisciriga
' must append the new line at the end.
Imports MySql.Data.MySqlClient
Partial Public Class zVisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When ComboBox3 changes to a value other than "Esente", the exemption controls are hidden
    ''' only if this equals 0; with any other value they keep their current visibility.
    ''' </summary>
    Dim ARTIVA As Object

    ''' <summary>
    ''' Filled with the Nome column of Misura by riempiMisura; its text is one of the six conditions
    ''' that enable Button5.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' aggiornatotali adds each new line's cells 7 and 8 into columns 0 and 1 of this grid's row 0.
    ''' </summary>
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' aggiornatotali expects at least four rows here, one per VAT choice in ComboBox3, in the
    ''' order Esente, 4, 10, 20.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Each typed character is discarded, so the text can change only by choosing an item from the
    ''' list; the other two combo handlers below do the same.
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
        zModCliente.Show()
    End Sub

    ''' <summary>
    ''' Button6 needs both a line in DataGridView1 and a payment choice in ComboBox4; the check runs
    ''' after riempidaticlienti, which reloads the customer data.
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
    ''' Uses two queries: the first counts the rows of Misura, and the second reads exactly that
    ''' many Nome values. If the second query returns fewer rows, Read returns False, Item raises an
    ''' error and control goes to errore_. A null Nome also raises an error when it is converted to
    ''' String.
    ''' </summary>
    Private Sub riempiMisura()
        ' When any step fails, control jumps to errore_, which closes the connection, shows a
        ' message and appends a line to Error.log in the startup folder. On success, control falls
        ' through the label with Err.Number at 0 and nothing more happens.
        On Error GoTo errore_
        ComboBox2.Items.Clear()
        ' Opening only when the connection is closed lets this run whether or not the connection
        ' is already open. The close that follows still shuts it in either case, so a connection
        ' that was open on entry is closed on exit.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql As String
        Sql = "SELECT count(*) FROM Misura "
        Dim objCommand11 As New MySqlCommand(Sql, objConnection)
        Dim objReader11 As MySqlDataReader
        objReader11 = objCommand11.ExecuteReader()
        Dim contat As Integer
        objReader11.Read()
        ' count(*) comes back as a 64-bit value and is narrowed to Integer here.
        contat = objReader11.Item(0)
        objReader11.Close()
        If contat > 0 Then
            Sql = "SELECT Nome FROM Misura "
            Dim objCommand22 As New MySqlCommand(Sql, objConnection)
            Dim objReader22 As MySqlDataReader
            objReader22 = objCommand22.ExecuteReader()
            For i As Integer = 0 To contat - 1
                Dim nomSTR As String
                objReader22.Read()
                nomSTR = objReader22.Item(0)
                ComboBox2.Items.Add(nomSTR)
            Next
            objReader22.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore_:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Works the same way as riempiMisura, against Pagamento and ComboBox4. ComboBox4's text is one
    ''' of the conditions for enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errore_
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql As String
        Sql = "SELECT count(*) FROM Pagamento "
        Dim objCommand11 As New MySqlCommand(Sql, objConnection)
        Dim objReader11 As MySqlDataReader
        objReader11 = objCommand11.ExecuteReader()
        Dim contat As Integer
        objReader11.Read()
        contat = objReader11.Item(0)
        objReader11.Close()
        If contat > 0 Then
            Sql = "SELECT Nome FROM Pagamento "
            Dim objCommand22 As New MySqlCommand(Sql, objConnection)
            Dim objReader22 As MySqlDataReader
            objReader22 = objCommand22.ExecuteReader()
            For i As Integer = 0 To contat - 1
                Dim nomSTR As String
                objReader22.Read()
                nomSTR = objReader22.Item(0)
                ComboBox4.Items.Add(nomSTR)
            Next
            objReader22.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errore_:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Only digits, backspace (code 8) and comma (code 44) get through, so a period typed as a
        ' decimal point is dropped; the comma is the only decimal separator accepted.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim strArrayy() As String
        ' Split gives one more element than there are commas: "2,5" gives an upper bound of 1 and
        ' is kept, while "2,5,1" gives 2 and the field is cleared.
        strArrayy = Split(TextBox10.Text, ",")
        Dim CONEy As Integer = UBound(strArrayy)
        If CONEy > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' An empty or malformed field makes the Double conversion raise an error; Resume Next
        ' skips that assignment and leaves the variable at 0. Example: TextBox12 "10,00" and
        ' TextBox10 "3" give summa 30 under a comma-decimal culture, so TextBox14 "25" passes and
        ' "35" disables Button5.
        On Error Resume Next
        Dim nummress As Double = TextBox14.Text * 1
        Dim summa As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And nummress <= summa Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim nummress As Double = TextBox14.Text * 1
        Dim summa As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And nummress <= summa Then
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
        ' An empty field is reset to "0,00". The MouseClick handler clears exactly that text
        ' again, so the user can type a new value without deleting the zero first.
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim strArrayy() As String
        strArrayy = Split(TextBox12.Text, ",")
        Dim CONEy As Integer = UBound(strArrayy)
        If CONEy > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Runs only on a mouse click; moving into the field with Tab leaves "0,00" in place.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub


    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim nummress As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then nummress = TextBox14.Text
        ' TextBox10 is left empty by its Leave handler rather than set to zero, so summa
        ' conversion fails and stays 0 until a quantity is typed.
        Dim summa As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And nummress <= summa Then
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
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim strArraay() As String
        strArraay = Split(TextBox14.Text, ",")
        Dim CONEy As Integer = UBound(strArraay)
        If CONEy > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub


    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim nummress As Double = TextBox14.Text * 1
        Dim summa As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And nummress <= summa Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        ' Here TextBox14 is compared with price times quantity, as in the TextChanged handlers.
        On Error Resume Next
        Dim numms As Double = TextBox14.Text
        Dim somme As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And numms <= somme Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim numms As Double = TextBox14.Text
        Dim somme As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And numms <= somme Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' "Esente" shows ComboBox6, TextBox13 and their two labels. Leaving "Esente" hides them
        ' only under the ARTIVA condition.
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
        ' In the shown code, Button3 is enabled only when a customer is chosen in ComboBox1. Its
        ' Enabled state together with a payment choice decides Button6.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        ' A line that fails is taken out again by inserisciriga, so it adds nothing to the totals.
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the DataGridView2 row chosen by ComboBox3 and into
    ''' the single totals row of DataGridView3. Example: rate "10" selects row 2, and a new line
    ''' whose cell 7 is 20 raises that row's column 2 from 50 to 70.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errore_
        Dim coneiva As Integer
        Dim conegr As Integer = 0
        ' Any text other than the four listed cases leaves conegr at 0, so such a line is added to
        ' the "Esente" row.
        Select Case ComboBox3.Text
            Case "Esente"
                conegr = 0
                coneiva = "0"
            Case "4"
                conegr = 1
                coneiva = "4"
            Case "10"
                conegr = 2
                coneiva = "10"
            Case "20"
                conegr = 3
                coneiva = "20"
        End Select
        ' Cells 5, 7 and 8 of the new line go into columns 0, 2 and 3 of the selected row; column
        ' 1 is left unchanged.
        DataGridView2.Rows.Item(conegr).Cells.Item(0).Value = (DataGridView2.Rows.Item(conegr).Cells.Item(0).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells.Item(5).Value) * 1
        DataGridView2.Rows.Item(conegr).Cells.Item(2).Value = DataGridView2.Rows.Item(conegr).Cells.Item(2).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells.Item(7).Value * 1
        DataGridView2.Rows.Item(conegr).Cells.Item(3).Value = (DataGridView2.Rows.Item(conegr).Cells.Item(3).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells.Item(8).Value) * 1
        ' Multiplying by 1 forces the cell value to a number before it is added, so the running
        ' totals in DataGridView3 grow numerically.
        DataGridView3.Rows.Item(0).Cells.Item(0).Value = DataGridView3.Rows.Item(0).Cells.Item(0).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells.Item(7).Value * 1)
        DataGridView3.Rows.Item(0).Cells.Item(1).Value = DataGridView3.Rows.Item(0).Cells.Item(1).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells.Item(8).Value * 1)
' No connection is used here, so the handler only reports and logs the error. Any totals already
' updated before the failure keep their new values.
errore_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
End Class
