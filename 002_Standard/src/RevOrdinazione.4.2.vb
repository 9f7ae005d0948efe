Imports System.Data.OleDb
Imports System.IO
Imports System.Math
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        ' Any runtime error in this handler jumps to PROC_ERR, which shows a message and appends a
        ' line to Error.log in the application folder.
        On Error GoTo PROC_ERR
        Dim RowSelected As Integer
        Dim res As MsgBoxResult
        Dim RigaIva As Integer
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            res = MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo)
            If res = MsgBoxResult.Yes Then
                RigaIva = 0
                ' The VAT label of the current line picks its summary row in DataGridView2:
                ' "Esente" is row 0, "4" is row 1, "10" is row 2 and "20" is row 3. Any other
                ' label leaves RigaIva at 0, so the exempt row is reduced.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case "Esente"
                        RigaIva = 0
                        RowSelected = 0
                    Case "4"
                        RigaIva = 1
                        RowSelected = 4
                    Case "10"
                        RigaIva = 2
                        RowSelected = 10
                    Case "20"
                        RigaIva = 3
                        RowSelected = 20
                End Select
                ' The line's amount (cell 5), VAT (cell 7) and taxable value (cell 8) are
                ' subtracted from its VAT row and from the grand totals. Each result is rounded to
                ' 2 decimals, away from zero (12.345 becomes 12.35).
                DataGridView2.Rows(RigaIva).Cells(0).Value = Math.Round(DataGridView2.Rows(RigaIva).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero) 'SottoTotale
                DataGridView2.Rows(RigaIva).Cells(2).Value = Math.Round(DataGridView2.Rows(RigaIva).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) 'ValoreIva
                DataGridView2.Rows(RigaIva).Cells(3).Value = Math.Round(DataGridView2.Rows(RigaIva).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero) 'Imponibile
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) 'TotaleIva
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero) 'TotaleImponibile
                ' The row is removed only after the totals are updated, because the subtractions
                ' read CurrentRow and it moves to another row after removal.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' With no lines left, every total is rewritten as the string "0,00" (comma
                ' decimal), so no rounding remainder is kept. Button6 is then disabled.
                If DataGridView1.Rows.Count = 0 Then
                    Dim x As Integer = 0
                    ' x runs from 0 to 3 over the four VAT rows, so DataGridView2 must hold at
                    ' least four rows.
                    Do While x <= 3
                        DataGridView2.Rows(x).Cells(0).Value = "0,00"
                        DataGridView2.Rows(x).Cells(2).Value = "0,00"
                        DataGridView2.Rows(x).Cells(3).Value = "0,00"
                        x = x + 1
                    Loop
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If

            End If
            ' Button2 is hidden on every right-click with rows present, even when the deletion is
            ' declined.
            Button2.Visible = False
        End If

        ' This runs on every mouse press, with any button, whether or not a row was deleted.
        controlloartiva()

        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If


        If Err.Number <> 0 Then
            ' Notifica l'errore.
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            'Esci dalla procedura.
            'Scrittura Log Errore
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

PROC_ERR:

        If Err.Number <> 0 Then
            ' Notifica l'errore.
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            'Esci dalla procedura.
            'Scrittura Log Errore
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Shows the ComboBox6/TextBox13/Label17/Label18 group and sets ARTIVA to 1 at the first line
    ''' whose VAT cell is "0". Otherwise the last row checked hides the group and sets ARTIVA to 0.
    ''' With no rows, nothing changes.
    ''' </summary>
    Private Sub controlloartiva()
        Dim z As Integer
        For z = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(z).Cells(6).Value = "0" Then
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

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim res As MsgBoxResult
        res = MsgBox("Cancellare tutte le righe dell'ordinazione?", MsgBoxStyle.YesNo)
        If res = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Clears all order lines, resets every total to "0,00" and empties the customer fields.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        Dim x As Integer = 0
        Do While x <= 3
            DataGridView2.Rows(x).Cells(0).Value = "0,00"
            DataGridView2.Rows(x).Cells(2).Value = "0,00"
            DataGridView2.Rows(x).Cells(3).Value = "0,00"
            x = x + 1
        Loop
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button2.Visible = False
    End Sub

    Private Sub cancelladaticliente()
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
        TextBox23.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Discards typed characters, so the value can change only by choosing from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo PROC_ERR
        Dim myCmd As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim strSQL As String
        Dim newCodInt As String
        ' Open is called only when the connection is closed, because opening an already open
        ' connection throws.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        newCodInt = ComboBox5.Text
        strSQL = "SELECT * FROM Materiale WHERE CodInterno=?"
        myCmd = New OleDbCommand(strSQL, objConnection)
        ' OLE DB binds "?" placeholders by position, so the parameter name has no effect and the
        ' order must match.
        myCmd.Parameters.AddWithValue("@CodInterno", newCodInt)
        myReader = myCmd.ExecuteReader
        ' The result of Read is not checked. With no matching code, Item throws and control goes
        ' to PROC_ERR.
        myReader.Read()
        ' Ordinals 1 and 4 depend on the column order of the Materiale table, because the query
        ' uses SELECT *.
        TextBox11.Text = myReader.Item(1).ToString
        TextBox12.Text = myReader.Item(4).ToString
        myReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            ' Notifica l'errore.
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            'Esci dalla procedura.
            'Scrittura Log Errore
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

PROC_ERR:

        If Err.Number <> 0 Then
            ' Notifica l'errore.
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            'Esci dalla procedura.
            'Scrittura Log Errore
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub

        End If
    End Sub

    ''' <summary>
    ''' The confirmation appears only if emettifattura returns without throwing.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Ordinazione modificata")
    End Sub

    ''' <summary>
    ''' Returns the ID of the goods with this code, or 0 when none exists. A null code is searched
    ''' as an empty string. There is no error handler here, so exceptions reach the caller.
    ''' </summary>
    Public Function RicavaIDMerce(ByVal CodInt As String) As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim myCmd As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim cnt As Integer
        strSQL = "SELECT count(*) FROM Merce Where CODINT=?"
        myCmd = New OleDbCommand(strSQL, objConnection)
        myCmd.Parameters.AddWithValue("@CODINT", If(CodInt, ""))
        myReader = myCmd.ExecuteReader
        myReader.Read()
        cnt = myReader.Item(0)
        myReader.Close()
        ' When several goods share the code, the ID of the first row read is returned.
        If cnt > 0 Then
            strSQL = "SELECT ID FROM Merce Where CODINT=?"
            myCmd = New OleDbCommand(strSQL, objConnection)
            myCmd.Parameters.AddWithValue("@CODINT", If(CodInt, ""))
            myReader = myCmd.ExecuteReader
            myReader.Read()
            Dim res As Integer
            res = myReader.Item(0)
            myReader.Close()
            Return res
        Else
            Return 0
        End If
    End Function


End Class
