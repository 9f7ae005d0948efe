' Handles entry of one order line on the zInsOrdinazione form and keeps its buttons in step with
' what has been typed. The key filters and focus-leave checks hold the quantity, price and margin
' boxes to digits with at most one comma. Every text or combo change repeats the same test to
' decide whether Button5 may be enabled, and some handlers also toggle Button4 and Button9.
' Clicking Button5 calls numerofattura, inserisciriga, aggiornatotali and sistemadecimali in that
' order; sistemadecimali pads the new row and the two total grids to two decimals. riempiMisura
' and riempiPagamento fill ComboBox2 and ComboBox4 from the Misura and Pagamento tables over the
' shared objConnection, opening it only when it is closed and closing it again when done.
Imports System.IO
Imports MySql.Data.MySqlClient


Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    ''' <summary>
    ''' sistemadecimali formats only row 0, cells 0 and 1, of this grid, so the grid needs at least
    ''' that row and two columns.
    ''' </summary>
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
    ''' sistemadecimali reads rows 0 to 3 of this grid, so it needs at least four rows.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

    'STR CONNESSIONE

    'TASTO MODIFICA CLIENTI
    Private Sub ComboBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Every typed key is discarded, so ComboBox3 can only be set by choosing from its list.
        ' ComboBox2 below works the same way.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
    End Sub

    Private Sub Button3_Click(sender As Object, e As System.EventArgs) Handles Button3.Click
        ' Show opens zModCliente without blocking, so this form stays usable while it is open.
        zModCliente.Show()
    End Sub

    'TASTO MODIFICA CLIENTI

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Button3 opens zModCliente, so it is enabled only once a customer is selected.
        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 needs at least one line in DataGridView1 and a value in ComboBox4, which
        ' riempiPagamento fills from Pagamento. Losing either one disables it again.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 in two steps. It counts the rows of Misura first, then reads that many Nome
    ''' values from a second query.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo Err_Handler
        ComboBox2.Items.Clear()
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        ' The connection is opened only if it is closed, and it is closed again at the end and in
        ' the error path, so objConnection is left closed after this call.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sSQL2 As String
        Dim idx As Integer

        'Popolo la combo Misura
        sSQL2 = "SELECT count(*) FROM Misura "
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(sSQL2, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' The count comes back in column 0 and is converted to Integer by assignment.
        idx = objReader.Item(0)
        objReader.Close()
        ' When the count is 0 the Nome query is skipped and ComboBox2 stays empty, since it was
        ' cleared above.
        If idx > 0 Then
            sSQL2 = "SELECT Nome FROM Misura "
            Dim objCommand2 As New MySql.Data.MySqlClient.MySqlCommand(sSQL2, objConnection)
            Dim objReader2 As MySql.Data.MySqlClient.MySqlDataReader = objCommand2.ExecuteReader()
            ' The loop reads exactly idx rows, so the number of items added follows the earlier
            ' count and not the end of the reader.
            For index = 0 To (idx - 1)
                objReader2.Read()
                ComboBox2.Items.Add(objReader2.Item(0))
            Next
            objReader2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        GoTo EndSub
' Any error jumps here. It closes the connection, shows Err.Number in a message box and appends
' one line to Error.log in the startup folder with day/month/year, hour:minute, Err.Number,
' Err.Erl and Err.Description.
Err_Handler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Environment.NewLine)
EndSub:
    End Sub

    ''' <summary>
    ''' Same two-query pattern as riempiMisura, but it reads the Pagamento table into ComboBox4.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo Err_Handler
        ComboBox4.Items.Clear()
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sSQL2 As String
        Dim idx As Integer

        'Popolo la combo Pagamento
        sSQL2 = "SELECT count(*) FROM Pagamento "
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(sSQL2, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        idx = objReader.Item(0)
        objReader.Close()
        If idx > 0 Then
            sSQL2 = "SELECT Nome FROM Pagamento "
            Dim objCommand2 As New MySql.Data.MySqlClient.MySqlCommand(sSQL2, objConnection)
            Dim objReader2 As MySql.Data.MySqlClient.MySqlDataReader = objCommand2.ExecuteReader()
            For index = 0 To (idx - 1)
                objReader2.Read()
                ComboBox4.Items.Add(objReader2.Item(0))
            Next
            objReader2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        GoTo EndSub
Err_Handler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Environment.NewLine)
EndSub:
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Keeps only digits, backspace (8) and comma (44). A comma can still be typed more than
        ' once, and the Leave handler below catches that.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox10_Leave(sender As Object, e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim strSplit As String()
        Dim intSplitLen As Integer
        ' Text with more than one comma splits into more than two parts. For example, "1,2,3"
        ' gives three parts, so the quantity is cleared and a message is shown. "1,5" gives two
        ' parts and is kept.
        strSplit = Split(TextBox10.Text, ",")
        intSplitLen = UBound(strSplit) + 1
        If intSplitLen > 2 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        Else
        End If
    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox10.TextChanged
        ' Resume Next lets a failed conversion skip its assignment. If a box is empty or not a
        ' number, Marg or Total_fin stays 0, and the explicit non-empty tests still keep Button5
        ' off.
        On Error Resume Next
        Dim Marg As Double
        Dim Total_fin As Double
        Marg = TextBox14.Text * 1
        ' Total_fin is price times quantity. For example, TextBox12 "10,00" and TextBox10 "3" give
        ' 30, assuming a culture where the comma is the decimal separator.
        Total_fin = TextBox12.Text * 1 * TextBox10.Text
        ' Button5 needs every field filled and the margin in TextBox14 to be no more than the line
        ' total. With a total of 30, a margin of 25 enables it and 35 disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Marg <= Total_fin Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        Exit Sub
