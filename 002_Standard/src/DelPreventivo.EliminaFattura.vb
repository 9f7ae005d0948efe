' Edits and deletes quotes ("preventivi") stored in an OleDb database, from a Windows form.
' Right-clicking a line in the item grid removes it and subtracts its amounts from the
' per-VAT-rate totals in DataGridView2 and the grand totals in DataGridView3; clearing the form
' resets both grids and the client fields. Choosing a year fills the month list from the
' Preventivi table. The delete button finds the quote's ID from its number and year, removes the
' rows linked to it in several tables, then writes a line to Operazioni. The database methods open
' the shared objConnection when it is closed and close it again on the normal path; their error
' handlers show a message and append a line to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ComboBox7 supplies the quote number and ComboBox9 the month to the queries below;
    ''' cancellafattura and cancelladaticliente clear most of these text boxes.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Acts on the grid's CurrentRow, not on the row under the pointer, and only when the right
    ''' button is pressed and the user confirms.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDown

        On Error GoTo ERRHND
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then
                Dim k As Integer

                Dim x As Integer = 0
                Dim y As Integer
                ' Column 6 holds the line's VAT rate as text, and x selects the matching row of
                ' DataGridView2: 0 for exempt, 1 for 4, 2 for 10 and 3 for 20. For example, a line
                ' with "10" is taken off row 2. A value not listed leaves x at 0, so that line's
                ' amounts come off the exempt row.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case "Esente"
                        x = 0
                        k = 0
                    Case "4"
                        x = 1
                        k = 4
                    Case "10"
                        x = 2
                        k = 10
                    Case "20"
                        x = 3
                        k = 20
                End Select
                ' The line's column 5 is subtracted from the rate row's column 0, column 7 from
                ' column 2, and column 8 from column 3. Cell values are late-bound, so VB converts
                ' text such as "0,00" to numbers before subtracting.
                DataGridView2.Rows(x).Cells(0).Value = DataGridView2.Rows(x).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(x).Cells(2).Value = DataGridView2.Rows(x).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(x).Cells(3).Value = DataGridView2.Rows(x).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                ' The grand totals drop by the same column 7 and 8 amounts taken off the rate row,
                ' so both grids move together.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                ' The row is removed only after the subtractions, because every read above goes
                ' through CurrentRow, which points elsewhere after the removal.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the last line is gone, all four rate rows and the grand totals are
                ' rewritten as "0,00" instead of keeping the computed differences. Button6 is also
                ' disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For y = 0 To 3
                        DataGridView2.Rows(y).Cells(0).Value = "0,00"
                        DataGridView2.Rows(y).Cells(2).Value = "0,00"
                        DataGridView2.Rows(y).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"

                    Button6.Enabled = False
                End If

            End If
        End If

        ' Runs on every mouse-down, including left clicks and declined prompts, because it sits
        ' outside both If blocks.
        controlloartiva()

        Exit Sub
ERRHND:

        ' The log line records day/month/year, hour:minute, the error number, Erl() and the
        ' description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' Sets ARTIVA to 1 and shows the extra VAT controls when any row has "0" in column 6. The loop
    ''' stops at the first such row, so later rows cannot reset the state. With an empty grid ARTIVA
    ''' and the controls are reset as if no row had "0".
    ''' </summary>
    Private Sub controlloartiva()
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For I = 0 To DataGridView1.RowCount - 1
            ' Column 6 is the same rate column that the right-click handler reads.
            If DataGridView1.Rows(I).Cells(6).Value = "0" Then

                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For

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

    ''' <summary>
    ''' Clears the form only; no database row is touched.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Empties the line grid, zeroes the four rate rows and the grand totals, clears TextBox23,
    ''' then clears the client fields. Changing the year also calls it, so a loaded quote never
    ''' survives a year change.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo ERRHND
        DataGridView1.Rows.Clear()
        Dim i As Integer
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
ERRHND:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        End If
    End Sub
    ''' <summary>
    ''' Only the Text values are emptied; ComboBox8 keeps its item list.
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

    ''' <summary>
    ''' Swallowing every key means ComboBox4 can change only by choosing from its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Button6 is enabled only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' A new PrintDialog is created on each click, and its result is not read here.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Fills TextBox11 and TextBox12 from columns 1 and 5 of the first Materiale row whose
    ''' CodInterno equals ComboBox5's text.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ERRHND
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim Cod As String
        Cod = ComboBox5.Text
        ' Doubling apostrophes keeps the code inside the SQL literal; for example, O'K becomes
        ' O''K.
        Cod = Cod.Replace("'", "''")
        Dim strSQL = "SELECT * FROM Materiale WHERE CodInterno='" & Cod & "'"

        ' Execute query 
        Dim objCommand As New OleDbCommand(strSQL, objConnection)
        ' Creates data reader 
        ' NB: only forward reading cursor
        Dim objDataReader As OleDbDataReader
        objDataReader = objCommand.ExecuteReader()

        ' Reads first row 
        objDataReader.Read()
        ' When no row matches, Read returns False and reading an item raises an error, which sends
        ' control to ERRHND.
        TextBox11.Text = objDataReader(1).ToString
        TextBox12.Text = objDataReader(5).ToString
        objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
