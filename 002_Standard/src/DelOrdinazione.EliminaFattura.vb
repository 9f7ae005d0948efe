' Lets the user remove order lines from the grid, clear the whole order, or delete a saved order
' from the OleDb database, while keeping the per-rate VAT rows in DataGridView2 and the grand
' totals in DataGridView3 in step with the lines in DataGridView1. Selecting a year in ComboBox1
' fills the month list through riempimesi and clears the form through cancellafattura. Button6
' removes the order chosen by ComboBox7 and ComboBox1 from every related table and writes an entry
' to Operazioni. The database methods open the shared objConnection when it is closed and close it
' when they finish. Each method with an L0 label jumps there on any error, shows a message box and
' appends a line to Error.log in the startup folder.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class DelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button1 replaces this with a new PrintDialog on every click.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' cancellafattura empties this box along with the grids.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The line removed is CurrentRow, which is not necessarily the row under the pointer, because
    ''' the handler never reads e.Location.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        ' Any error, such as CurrentRow being Nothing or a cell that cannot be subtracted, skips
        ' the remaining steps and goes to the logging block at L0.
        On Error GoTo L0
        ' Nothing happens without a right click on a grid that has rows, but controlloartiva still
        ' runs afterwards.
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo) = vbYes Then
                'Aggiorno la tabella generale con l'iva rispettiva
                Dim indice As Integer = 0
                Dim indicetab As Integer
                ' Cell 6 chooses the DataGridView2 row: "Esente" gives 0, "4" gives 1, "10" gives
                ' 2 and "20" gives 3. Any other text leaves indice at 0, so for example "22" is
                ' taken off the Esente row.
                Dim aliquota As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                If aliquota = "Esente" Then
                    indice = 0
                    indicetab = 0
                ElseIf aliquota = "4" Then
                    indice = 1
                    indicetab = 4
                ElseIf aliquota = "10" Then
                    indice = 2
                    indicetab = 10
                ElseIf aliquota = "20" Then
                    indice = 3
                    indicetab = 20
                End If
                ' This must run before RemoveAt below, because after removal CurrentRow points at
                ' a different line. Cells 5, 7 and 8 of the line are taken off cells 0, 2 and 3 of
                ' its VAT row; cell 1 of that row is left as is.
                DataGridView2.Rows(indice).Cells(0).Value = DataGridView2.Rows(indice).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(indice).Cells(3).Value = DataGridView2.Rows(indice).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                ' The grand totals in DataGridView3 row 0 drop by the same cells 7 and 8 taken
                ' from the VAT row.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                'Aggiorno i totali
                If DataGridView1.Rows.Count = 0 Then
                    Dim c2 As Integer = 0
                    ' c2 runs from 0 to 3 and covers the four VAT rows. Cell 1 of each row is
                    ' again left untouched.
                    Do Until c2 > 3
                        DataGridView2.Rows(c2).Cells(0).Value = "0,00"
                        DataGridView2.Rows(c2).Cells(2).Value = "0,00"
                        DataGridView2.Rows(c2).Cells(3).Value = "0,00"
                        c2 = c2 + 1
                    Loop
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"

                    ' With no lines left, Button6 is disabled.
                    Button6.Enabled = False
                End If
            End If
        End If
        ' This runs on every mouse-down, including left clicks and declined prompts, so ARTIVA and
        ' the extra controls always reflect the lines currently in the grid.
        controlloartiva()
L0:
        If Err.Number <> 0 Then
            'Print error message
            MsgBox("Unexpected error" & Str(Err.Number) _
                   & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The timestamp is built from unpadded parts, so five past nine is written as 9:5.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' ARTIVA starts at 0 with the extra controls hidden; the first line whose cell 6 equals "0"
    ''' sets it to 1, shows them and stops the loop.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer = 0
        ARTIVA = 0
        ComboBox6.Enabled = True
        ComboBox6.Visible = False
        TextBox13.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        ' The value is compared with the string "0", so a line whose cell 6 holds "Esente" does
        ' not turn the controls on. When no line matches, ComboBox6 stays enabled but hidden.
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            End If
        Next
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' The user must confirm, and only then is the whole order cleared.
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", vbYesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Resets the form to an empty order: no lines, all four VAT rows and both grand totals at
    ''' "0,00", and no client data. ComboBox1 selection also calls this, not just Button8. It leaves
    ''' Button6 and ARTIVA as they are.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo L0
        DataGridView1.Rows.Clear()
        Dim c2 As Integer = 0
        Do Until c2 > 3
            DataGridView2.Rows(c2).Cells(0).Value = "0,00"
            DataGridView2.Rows(c2).Cells(2).Value = "0,00"
            DataGridView2.Rows(c2).Cells(3).Value = "0,00"
            c2 = c2 + 1
        Loop
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
L0:
        If Err.Number <> 0 Then
            'Print error message
            MsgBox("Unexpected error" & Str(Err.Number) _
                   & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Blanks ComboBox8 and the eleven client text boxes. It has no error trap of its own, so any
    ''' error raised here goes to the L0 block of cancellafattura.
    ''' </summary>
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
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Swallowing every key means the combo can change only by picking an item.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 becomes usable only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog
        ' The dialog result is not read here.
        PrintDialog1.ShowDialog()
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo L0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim CodInterno As String = ComboBox5.Text
        ' OleDb binds the ? placeholders by position, so the name "@CodInterno" is only a label.
        Dim sql As String = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim objcommand As New OleDbCommand(sql, objConnection)
        objcommand.Parameters.AddWithValue("@CodInterno", CodInterno)

        Dim objDataReader As OleDbDataReader = objcommand.ExecuteReader()
        ' If no Materiale row matches, Read returns False and reading column 1 raises an error,
        ' which jumps to L0.
        objDataReader.Read()
        ' Column 1 of the first matching row goes to TextBox11 and column 5 to TextBox12.
        TextBox11.Text = objDataReader(1).ToString()
        TextBox12.Text = objDataReader(5).ToString()
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        If Err.Number <> 0 Then
            ' The reader is Nothing if the error came before ExecuteReader, so it is closed only
            ' when it exists.
            If objDataReader IsNot Nothing Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            'Print error message
            MsgBox("Unexpected error" & Str(Err.Number) _
                   & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' After confirmation the order is deleted and riempicombofatture is called. Whatever the
        ' answer, the three controls below are disabled afterwards.
        If MsgBox("Eliminare l'ordinazione N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", vbYesNo) = vbYes Then
            eliminafattura()
            riempicombofatture()
        End If
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub
    ''' <summary>
    ''' Looks up the order by Numero from ComboBox7 and Anno from ComboBox1, then deletes its rows
    ''' from each dependent table by its ID. The deletes always use ID and never Numero. CInt raises
    ''' an error on non-numeric combo text, which jumps to L0 before anything is deleted.
    ''' </summary>
    Private Sub eliminafattura()
        On Error GoTo L0
        Dim objCmd As New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmd.Connection = objConnection
        Dim anno As Integer
        Dim dataoggi As Date = Date.Now.Date
        Dim giorno As Integer = dataoggi.Day
        Dim mese As Integer = dataoggi.Month
        anno = dataoggi.Year
        Dim sql As String = "SELECT count(*) FROM Ordinazioni WHERE Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & ""
        Dim objcommand As New OleDbCommand(sql, objConnection)

        Dim objDataReader As OleDbDataReader = objcommand.ExecuteReader()
        objDataReader.Read()
        ' numero holds the count as an Object, so the test below is late-bound.
        Dim numero = objDataReader(0)
        objDataReader.Close()

        If numero > 0 Then
            ' When several rows share Numero and Anno, only the ID of the first row read is used.
            sql = "SELECT ID FROM Ordinazioni WHERE Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & ""
            Dim objcommand1 As New OleDbCommand(sql, objConnection)
            Dim objDataReader1 As OleDbDataReader = objcommand1.ExecuteReader()
            objDataReader1.Read()
            Dim numfattura As Integer = objDataReader1(0)

            objDataReader1.Close()

            ' ContenutoOrdinazione stores that ID in its Fattura column. ExecuteScalar only runs
            ' the DELETE here, and its return value goes unused.
            sql = "DELETE FROM ContenutoOrdinazione WHERE Fattura=" & numfattura & ""
            Dim objcommand2 As New OleDbCommand(sql, objConnection)
            Dim reader2 As OleDbDataAdapter = objcommand2.ExecuteScalar
            sql = "DELETE FROM Ordinazioni WHERE ID=" & numfattura & ""
            Dim objcommandb2 As New OleDbCommand(sql, objConnection)
            Dim readerb2 As OleDbDataAdapter = objcommandb2.ExecuteScalar
            ' The order's client, header, VAT rates and ordered goods go with it.
            For Each tabella As String In {"ClienteOrdinazione WHERE Fattura", "IntestazioneOrdinazione WHERE Fattura", "IvaOrdinazioni WHERE IDFattura", "MerceOrdinata WHERE IDOrdinazione"}
                ' Each entry supplies the table and key column, so the first one becomes "DELETE
                ' FROM ClienteOrdinazione WHERE Fattura=@p0", and numfattura is passed along as
                ' the value.
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", numfattura)
            Next
            ' CampoA3 is compared as text, so the numeric ID is wrapped in quotes. For example, ID
            ' 57 gives CampoA3='57'.
            sql = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & numfattura & "'"
            Dim objcommand0 As New OleDbCommand(sql, objConnection)

            Dim objDataReader0 As OleDbDataReader = objcommand0.ExecuteReader()
            objDataReader0.Read()
            Dim riclavoro As Integer = objDataReader0(0)
            objDataReader0.Close()
            ' Table01 rows are deleted only when the count found at least one.
            If riclavoro > 0 Then
                sql = "DELETE FROM Table01 WHERE CampoA3='" & numfattura & "'"
                Dim objcommand11 As New OleDbCommand(sql, objConnection)
                Dim reader11 As OleDbDataAdapter = objcommand11.ExecuteScalar
            End If
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim t5 As String = Principale.TextBox6.Text
            ' The four values are added in the same order as the ? placeholders, because OleDb
            ' matches them by position.
            sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) " & "VALUES (?,?,?,?);"
            Dim objcommand3 As New OleDbCommand(sql, objConnection)
            objcommand3.Parameters.AddWithValue("@Data", CStr(Now.Date))
            ' Ora is written as unpadded hour:minute, the same form used in Error.log.
            objcommand3.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
            objcommand3.Parameters.AddWithValue("@Testo", "Eliminata l'ordinazione N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            ' The user recorded in the log is the text of Principale.TextBox6.
            objcommand3.Parameters.AddWithValue("@Utente", t5)
            Dim reader3 As OleDbDataAdapter = objcommand3.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Ordinazione eliminata")
        Else
            ' A zero count leaves every table untouched and reports that there is nothing to
            ' delete.
            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)
        End If
L0:
        If Err.Number <> 0 Then
            'Print error message
            MsgBox("Unexpected error" & Str(Err.Number) _
                   & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Allows only digits, Backspace (8) and the comma (44) used as the decimal separator in
        ' "0,00". Every other key is swallowed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking clears the "0,00" placeholder so the user can type a value straight away.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Same key filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        ' Same placeholder clearing as TextBox15.
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Same key filter as TextBox15.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        ' Same placeholder clearing as TextBox15.
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Blocks typing, so a year can only be picked from the list.
        e.Handled = True
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' A real year enables the month list, refills it and clears the current order. The
        ' "Selezionare un Anno." prompt falls through both branches and changes nothing.
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessuna ordinazione emessa" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna ordinazione emessa" Then
            ' With no orders issued, the month, number and client combos are all disabled.
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills ComboBox9 with the distinct Mese values of Ordinazioni for the chosen year. The values
    ''' are counted first, and then exactly that many rows are read.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo L0
        Dim objCmd As New OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmd.Connection = objConnection

        ' CInt on the year text raises an error for non-numeric input, which jumps to L0.
        Dim sql As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=" & CInt(ComboBox1.Text) & ")"
        Dim objcommand As New OleDbCommand(sql, objConnection)
        Dim objDataReader As OleDbDataReader = objcommand.ExecuteReader()
        objDataReader.Read()
        Dim numero As Integer = objDataReader(0)
        objDataReader.Close()
        ' The items are cleared before the new values are added, so earlier years leave nothing
        ' behind.
        ComboBox9.Items.Clear()

        If numero <> 0 Then
            sql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=" & CInt(ComboBox1.Text) & ")"
            Dim objcommand1 As New OleDbCommand(sql, objConnection)
            Dim objDataReader1 As OleDbDataReader = objcommand1.ExecuteReader()
            ' For example, a year with orders in two distinct months gives numero 2, so i runs 0
            ' and 1 and two items are added.
            For i = 0 To numero - 1
                objDataReader1.Read()
                ComboBox9.Items.Add(objDataReader1(0))
            Next
            objDataReader1.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' A year with no orders shows this text in the combo and disables it.
            ComboBox9.Text = "Nessuna ordinazione"
            ComboBox9.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
L0:
        If Err.Number <> 0 Then
            'Print error message
            MsgBox("Unexpected error" & Str(Err.Number) _
                   & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
End Class