Err_Handler:
    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox11.TextChanged
        ' Same Button5 test as in TextBox10_TextChanged, rerun because TextBox11 is one of the
        ' required fields.
        On Error Resume Next
        Dim Marg As Double
        Dim Total_fin As Double
        Marg = TextBox14.Text * 1
        Total_fin = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Marg <= Total_fin Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        Exit Sub
Err_Handler:
    End Sub

    Private Sub TextBox12_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox12_Leave(sender As Object, e As System.EventArgs) Handles TextBox12.Leave
        ' An empty price becomes "0,00" when focus leaves. A price with more than one comma is
        ' also reset to "0,00", using the same part count as the quantity check.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim strSplit As String()
        Dim intSplitLen As Integer
        strSplit = Split(TextBox12.Text, ",")
        intSplitLen = UBound(strSplit) + 1
        If intSplitLen > 2 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        Else
        End If
    End Sub

    Private Sub TextBox12_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking clears the "0,00" placeholder so the user can type a new value without deleting
        ' it first.
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox12_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim Marg As Double
        Dim Total_fin As Double
        Marg = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            Marg = TextBox14.Text
        End If
        Total_fin = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Marg <= Total_fin Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Button4 is enabled only when a price is present and ComboBox3 holds a value other than
        ' "Esente". ComboBox3_SelectedIndexChanged repeats this test so either change updates it.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If

        Exit Sub
Err_Handler:
    End Sub

    Private Sub TextBox14_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox14_Leave(sender As Object, e As System.EventArgs) Handles TextBox14.Leave
        ' The margin follows the same rules as the price: empty or more than one comma becomes
        ' "0,00".
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim strSplit As String()
        Dim intSplitLen As Integer
        strSplit = Split(TextBox14.Text, ",")
        intSplitLen = UBound(strSplit) + 1
        If intSplitLen > 2 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        Else
        End If
    End Sub

    Private Sub TextBox14_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    Private Sub TextBox14_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim Marg As Double
        Dim Total_fin As Double
        Marg = TextBox14.Text * 1
        Total_fin = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Marg <= Total_fin Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Button9 is enabled only when the margin is above 0 and below 100.01. For example, "50"
        ' and "100" enable it, while "0" and "100,5" disable it.
        If Marg > 0 And Marg < 100.01 Then
            Button9.Enabled = True
        Else
            Button9.Enabled = False
        End If
        Exit Sub
Err_Handler:
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim Marg As Double
        Dim Total_fin As Double
        ' Assigning the text directly converts it the same way as "* 1" in the other handlers.
        Marg = TextBox14.Text
        Total_fin = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Marg <= Total_fin Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        Exit Sub
Err_Handler:
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim Marg As Double
        Dim Total_fin As Double
        Marg = TextBox14.Text
        Total_fin = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Marg <= Total_fin Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
        Exit Sub
