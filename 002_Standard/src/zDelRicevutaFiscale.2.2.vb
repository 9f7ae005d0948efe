' Manages the line grid of a fiscal receipt form and keeps its totals in step. DataGridView1 holds
' the receipt lines, DataGridView2 holds four subtotal rows (one per VAT rate), and DataGridView3
' holds a single overall-total row. Deleting one line subtracts its amounts from both totals
' grids. Clearing the whole receipt resets both grids to "0,00" and also empties the customer
' fields. After a line is removed, controlloartiva re-derives the ARTIVA flag from the remaining
' lines. Other handlers look up a material by code through the shared objConnection, gate Button6,
' and confirm the deletion of a whole receipt.
Imports MySql.Data.MySqlClient

Partial Public Class zDelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' The handler label is also reached on normal completion, so the Err.Number check there is
        ' what separates a failure from a clean finish.
        On Error GoTo Errorhandler

        Dim conta As Integer
        ' A right-click on a non-empty grid is the trigger for deleting the current line.
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then

            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                conta = 0
                Dim tipora As Integer
                ' Cell 5 holds the line's rate text, and it picks the matching DataGridView2 row:
                ' "Esente" is row 0, "4" row 1, "10" row 2 and "20" row 3. Any other text matches
                ' no case, so conta stays 0 and the Esente row is adjusted.
                Dim aliquotaRiga As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value.ToString
                Select Case aliquotaRiga
                    Case "Esente"
                        conta = 0
                        tipora = 0
                    Case "4"
                        conta = 1
                        tipora = 4
                    Case "10"
                        conta = 2
                        tipora = 10
                    Case "20"
                        conta = 3
                        tipora = 20
                End Select

                ' The line's cells 4, 6 and 7 are subtracted from columns 0, 2 and 3 of its rate
                ' row. For example, a line at rate "10" lowers row 2. The line must still exist
                ' here, because it is removed only afterwards.
                DataGridView2.Rows(conta).Cells(0).Value = DataGridView2.Rows(conta).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
                DataGridView2.Rows(conta).Cells(2).Value = DataGridView2.Rows(conta).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
                DataGridView2.Rows(conta).Cells(3).Value = DataGridView2.Rows(conta).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

                ' The overall totals drop by the same amounts taken from the rate columns 2 and 3.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' Once no lines remain, every total is written back as "0,00" directly, rather
                ' than relying on the subtractions to land exactly on zero, and Button6 is turned
                ' off.
                If DataGridView1.Rows.Count = 0 Then
                    For conta2 As Integer = 0 To 3
                        DataGridView2.Rows(conta2).Cells(0).Value = "0,00"
                        DataGridView2.Rows(conta2).Cells(2).Value = "0,00"
                        DataGridView2.Rows(conta2).Cells(3).Value = "0,00"
                    Next

                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False

                End If
            End If
        End If
        ' This runs after every mouse-down that completes without error, including left clicks and
        ' declined prompts.
        controlloartiva()

Errorhandler:
        If Err.Number <> 0 Then
            ' Notifica l'errore.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The entry is appended to Error.log in the application folder, stamped with
            ' day/month/year and hour:minute, followed by the error number and description.
            Dim Filepath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(Filepath, System.DateTime.Now.Day.ToString + "/" _
                & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour _
                & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number _
                & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " _
                & Err.Description & vbCrLf)
            ' Per uscire dalla Routine nel caso di errore.
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' The first line whose cell 6 equals "0" sets ARTIVA to 1, shows the extra controls and stops.
    ''' Each non-matching line before it sets ARTIVA to 0 and hides them. With no lines, the loop
    ''' never runs and the previous state is kept.
    ''' </summary>
    Private Sub controlloartiva()
        For p As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(p).Cells(6).Value = "0" Then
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

        ' Clearing happens only after the user confirms.
        If MsgBox("Cancellare tutte le righe della ricevuta fiscale?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If

    End Sub
    Private Sub cancellafattura()

        On Error GoTo Errorhandler

        ' Removing all lines and then writing "0,00" into the four rate rows and the total row
        ' returns the form to an empty receipt.
        DataGridView1.Rows.Clear()
        For conta2 As Integer = 0 To 3
            DataGridView2.Rows(conta2).Cells(0).Value = "0,00"
            DataGridView2.Rows(conta2).Cells(2).Value = "0,00"
            DataGridView2.Rows(conta2).Cells(3).Value = "0,00"
        Next

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        TextBox23.Text = ""
        ' Customer fields are cleared last, so a failure earlier in the reset skips this step and
        ' goes to the handler.
        cancelladaticliente()

Errorhandler:
        If Err.Number <> 0 Then
            ' Notifica l'errore.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Filepath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(Filepath, System.DateTime.Now.Day.ToString + "/" _
                & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour _
                & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number _
                & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " _
                & Err.Description & vbCrLf)
            ' Per uscire dalla Routine nel caso di errore.
            Exit Sub
        End If
    End Sub
    Private Sub cancelladaticliente()
        ' Empties the customer combo and eleven text boxes.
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

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Marking every key press as handled stops typing, so the value can change only by
        ' choosing from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Button6 becomes enabled only when both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A fresh dialog replaces the field on every click.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Errorhandler
        Dim SQL As String
        Dim cmd As MySqlCommand
        Dim reader As MySqlDataReader

        ' The shared connection is opened only if it is closed, and it is closed again once the
        ' fields are filled.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cod As String = ComboBox5.Text

        SQL = "SELECT * FROM Materiale WHERE CodInterno=@cod"
        cmd = New MySqlCommand(SQL, objConnection)
        ' The typed code is passed as a parameter instead of being joined into the SQL text.
        cmd.Parameters.AddWithValue("@cod", cod)

        reader = cmd.ExecuteReader
        ' Only the first matching row is read. If none matches, Read returns False and reading
        ' Item raises an error, which goes to the handler.
        reader.Read()

        ' Column 1 of the row fills TextBox11 and column 5 fills TextBox12.
        TextBox11.Text = reader.Item(1).ToString
        TextBox12.Text = reader.Item(5).ToString


        reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

Errorhandler:
        If Err.Number <> 0 Then
            ' The reader and connection are closed on failure here, because the normal close was
            ' skipped.
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Notifica l'errore.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & _
                   vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Filepath As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(Filepath, System.DateTime.Now.Day.ToString + "/" _
                & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour _
                & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number _
                & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " _
                & Err.Description & vbCrLf)
            ' Per uscire dalla Routine nel caso di errore.
            Exit Sub
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' The prompt names the receipt by ComboBox7 and its year by ComboBox1. The two calls run
        ' only if the user answers Yes, in that order.
        If MsgBox("Eliminare la Ricevuta Fiscale N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            eliminafattura()
            riempicombofatture()
        End If

        ' These controls are disabled whether or not the deletion went ahead.
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub
End Class
