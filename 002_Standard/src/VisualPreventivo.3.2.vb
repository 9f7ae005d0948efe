' Fills the measure and payment pick lists from the Misura and Pagamento tables, and limits three
' amount text boxes to digits and one decimal comma. It also adds a line to DataGridView1 and
' folds that line's amounts into the rate totals in DataGridView2 and the overall totals in
' DataGridView3. The database loaders and the totals routine share the form's objConnection and
' one error pattern. On Error Resume Next lets a failing step fall through to the next one, and a
' final Err.Number check shows a message and appends a line to Error.log in the startup folder.
' The line must be inserted before the totals are updated.
Imports System.Data.OleDb
Imports System.Math
Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    Private Sub riempiMisura()


        ' From here on, a failing statement does not stop the method. Execution continues, and the
        ' error is only reported by the Err.Number check at the end.
        On Error Resume Next
        Dim iTotRecord As Int32 = 0, iCount As Int32
        Dim sql As String

        Dim cmd As OleDbCommand
        Dim dtr As OleDbDataReader

        ComboBox2.Items.Clear()

        ' The connection is opened only if it is closed, but the close below runs whenever it is
        ' open. A caller that had already opened objConnection therefore finds it closed
        ' afterwards.
        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If


        ' The row count is read first so that the loop below calls Read exactly that many times.
        ' For example, three Misura rows give iTotRecord = 3 and three items in ComboBox2.
        sql = "SELECT count(*) FROM Misura "


        cmd = New OleDbCommand(sql, objConnection)
        'riempie la variabile 'dtr' con i record ottenuti dalla query
        dtr = cmd.ExecuteReader
        dtr.Read()
        iTotRecord = dtr(0)
        dtr.Close()

        ' If the table is empty, ComboBox2 stays empty, because it was cleared above.
        If iTotRecord > 0 Then

            sql = "SELECT Nome FROM Misura "

            Dim cmd2 As OleDbCommand
            cmd2 = New OleDbCommand(sql, objConnection)
            Dim dtr2 As OleDbDataReader
            dtr2 = cmd2.ExecuteReader

            ' Each Read moves to the next row, and column 0 (Nome) becomes one combo item.
            For iCount = 0 To iTotRecord - 1

                dtr2.Read()  'punta al primo record
                ComboBox2.Items.Add(dtr2.Item(0))

            Next

            dtr2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If


        ' Err keeps the first error raised under Resume Next, so a failure at any step above ends
        ' up here. The log line gets the date, hour and minute, the error number, Erl and the
        ' description.
        If (Err.Number <> 0) Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & _
                    Me.Name.ToString() & vbNewLine & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim logmessage As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            Dim oWrite As System.IO.StreamWriter = System.IO.File.AppendText(logmessage)
            oWrite.Write(Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            oWrite.Close()

        End If

    End Sub


    ''' <summary>
    ''' This works the same as riempiMisura, but it reads the Nome column of Pagamento into
    ''' ComboBox4, the box that Button5_Click checks before enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()


        On Error Resume Next
        Dim iTotRecord As Int32 = 0, iCount As Int32
        Dim sql As String

        Dim cmd As OleDbCommand
        Dim dtr As OleDbDataReader

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If


        sql = "SELECT count(*) FROM Pagamento "


        cmd = New OleDbCommand(sql, objConnection)
        ' riempie la variabile 'dtr' con i record ottenuti dalla query
        dtr = cmd.ExecuteReader
        dtr.Read()
        iTotRecord = dtr(0)
        dtr.Close()

        If iTotRecord > 0 Then

            sql = "SELECT Nome FROM Pagamento "

            Dim cmd2 As OleDbCommand
            cmd2 = New OleDbCommand(sql, objConnection)
            Dim dtr2 As OleDbDataReader
            dtr2 = cmd2.ExecuteReader

            For iCount = 0 To iTotRecord - 1

                dtr2.Read()  'punta al primo record
                ComboBox4.Items.Add(dtr2.Item(0))

            Next

            dtr2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If


        If (Err.Number <> 0) Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & _
                    Me.Name.ToString() & vbNewLine & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim logmessage As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            Dim oWrite As System.IO.StreamWriter = System.IO.File.AppendText(logmessage)
            oWrite.Write(Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            oWrite.Close()


        End If

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        ' Key presses are accepted only for digits, Backspace (code 8) and the comma (code 44).
        ' Any other key is marked handled, so it never reaches the box.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave

        Dim iUpperBound As Integer

        ' Unlike TextBox12 and TextBox14, an empty quantity is left empty here rather than set to
        ' "0,00".
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        ' Splitting on the comma counts the decimal separators. "12,5" gives UBound 1 and is kept,
        ' while "1,2,3" gives UBound 2 and is cleared.
        Dim s() As String = Split(TextBox10.Text, ",")

        iUpperBound = UBound(s, 1)

        ' Both branches leave the method. The only effect is clearing the box and warning when
        ' there is more than one comma.
        If iUpperBound > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
            Exit Sub
        Else
            Exit Sub
        End If

    End Sub


    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave

        Dim iUpperBound As Integer

        ' An empty amount becomes the placeholder "0,00", which TextBox12_MouseClick removes again
        ' when the box is clicked.
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If

        Dim s() As String = Split(TextBox12.Text, ",")

        iUpperBound = UBound(s, 1)

        ' More than one comma makes the amount invalid, and it is reset to "0,00". For example,
        ' "10,5,0" gives UBound 2.
        If iUpperBound > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        Else

            Exit Sub
        End If

    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick

        ' Only the exact placeholder text is cleared, so a real amount such as "5,00" is left
        ' alone when clicked.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If

    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave


        Dim iUpperBound As Integer

        ' This applies the same empty-to-"0,00" rule and one-comma check as TextBox12.
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim s() As String = Split(TextBox14.Text, ",")

        iUpperBound = UBound(s, 1)

        If iUpperBound > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        Else

            Exit Sub
        End If

    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick

        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Button6 is enabled only while Button3 is enabled and a payment is chosen in ComboBox4.
        ' This runs whether or not the line is added below.
        If Button3.Enabled = True And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The line must be inserted first, because aggiornatotali reads the last row of
        ' DataGridView1. A line that inserisciriga could not add leaves the totals.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()

        If DataGridView1.Rows.Count > righe Then aggiornatotali()

    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the row of DataGridView2 chosen by ComboBox3, and
    ''' into the single total row of DataGridView3. Calling it without a new last row would add the
    ''' same line again.
    ''' </summary>
    Private Sub aggiornatotali()

        On Error Resume Next

        Dim w As Integer
        Dim z As Integer = 0
        ' The rate text picks the totals row. For example, "10" selects row 2. Text outside the
        ' four cases leaves z at 0, so it adds to the "Esente" row.
        Select Case ComboBox3.Text
            Case "Esente" : z = 0 : w = 0
            Case "4" : z = 1 : w = 4
            Case "10" : z = 2 : w = 10
            Case "20" : z = 3 : w = 20

        End Select

        ' Cells 5, 7 and 8 of the new line are added to cells 0, 2 and 3 of the chosen rate row.
        ' Multiplying by 1 makes the cell values numeric.
        DataGridView2.Rows(z).Cells(0).Value = (DataGridView2.Rows(z).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(z).Cells(2).Value = DataGridView2.Rows(z).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(z).Cells(3).Value = (DataGridView2.Rows(z).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 keeps the running totals of cells 7 and 8 over all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)


        ' A failure in any addition above, such as a missing rate row, is reported here and
        ' logged, and the totals added so far stay in place.
        If (Err.Number <> 0) Then

            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & _
                    Me.Name.ToString() & vbNewLine & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim logmessage As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            Dim oWrite As System.IO.StreamWriter = System.IO.File.AppendText(logmessage)
            oWrite.Write(Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute() & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            oWrite.Close()

        End If

    End Sub

End Class