ERRHND:
        ' The reader is checked first because the error may occur before ExecuteReader assigns it.
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then
            objDataReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Whatever the answer, ComboBox7, ComboBox9 and Button6 are disabled afterwards, so another
    ''' quote must be picked before the next delete.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If MsgBox("Eliminare il preventivo N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", MsgBoxStyle.YesNo) = vbYes Then


            ' Deletes first, then refills the quote list so the removed number no longer appears.
            eliminafattura()
            riempicombofatture()
        End If
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False


    End Sub

    ''' <summary>
    ''' Checks that the quote exists, reads its ID, deletes the rows keyed by that ID across the
    ''' related tables, then logs the operation. When an error occurs, the steps already done stay
    ''' done.
    ''' </summary>
    Private Sub eliminafattura()

        On Error GoTo ERRHND
        Dim Command6 As New OleDbCommand
        Dim sqlUpdate As String
        Dim objDataReader As OleDbDataReader
        Dim tipocella As Object
        Dim adapter As OleDbDataAdapter
        Dim adapter1 As OleDbDataAdapter
        Dim rows As Integer
        Dim adaptermov As OleDbDataAdapter
        Dim giox, mesex, anno2x As Integer
        Dim idsintetico As Integer


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Command6.Connection = objConnection

        Dim oggi01x As Date = Date.Now
        oggi01x = oggi01x.Date
        giox = oggi01x.Day
        mesex = oggi01x.Month
        anno2x = oggi01x.Year

        ' OleDb parameters are positional, so the AddWithValue calls must follow the order of the
        ' ? marks: number, then year.
        sqlUpdate = "SELECT count(*) FROM Preventivi WHERE Numero=? AND Anno=?"
        Dim cmd01 As New OleDbCommand(sqlUpdate, objConnection)
        cmd01.Parameters.AddWithValue("?", ComboBox7.Text)
        cmd01.Parameters.AddWithValue("?", ComboBox1.Text)
        objDataReader = cmd01.ExecuteReader()
        objDataReader.Read()
        tipocella = objDataReader.Item(0)
        objDataReader.Close()

        ' tipocella is an Object holding the count; the comparison with 0 is late-bound.
        If tipocella > 0 Then

            sqlUpdate = "SELECT ID FROM Preventivi WHERE Numero=? AND Anno=?"
            Dim cmd0X0 As New OleDbCommand(sqlUpdate, objConnection)
            cmd0X0.Parameters.AddWithValue("?", ComboBox7.Text)
            cmd0X0.Parameters.AddWithValue("?", ComboBox1.Text)
            objDataReader = cmd0X0.ExecuteReader()
            objDataReader.Read()
            ' If several quotes share the same number and year, only the ID of the first row read
            ' is used.
            idsintetico = CInt(objDataReader.Item(0))
            objDataReader.Close()

            ' Content lines are linked to the quote through their Fattura column.
            sqlUpdate = "DELETE FROM ContenutoPreventivo WHERE Fattura=" & idsintetico & ""
            Dim cmd0 As New OleDbCommand(sqlUpdate, objConnection)
            adapter = cmd0.ExecuteScalar

            sqlUpdate = "DELETE FROM Preventivi WHERE ID=" & idsintetico & ""
            Dim cmd01x As New OleDbCommand(sqlUpdate, objConnection)
            adapter1 = cmd01x.ExecuteScalar
            ' The document's client, header and VAT rates go with it.
            For Each tabella As String In {"ClientePreventivo WHERE Fattura", "IntestazionePreventivi WHERE Fattura", "IvaPreventivi WHERE IDFattura"}
                ' Each string ends with a key column, so appending "=@p0" completes the condition;
                ' for example, "DELETE FROM IvaPreventivi WHERE IDFattura=@p0", with the ID passed
                ' as the value.
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", idsintetico)
            Next


            ' In Table01 the ID is compared as a quoted text value in CampoA5. count(CampoA6)
            ' counts only rows whose CampoA6 is not null, and the delete below runs only when that
            ' count is above zero.
            sqlUpdate = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & idsintetico & "'"
            Dim cmd0x55 As New OleDbCommand(sqlUpdate, objConnection)
            objDataReader = cmd0x55.ExecuteReader()
            objDataReader.Read()
            rows = CInt(objDataReader.Item(0))
            objDataReader.Close()
            If rows > 0 Then
                sqlUpdate = "DELETE FROM Table01 WHERE CampoA5='" & idsintetico & "'"
                Dim cmd0x55d As New OleDbCommand(sqlUpdate, objConnection)
                adaptermov = cmd0x55d.ExecuteScalar
            End If
            ' The connection is closed here and reopened just below for the log insert.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If


            'scrittura dell'operazione nella tabella operazioni
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' The user name comes from Principale.TextBox6, with apostrophes doubled. The date is
            ' inserted as text, and the time as hour:minute without padding, so 9:05 is written as
            ' "9:5". Only the description text is passed as a parameter.
            Dim Operazione3 As String = Principale.TextBox6.Text
            Operazione3 = Operazione3.Replace("'", "''")
            sqlUpdate = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,'" & Operazione3 & "');"
            Dim cmdO83 As New OleDbCommand(sqlUpdate, objConnection)
            cmdO83.Parameters.AddWithValue("?", "Eliminata il preventivo N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            adapter = cmdO83.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' Shown only when every step before it succeeded, since any error jumps to ERRHND.
            MsgBox("Preventivo eliminato")
        Else
            ' Reached when no quote matches the chosen number and year.
            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)
        End If

        Exit Sub
