' Part of the ModDDT form: it fills two combo boxes from the Misura and Pagamento tables, limits
' three text boxes to comma-decimal numbers, and keeps running totals when Button5 adds a row.
' Both fill routines share objConnection, opening it only if it is closed and closing it again on
' exit or error, so no reader or open connection is left behind. The error handlers show a
' message, append a timestamped entry to Error.log beside the executable, and resume at
' ExitHandler. Totals depend on DataGridView1's last row, so the row must be added before
' aggiornatotali runs.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    Private Sub riempiMisura()
        On Error GoTo errorHandler
        ' Clearing first means a repeated call replaces the list rather than appending duplicates.
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim cont As Integer
        ' The row count is read first and later fixes how many rows the loop reads, e.g. a count
        ' of 3 gives exactly three Read calls.
        strSQL = "SELECT count(*) FROM Misura "
        Dim command2 As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        Dim main As System.Data.OleDb.OleDbDataReader = command2.ExecuteReader
        main.Read()
        cont = main.Item(0)
        main.Close()
        ' When the table is empty the second query is skipped and the combo box stays empty.
        If cont > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            cmd = New OleDb.OleDbCommand(strSQL, objConnection)
            dr = cmd.ExecuteReader
            For q As Integer = 0 To cont - 1
                dr.Read()
                ComboBox2.Items.Add(dr.GetValue(0))
            Next
            dr.Close()
        End If
        ' The connection is closed on success too, so the next caller can open it again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ExitHandler:
        Exit Sub
errorHandler:
        ' The handler also closes main and dr when they are still open, before the connection,
        ' because the connection is closed here as well.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf + _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The timestamp is unpadded, e.g. day 5, month 3, 9:07 is written as 5/3/<year>
            ' Ora:9:7.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() + "/" + Date.Now.Month.ToString() + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description & vbCrLf)
            If main IsNot Nothing AndAlso Not main.IsClosed Then main.Close()
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Resume ExitHandler
        End If
    End Sub

    Private Sub riempiPagamento()
        On Error GoTo errorHandler
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim cont As Integer
        ' Same count-then-read pattern as riempiMisura, feeding ComboBox4 from Pagamento.
        strSQL = "SELECT count(*) FROM Pagamento "
        Dim command2 As New System.Data.OleDb.OleDbCommand(strSQL, objConnection)
        Dim main As System.Data.OleDb.OleDbDataReader = command2.ExecuteReader
        main.Read()
        cont = main.Item(0)
        main.Close()
        If cont > 0 Then
            strSQL = "SELECT Nome FROM Pagamento "
            cmd = New OleDb.OleDbCommand(strSQL, objConnection)
            dr = cmd.ExecuteReader
            For q As Integer = 0 To cont - 1
                dr.Read()
                ComboBox4.Items.Add(dr.GetValue(0))
            Next
            dr.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
ExitHandler:
        Exit Sub
errorHandler:
        If Err.Number <> 0 Then
            ' Readers and the connection are closed before the message box appears.
            If main IsNot Nothing AndAlso Not main.IsClosed Then main.Close()
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf + _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() + "/" + Date.Now.Month.ToString() + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description & vbCrLf)
            Resume ExitHandler
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Only digits, backspace (8) and comma (44) get through; every other key is swallowed by
        ' setting Handled.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If "" = TextBox10.Text Then TextBox10.Text = ""
        ' UBound of the comma split equals the number of commas: "12,5" gives 1 and is kept,
        ' "1,2,3" gives 2 and is cleared.
        Dim SUB_STR() As String = Split(TextBox10.Text, ",")
        Dim Impiego As Integer = UBound(SUB_STR)
        If Impiego > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An empty amount falls back to "0,00" before validation, so the field is never left
        ' blank.
        If "" = TextBox12.Text Then TextBox12.Text = "0,00"
        Dim SUB_STR() As String = Split(TextBox12.Text, ",")
        Dim Impiego As Integer = UBound(SUB_STR)
        ' More than one comma resets the field to "0,00" and warns the user.
        If Impiego > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' The "0,00" placeholder is cleared on click so typing starts from an empty field; Leave
        ' restores it if nothing is entered.
        If "0,00" = TextBox12.Text Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        ' Same rules as TextBox12: empty or more than one comma becomes "0,00".
        If "" = TextBox14.Text Then TextBox14.Text = "0,00"
        Dim SUB_STR() As String = Split(TextBox14.Text, ",")
        Dim Impiego As Integer = UBound(SUB_STR)
        If Impiego > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If "0,00" = TextBox14.Text Then TextBox14.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button6 is enabled only while Button3 is enabled and a payment is chosen in ComboBox4.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' aggiornatotali adds whatever sits in DataGridView1's last row to the totals, so it must
        ' follow inserisciriga.
        inserisciriga()
        aggiornatotali()
    End Sub

    Private Sub aggiornatotali()
        On Error GoTo errorHandler
        Dim posidg As Integer
        Dim val1 As Integer
        posidg = 0

        ' ComboBox3's text selects which DataGridView2 row gets the amounts: "Esente" row 0, "4"
        ' row 1, "10" row 2, "20" row 3; any other text keeps the default row 0.
        Select Case ComboBox3.Text
            Case "Esente"
                posidg = 0
                val1 = 0
            Case "4"
                posidg = 1
                val1 = 4
            Case "10"
                posidg = 2
                val1 = 10
            Case "20"
                posidg = 3
                val1 = 20
        End Select
        ' Cells 5, 7 and 8 of the newest row of DataGridView1 are added to cells 0, 2 and 3 of the
        ' selected row, giving per-rate running totals.
        DataGridView2.Rows(posidg).Cells(0).Value = (DataGridView2.Rows(posidg).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the new value by 1 forces it to a number, so the + adds instead of joining
        ' text.
        DataGridView2.Rows(posidg).Cells(2).Value = DataGridView2.Rows(posidg).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1
        DataGridView2.Rows(posidg).Cells(3).Value = (DataGridView2.Rows(posidg).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3's single row holds the grand totals of cells 7 and 8 over all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1)
ExitHandler:
        Exit Sub
errorHandler:
        ' Unlike the fill routines, this handler has no database objects to release and only
        ' reports and logs.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf + _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString() + "/" + Date.Now.Month.ToString() + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description & vbCrLf)
            Resume ExitHandler
        End If
    End Sub
End Class
