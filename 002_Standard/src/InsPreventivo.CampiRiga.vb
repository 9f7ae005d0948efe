' Fills the Misura and Pagamento combo boxes from the database, checks the quantity (TextBox10),
' price (TextBox12) and reduction (TextBox14) inputs, and enables Button5 only when every required
' field is filled and the reduction does not exceed price times quantity. Every edit or selection
' handler re-runs that same check, so the field changed last decides the button state. Clicking
' Button5 adds a row and updates the totals. It then pads the new row and the totals grids to two
' decimals after the comma. The two loading routines share objConnection, opening it only when
' closed and closing it again before returning.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared with 0 in ComboBox3_SelectedIndexChanged to decide whether the extra controls get
    ''' hidden; being an Object, that comparison is late-bound.
    ''' </summary>
    Private ARTIVA As Object
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Marking every key press as handled means the value can only be chosen from the list, never
    ''' typed.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Same as ComboBox3: typing is blocked so only list items can be selected.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Unlike ComboBox2 and ComboBox3, typing is not blocked here because the handler body is
    ''' empty.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress

    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 also needs at least one line in DataGridView1 and a ComboBox4 value, besides the
        ' selection just made.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True 'nome ok
        Else
            Button6.Enabled = False

        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub
    Private Sub riempiMisura()
        ' The errore label is also reached on the normal path, so the handler below acts only when
        ' Err.Number is non-zero.
        On Error GoTo errore
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String
        Dim cmd As OleDbCommand
        Dim dataReader As OleDb.OleDbDataReader
        Dim i As Int32
        ' The count is read first and decides how many times the second reader is advanced; with
        ' zero rows the name query is not run and the list stays empty.
        strSQL = "SELECT count(*) FROM Misura "
        cmd = New OleDb.OleDbCommand(strSQL, objConnection)
        dataReader = cmd.ExecuteReader()
        dataReader.Read()
        i = dataReader.Item(0)
        dataReader.Close()
        If i > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            Dim cmd2 = New OleDb.OleDbCommand(strSQL, objConnection)
            Dim dataReader2 As OleDb.OleDbDataReader
            dataReader2 = cmd2.ExecuteReader()
            ' Reads exactly i rows, adding each Nome value to ComboBox2 in the order the query
            ' returns them.
            For j As Integer = 0 To i - 1
                dataReader2.Read()
                ComboBox2.Items.Add(dataReader2.Item(0))
            Next
            dataReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:
        ' On error the connection is closed, the number is shown, and a line of the form
        ' day/month/year Ora:hour:minute with the number, Err.Erl, form name and description is
        ' appended to Error.log in the startup folder; date parts are not zero-padded.
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    Private Sub riempiPagamento()
        ' Same pattern as riempiMisura but fills ComboBox4 from Pagamento; while ComboBox4 stays
        ' empty, Button6 cannot be enabled.
        On Error GoTo errore
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String
        Dim cmd As OleDbCommand
        Dim dataReader As OleDb.OleDbDataReader
        Dim i As Int32
        strSQL = "SELECT count(*) FROM Pagamento "
        cmd = New OleDb.OleDbCommand(strSQL, objConnection)
        dataReader = cmd.ExecuteReader()
        dataReader.Read()
        i = dataReader.Item(0)
        dataReader.Close()
        If i > 0 Then
            strSQL = "SELECT Nome FROM Pagamento "
            Dim cmd2 = New OleDb.OleDbCommand(strSQL, objConnection)
            Dim dataReader2 As OleDb.OleDbDataReader
            dataReader2 = cmd2.ExecuteReader()
            For j As Integer = 0 To i - 1
                dataReader2.Read()
                ComboBox4.Items.Add(dataReader2.Item(0))
            Next
            dataReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through only digits, backspace (code 8) and comma (code 44); the comma is the
        ' decimal separator this form uses everywhere.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' Splitting on the comma counts separators: "1,5" gives UBound 1 and is kept, while
        ' "1,5,2" gives UBound 2 and is cleared with a message.
        Dim strtmp() As String = Split(TextBox10.Text, ",")
        Dim n As Integer = UBound(strtmp)
        If n > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' If a field is empty or not a number, CDbl raises an error and Resume Next skips the
        ' assignment, leaving the variable at 0; an empty TextBox14 therefore counts as a
        ' reduction of 0.
        On Error Resume Next
        Dim ridotto As Double = CDbl(TextBox14.Text) * 1
        ' CDbl follows the current culture, so "10,50" reads as 10.5 where the comma is the
        ' decimal separator; with quantity 2 the product is 21.
        Dim IMPONIBILEmerce As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        ' Enabled only if all six fields are non-empty and the reduction is at most price times
        ' quantity: price 10,50, quantity 2 and reduction 5 give 5 <= 21, so enabled; a reduction
        ' of 25 disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ridotto <= IMPONIBILEmerce Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Repeats the quantity handler's check, because a change to any input must recompute the
    ''' Button5 state.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim ridotto As Double = CDbl(TextBox14.Text) * 1
        Dim IMPONIBILEmerce As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ridotto <= IMPONIBILEmerce Then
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
        If TextBox12.Text = "" Then
            ' An empty price is turned back into 0,00, so once the field is left the TextBox12 <>
            ' "" test in the enable checks holds.
            TextBox12.Text = "0,00"
        End If
        ' Same comma-count rule as the quantity: more than one comma resets the price to 0,00 and
        ' shows a message.
        Dim strtmp() As String = Split(TextBox12.Text, ",")
        Dim n As Integer = UBound(strtmp)
        If n > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clearing the 0,00 placeholder on click lets the user type a price straight away; any
        ' other value is left as is.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim ridotto As Double = CDbl(TextBox14.Text) * 1
        If TextBox14.Text <> "" Then
            ridotto = CDbl(TextBox14.Text)
        End If
        Dim IMPONIBILEmerce As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ridotto <= IMPONIBILEmerce Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Button4 depends only on a price being present and ComboBox3 holding a value other than
        ' Esente, independent of the Button5 check.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            ' As with the price, an empty reduction becomes 0,00 and more than one comma resets
            ' it.
            TextBox14.Text = "0,00"
        End If
        Dim strtmp() As String = Split(TextBox14.Text, ",")
        Dim n As Integer = UBound(strtmp)
        If n > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        ' Clears the 0,00 placeholder on click, same as the price box.
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim ridotto As Double = CDbl(TextBox14.Text) * 1
        Dim IMPONIBILEmerce As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ridotto <= IMPONIBILEmerce Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Enabled for reductions above 0 and below 100.01, so 100 enables it while 0 and 100,01 do
        ' not; an unparsable value stays 0 and disables it.
        If ridotto > 0 And ridotto < 100.01 Then
            Button9.Enabled = True
        Else
            Button9.Enabled = False
        End If

    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        ' Here the discount is compared with the price in TextBox12 times the quantity.
        Dim ridotto As Double = CDbl(TextBox14.Text)
        Dim IMPONIBILEmerce As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ridotto <= IMPONIBILEmerce Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Besides the shared Button5 check, this handler also drives the visibility of the extra
    ''' controls and the Button4 state, both of which depend on the ComboBox3 value.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim ridotto As Double = CDbl(TextBox14.Text)
        Dim IMPONIBILEmerce As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And ridotto <= IMPONIBILEmerce Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Text "0" shows ComboBox6, TextBox13 and the two labels; any other value hides them only
        ' when ARTIVA equals 0, otherwise their visibility stays as it was.
        If ComboBox3.Text = "0" Then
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

        ' Same Button4 rule as in the price handler, re-evaluated because ComboBox3 is one of its
        ' inputs.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button3 is enabled by a ComboBox1 selection, so Button6 needs that selection plus a
        ' ComboBox4 value.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then

            Button6.Enabled = True
        Else
            Button6.Enabled = False

        End If
        ' Order matters: the row must exist before totals are recomputed, and sistemadecimali
        ' formats the last grid row and the totals grids, so it runs after both.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button10.Visible = False
    End Sub
    ''' <summary>
    ''' Pads numeric text to two decimals after the comma in the last row of DataGridView1 (cells 4,
    ''' 5, 7, 8), in DataGridView2 and in row 0 of DataGridView3, writing the result back as text.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim newstr As String = ""

        ' Works on the last row of DataGridView1, the one just inserted; with no rows the index
        ' would be -1 and the access fails.
        Dim trattino As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim strtmp() As String = Split(trattino, ",")
        Dim n As Integer = UBound(strtmp)
        ' With exactly one comma: one digit after it gets "0" ("12,5" becomes "12,50"), a trailing
        ' comma gets "00" ("12," becomes "12,00"), and two or more digits are left unchanged
        ' ("3,456" stays).
        If n = 1 Then
            If trattino.LastIndexOf(",") = trattino.Length - 2 Then
                newstr = "0"
            ElseIf trattino.LastIndexOf(",") = trattino.Length - 1 Then
                newstr = "00"
            Else
                newstr = ""
            End If

        Else
            ' No comma, including empty text, appends ",00", so "12" becomes "12,00" and ""
            ' becomes ",00"; text with two or more commas also lands here.
            newstr = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = trattino & newstr

        ' Cell 5 gets the same padding rule as cell 4.
        Dim trattino1 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        newstr = ""
        strtmp = Split(trattino1, ",")
        n = UBound(strtmp)
        If n = 1 Then
            If trattino1.LastIndexOf(",") = trattino1.Length - 2 Then
                newstr = "0"
            ElseIf trattino1.LastIndexOf(",") = trattino1.Length - 1 Then
                newstr = "00"
            Else
                newstr = ""
            End If
        Else
            newstr = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = trattino1 & newstr

        ' Cell 7 gets the same padding rule.
        Dim trattino2 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        newstr = ""
        strtmp = Split(trattino2, ",")
        n = UBound(strtmp)
        If n = 1 Then
            If trattino2.LastIndexOf(",") = trattino2.Length - 2 Then
                newstr = "0"
            ElseIf trattino2.LastIndexOf(",") = trattino2.Length - 1 Then
                newstr = "00"
            Else
                newstr = ""
            End If
        Else
            newstr = ",00"

        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = trattino2 & newstr
        ' Cell 8 gets the same padding rule.
        Dim trattino3 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        newstr = ""
        strtmp = Split(trattino3, ",")
        n = UBound(strtmp)
        If n = 1 Then
            If trattino3.LastIndexOf(",") = trattino3.Length - 2 Then
                newstr = "0"
            ElseIf trattino3.LastIndexOf(",") = trattino3.Length - 1 Then
                newstr = "00"
            Else
                newstr = ""
            End If
        Else
            newstr = ",00"

        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = trattino3 & newstr

        Dim trattino4 As String = ""
        ' Needs at least four rows in DataGridView2; columns 0, 2 and 3 are padded while column 1
        ' is skipped.
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    trattino4 = DataGridView2.Rows(i).Cells(j).Value
                    newstr = ""
                    strtmp = Split(trattino4, ",")
                    n = UBound(strtmp)
                    If n = 1 Then
                        If trattino4.LastIndexOf(",") = trattino4.Length - 2 Then
                            newstr = "0"
                        ElseIf trattino4.LastIndexOf(",") = trattino4.Length - 1 Then
                            newstr = "00"
                        Else
                            newstr = ""
                        End If
                    Else
                        newstr = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = trattino4 & newstr
                End If
            Next
        Next
        trattino4 = ""

        ' Cells 0 and 1 of the first row of DataGridView3 get the same padding, so that grid needs
        ' at least one row.
        For m = 0 To 1
            trattino4 = DataGridView3.Rows(0).Cells(m).Value
            newstr = ""
            strtmp = Split(trattino4, ",")
            n = UBound(strtmp)
            If n = 1 Then
                If trattino4.LastIndexOf(",") = trattino4.Length - 2 Then
                    newstr = "0"
                ElseIf trattino4.LastIndexOf(",") = trattino4.Length - 1 Then
                    newstr = "00"
                Else
                    newstr = ""
                End If
            Else
                newstr = ",00"
            End If
            DataGridView3.Rows(0).Cells(m).Value = trattino4 & newstr
        Next
    End Sub

End Class
