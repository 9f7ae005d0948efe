' Handles entry of one invoice line on this form: it loads the measure and payment combo boxes
' from OleDb tables, filters keystrokes in the numeric text boxes, normalizes their text on leave,
' and re-decides on every text or selection change whether Button5 and Button4 are enabled. Each
' fill method opens the shared objConnection only if it is closed and closes it again before
' leaving, on success and on error alike. Button5_Click then calls inserisciriga, aggiornatotali
' and sistemadecimali in that order; sistemadecimali pads the last DataGridView1 row and the
' DataGridView2 and DataGridView3 cells to two decimals, so it must run after the row and the
' totals exist.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared with 0 in ComboBox3_SelectedIndexChanged: only when it equals 0 does choosing a
    ''' rate other than "0" hide ComboBox6, TextBox13, Label17 and Label18; otherwise their
    ''' visibility is left as it is.
    ''' </summary>
    Private ARTIVA As Object
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Swallowing every key stops typing into the combo, so its text can only come from the list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached elsewhere with AddHandler; it would block
    ''' typing like ComboBox3_KeyPress.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub
    ''' <summary>
    ''' Has no Handles clause; when attached, it reloads client data and then enables Button6 only
    ''' when the grid has at least one row and a payment is chosen in ComboBox4.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        riempidaticlienti()
        If (DataGridView1.RowCount > 0 And ComboBox4.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub
    ''' <summary>
    ''' Fills ComboBox2 in two queries: a count first, then the names, with the count used as the
    ''' number of rows to read; a count of 0 skips the second query and leaves the combo empty after
    ''' the Clear.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo L0
        ComboBox2.Items.Clear()
        ' Opening only when closed and closing at the end leaves the connection closed whatever
        ' state the caller left it in.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim strSQL As String
        ' conto quante sono le misure nel db
        strSQL = "SELECT count(*) FROM Misura "
        Dim objCmdSelect As OleDbCommand
        objCmdSelect = New OleDbCommand(strSQL, objConnection)
        Dim objDR As OleDbDataReader
        objDR = objCmdSelect.ExecuteReader()
        objDR.Read()
        Dim conta As Integer
        ' The count(*) result is converted implicitly to Integer and becomes the loop bound below.
        conta = objDR(0)

        objDR.Close()
        If (conta > 0) Then
            strSQL = "SELECT Nome FROM Misura "
            Dim objCmdSelect1 As OleDbCommand
            objCmdSelect1 = New OleDbCommand(strSQL, objConnection)
            Dim objDR1 As OleDbDataReader
            objDR1 = objCmdSelect1.ExecuteReader()
            ' Reads exactly conta rows from the second reader and adds each Nome to the combo in
            ' the order the reader returns them.
            For c = 0 To conta - 1
                objDR1.Read()
                ComboBox2.Items.Add(objDR1(0))
            Next
            objDR1.Close()
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        Exit Sub
' Any runtime error jumps here: the connection is closed if open, a message box reports the error
' number and form name, and a line with day/month/year, hour:minute, error number, Err.Erl, form
' name and description is appended to Error.log in the startup folder.
L0:
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, but for the Pagamento table into ComboBox4,
    ''' the payment combo whose text also gates Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo L0
        ComboBox4.Items.Clear()
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim strSQL As String
        ' conto quanti sono i pagamenti nel db
        strSQL = "SELECT count(*) FROM Pagamento "
        Dim objCmdSelect As OleDbCommand
        objCmdSelect = New OleDbCommand(strSQL, objConnection)
        Dim objDR As OleDbDataReader
        objDR = objCmdSelect.ExecuteReader()
        objDR.Read()
        Dim conta As Integer
        conta = objDR(0)

        objDR.Close()
        If (conta > 0) Then
            strSQL = "SELECT Nome FROM Pagamento "
            Dim objCmdSelect1 As OleDbCommand
            objCmdSelect1 = New OleDbCommand(strSQL, objConnection)
            Dim objDR1 As OleDbDataReader
            objDR1 = objCmdSelect1.ExecuteReader()
            For c = 0 To conta - 1
                objDR1.Read()
                ComboBox4.Items.Add(objDR1(0))
            Next
            objDR1.Close()
        End If
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        Exit Sub
L0:
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Only digits, backspace (code 8) and comma (code 44) get through; several commas can still be
    ''' typed and are caught in TextBox10_Leave.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If (Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8) And (Asc(e.KeyChar) <> 44)) Then
            e.Handled = True   '// Scarta gli input del tasto pigiato
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim s() As String
        Dim c As Integer
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' Splitting on the comma gives one more element than there are commas, so UBound equals
        ' the comma count: "1,5" gives 1 and is kept, "1,2,5" gives 2 and is cleared.
        s = Split(TextBox10.Text, ",")
        c = UBound(s)
        If c > 1 Then  'conto le virgole ovvero gli elementi !
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Every change re-checks Button5. On Error Resume Next lets a failed conversion of partial
    ''' text such as "" or "," pass, leaving that variable at 0, and the conversions follow the
    ''' current culture's number format.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim importototale As Double
        Dim importounitario As Double
        Dim quantita As Double
        importounitario = 1D * TextBox14.Text
        ' The product of TextBox10 and TextBox12 is compared with TextBox14: e.g. TextBox14
        ' "10,00", TextBox10 "2", TextBox12 "6,00" gives 12 >= 10 and Button5 is enabled, while
        ' TextBox12 "4,00" gives 8 < 10 and disables it.
        quantita = 1D * TextBox10.Text * TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            ' A negative product enables Button5 whatever TextBox14 holds; it can occur because
            ' TextBox12 accepts a leading minus.
            If (importounitario <= quantita) Or (quantita < 0) Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same Button5 rule as TextBox10_TextChanged; TextBox11 takes part only through the non-empty
    ''' check.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim importototale As Double
        Dim importounitario As Double
        Dim quantita As Double
        importounitario = 1D * TextBox14.Text
        quantita = 1D * TextBox10.Text * TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If (importounitario <= quantita) Or (quantita < 0) Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' A minus (code 45) is accepted only while the box is empty, so it can appear only as the
    ''' first character typed; afterwards only digits, backspace and comma pass.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If TextBox12.Text.Length() = 0 Then
            If (Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 45) And (Asc(e.KeyChar) <> 8) And (Asc(e.KeyChar) <> 44)) Then
                e.Handled = True   '// Scarta gli input del tasto pigiato
            End If
        Else
            If (Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8) And (Asc(e.KeyChar) <> 44)) Then
                e.Handled = True   '// Scarta gli input del tasto pigiato
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty box is reset to "0,00", and text with more than one comma is reset to "0,00" with a
    ''' message.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim s() As String
        Dim c As Integer
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        s = Split(TextBox12.Text, ",")
        c = UBound(s)
        If c > 1 Then  'conto le virgole ovvero gli elementi !
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" default on click so a value can be typed without deleting it first; any
    ''' other text is left.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Applies the same Button5 rule as the other TextChanged handlers, then the Button4 rule that
    ''' ComboBox3_SelectedIndexChanged also applies.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim importototale As Double
        Dim importounitario As Double
        Dim quantita As Double
        importounitario = 1D * TextBox14.Text
        If TextBox14.Text <> "" Then
            importounitario = TextBox14.Text
        End If
        quantita = 1D * TextBox10.Text * TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If (importounitario <= quantita) Or (quantita < 0) Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
        ' Button4 is enabled only with an amount in TextBox12 and a chosen rate that is not
        ' "Esente"; an empty rate or "Esente" disables it.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox10, without the minus allowed in TextBox12, so TextBox14 cannot be
    ''' made negative by typing.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If (Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8) And (Asc(e.KeyChar) <> 44)) Then
            e.Handled = True   '// Scarta gli input del tasto pigiato
        End If
    End Sub

    ''' <summary>
    ''' Empty text and text with more than one comma both become "0,00"; a single comma, as in
    ''' "3,5", is kept.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim s() As String
        Dim c As Integer
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        s = Split(TextBox14.Text, ",")
        c = UBound(s)
        If c > 1 Then  'conto le virgole ovvero gli elementi !
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Removes only the exact "0,00" default so typing starts from an empty box.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same Button5 rule as the other handlers, re-run when TextBox14 changes.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim importototale As Double
        Dim importounitario As Double
        Dim quantita As Double
        importounitario = 1D * TextBox14.Text
        quantita = 1D * TextBox10.Text * TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If (importounitario <= quantita) Or (quantita < 0) Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause; when attached, it compares TextBox14 with TextBox12 alone rather than
    ''' with the product, and has no negative-value case.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim importounitario As Double
        Dim quantita As Double
        importounitario = TextBox14.Text
        quantita = TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If (importounitario <= quantita) Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Re-runs the Button5 rule, then sets the visibility of the extra controls from the chosen
    ''' rate, then the Button4 rule.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim importototale As Double
        Dim importounitario As Double
        Dim quantita As Double
        importounitario = TextBox14.Text
        quantita = 1D * TextBox10.Text * TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If (importounitario <= quantita) Or (quantita < 0) Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
        ' A rate of "0" shows ComboBox6, TextBox13, Label17 and Label18; any other rate hides them
        ' only when ARTIVA is 0.
        If ComboBox3.Text = "0" Then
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
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' And binds tighter than Or, so Button6 is enabled when Button3 is enabled with a payment
    ''' chosen, or TextBox20 is filled, or TextBox21 and TextBox19 are both filled; e.g. only
    ''' TextBox21 filled and TextBox19 empty leaves it disabled.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If (Button3.Enabled = True And ComboBox4.Text <> "") Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The order matters: sistemadecimali pads the last DataGridView1 row and the DataGridView2
        ' and DataGridView3 cells, so the row and the totals must already be written.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button2.Visible = False
    End Sub
    ''' <summary>
    ''' Pads decimal text to two places with the same rule for every cell: with one comma, one digit
    ''' after it gets "0" ("12,5" to "12,50"), a trailing comma gets "00" ("12," to "12,00"), two or
    ''' more digits are unchanged ("12,345" stays); with no comma, or more than one, ",00" is
    ''' appended ("12" to "12,00").
    ''' </summary>
    Private Sub sistemadecimali()
        Dim decimalone As Object
        Dim bolla As String
        decimalone = ""
        ' Works on the last row of DataGridView1, so the grid must hold at least one row; columns
        ' 4, 5, 7 and 8 are padded one after another with identical blocks.
        bolla = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(bolla, ",")) = 1 Then
            If bolla.LastIndexOf(",") = bolla.Length - 2 Then
                decimalone = "0"
            ElseIf bolla.LastIndexOf(",") = bolla.Length - 1 Then
                decimalone = "00"
            Else
                decimalone = ""
            End If
        Else
            decimalone = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = bolla & decimalone
        bolla = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        decimalone = ""
        If UBound(Split(bolla, ",")) = 1 Then
            If bolla.LastIndexOf(",") = bolla.Length - 2 Then
                decimalone = "0"
            ElseIf bolla.LastIndexOf(",") = bolla.Length - 1 Then
                decimalone = "00"
            Else
                decimalone = ""
            End If
        Else
            decimalone = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = bolla & decimalone
        bolla = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        decimalone = ""
        If UBound(Split(bolla, ",")) = 1 Then
            If bolla.LastIndexOf(",") = bolla.Length - 2 Then
                decimalone = "0"
            ElseIf bolla.LastIndexOf(",") = bolla.Length - 1 Then
                decimalone = "00"
            Else
                decimalone = ""
            End If
        Else
            decimalone = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = bolla & decimalone
        bolla = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        decimalone = ""
        If UBound(Split(bolla, ",")) = 1 Then
            If bolla.LastIndexOf(",") = bolla.Length - 2 Then
                decimalone = "0"
            ElseIf bolla.LastIndexOf(",") = bolla.Length - 1 Then
                decimalone = "00"
            Else
                decimalone = ""
            End If
        Else
            decimalone = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = bolla & decimalone
        'datagrid2
        Dim stringa2 As String = ""
        ' Requires DataGridView2 to have at least four rows and four columns; in each of rows 0 to
        ' 3, columns 0, 2 and 3 are padded and column 1 is left unchanged.
        For j As Integer = 0 To 3
            For inc As Integer = 0 To 3
                If inc <> 1 Then
                    stringa2 = DataGridView2.Rows(j).Cells(inc).Value
                    decimalone = ""
                    If UBound(Split(stringa2, ",")) = 1 Then
                        If stringa2.LastIndexOf(",") = stringa2.Length - 2 Then
                            decimalone = "0"
                        ElseIf stringa2.LastIndexOf(",") = stringa2.Length - 1 Then
                            decimalone = "00"
                        Else
                            decimalone = ""
                        End If
                    Else
                        decimalone = ",00"
                    End If
                    DataGridView2.Rows(j).Cells(inc).Value = stringa2 & decimalone
                End If

            Next
        Next
        'datagrid3
        stringa2 = ""
        ' Pads columns 0 and 1 of the first DataGridView3 row, which must exist.
        For inc As Integer = 0 To 1
            stringa2 = DataGridView3.Rows(0).Cells(inc).Value
            decimalone = ""
            If UBound(Split(stringa2, ",")) = 1 Then
                If stringa2.LastIndexOf(",") = stringa2.Length - 2 Then
                    decimalone = "0"
                ElseIf stringa2.LastIndexOf(",") = stringa2.Length - 1 Then
                    decimalone = "00"
                Else
                    decimalone = ""
                End If
            Else
                decimalone = ",00"
            End If
            DataGridView3.Rows(0).Cells(inc).Value = stringa2 & decimalone
        Next

    End Sub

End Class
