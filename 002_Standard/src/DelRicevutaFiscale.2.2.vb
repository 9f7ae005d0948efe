' Windows Forms code for a receipt form that keeps three grids in step: line items in
' DataGridView1, per-rate subtotals in DataGridView2 and grand totals in DataGridView3. When a
' line is removed, its amounts are subtracted from both summaries. When the last line goes, the
' summaries are reset to "0,00". After each removal, controlloartiva sets the shared ARTIVA field
' and shows or hides a group of controls based on the remaining lines. A product lookup fills two
' text boxes from the Materiale table through the form-level objConnection, which it opens and
' closes around each query. A confirmed delete button calls eliminafattura and then
' riempicombofatture.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class DelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A right-click removes the current line after a Yes/No confirmation. The removal order
    ''' matters: the line's amounts are read through CurrentRow.Index before RemoveAt, because
    ''' removing the row first would move CurrentRow to another line.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error GoTo Errorhandler
        Dim riga As Integer
        Dim Aliquota As Integer
        Dim alistring As String
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then
                riga = 0
                alistring = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value.ToString
                ' Maps the rate text in column 5 to a DataGridView2 row. For example, "10" selects
                ' row 2. Any text not listed here leaves riga at 0, so the "Esente" row is the one
                ' adjusted.
                Select Case alistring
                    Case "Esente"
                        riga = 0
                        Aliquota = 0
                    Case "4"
                        riga = 1
                        Aliquota = 4
                    Case "10"
                        riga = 2
                        Aliquota = 10
                    Case "20"
                        riga = 3
                        Aliquota = 20
                End Select
                ' Column 4 of the line comes off summary column 0, column 6 comes off column 2,
                ' and column 7 comes off column 3. The same columns 6 and 7 also come off the two
                ' grand-total cells below.
                DataGridView2.Rows(riga).Cells(0).Value = DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
                DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
                DataGridView2.Rows(riga).Cells(3).Value = DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' With no lines left, the summaries are written back as "0,00" text instead of
                ' zero. Button6 is disabled because there is nothing left to delete.
                If DataGridView1.Rows.Count = 0 Then
                    For I = 0 To 3
                        DataGridView2.Rows(I).Cells(0).Value = "0,00"
                        DataGridView2.Rows(I).Cells(2).Value = "0,00"
                        DataGridView2.Rows(I).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
        End If
        ' Runs on every mouse-down, including other buttons and a No answer, so the ARTIVA
        ' controls are always re-evaluated.
        controlloartiva()
        Exit Sub
' Shows a message and appends one line to Error.log in the startup folder. The line holds
' day/month/year, hour:minute, Err.Number, Err.Erl and the description. Execution then leaves the
' Sub without retrying.
Errorhandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strPath As String = Application.StartupPath & "\Error.log"
            Dim strErrore As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - " & "Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(strPath, strErrore)
        End If
    End Sub


    ''' <summary>
    ''' Scans the lines in order and stops at the first whose column 6 is the text "0". That line
    ''' sets ARTIVA to 1 and shows ComboBox6 (disabled), TextBox13, Label17 and Label18. For
    ''' example, with column 6 values "5" then "0", the first line sets ARTIVA to 0 and the second
    ''' sets it to 1 and exits. With an empty grid the loop does not run, so the previous state
    ''' stays.
    ''' </summary>
    Private Sub controlloartiva()
        Dim l As Integer
        For l = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(l).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next

    End Sub


    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MsgBox("Cancellare tutte le righe della ricevuta fiscale?", MsgBoxStyle.YesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Clears every line and resets the four subtotal rows and the totals to "0,00". It also clears
    ''' TextBox23 and, through cancelladaticliente, the customer fields.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo Errorhandler
        DataGridView1.Rows.Clear()
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
        Exit Sub
Errorhandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strPath As String = Application.StartupPath & "\Error.log"
            Dim strErrore As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - " & "Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(strPath, strErrore)
        End If
    End Sub

    Private Sub cancelladaticliente()
        ComboBox8.Text = ""
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox22.Text = ""
    End Sub

    ''' <summary>
    ''' Marking every key press as handled stops typing, so the value can only be picked from the
    ''' list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Button6 is enabled only when Button3 and Button5 are both enabled.
        If Button3.Enabled And Button5.Enabled Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Errorhandler
        Dim strSQL As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        ' Opens the shared connection only if it is closed. It is closed again after the read so
        ' that the next lookup starts from the same state.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim prodotto As String
        prodotto = ComboBox5.Text
        ' OleDb binds "?" placeholders by position, so the "@CodInterno" name below is not used
        ' for matching.
        strSQL = "SELECT * FROM Materiale WHERE CodInterno=?"
        objCommand = New OleDbCommand(strSQL, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", prodotto)
        objReader = objCommand.ExecuteReader()
        ' If no row matches, reading a field below raises an error. The handler then closes the
        ' reader and connection and logs the error. TextBox11 and TextBox12 take the fields at
        ' ordinals 1 and 5, so they depend on the column order of Materiale.
        objReader.Read()
        TextBox11.Text = objReader(1).ToString
        TextBox12.Text = objReader(5).ToString
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
Errorhandler:
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection IsNot Nothing AndAlso objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strPath As String = Application.StartupPath & "\Error.log"
            Dim strErrore As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - " & "Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(strPath, strErrore)
        End If
    End Sub

    ''' <summary>
    ''' The combo boxes and Button6 are disabled whether or not the user confirms.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If MsgBox("Eliminare la Ricevuta Fiscale N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", MsgBoxStyle.YesNo) = vbYes Then
            eliminafattura()
            riempicombofatture()
        End If
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub

End Class
