' Fills the quote form's unit and payment combo boxes from MySQL, limits the numeric text boxes to
' comma-decimal input, and keeps running totals when a line is added. Clicking Button5 calls
' inserisciriga, then aggiornatotali, then sistemadecimali. Both of the last two work on the last
' row of DataGridView1. aggiornatotali adds that row's amounts into one rate row of DataGridView2
' and into the single row of DataGridView3, and sistemadecimali then pads those cells to two
' decimals. The two loader methods share the form's objConnection, opening it only when it is
' closed and closing it again when they finish.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads every Nome from table Misura into ComboBox2. The count is taken first, and the second
    ''' reader is read exactly that many times.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo Gestione
        Dim sMyQuery As String
        Dim objCom As MySqlCommand
        Dim objData As MySqlDataReader

        Dim numero As Integer
        Dim indice As Integer
        ' Clearing first means that calling this again replaces the list rather than appending
        ' duplicates.
        ComboBox2.Items.Clear()
        ' objConnection is a shared field, so it is opened only if closed and closed again at the
        ' end; callers should not expect it to stay open afterwards.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sMyQuery = "SELECT count(*) FROM Misura "
        objCom = New MySqlCommand(sMyQuery, objConnection)
        objData = objCom.ExecuteReader
        objData.Read()
        ' The count comes back as a single scalar row, and it bounds the loop below. A count of
        ' zero skips the second query entirely and leaves the combo box empty.
        numero = objData(0)
        objData.Close()
        If numero > 0 Then
            sMyQuery = "SELECT Nome FROM Misura "
            objCom = New MySqlCommand(sMyQuery, objConnection)
            objData = objCom.ExecuteReader
            For indice = 0 To numero - 1
                objData.Read()
                ComboBox2.Items.Add(objData(0))
            Next
            objData.Close()
        End If

        ' The connection is closed on both the normal path and the resumed error path, because
        ' both reach this line.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
' Any runtime error in the body jumps here. A message box is shown, a dated line is appended to
' Error.log in the application folder, and execution continues after the failing statement.
Gestione:
        If (Err.Number) Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' Resume Next continues with the statement after the one that failed, so later steps,
        ' including closing the connection, still run.
        Resume Next
    End Sub
    ''' <summary>
    ''' Same pattern as riempiMisura, but it reads Nome from table Pagamento into ComboBox4.
    ''' Button5_Click checks ComboBox4's text before enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo Gestione
        Dim sMyQuery As String
        Dim objCom As MySqlCommand
        Dim objData As MySqlDataReader

        Dim numero As Integer
        Dim indice As Integer
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sMyQuery = "SELECT count(*) FROM Pagamento "
        objCom = New MySqlCommand(sMyQuery, objConnection)
        objData = objCom.ExecuteReader
        objData.Read()
        numero = objData(0)
        objData.Close()
        If numero > 0 Then
            sMyQuery = "SELECT Nome FROM Pagamento "
            objCom = New MySqlCommand(sMyQuery, objConnection)
            objData = objCom.ExecuteReader
            For indice = 0 To numero - 1
                objData.Read()
                ComboBox4.Items.Add(objData(0))
            Next
            objData.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
