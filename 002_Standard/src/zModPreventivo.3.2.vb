' Keeps the data-entry controls of this form in step. Two combo boxes are filled from the Misura
' and Pagamento tables over the shared objConnection, and the amount boxes accept only
' comma-decimal input. On Button5 the last row of DataGridView1 is added into the totals grids and
' then padded to two decimals. Button5_Click calls inserisciriga, aggiornatotali and
' sistemadecimali in that order. The last two both read the last row of DataGridView1, so that
' grid must already have a row. Totals live in the first four rows of DataGridView2 and in row 0
' of DataGridView3.
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When attached to a key press event, marks every key as handled, so nothing typed reaches the
    ''' combo box and values can only be picked from its list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Reloads through riempidaticlienti, then enables Button6 only when DataGridView1 has at least
    ''' one row and ComboBox4 shows a non-empty value.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads through riempidaticlienti each time the box is ticked or cleared.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Refills ComboBox2 with the Nome column of Misura using two queries: the first counts the
    ''' rows, and the second reads that many Nome values in the order the server returns them. A
    ''' count of zero leaves the list empty and skips the second query.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo gestione
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim NumCommesse As Integer
        Dim sql As String
        sql = ""
        ComboBox2.Items.Clear()
        ' Opens the shared connection only if it is closed, but it is closed again at the end, so
        ' a caller that had it open finds it closed afterwards.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sql = "SELECT count(*) FROM Misura "
        objCommand = New MySqlCommand(sql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        NumCommesse = objReader.Item(0)
        objReader.Close()
        If NumCommesse > 0 Then
            Dim objCommand3 As MySqlCommand
            Dim objReader3 As MySqlDataReader
            Dim i As Integer
            sql = "SELECT Nome FROM Misura "
            objCommand3 = New MySqlCommand(sql, objConnection)
            objReader3 = objCommand3.ExecuteReader()
            ' The loop bound comes from the earlier count, not from the result of Read.
            For i = 0 To NumCommesse - 1
                objReader3.Read()
                ComboBox2.Items.Add(objReader3.Item(0))
            Next
            objReader3.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Gestione errore
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
gestione:
        ' Normal flow also falls through the gestione label, but Err.Number is 0 then, so this
        ' block runs only after an On Error jump. It closes the count reader and the connection,
        ' shows the number, and appends one line with date, time, number, Err.Erl and description
        ' to Error.log beside the executable.
        If Err.Number <> 0 Then
            If Not objReader Is Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Same two-query pattern as riempiMisura, filling ComboBox4 from the Nome column of Pagamento.
    ''' ComboBox4's text is what the Button6 checks test.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo gestione
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim NumCommesse As Integer
        Dim sql As String
        sql = ""
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sql = "SELECT count(*) FROM Pagamento "
        objCommand = New MySqlCommand(sql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        NumCommesse = objReader.Item(0)
        objReader.Close()
        If NumCommesse > 0 Then
            Dim objCommand3 As MySqlCommand
            Dim objReader3 As MySqlDataReader
            Dim i As Integer
            sql = "SELECT Nome FROM Pagamento "
            objCommand3 = New MySqlCommand(sql, objConnection)
            objReader3 = objCommand3.ExecuteReader()
            For i = 0 To NumCommesse - 1
                objReader3.Read()
                ComboBox4.Items.Add(objReader3.Item(0))
            Next
            objReader3.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Gestione errore
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
gestione:
        ' Same error path as riempiMisura: close the reader and connection, show the message, log
        ' one line.
        If Err.Number <> 0 Then
            If Not objReader Is Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through only digits, backspace (8) and the comma (44) used as decimal separator.
        ' Every other key is swallowed.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' Splitting on the comma gives one more part than there are commas, so UBound above 1
        ' means two or more commas. For example, "1,2,3" gives UBound 2 and is cleared, while
        ' "12,5" gives 1 and is kept.
        Dim aOrd() As String = Split(TextBox10.Text, ",")
        Dim lngValMax As Integer

        lngValMax = UBound(aOrd)

        If lngValMax > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' Same key filter as TextBox10.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An emptied box gets the 0,00 placeholder back, so the field is never blank after losing
        ' focus.
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim aOrd() As String = Split(TextBox12.Text, ",")
        Dim lngValMax As Integer

        lngValMax = UBound(aOrd)

        ' Two or more commas reset the amount to 0,00 with a warning.
        If lngValMax > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clears the 0,00 placeholder on click so typing starts from an empty box. Any other value
        ' is left untouched.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' Same key filter as TextBox10.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same placeholder and single-comma rules as TextBox12.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim aOrd() As String = Split(TextBox14.Text, ",")
        Dim lngValMax As Integer

        lngValMax = UBound(aOrd)

        If lngValMax > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        ' Same placeholder clearing as TextBox12.
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' And binds tighter than Or. The test is therefore (Button3 enabled and ComboBox4
        ' non-empty) or TextBox20 filled or (TextBox21 and TextBox19 both filled), and a filled
        ' TextBox20 alone enables Button6.
        If (Button3.Enabled = True And ComboBox4.Text <> "") Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Totals and padding both read the last row of DataGridView1, so they run after
        ' inserisciriga. Padding runs after the totals so the sums just written are padded too.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button2.Visible = False
    End Sub

    ''' <summary>
    ''' Pads amounts to two decimals after a comma in cells 4, 5, 7 and 8 of the last DataGridView1
    ''' row, columns 0, 2 and 3 of DataGridView2 rows 0 to 3, and cells 0 and 1 of DataGridView3 row
    ''' 0. It needs at least one row in DataGridView1 and four in DataGridView2, and has no error
    ''' handler of its own.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim decimali As Object = ""
        ' Assigning the cell value to a String turns a number written by aggiornatotali into text
        ' before padding.
        Dim stringadecimali As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim caratteri() As String = Split(stringadecimali, ",")
        Dim lngValMax As Integer
        lngValMax = UBound(caratteri)
        ' With exactly one comma, a comma second from the end gets "0" ("12,5" becomes "12,50"). A
        ' trailing comma gets "00" ("12," becomes "12,00"), and two or more decimals stay as they
        ' are ("12,345").
        If lngValMax = 1 Then
            If stringadecimali.LastIndexOf(",") = stringadecimali.Length - 2 Then
                decimali = "0"
            ElseIf stringadecimali.LastIndexOf(",") = stringadecimali.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            ' No comma, or more than one, appends ",00", so "12" becomes "12,00".
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = stringadecimali & decimali
        ' Same padding for cell 5.
        Dim stringadecimali2 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        Dim caratteri2() As String = Split(stringadecimali2, ",")

        decimali = ""
        If UBound(caratteri2) = 1 Then
            If stringadecimali2.LastIndexOf(",") = stringadecimali2.Length - 2 Then
                decimali = "0"
            ElseIf stringadecimali2.LastIndexOf(",") = stringadecimali2.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = stringadecimali2 & decimali
        ' Same padding for cell 7.
        Dim stringadecimali3 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        Dim caratteri3() As String = Split(stringadecimali3, ",")

        decimali = ""
        If UBound(caratteri3) = 1 Then
            If stringadecimali3.LastIndexOf(",") = stringadecimali3.Length - 2 Then
                decimali = "0"
            ElseIf stringadecimali3.LastIndexOf(",") = stringadecimali3.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = stringadecimali3 & decimali
        ' Same padding for cell 8.
        Dim stringadecimali4 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        Dim caratteri4() As String = Split(stringadecimali4, ",")

        decimali = ""
        If UBound(caratteri4) = 1 Then
            If stringadecimali4.LastIndexOf(",") = stringadecimali4.Length - 2 Then
                decimali = "0"
            ElseIf stringadecimali4.LastIndexOf(",") = stringadecimali4.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = stringadecimali4 & decimali
        Dim stringadecimali5 As String = ""
        ' Rows 0 to 3 are the ones aggiornatotali adds into. Column 1, which it never writes, is
        ' skipped.
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    stringadecimali5 = DataGridView2.Rows(i).Cells(j).Value
                    Dim carabecimali5() As String = Split(stringadecimali5, ",")
                    decimali = ""
                    If UBound(carabecimali5) = 1 Then
                        If stringadecimali5.LastIndexOf(",") = stringadecimali5.Length - 2 Then
                            decimali = "0"
                        ElseIf stringadecimali5.LastIndexOf(",") = stringadecimali5.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = stringadecimali5 & decimali
                End If
            Next
        Next
        Dim stringadecimali7 As String = ""
        ' The two running totals in row 0 of DataGridView3 get the same padding.
        For i = 0 To 1
            stringadecimali7 = DataGridView3.Rows(0).Cells(i).Value
            Dim carabecimali7() As String = Split(stringadecimali7, ",")
            decimali = ""
            If UBound(carabecimali7) = 1 Then
                If stringadecimali7.LastIndexOf(",") = stringadecimali7.Length - 2 Then
                    decimali = "0"
                ElseIf stringadecimali7.LastIndexOf(",") = stringadecimali7.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = stringadecimali7 & decimali
        Next

    End Sub
    ''' <summary>
    ''' Adds the last DataGridView1 row into the totals. Cells 5, 7 and 8 go into columns 0, 2 and 3
    ''' of the DataGridView2 row picked by ComboBox3, and cells 7 and 8 also go into DataGridView3
    ''' row 0.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo gestione
        Dim importo As Integer
        Dim defaultriga As Integer = 0
        Dim fivavalore As String = ComboBox3.Text

        ' ComboBox3's text is compared with the text of FIVA1 to FIVA4 to choose row 0 to 3. If
        ' none matches, defaultriga stays 0 and row 0 receives the amounts.
        If fivavalore = CStr(FIVA1) Then
            defaultriga = 0
            importo = FIVA1
        ElseIf fivavalore = CStr(FIVA2) Then
            defaultriga = 1
            importo = FIVA2
        ElseIf fivavalore = CStr(FIVA3) Then
            defaultriga = 2
            importo = FIVA3
        ElseIf fivavalore = CStr(FIVA4) Then
            defaultriga = 3
            importo = FIVA4
        End If
        ' Multiplying by 1 makes VB convert the comma-formatted text to a number before adding, so
        ' with a comma decimal separator "10,00" plus "2,50" stores 12.5 rather than joined text.
        ' sistemadecimali later shows that as "12,50".
        DataGridView2.Rows(defaultriga).Cells(0).Value = (DataGridView2.Rows(defaultriga).Cells(0).Value * 1) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1)
        DataGridView2.Rows(defaultriga).Cells(2).Value = DataGridView2.Rows(defaultriga).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(defaultriga).Cells(3).Value = (DataGridView2.Rows(defaultriga).Cells(3).Value * 1) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Gestione errore
        '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
gestione:
        ' Normal flow reaches this label too, and the block runs only after an error. Sums already
        ' added before the failing line stay in the grids.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub


End Class