ERRHND:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        End If
    End Sub

    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Digits, backspace (8) and comma (44) are let through; the comma is the decimal separator
        ' used in values such as "0,00".
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox15.MouseClick
        ' Clearing the "0,00" placeholder on click stops typed digits from being appended to it.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub
    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox16_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not (IsNumeric(e.KeyChar)) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Typed keys are discarded, so the year can change only through a list selection.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress

        e.Handled = True
    End Sub


    Private Sub ComboBox1_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Both placeholder texts are excluded. "Selezionare un Anno." changes nothing, while
        ' "Nessun preventivo emesso" disables the month, number and client combos.
        If ComboBox1.Text <> "Selezionare un Anno." And ComboBox1.Text <> "Nessun preventivo emesso" Then


            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        Else
            If ComboBox1.Text = "Nessun preventivo emesso" Then
                ComboBox9.Enabled = False
                ComboBox7.Enabled = False
                ComboBox8.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the year from ComboBox1 and replaces ComboBox9's items with the distinct months that
    ''' have quotes in that year.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo ERRHND
        Dim Command4 As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Command4.Connection = objConnection
        Dim sqlupdat As String

        ' The count of distinct months is read first and sets how many rows the second query
        ' reads. For example, quotes in months 3 and 7 give n = 2, so exactly two items are added.
        sqlupdat = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
        Dim cmd2 As New OleDbCommand(sqlupdat, objConnection)
        cmd2.Parameters.AddWithValue("?", ComboBox1.Text)
        Dim objDataReader2 As OleDbDataReader
        objDataReader2 = cmd2.ExecuteReader()
        objDataReader2.Read()
        Dim n As Integer
        n = objDataReader2.Item(0)
        objDataReader2.Close()
        ComboBox9.Items.Clear()
        If n <> 0 Then
            ' There is no ORDER BY, so the months appear in the order the database returns them.
            sqlupdat = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
            Dim cmd As New OleDbCommand(sqlupdat, objConnection)
            cmd.Parameters.AddWithValue("?", ComboBox1.Text)
            Dim objDataReader As OleDbDataReader
            objDataReader = cmd.ExecuteReader()
            For I = 0 To n - 1
                objDataReader.Read()
                ComboBox9.Items.Add(objDataReader.Item(0))
            Next
            objDataReader.Close()
            ' "Selezionare" is shown as prompt text, not added as a list item.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna preventivo"
            ComboBox9.Enabled = False

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
ERRHND:
        If Err.Number <> 0 Then
            ' The first reader and the connection are closed here before the message and the log
            ' line.
            If objDataReader2 IsNot Nothing AndAlso Not objDataReader2.IsClosed Then objDataReader2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbNewLine)
        End If
    End Sub

End Class
