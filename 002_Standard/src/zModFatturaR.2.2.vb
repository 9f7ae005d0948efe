' Fills the payment list from the Pagamento table, limits the quantity and amount boxes to digits
' and a comma, and keeps the invoice's running totals. Pressing Button5 decides whether Button6 is
' enabled, then calls inserisciriga, aggiornatotali and sistemadecimali in that order.
' aggiornatotali adds the amounts in the last row of DataGridView1 to the row of DataGridView2
' chosen by ComboBox3, and to the single row of DataGridView3. sistemadecimali then rewrites those
' same cells as comma-decimal text with two digits. Runtime errors in the database and totals code
' are shown in a message box and appended to Error.log in the application's startup folder.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two queries on the shared objConnection, opening it first if it is closed. The first
    ''' counts the Pagamento rows and the second reads the Nome column, adding exactly that many
    ''' names to ComboBox4. The connection is closed on the success path.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errore_form

        ComboBox4.Items.Clear()
        Dim count As Integer

        Dim sqlLista As String
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sqlLista = "SELECT count(*) FROM Pagamento "

        objCommand = New MySqlCommand(sqlLista, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        count = CInt(objReader(0))

        ' The count reader must be closed before the second command can run a reader on the same
        ' connection.
        objReader.Close()
        ' With zero rows the second query is skipped, and ComboBox4 stays empty after the Clear
        ' above.
        If count > 0 Then
            sqlLista = "SELECT Nome FROM Pagamento "

            objCommand = New MySqlCommand(sqlLista, objConnection)
            objReader = objCommand.ExecuteReader
            Dim i As Integer
            ' The loop reads the number of rows found by the count query, not until the reader
            ' runs out, so it relies on the table not changing between the two queries.
            For i = 0 To count - 1
                objReader.Read()
                ComboBox4.Items.Add(objReader(0))
            Next
            objReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'file di LOG
            File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            Exit Sub
        End If

        Exit Sub
errore_form:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'file di LOG
            File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            Exit Sub
        Else
            Err.Clear()
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through digits, backspace (8) and comma (44); any other key is swallowed by setting
        ' Handled.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim l1 As String()
        Dim l2 As Integer
        ' Split on a comma gives UBound 1 when there is one comma. Two or more commas, as in
        ' "1,2,3" with UBound 2, empty the box and show a warning.
        l1 = Split(TextBox10.Text, ",")
        l2 = UBound(l1)
        If l2 > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' The minus sign (45) is accepted only while the box is empty, so it can only be typed as
        ' the first character.
        If TextBox12.Text.Length = 0 Then
            If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 45 And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
                e.Handled = True
            End If
        Else
            If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An empty amount becomes "0,00", the same placeholder text that the MouseClick handler
        ' clears.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim l1 As String()
        Dim l2 As Integer
        l1 = Split(TextBox12.Text, ",")
        l2 = UBound(l1)
        ' Same comma test as TextBox10, but the box is reset to "0,00" instead of being emptied.
        If l2 > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clears the placeholder on click, so the user types a new value instead of adding to
        ' "0,00".
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' Same key filter as TextBox10: digits, backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        ' An empty box defaults to "0,00"; more than one comma resets it and shows the warning.
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim l1 As String()
        Dim l2 As Integer
        l1 = Split(TextBox14.Text, ",")
        l2 = UBound(l1)
        If l2 > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        'se non ho selezionato un elemento dal db allora non permetto nessun salvataggio nel DB
        If (Button3.Enabled = True And ComboBox4.Text <> "") Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' aggiornatotali and sistemadecimali both read the last row of DataGridView1 as it stands
        ' after inserisciriga. sistemadecimali runs last so that the sums just written by
        ' aggiornatotali are turned back into two-decimal text.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button2.Visible = False
    End Sub

    ''' <summary>
    ''' Pads numbers held as text to two decimal places, working on the string and never converting
    ''' it. It covers cells 4, 5, 7 and 8 of the last DataGridView1 row, columns 0, 2 and 3 of the
    ''' first four DataGridView2 rows, and both cells of DataGridView3's first row.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim Decimali As Object = ""
        Dim Argomento As String

        Argomento = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        ' With exactly one comma, "12,5" (comma at index 2, length 4) gets "0" to become "12,50",
        ' and "12," gets "00" to become "12,00". "12,34" is left as it is. Text with no comma,
        ' such as "12", takes the Else branch and becomes "12,00".
        If UBound(Split(Argomento, ",")) = 1 Then
            If Argomento.LastIndexOf(",") = Argomento.Length - 2 Then Decimali = "0" : GoTo ultima_cifra
            If Argomento.LastIndexOf(",") = Argomento.Length - 1 Then Decimali = "00" : GoTo ultima_cifra
            Decimali = ""
ultima_cifra:
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Argomento & Decimali
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Argomento & ",00"
        End If

        Argomento = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)
        Decimali = ""
        If UBound(Split(Argomento, ",")) = 1 Then
            If Argomento.LastIndexOf(",") = Argomento.Length - 2 Then Decimali = "0" : GoTo ultima_cifra2
            If Argomento.LastIndexOf(",") = Argomento.Length - 1 Then Decimali = "00" : GoTo ultima_cifra2
            Decimali = ""