Err_Handler:
    End Sub

    ''' <summary>
    ''' Runs the save sequence for one order line.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As System.EventArgs) Handles Button5.Click
        ' numerofattura runs before the line is inserted, ahead of every later step.
        numerofattura() ' SALVATAGGIO COMANDA
        ' Here Button6 depends on Button3.Enabled, which ComboBox1_SelectedIndexChanged sets once
        ' a customer is chosen, rather than on the grid's row count.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The row count is taken before the insert so the change in count shows whether a row was
        ' actually added.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        ' A line that inserisciriga could not finish is gone again, and the totals stay as they are.
        If DataGridView1.Rows.Count = righe Then Exit Sub
        ' sistemadecimali runs after aggiornatotali, so it formats the values as they stand once
        ' the totals step has run. Because a row was just added, DataGridView1 has a last row to
        ' read.
        aggiornatotali()
        sistemadecimali()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals. The text is split on commas, and the position of
    ''' the last comma decides what to append. For example, "12,5" becomes "12,50", "12," becomes
    ''' "12,00" and "12" becomes "12,00". "12,34" is unchanged, and so is "12,345", because only a
    ''' comma one or two places from the end adds digits.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim Valore As String
        Valore = ""
        ' Only the last row of DataGridView1 is padded, which is the row inserted by the Button5
        ' click. Cells 4, 5, 7 and 8 get the same treatment.
        Dim appotext As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim strSplit As String()
        Dim intSplitLen As Integer
        strSplit = Split(appotext, ",")
        intSplitLen = UBound(strSplit) + 1
        ' Two parts means exactly one comma, so the digits after it decide the padding. Any other
        ' count, including none, appends ",00".
        If intSplitLen = 2 Then
            If appotext.LastIndexOf(",") = appotext.Length - 2 Then
                Valore = "0"
            ElseIf appotext.LastIndexOf(",") = appotext.Length - 1 Then
                Valore = "00"
            Else : Valore = ""
            End If
        Else
            Valore = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = appotext & Valore

        Dim appotext1 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        Valore = ""
        Dim strSplit1 As String()
        Dim intSplitLen1 As Integer
        strSplit1 = Split(appotext1, ",")
        intSplitLen1 = UBound(strSplit1) + 1
        If intSplitLen1 = 2 Then
            If appotext1.LastIndexOf(",") = appotext1.Length - 2 Then
                Valore = "0"
            ElseIf appotext1.LastIndexOf(",") = appotext1.Length - 1 Then
                Valore = "00"
            Else : Valore = ""
            End If
        Else
            Valore = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = appotext1 & Valore

        Dim appotext2 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        Valore = ""
        Dim strSplit2 As String()
        Dim intSplitLen2 As Integer
        strSplit2 = Split(appotext2, ",")
        intSplitLen2 = UBound(strSplit2) + 1
        If intSplitLen2 = 2 Then
            If appotext2.LastIndexOf(",") = appotext2.Length - 2 Then
                Valore = "0"
            ElseIf appotext2.LastIndexOf(",") = appotext2.Length - 1 Then
                Valore = "00"
            Else : Valore = ""
            End If
        Else
            Valore = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = appotext2 & Valore

        Dim appotext3 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        Valore = ""
        Dim strSplit3 As String()
        Dim intSplitLen3 As Integer
        strSplit3 = Split(appotext3, ",")
        intSplitLen3 = UBound(strSplit3) + 1
        If intSplitLen3 = 2 Then
            If appotext3.LastIndexOf(",") = appotext3.Length - 2 Then
                Valore = "0"
            ElseIf appotext3.LastIndexOf(",") = appotext3.Length - 1 Then
                Valore = "00"
            Else : Valore = ""
            End If
        Else
            Valore = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = appotext3 & Valore

        Dim appotext4 As String
        Dim indexrig As Integer = 0

        Dim index As Integer
        ' Covers rows 0 to 3 of DataGridView2 through indexrig. The outer loop variable only
        ' counts the passes.
        For righe = 0 To 3
            For index = 0 To 3
                ' Column 1 is skipped, so only columns 0, 2 and 3 of each row are padded.
                If index <> 1 Then
                    appotext4 = DataGridView2.Rows(indexrig).Cells(index).Value
                    Valore = ""
                    Dim strSplit4 As String()
                    Dim intSplitLen4 As Integer
                    strSplit4 = Split(appotext4, ",")
                    intSplitLen4 = UBound(strSplit4) + 1
                    If intSplitLen4 = 2 Then
                        If appotext4.LastIndexOf(",") = appotext4.Length - 2 Then
                            Valore = "0"
                        ElseIf appotext4.LastIndexOf(",") = appotext4.Length - 1 Then
                            Valore = "00"
                        Else : Valore = ""
                        End If
                    Else
                        Valore = ",00"
                    End If
                    DataGridView2.Rows(indexrig).Cells(index).Value = appotext4 & Valore

                End If
            Next
            indexrig = indexrig + 1
        Next
        ' Pads cells 0 and 1 of the single total row in DataGridView3 with the same rule.
        For index = 0 To 1
            appotext4 = DataGridView3.Rows(0).Cells(index).Value
            Valore = ""
            Dim strSplit4 As String()
            Dim intSplitLen4 As Integer
            strSplit4 = Split(appotext4, ",")
            intSplitLen4 = UBound(strSplit4) + 1
            If intSplitLen4 = 2 Then
                If appotext4.LastIndexOf(",") = appotext4.Length - 2 Then
                    Valore = "0"
                ElseIf appotext4.LastIndexOf(",") = appotext4.Length - 1 Then
                    Valore = "00"
                Else : Valore = ""
                End If
            Else
                Valore = ",00"
            End If
            DataGridView3.Rows(0).Cells(index).Value = appotext4 & Valore
        Next
    End Sub

End Class
