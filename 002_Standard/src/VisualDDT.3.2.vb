' Handles data entry on the VisualDDT form. It filters keystrokes and checks focus on the quantity
' and amount boxes, fills combo lists from the Misura and Pagamento tables over the shared
' objConnection, and adds grid rows while keeping running totals. Button5 drives the main flow: it
' sets whether Button6 is enabled, asks inserisciriga to add a row to DataGridView1, and then has
' aggiornatotali fold that last row into DataGridView2 (one row per ComboBox3 rate) and
' DataGridView3 (grand totals). The database and totals routines share one error pattern: On Error
' jumps to a fine label, which shows a message box and appends a line to Error.log in the
' application's startup folder.
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.IO
Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports Microsoft.Office.Interop

Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dropping every typed key means ComboBox3's text can only come from picking an item, so
    ''' aggiornatotali compares against item text rather than free input.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub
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
    ''' riempidaticlienti runs before the check. Button6 becomes enabled only when DataGridView1
    ''' already has rows and a ComboBox4 entry has been chosen.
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
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of Misura. A count query runs first, and the second
    ''' reader is then read exactly that many times. With a count of zero the second query is
    ''' skipped and the list stays empty after clearing.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo fine
        Dim cmd As OleDb.OleDbCommand
        Dim dataread As OleDb.OleDbDataReader
        Dim qta As Integer
        Dim sql As String
        Dim cmd2 As OleDb.OleDbCommand
        Dim dataread2 As OleDb.OleDbDataReader
        Dim xg, i, xerrore As Integer
        ComboBox2.Items.Clear()
        ' The connection is opened only if it is closed, but the block below closes it whenever it
        ' is open. A caller that had objConnection open therefore finds it closed afterwards.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sql = "SELECT count(*) FROM Misura "
        cmd = New OleDb.OleDbCommand(sql, objConnection)
        dataread = cmd.ExecuteReader()
        dataread.Read()
        qta = dataread(0)
        dataread.Close()
        If qta > 0 Then
            sql = "SELECT Nome FROM Misura "
            cmd2 = New OleDb.OleDbCommand(sql, objConnection)
            dataread2 = cmd2.ExecuteReader()
            For xg = 0 To qta - 1
                dataread2.Read()
                ComboBox2.Items.Add(dataread2(0))
            Next
            dataread2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            GoTo fine
        End If
        Exit Sub
' Every runtime error in the routine lands here. The log line writes the date as day/month/year
' and the time as hour:minute, with no zero padding, followed by the error number and description.
fine:
        If Err.Number = 0 Then
            Exit Sub
        Else
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim textToFile As String
            Dim filename As String
            filename = Application.StartupPath & "\Error.log"
            Dim data As String
            data = System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf
            textToFile = data
            File.AppendAllText(filename, textToFile)
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as riempiMisura, reading Pagamento into ComboBox4. The text of ComboBox4 later
    ''' decides whether Button6 is enabled.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo fine
        Dim cmd As OleDb.OleDbCommand
        Dim dataread As OleDb.OleDbDataReader
        Dim qta As Integer
        Dim sql As String
        Dim cmd2 As OleDb.OleDbCommand
        Dim dataread2 As OleDb.OleDbDataReader
        Dim xg, i, xerrore As Integer
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sql = "SELECT count(*) FROM Pagamento "
        cmd = New OleDb.OleDbCommand(sql, objConnection)
        dataread = cmd.ExecuteReader()
        dataread.Read()
        qta = dataread(0)
        dataread.Close()
        If qta > 0 Then
            sql = "SELECT Nome FROM Pagamento "
            cmd2 = New OleDb.OleDbCommand(sql, objConnection)
            dataread2 = cmd2.ExecuteReader()
            For xg = 0 To qta - 1
                dataread2.Read()
                ComboBox4.Items.Add(dataread2(0))
            Next
            dataread2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            GoTo fine
        End If
        Exit Sub
fine:
        If Err.Number = 0 Then
            Exit Sub
        Else
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim textToFile As String
            Dim filename As String
            filename = Application.StartupPath & "\Error.log"
            Dim data As String
            data = System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf
            textToFile = data
            File.AppendAllText(filename, textToFile)
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through digits, backspace (code 8) and comma (code 44), the decimal separator these
        ' boxes use, as in "0,00". Any other key is discarded.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim arr() As String
        Dim valore As Integer
        If TextBox10.Text = "" Then TextBox10.Text = ""
        ' Splitting on the comma checks that there is at most one separator. "12,5" gives UBound 1
        ' and is kept. "1,2,3" gives UBound 2 and is cleared with a warning. An empty box stays
        ' empty.
        arr = Split(TextBox10.Text, ",")
        valore = UBound(arr)
        If valore > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim arr() As String
        Dim valore As Integer
        ' An empty amount falls back to "0,00" before the same one-comma check as TextBox10 runs.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        arr = Split(TextBox12.Text, ",")
        valore = UBound(arr)
        If valore > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking clears the "0,00" placeholder so typing starts from an empty box. Leave puts it
        ' back if the box is left empty.
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim arr() As String
        Dim valore As Integer
        ' Same rule as TextBox12: an empty box or one with more than one comma becomes "0,00".
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        arr = Split(TextBox14.Text, ",")
        valore = UBound(arr)
        If valore > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' This reads Button3's state before inserisciriga runs, so it reflects the form as it was
        ' before the new row.
        If Button3.Enabled = True And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Order matters: aggiornatotali reads the last grid row, which inserisciriga has just
        ' added. A line that inserisciriga refuses adds no row and no totals.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub
    ''' <summary>
    ''' Adds the last DataGridView1 row into the running totals. ComboBox3's text chooses the
    ''' DataGridView2 row: "Esente" gives 0, "4" gives 1, "10" gives 2 and "20" gives 3. Any other
    ''' text leaves xs at 0, the same row as "Esente". For example, "10" adds row cells 5, 7 and 8
    ''' into DataGridView2 row 2 cells 0, 2 and 3. Totals are only ever added, never recalculated,
    ''' so calling this twice for one row counts that row twice; Button5 calls it only after a row
    ''' was actually added.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo fine
        Dim i, xiva, xriga, xc, xs As Integer
        Dim xa, xb As Decimal
        Dim stato As String
        xs = 0
        stato = ComboBox3.Text
        If stato = "Esente" Then
            xs = 0
            xc = 0
        ElseIf stato = "4" Then
            xs = 1
            xc = 4
        ElseIf stato = "10" Then
            xs = 2
            xc = 10
        ElseIf stato = "20" Then
            xs = 3
            xc = 20
        End If
        DataGridView2.Rows(xs).Cells(0).Value = (DataGridView2.Rows(xs).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the cell value by 1 forces a numeric conversion first, so the late-bound
        ' addition stays numeric instead of joining two strings.
        DataGridView2.Rows(xs).Cells(2).Value = DataGridView2.Rows(xs).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(xs).Cells(3).Value = (DataGridView2.Rows(xs).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        'totali
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        If Err.Number <> 0 Then
            GoTo fine
        End If
        Exit Sub
fine:
        If Err.Number = 0 Then
            Exit Sub
        Else
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim textToFile As String
            Dim filename As String
            filename = Application.StartupPath & "\Error.log"
            Dim data As String
            data = System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf
            textToFile = data
            File.AppendAllText(filename, textToFile)
        End If
    End Sub
End Class
