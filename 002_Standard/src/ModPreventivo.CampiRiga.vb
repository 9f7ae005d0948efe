' Fills two combo boxes from the Misura and Pagamento tables through the shared objConnection. It
' keeps the price-like text boxes to digits, comma and backspace. Every text or selection change
' re-runs the same check, which enables Button5 only when all line fields are filled and TextBox14
' does not exceed TextBox12 times TextBox10. Clicking Button5 runs inserisciriga, aggiornatotali
' and sistemadecimali in that order. The last of these pads comma-decimal strings in
' DataGridView1's last row and in fixed cells of DataGridView2 and DataGridView3 to two decimals.
Imports System.Data.OleDb

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only in ComboBox3_SelectedIndexChanged: when it equals 0, picking anything other than
    ''' "0" hides the extra controls; otherwise their visibility is left as it was.
    ''' </summary>
    Private ARTIVA As Object

    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Discarding every typed key means the user can change ComboBox3 only by picking a list item,
    ''' so the "0" and "Esente" comparisons below see list text.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Show opens ModCliente's default instance modelessly, so this form stays usable while it is
    ''' open.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        riempidaticlienti()

        ' Button6 needs both at least one row in DataGridView1 and a payment entry in ComboBox4;
        ' the plain And evaluates both sides.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Re-runs the same refresh as the ComboBox1 handler whenever the checkbox flips.
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox2 from the Nome column of Misura with two queries: a count, then a read of
    ''' exactly that many rows. The connection is opened only if closed, but closed at the end
    ''' whenever open, so a caller's open connection is closed as well.
    ''' </summary>
    Private Sub riempiMisura()
        ' Errors jump to Errore, and the normal path also falls through to it; Err.Number is 0
        ' (equal to Nothing for an Integer) when nothing failed, so only real errors are reported.
        On Error GoTo Errore
        ComboBox2.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim querystring As String
        Dim i As Integer

        querystring = "SELECT count(*) FROM Misura "
        Dim objCommand As OleDbCommand = New OleDbCommand(querystring, objConnection)
        Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader()
        ' count(*) always yields one row, so a single Read is enough.
        objDataReader.Read()
        i = CInt(objDataReader(0))
        objDataReader.Close()

        If i > 0 Then
            querystring = "SELECT Nome FROM Misura "
            Dim objCommand1 As OleDbCommand = New OleDbCommand(querystring, objConnection)
            Dim objDataReader1 As OleDbDataReader = objCommand1.ExecuteReader()
            ' The loop trusts the earlier count; if the second query returns fewer rows, reading a
            ' column after a failed Read raises an error that lands in Errore.
            For j = 0 To i - 1
                objDataReader1.Read()
                ComboBox2.Items.Add(objDataReader1(0))
            Next
            objDataReader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore:

        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' True opens Error.log in append mode, so entries accumulate; hour and minute are not
            ' zero-padded, so 9:07 is written as "9:7".
            Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objWriter.Write(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            objWriter.Close()

        Else

        End If

    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, filling ComboBox4 from the Nome column of
    ''' Pagamento and opening and closing objConnection the same way.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo Errore
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim querystring As String
        Dim i As Integer

        querystring = "SELECT count(*) FROM Pagamento "
        Dim objCommand As OleDbCommand = New OleDbCommand(querystring, objConnection)
        Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        i = CInt(objDataReader(0))
        objDataReader.Close()

        If i > 0 Then
            querystring = "SELECT Nome FROM Pagamento "
            Dim objCommand1 As OleDbCommand = New OleDbCommand(querystring, objConnection)
            Dim objDataReader1 As OleDbDataReader = objCommand1.ExecuteReader()
            For j = 0 To i - 1
                objDataReader1.Read()
                ComboBox4.Items.Add(objDataReader1(0))
            Next
            objDataReader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errore:

        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\Error.log", True)
            objWriter.Write(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            objWriter.Close()

        Else

        End If

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' IsNumeric on a single character accepts digits; code 8 is backspace and 44 is the comma
        ' decimal separator, and every other key is dropped. Pasted text bypasses this filter,
        ' which is why Leave checks the comma count.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim i As Integer
        ' One comma gives UBound 1 and is kept; two or more give UBound 2 or higher, so "1,5"
        ' stays and "1,5,2" is cleared with a message.
        Dim s() As String = Split(TextBox10.Text, ",")
        i = UBound(s)

        If i > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the Button5 gate whenever the quantity changes; the same gate is repeated in the
    ''' other field handlers so every edit re-evaluates it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

        ' A failed string-to-Double conversion skips just that assignment, leaving a or b at 0
        ' instead of raising.
        On Error Resume Next

        Dim a As Double
        Dim b As Double

        ' Multiplying by 1.0 converts the text to Double using the current culture, so under a
        ' comma-decimal culture "12,50" becomes 12.5.
        a = TextBox14.Text * 1.0
        b = (TextBox12.Text * 1.0) * TextBox10.Text

        ' Example: TextBox12 "10,00" and TextBox10 "3" give b = 30; TextBox14 "25,00" gives a = 25
        ' ≤ 30, so Button5 is enabled once every other field is non-empty, while "31,00" keeps it
        ' disabled.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' TextBox11 has no key filter here, so the gate only requires it to be non-empty.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged

        On Error Resume Next

        Dim a As Double
        Dim b As Double

        a = TextBox14.Text * 1.0
        b = (TextBox12.Text * 1.0) * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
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
            ' An empty box becomes the "0,00" placeholder; setting Text fires TextChanged, so the
            ' Button5 and Button4 gates are re-evaluated.
            TextBox12.Text = "0,00"
        End If
        Dim i As Integer
        Dim s() As String = Split(TextBox12.Text, ",")
        i = UBound(s)

        If i > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clearing the placeholder on click lets the user type a fresh value instead of editing
        ' "0,00".
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

        On Error Resume Next

        Dim c As Double
        c = TextBox14.Text * 1.0
        If TextBox14.Text <> "" Then
            c = TextBox14.Text
        End If

        Dim a As Double
        Dim b As Double
        a = TextBox14.Text * 1.0
        b = (TextBox12.Text * 1.0) * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button4 needs a value in TextBox12 and a ComboBox3 choice other than empty or "Esente".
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
        ' Same placeholder and single-comma rule as TextBox12.
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim i As Integer
        Dim s() As String = Split(TextBox14.Text, ",")
        i = UBound(s)

        If i > 1 Then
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

        Dim a As Double
        Dim b As Double
        a = TextBox14.Text * 1.0
        b = (TextBox12.Text * 1.0) * TextBox10.Text

        ' Unlike the other handlers, this one also checks IsNumeric on TextBox14, so text that
        ' fails conversion (leaving a at 0) cannot enable Button5 here.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        On Error Resume Next

        Dim a As Double
        Dim b As Double

        Dim c As Double
        Dim d As Double

        c = TextBox14.Text
        d = TextBox12.Text

        ' Assigning Text straight to a Double converts the same way as multiplying by 1.0.
        a = TextBox14.Text
        b = (TextBox12.Text * 1.0) * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        On Error Resume Next

        Dim a As Double
        Dim b As Double

        Dim c As Double
        Dim d As Double

        c = TextBox14.Text
        d = TextBox12.Text

        a = TextBox14.Text
        b = (TextBox12.Text * 1.0) * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' The "0" choice shows ComboBox6, TextBox13 and both labels; any other choice hides them
        ' only when ARTIVA equals 0.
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

        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' And binds tighter than Or, so this reads (Button3 enabled And ComboBox4 filled) Or
        ' TextBox20 filled Or (TextBox21 And TextBox19 filled).
        If Button3.Enabled And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' sistemadecimali rewrites whatever DataGridView1's last row and the totals grid cells
        ' hold at this point, so it runs after inserisciriga and aggiornatotali.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button2.Visible = False
    End Sub

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals by appending text, never parsing numbers. Already
    ''' padded values such as "12,50" have the comma at Length - 3 and are left unchanged, so
    ''' repeated calls do not grow the totals cells.
    ''' </summary>
    Private Sub sistemadecimali()
        'Prima riga in tabella
        Dim v As Object = ""
        ' Works on the last row of DataGridView1, so the grid must hold at least one row; cells 4,
        ' 5, 7 and 8 get the same rule.
        Dim riga As String = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        Dim arr() As String = Split(riga, ",")
        ' With exactly one comma: "12,5" has it at Length - 2 and gets "0" to become "12,50";
        ' "12," has it at Length - 1 and gets "00" to become "12,00".
        If UBound(arr) = 1 Then
            If riga.LastIndexOf(",") = riga.Length - 2 Then
                v = "0"
            ElseIf riga.LastIndexOf(",") = riga.Length - 1 Then
                v = "00"
            Else
                v = ""
            End If
        Else
            ' No comma gives UBound 0, so "12" becomes "12,00"; a string with two or more commas
            ' also lands here and gets ",00".
            v = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = riga & v

        Dim riga2 As String = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)
        Dim arr2() As String = Split(riga2, ",")
        v = ""
        If UBound(arr2) = 1 Then
            If riga2.LastIndexOf(",") = riga2.Length - 2 Then
                v = "0"
            ElseIf riga2.LastIndexOf(",") = riga2.Length - 1 Then
                v = "00"
            Else
                v = ""
            End If
        Else
            v = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = riga2 & v

        'Cellula lavorazione
        Dim rigalavorazione As String = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        ' Column 7 follows the same padding rule as columns 4 and 5.
        Dim arrlavorazione() As String = Split(rigalavorazione, ",")
        v = ""
        If UBound(arrlavorazione) = 1 Then
            If rigalavorazione.LastIndexOf(",") = rigalavorazione.Length - 2 Then
                v = "0"
            ElseIf rigalavorazione.LastIndexOf(",") = rigalavorazione.Length - 1 Then
                v = "00"
            Else
                v = ""
            End If
        Else
            v = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = rigalavorazione & v

        'colonna montaggio 
        Dim rigamontaggio As String = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)
        ' Column 8 follows the same padding rule.
        Dim arrmontaggio() As String = Split(rigamontaggio, ",")
        v = ""
        If UBound(arrmontaggio) = 1 Then
            If rigamontaggio.LastIndexOf(",") = rigamontaggio.Length - 2 Then
                v = "0"
            ElseIf rigamontaggio.LastIndexOf(",") = rigamontaggio.Length - 1 Then
                v = "00"
            Else
                v = ""
            End If
        Else
            v = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = rigamontaggio & v


        'seconda tabella
        Dim celle As String = ""
        ' Rows 0 to 3 and columns 0, 2 and 3 are padded, while column 1 is left as is;
        ' DataGridView2 must hold at least four rows and four columns.
        For t = 0 To 3
            For q = 0 To 3
                If q <> 1 Then
                    celle = CStr(DataGridView2.Rows(t).Cells(q).Value)
                    v = ""
                    Dim arr2t() As String = Split(celle, ",")
                    If UBound(arr2t) = 1 Then
                        If celle.LastIndexOf(",") = celle.Length - 2 Then
                            v = "0"
                        ElseIf celle.LastIndexOf(",") = celle.Length - 1 Then
                            v = "00"
                        Else
                            v = ""
                        End If
                    Else
                        v = ",00"
                    End If
                    DataGridView2.Rows(t).Cells(q).Value = celle & v
                End If
            Next
        Next

        'terza tabella
        celle = ""
        ' Only row 0, columns 0 and 1, of DataGridView3 are padded.
        For t = 0 To 1
            celle = CStr(DataGridView3.Rows(0).Cells(t).Value)
            v = ""
            Dim arr2t() As String = Split(celle, ",")
            If UBound(arr2t) = 1 Then
                If celle.LastIndexOf(",") = celle.Length - 2 Then
                    v = "0"
                ElseIf celle.LastIndexOf(",") = celle.Length - 1 Then
                    v = "00"
                Else
                    v = ""
                End If
            Else
                v = ",00"
            End If
            DataGridView3.Rows(0).Cells(t).Value = celle & v
        Next
    End Sub
End Class
