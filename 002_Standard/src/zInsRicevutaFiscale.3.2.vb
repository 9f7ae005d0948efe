' Form for entering a receipt: it loads the measure-unit and payment choices from MySQL and checks
' the numeric text boxes as the user types and leaves them. It also keeps the line and total grids
' up to date. riempiMisura and riempiPagamento each fill one combo box using the shared
' objConnection, running a count query and then a name query. Button5 runs the line-entry path in
' a fixed order: inserisciriga, then aggiornatotali adds the newest DataGridView1 row into the
' per-VAT rows of DataGridView2 and the grand totals in DataGridView3, then sistemadecimali
' rewrites those values as comma strings with two decimals. Database and total errors are shown in
' a message box and appended to Error.log in the startup folder.
Imports System
Imports System.Data
Imports System.IO
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop

Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every typed character is discarded, so ComboBox2 can only take a value picked from the list
    ''' that riempiMisura fills.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
    End Sub

    ''' <summary>
    ''' Button3 is enabled by ComboBox1_SelectedIndexChanged once a ComboBox1 entry is chosen.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Picking a ComboBox1 entry enables Button3, reloads the client data and then works out the
    ''' Button6 state again.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()

        ' Button6 needs at least one line in DataGridView1 and a payment chosen in ComboBox4,
        ' which riempiPagamento fills.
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
    ''' Fills ComboBox2 in two steps: it counts the Misura rows, then reads exactly that many Nome
    ''' values. If the count is 3, the loop runs j = 0 to 2 and adds three items. If it is 0, the
    ''' second query is skipped and the box stays empty.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ErrorHandler
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim strSQL As String
        Dim Trovati As Integer
        Dim j As Integer

        ComboBox2.Items.Clear()

        ' The shared connection is opened only if it is closed, but the method closes it at the
        ' end in every case, so a caller that had it open will find it closed afterwards.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        strSQL = "SELECT count(*) FROM Misura "
        objCommand = New MySqlCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        ' The count comes back in column 0 of the single result row and is converted to Integer on
        ' assignment.
        Trovati = objReader.Item(0)
        objReader.Close()

        If Trovati > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            objCommand = New MySqlCommand(strSQL, objConnection)
            objReader = objCommand.ExecuteReader

            ' The number of reads comes from the first query, not from the reader, so it relies on
            ' the same row count for both queries.
            For j = 0 To Trovati - 1
                objReader.Read()
                ComboBox2.Items.Add(objReader.Item(0))
            Next

            objReader.Close()

        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    ' On any runtime error the user sees a message, and a line is appended to Error.log with
    ' day/month/year, hour:minute, the error number, the form name and the description.
    ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' A failure in the middle of the loop can leave the reader open, so it is closed before
        ' the connection.
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, but it fills ComboBox4 from Pagamento.
    ''' ComboBox4's text is one of the two conditions that enable Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo ErrorHandler
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim strSQL As String
        Dim Trovati As Integer
        Dim j As Integer

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        strSQL = "SELECT count(*) FROM Pagamento "
        objCommand = New MySqlCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        Trovati = objReader.Item(0)
        objReader.Close()

        If Trovati > 0 Then
            strSQL = "SELECT Nome FROM Pagamento "
            objCommand = New MySqlCommand(strSQL, objConnection)
            objReader = objCommand.ExecuteReader

            For j = 0 To Trovati - 1
                objReader.Read()
                ComboBox4.Items.Add(objReader.Item(0))
            Next

            objReader.Close()

        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Only keys for which IsNumeric is true (the digits), backspace (code 8) and the comma (code
    ''' 44) get through. For example '7' and ',' are accepted, while '.' and letters are dropped.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The only check is on the comma count. "1,5" splits into two parts (UBound 1) and is kept,
    ''' while "1,2,3" splits into three (UBound 2) and is cleared with a message. An empty box stays
    ''' empty.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim parti() As String
        Dim ultimo As Integer
        parti = Split(TextBox10.Text, ",")
        ultimo = UBound(parti)
        If ultimo > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike TextBox10, an empty or rejected amount becomes "0,00" here. Text with two or more
    ''' commas, such as "3,4,5", gives UBound 2 and is reset.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim parti() As String
        Dim ultimo As Integer
        parti = Split(TextBox12.Text, ",")
        ultimo = UBound(parti)
        If ultimo > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clearing the "0,00" placeholder on click lets the user type at once. Any other value is left
    ''' as it is.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox10 and TextBox12: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as TextBox12_Leave: empty or multi-comma text becomes "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim parti() As String
        Dim ultimo As Integer
        parti = Split(TextBox14.Text, ",")
        ultimo = UBound(parti)
        If ultimo > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click, as TextBox12 does.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Button6 is decided before the new row is added, from Button3 (a client chosen) and
    ''' ComboBox4. The three calls after it must keep their order: aggiornatotali and
    ''' sistemadecimali both work on the last DataGridView1 row, which is the one just inserted.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        inserisciriga()
        aggiornatotali()
        ' This runs after aggiornatotali because the sums there turn the totals into numbers, and
        ' sistemadecimali turns them back into padded strings.
        sistemadecimali()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Pads each value to two decimals by looking at its comma. One comma one place before the end
    ''' adds "0" ("12,5" → "12,50"). A trailing comma adds "00" ("12," → "12,00"). No comma appends
    ''' ",00" ("12" → "12,00"). Two or more decimals are left as they are ("12,50" and "12,345" stay
    ''' unchanged).
    ''' </summary>
    Private Sub sistemadecimali()
        Dim numero As String
        Dim parti() As String
        Dim decimali As Object = ""
        ' Only columns 4, 5, 7 and 8 of the newest line are padded. Earlier lines keep the form
        ' they were given when they were added.
        numero = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        parti = Split(numero, ",")
        If UBound(parti) = 1 Then
            If numero.LastIndexOf(",") = numero.Length - 2 Then
                decimali = "0"
            ElseIf numero.LastIndexOf(",") = numero.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = numero & decimali

        ' A cell holding a number is turned into a string using the current culture, and the comma
        ' checks only match when that culture uses a comma as its decimal separator.
        numero = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        decimali = ""
        parti = Split(numero, ",")
        If UBound(parti) = 1 Then
            If numero.LastIndexOf(",") = numero.Length - 2 Then
                decimali = "0"
            ElseIf numero.LastIndexOf(",") = numero.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = numero & decimali

        numero = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        decimali = ""
        parti = Split(numero, ",")
        If UBound(parti) = 1 Then
            If numero.LastIndexOf(",") = numero.Length - 2 Then
                decimali = "0"
            ElseIf numero.LastIndexOf(",") = numero.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = numero & decimali

        numero = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        decimali = ""
        parti = Split(numero, ",")
        If UBound(parti) = 1 Then
            If numero.LastIndexOf(",") = numero.Length - 2 Then
                decimali = "0"
            ElseIf numero.LastIndexOf(",") = numero.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = numero & decimali

        ' Rows 0 to 3 of DataGridView2 match the four VAT choices. Columns 0, 2 and 3 are padded
        ' and column 1 is skipped, in line with the columns aggiornatotali adds to.
        numero = ""
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    numero = DataGridView2.Rows(i).Cells(j).Value
                    decimali = ""
                    parti = Split(numero, ",")
                    If UBound(parti) = 1 Then
                        If numero.LastIndexOf(",") = numero.Length - 2 Then
                            decimali = "0"
                        ElseIf numero.LastIndexOf(",") = numero.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = numero & decimali
                End If
            Next
        Next

        ' Columns 0 and 1 of DataGridView3's single row hold the grand totals that aggiornatotali
        ' adds to.
        numero = ""
        For j = 0 To 1
            numero = DataGridView3.Rows(0).Cells(j).Value
            decimali = ""
            parti = Split(numero, ",")
            If UBound(parti) = 1 Then
                If numero.LastIndexOf(",") = numero.Length - 2 Then
                    decimali = "0"
                ElseIf numero.LastIndexOf(",") = numero.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(j).Value = numero & decimali
        Next

    End Sub

    ''' <summary>
    ''' Adds the newest line's columns 5, 7 and 8 to columns 0, 2 and 3 of the DataGridView2 row
    ''' chosen by the VAT rate, and its columns 7 and 8 to the DataGridView3 grand totals. Errors
    ''' are reported the same way as in riempiMisura.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo ErrorHandler
        Dim aliquota As Integer
        Dim tmp As Integer = 0
        Dim ivatotale As String
        aliquota = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        ivatotale = ComboBox3.Text
        ' The bucket is chosen by matching ComboBox3's text against Principale's four IVA texts,
        ' in order, so the first equal text wins. If none matches, tmp stays 0 and the line is
        ' added to row 0.
        Select Case ivatotale
            Case Principale.IVA1.Text
                tmp = 0
            Case Principale.IVA2.Text
                tmp = 1
            Case Principale.IVA3.Text
                tmp = 2
            Case Principale.IVA4.Text
                tmp = 3
        End Select

        ' The "* 1" forces the cell text to a number so that "+" adds instead of joining strings.
        ' For example, a bucket of "10,00" plus a line value of "2,50" gives 12.5, which
        ' sistemadecimali later writes back as "12,50".
        DataGridView2.Rows(tmp).Cells(0).Value = DataGridView2.Rows(tmp).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1
        DataGridView2.Rows(tmp).Cells(2).Value = DataGridView2.Rows(tmp).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(tmp).Cells(3).Value = DataGridView2.Rows(tmp).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1

        ' The grand totals add only columns 7 and 8. Column 5 is summed only into the per-VAT
        ' rows.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub

End Class