ultima_cifra2:
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = Argomento & Decimali
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = Argomento & ",00"
        End If

        Argomento = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        Decimali = ""
        If UBound(Split(Argomento, ",")) = 1 Then
            If Argomento.LastIndexOf(",") = Argomento.Length - 2 Then Decimali = "0" : GoTo ultima_cifra4
            If Argomento.LastIndexOf(",") = Argomento.Length - 1 Then Decimali = "00" : GoTo ultima_cifra4
            Decimali = ""
ultima_cifra4:
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = Argomento & Decimali
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = Argomento & ",00"
        End If

        Argomento = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)
        Decimali = ""
        If UBound(Split(Argomento, ",")) = 1 Then
            If Argomento.LastIndexOf(",") = Argomento.Length - 2 Then Decimali = "0" : GoTo ultima_cifra3
            If Argomento.LastIndexOf(",") = Argomento.Length - 1 Then Decimali = "00" : GoTo ultima_cifra3
            Decimali = ""
ultima_cifra3:
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Argomento & Decimali
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Argomento & ",00"
        End If

        'datagridview+2
        Argomento = ""
        '4 righe
        For x As Integer = 0 To 4 - 1
            '4 colonne
            For y As Integer = 0 To 4 - 1
                ' Column 1 is skipped; only columns 0, 2 and 3 receive sums from aggiornatotali.
                If y = 1 Then GoTo prossimo_item
                Argomento = CStr(DataGridView2.Rows(x).Cells(y).Value)
                Decimali = ""
                If UBound(Split(Argomento, ",")) = 1 Then
                    If Argomento.LastIndexOf(",") = Argomento.Length - 2 Then Decimali = "0" : GoTo ultima_cifra5
                    If Argomento.LastIndexOf(",") = Argomento.Length - 1 Then Decimali = "00" : GoTo ultima_cifra5
                    Decimali = ""
ultima_cifra5:
                    DataGridView2.Rows(x).Cells(y).Value = Argomento & Decimali
                Else
                    DataGridView2.Rows(x).Cells(y).Value = Argomento & ",00"
                End If
                'se è la colonna  1 la salta
prossimo_item:
            Next
        Next

        'datagridview+3
        '2 colonne
        Argomento = ""
        ' Both totals cells in DataGridView3's first row get the same padding as the grids above.
        For y As Integer = 0 To 2 - 1
            Argomento = CStr(DataGridView3.Rows(0).Cells(y).Value)
            Decimali = ""
            If UBound(Split(Argomento, ",")) = 1 Then
                If Argomento.LastIndexOf(",") = Argomento.Length - 2 Then Decimali = "0" : GoTo ultima_cifra6
                If Argomento.LastIndexOf(",") = Argomento.Length - 1 Then Decimali = "00" : GoTo ultima_cifra6
                Decimali = ""
ultima_cifra6:
                DataGridView3.Rows(0).Cells(y).Value = Argomento & Decimali
            Else
                DataGridView3.Rows(0).Cells(y).Value = Argomento & ",00"
            End If
        Next
    End Sub

    Private Sub aggiornatotali()
        On Error GoTo errore_form
        Dim Argomento As Integer
        Dim intRiga As Integer = 0
        ' ComboBox3's text is matched against FIVA1 to FIVA4 to pick a DataGridView2 row from 0 to
        ' 3. If nothing matches, intRiga stays 0 and the amounts are added to the first row.
        Select Case ComboBox3.Text
            Case CStr(FIVA1)
                intRiga = 0
                Argomento = FIVA1
            Case CStr(FIVA2)
                intRiga = 1
                Argomento = FIVA2
            Case CStr(FIVA3)
                intRiga = 2
                Argomento = FIVA3
            Case CStr(FIVA4)
                intRiga = 3
                Argomento = FIVA4
        End Select

        'imponibile
        DataGridView2.Rows(intRiga).Cells(0).Value = DataGridView2.Rows(intRiga).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1)
        'iva
        DataGridView2.Rows(intRiga).Cells(2).Value = DataGridView2.Rows(intRiga).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        'totale
        DataGridView2.Rows(intRiga).Cells(3).Value = DataGridView2.Rows(intRiga).Cells(3).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)


        ' Multiplying by 1 makes the right-hand operand a number. The accumulator cell may hold
        ' text written by sistemadecimali, and this makes the late-bound + add the two values
        ' rather than join them as strings. DataGridView3 collects cells 7 and 8 of the last row
        ' into its first and second cells.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'file di LOG
            File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            Exit Sub
        End If

        Exit Sub
' A failed conversion or a missing grid row lands here. It is reported and logged in the same way
' as in riempiPagamento, and the totals may already be partly updated.
errore_form:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'file di LOG
            File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
            Exit Sub
        Else
            Err.Clear()
        End If
    End Sub
End Class