Gestione:
        If (Err.Number) Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Resume Next
    End Sub
    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and the comma (code 44) as the decimal
    ''' separator; every other key is swallowed by setting Handled.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the quantity box and rejects text that holds more than one comma.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim numero As Integer
        ' UBound of the split equals the number of commas. For example, "12,5" splits into two
        ' parts, giving 1, and is kept, while "1,2,3" gives 2 and is cleared with a warning.
        numero = UBound(Split(TextBox10.Text, ","))
        If numero > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub


    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same one-comma check as TextBox10. An empty or rejected amount falls back to the placeholder
    ''' "0,00" rather than staying blank.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim numero As Integer
        numero = UBound(Split(TextBox12.Text, ","))
        If numero > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Clicking removes the "0,00" placeholder so the user types a fresh value instead of editing
    ''' it; any other text is left as is.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter as TextBox10.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same as TextBox12_Leave: a blank value or one with two or more commas becomes "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim numero As Integer
        numero = UBound(Split(TextBox14.Text, ","))
        If numero > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub


    ''' <summary>
    ''' Adds the current line to the quote and refreshes the totals.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button6 is enabled only when Button3 is enabled and a payment has been picked in
        ' ComboBox4; otherwise it is explicitly disabled.
        If Button3.Enabled = True And Not ComboBox4.Text = "" Then Button6.Enabled = True Else Button6.Enabled = False
        ' The order matters. aggiornatotali and sistemadecimali both read the last row of
        ' DataGridView1, so they act on whatever row inserisciriga leaves last, and padding runs
        ' after the totals have been summed.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button10.Visible = False
    End Sub
    ''' <summary>
    ''' Pads comma-decimal text to two decimals in columns 4, 5, 7 and 8 of DataGridView1's last
    ''' row, in columns 0, 2 and 3 of the first four rows of DataGridView2, and in both cells of
    ''' DataGridView3's first row.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim vr As Object = ""
        Dim str As String
        str = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' With exactly one comma, a single trailing digit gets "0" added ("12,5" becomes "12,50"),
        ' and a trailing comma gets "00" added ("12," becomes "12,00"). Anything with two or more
        ' digits after the comma, such as "12,50", is left unchanged.
        If UBound(Split(str, ",")) = 1 Then
            If str.LastIndexOf(",") = (str.Length) - 2 Then
                vr = "0"
            ElseIf str.LastIndexOf(",") = (str.Length) - 1 Then
                vr = "00"
            Else
                vr = ""
            End If
        Else
            ' Text with no comma gets ",00" added, so "12" becomes "12,00". Text with two or more
            ' commas also lands here, because UBound is then not 1.
            vr = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = (str) & (vr)
        str = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        vr = ""
        If UBound(Split(str, ",")) = 1 Then
            If str.LastIndexOf(",") = (str.Length) - 2 Then
                vr = "0"
            ElseIf str.LastIndexOf(",") = (str.Length) - 1 Then
                vr = "00"
            Else
                vr = ""
            End If
        Else
            vr = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = (str) & (vr)
        str = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        vr = ""
        If UBound(Split(str, ",")) = 1 Then
            If str.LastIndexOf(",") = (str.Length) - 2 Then
                vr = "0"
            ElseIf str.LastIndexOf(",") = (str.Length) - 1 Then
                vr = "00"
            Else
                vr = ""
            End If
        Else
            vr = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (str) & (vr)
        str = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        vr = ""
        If UBound(Split(str, ",")) = 1 Then
            If str.LastIndexOf(",") = (str.Length) - 2 Then
                vr = "0"
            ElseIf str.LastIndexOf(",") = (str.Length) - 1 Then
                vr = "00"
            Else
                vr = ""
            End If
        Else
            vr = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = (str) & (vr)
        Dim valore As String = ""
        ' Only rows 0 to 3 are visited, matching the four rate rows that aggiornatotali can pick,
        ' so DataGridView2 must hold at least four rows.
        For y = 0 To 3
            For x = 0 To 3
                ' Column 1 is skipped, and aggiornatotali never writes to it either.
                If Not x = 1 Then
                    valore = DataGridView2.Rows(y).Cells(x).Value
                    vr = ""
                    If UBound(Split(valore, ",")) = 1 Then
                        If valore.LastIndexOf(",") = (valore.Length) - 2 Then
                            vr = "0"
                        ElseIf valore.LastIndexOf(",") = (valore.Length) - 1 Then
                            vr = "00"
                        Else
                            vr = ""
                        End If
                    Else
                        vr = ",00"
                    End If
                    DataGridView2.Rows(y).Cells(x).Value = (valore) & (vr)
                End If
            Next
        Next
        valore = ""
        ' DataGridView3 has a single grand-total row; its two cells receive the sums of columns 7
        ' and 8.
        For x = 0 To 1
            valore = DataGridView3.Rows(0).Cells(x).Value
            vr = ""
            If UBound(Split(valore, ",")) = 1 Then
                If valore.LastIndexOf(",") = (valore.Length) - 2 Then
                    vr = "0"
                ElseIf valore.LastIndexOf(",") = (valore.Length) - 1 Then
                    vr = "00"
                Else
                    vr = ""
                End If
            Else
                vr = ",00"
            End If
            DataGridView3.Rows(0).Cells(x).Value = (valore) & (vr)
        Next
    End Sub
    ''' <summary>
    ''' Adds the newest line's amounts to the totals. The rate row is chosen by comparing
    ''' ComboBox3's text with the four rate labels on Principale.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo Gestione
        Dim imponibile, prod As Integer
        Dim iva As String
        prod = 0
        imponibile = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        iva = ComboBox3.Text
        ' prod starts at 0, so a rate matching none of IVA1 to IVA4 is added into row 0 together
        ' with IVA1.
        If iva = Principale.IVA1.Text Then
            prod = 0
        ElseIf iva = Principale.IVA2.Text Then
            prod = 1
        ElseIf iva = Principale.IVA3.Text Then
            prod = 2
        ElseIf iva = Principale.IVA4.Text Then
            prod = 3
        End If
        DataGridView2.Rows(prod).Cells(0).Value = ((DataGridView2.Rows(prod).Cells(0).Value) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)) * 1
        ' Multiplying the cell by 1 turns its text into a number, parsed with the current culture,
        ' so the + adds rather than joins strings. For example, a running "10,00" plus a line
        ' "2,50" becomes 12.5, and sistemadecimali then shows it as "12,50".
        DataGridView2.Rows(prod).Cells(2).Value = (DataGridView2.Rows(prod).Cells(2).Value) + (((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)) * 1)
        DataGridView2.Rows(prod).Cells(3).Value = ((DataGridView2.Rows(prod).Cells(3).Value) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)) * 1
        ' The grand totals in DataGridView3 take the same columns 7 and 8 as the per-rate rows,
        ' whatever rate was picked.
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value) + (((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)) * 1)
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value) + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1)
        ' Handles errors like the loaders: the message and log line are written, and the handler
        ' resumes at the next step, so a failed sum leaves the remaining sums to run.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
Gestione:
        If (Err.Number) Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Resume Next
    End Sub

End Class
