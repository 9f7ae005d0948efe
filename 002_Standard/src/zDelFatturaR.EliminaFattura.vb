' Lets the user pick a stored "R" invoice by year and month and delete it, and edit the line grid
' of the invoice on screen. Choosing a year fills the month list from FattureR. The delete button
' removes the invoice and its related rows in several tables, then writes an entry to Operazioni.
' Right-clicking a line removes it from DataGridView1 and subtracts its amounts from the four-row
' rate grid DataGridView2 and the one-row totals grid DataGridView3. The database methods share
' objConnection, opening it when it is closed, and their On Error handlers show a message and
' append a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Partial Public Class zDelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 1 by controlloartiva when a line has rate text "0", and to 0 when the last line it
    ''' checks does not.
    ''' </summary>
    Private ARTIVA As Object
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs on every mouse press over the line grid, but only a right press with at least one row,
    ''' once confirmed, removes a line; controlloartiva runs afterwards for any button.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo Err_Comando
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells.Item(2).Value, vbYesNo) = vbYes Then
                Dim riga As Integer = 0
                Dim perce As Integer
                ' The rate text is read with ToString, so an empty cell 6 raises an error that
                ' jumps to Err_Comando before any total changes.
                Dim cella As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                ' Cell 6 holds the rate text and picks the DataGridView2 row: Esente goes to 0, 4
                ' to 1, 10 to 2 and 20 to 3. Any other text leaves riga at 0, so those amounts
                ' come off the Esente row.
                If cella = "Esente" Then riga = 0 : perce = 0
                If cella = "4" Then riga = 1 : perce = 4
                If cella = "10" Then riga = 2 : perce = 10
                If cella = "20" Then riga = 3 : perce = 20
                ' The amounts are subtracted before RemoveAt because they are read from the
                ' current row. Cell 5 comes off column 0 of the matching rate row. Cell 7 comes
                ' off column 2 and the first total in DataGridView3, and cell 8 comes off column 3
                ' and the second total. For example, a rate 20 line with cell 7 = 100 lowers row 3
                ' column 2 and the first total by 100 each.
                DataGridView2.Rows(riga).Cells(0).Value -= DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(riga).Cells(2).Value -= DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(riga).Cells(3).Value -= DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView3.Rows(0).Cells(0).Value -= DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value -= DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' Once the last line is gone, the totals are set back to the text "0,00" rather
                ' than left as whatever the subtractions produced, and Button6 is disabled so an
                ' empty invoice cannot be deleted from here.
                If DataGridView1.Rows.Count = 0 Then
                    Dim y As Integer = 0
                    ' y runs from 0 to 3, covering the four rate rows, so DataGridView2 must hold
                    ' at least four rows or the handler is reached.
                    While y <> 4
                        DataGridView2.Rows(y).Cells(0).Value = "0,00"
                        DataGridView2.Rows(y).Cells(2).Value = "0,00"
                        DataGridView2.Rows(y).Cells(3).Value = "0,00"
                        y = y + 1
                    End While
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
        End If
        controlloartiva()
        Exit Sub
Err_Comando:
        ' Err.Number is non-zero whenever On Error jumps here, so the message and log line are
        ' written for each trapped error.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim ErrMsg(0 To 17) As String
            ' The log line is built from parts with no zero padding, so hour 9 and minute 5 appear
            ' as "Ora:9:5"; the day, month and year are joined the same way with slashes.
            ErrMsg(0) = Date.Now.Day.ToString : ErrMsg(1) = "/" : ErrMsg(2) = Date.Now.Month.ToString : ErrMsg(3) = "/" : ErrMsg(4) = Date.Now.Year.ToString : ErrMsg(5) = " Ora:" : ErrMsg(6) = Date.Now.Hour : ErrMsg(7) = ":" : ErrMsg(8) = Date.Now.Minute : ErrMsg(9) = " - Error Number: " : ErrMsg(10) = Err.Number : ErrMsg(11) = " Line:" : ErrMsg(12) = Err.Erl : ErrMsg(13) = " in Form " : ErrMsg(14) = Me.Name.ToString : ErrMsg(15) = " - Descrizione Tecnica: " : ErrMsg(16) = Err.Description : ErrMsg(17) = vbNewLine
            ' AppendAllText creates Error.log if it does not exist and adds to it otherwise.
            System.IO.File.AppendAllText(path, String.Concat(ErrMsg))
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Walks the lines in order and stops at the first whose cell 6 equals "0", showing ComboBox6
    ''' (disabled), TextBox13 and two labels and setting ARTIVA to 1. Each other line hides them and
    ''' sets ARTIVA to 0, so with no "0" line they end hidden. With no lines the loop does not run
    ''' and the previous state stays.
    ''' </summary>
    Private Sub controlloartiva()
        Dim x As Integer
        For x = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(x).Cells(6).Value = "0" Then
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

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        ' Asks before clearing, since cancellafattura wipes every line and the customer fields
        ' with no undo.
        If MsgBox("Cancellare tutte le righe della fattura?", vbYesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Empties the line grid, resets all four rate rows and both totals to "0,00", clears TextBox23
    ''' and the customer fields. It does not touch Button6 or call controlloartiva.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo Err_Comando
        DataGridView1.Rows.Clear()
        Dim y As Integer = 0
        While y <> 4
            DataGridView2.Rows(y).Cells(0).Value = "0,00"
            DataGridView2.Rows(y).Cells(2).Value = "0,00"
            DataGridView2.Rows(y).Cells(3).Value = "0,00"
            y = y + 1
        End While
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
        Exit Sub
Err_Comando:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim ErrMsg(0 To 17) As String
            ErrMsg(0) = Date.Now.Day.ToString : ErrMsg(1) = "/" : ErrMsg(2) = Date.Now.Month.ToString : ErrMsg(3) = "/" : ErrMsg(4) = Date.Now.Year.ToString : ErrMsg(5) = " Ora:" : ErrMsg(6) = Date.Now.Hour : ErrMsg(7) = ":" : ErrMsg(8) = Date.Now.Minute : ErrMsg(9) = " - Error Number: " : ErrMsg(10) = Err.Number : ErrMsg(11) = " Line:" : ErrMsg(12) = Err.Erl : ErrMsg(13) = " in Form " : ErrMsg(14) = Me.Name.ToString : ErrMsg(15) = " - Descrizione Tecnica: " : ErrMsg(16) = Err.Description : ErrMsg(17) = vbNewLine
            System.IO.File.AppendAllText(path, String.Concat(ErrMsg))
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Blanks the customer combo text and the customer text boxes on screen; nothing is written to
    ''' the database.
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
        ' Marking every key press handled means ComboBox4 can only change by choosing from its
        ' list.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 becomes enabled only while Button3 and Button5 are both enabled; otherwise it is
        ' disabled.
        If Button3.Enabled = True And Button5.Enabled = True Then Button6.Enabled = True Else Button6.Enabled = False
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is created on each click and replaces the field before being shown modally.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Looks up the material whose CodEsterno equals the combo text and copies columns 1 and 4 of
    ''' the first row into TextBox11 and TextBox12. With no match, Read returns False and reading
    ''' Item raises an error that goes to the handler.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Err_Comando
        If objConnection.State = Data.ConnectionState.Closed Then objConnection.Open()
        Dim CODESTERNO As String = ComboBox5.Text
        Dim mySQL As String = "SELECT * FROM Materiale WHERE CodEsterno=@codesterno"
        Dim cmd0 As New MySqlCommand(mySQL, objConnection)
        cmd0.Parameters.AddWithValue("@codesterno", CODESTERNO)
        Dim RS As MySqlDataReader = cmd0.ExecuteReader
        RS.Read()
        TextBox11.Text = RS.Item(1).ToString
        TextBox12.Text = RS.Item(4).ToString
        RS.Close()
        If objConnection.State = Data.ConnectionState.Open Then objConnection.Close()
        Exit Sub
Err_Comando:
        If Err.Number <> 0 Then
            ' RS is declared with procedure scope, so the handler can see it; it is still Nothing
            ' when the error happens before ExecuteReader, hence the check before closing.
            If Not RS Is Nothing AndAlso Not RS.IsClosed Then RS.Close()
            If objConnection.State = Data.ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim ErrMsg(0 To 17) As String
            ErrMsg(0) = Date.Now.Day.ToString : ErrMsg(1) = "/" : ErrMsg(2) = Date.Now.Month.ToString : ErrMsg(3) = "/" : ErrMsg(4) = Date.Now.Year.ToString : ErrMsg(5) = " Ora:" : ErrMsg(6) = Date.Now.Hour : ErrMsg(7) = ":" : ErrMsg(8) = Date.Now.Minute : ErrMsg(9) = " - Error Number: " : ErrMsg(10) = Err.Number : ErrMsg(11) = " Line:" : ErrMsg(12) = Err.Erl : ErrMsg(13) = " in Form " : ErrMsg(14) = Me.Name.ToString : ErrMsg(15) = " - Descrizione Tecnica: " : ErrMsg(16) = Err.Description : ErrMsg(17) = vbNewLine
            System.IO.File.AppendAllText(path, String.Concat(ErrMsg))
            Exit Sub
        End If
    End Sub
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        ' Whether or not the user confirms, the invoice and month combos and Button6 are disabled
        ' afterwards, so a new selection is needed before another delete.
        If MsgBox("Eliminare la Fattura N°" & ComboBox7.Text & " dell'anno " & ComboBox1.Text & " ?", vbYesNo) = vbYes Then
            eliminafattura()
            riempicombofatture()
        End If
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub
    Private Sub eliminafattura()
        On Error GoTo Err_Comando
        Dim anno, mese, giorno As Integer
        Dim cmd2 As New MySqlCommand : If objConnection.State = Data.ConnectionState.Closed Then objConnection.Open()
        cmd2.Connection = objConnection
        Dim strISCR3 As String
        Dim cmd3 As MySqlCommand
        Dim rs3 As MySqlDataReader
        Dim S As DateTime = Date.Now
        S = S.Date
        giorno = S.Day
        mese = S.Month
        anno = S.Year
        ' Only invoices with an empty Numerazione are matched. Counting first lets a missing
        ' invoice show a message instead of failing on the ID read.
        strISCR3 = "SELECT count(*) FROM FattureR WHERE Numero=@numero AND Anno=@anno AND Numerazione=''"
        cmd3 = New MySqlCommand(strISCR3, objConnection)
        cmd3.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cmd3.Parameters.AddWithValue("@anno", ComboBox1.Text)
        rs3 = cmd3.ExecuteReader
        rs3.Read()
        Dim verifica As Object = rs3.Item(0)
        rs3.Close()
        ' verifica is an Object holding the count, so the comparison with 0 is made at run time.
        If verifica > 0 Then
            ' When more than one row matches, only the ID of the first row read is used for the
            ' deletes below.
            strISCR3 = "SELECT ID FROM FattureR WHERE Numero=@numero AND Anno=@anno AND Numerazione=''"
            cmd3 = New MySqlCommand(strISCR3, objConnection)
            cmd3.Parameters.AddWithValue("@numero", ComboBox7.Text)
            cmd3.Parameters.AddWithValue("@anno", ComboBox1.Text)
            rs3 = cmd3.ExecuteReader
            rs3.Read()
            Dim ID As Integer = rs3.Item(0)
            rs3.Close()
            Dim cmd22 As MySqlCommand
            Dim dtr22 As MySqlDataAdapter
            ' ID is an Integer, so joining it into the text yields a plain number in the SQL. The
            ' lines are deleted before the FattureR row they point to through Fattura.
            strISCR3 = "DELETE FROM ContenutoFatturaR WHERE Fattura=" & ID & ""
            cmd22 = New MySqlCommand(strISCR3, objConnection)
            dtr22 = cmd22.ExecuteScalar
            Dim cmd23 As MySqlCommand
            Dim dtr23 As MySqlDataAdapter
            strISCR3 = "DELETE FROM FattureR WHERE ID=" & ID & ""
            cmd23 = New MySqlCommand(strISCR3, objConnection)
            dtr23 = cmd23.ExecuteScalar
            ' The document's client, header and VAT rates go with it.
            For Each tabella As String In {"ClienteFatturaR WHERE Fattura", "IntestazioneFatturaR WHERE Fattura", "IvaFattureR WHERE IDFattura"}
                ' Each table name carries its own key column, so the text becomes, for example,
                ' "DELETE FROM IvaFattureR WHERE IDFattura=@p0", with ID passed as the argument.
                Principale.EseguiFatture(objConnection, "DELETE FROM " & tabella & "=@p0", ID)
            Next
            'ELIMINAZIONE NEL DATABASE
            If objConnection.State = Data.ConnectionState.Open Then objConnection.Close()
            ' fine cancellazione
            'registra operazione effettuata dall'utente
            If objConnection.State = Data.ConnectionState.Closed Then
                ' The log entry is written on the connection reopened here after the deletes
                ' closed it.
                objConnection.Open()
            End If
            ' The user name stored in the log comes from TextBox6 on the Principale form.
            Dim UTENTE As String = Principale.TextBox6.Text
            strISCR3 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) " & _
               "VALUES (@data,@ora,@testo,@utente);"
            Dim cmdISCR3 As New MySqlCommand(strISCR3, objConnection)
            cmdISCR3.Parameters.AddWithValue("@data", Principale.DataMySql(Now.Date, "D"))
            ' Ora is the date text from DataMySql followed by unpadded hour, minute and second, so
            ' 9:05:03 is stored as "9:5:3".
            cmdISCR3.Parameters.AddWithValue("@ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            cmdISCR3.Parameters.AddWithValue("@testo", "Eliminata la Fattura(R) N°" & ComboBox7.Text & " del " & ComboBox1.Text)
            cmdISCR3.Parameters.AddWithValue("@utente", UTENTE)
            Dim dtrISCR3 As MySqlDataAdapter = cmdISCR3.ExecuteScalar
            If objConnection.State = Data.ConnectionState.Open Then objConnection.Close()
            ' The steps run one after another, so an error after the first DELETE leaves the
            ' earlier deletions in place, skips the log entry and shows the error message instead
            ' of this one.
            MsgBox("Fattura eliminata")
        Else
            ' Reached when the count is 0, that is, no invoice with this number and year and an
            ' empty Numerazione exists.
            MsgBox("Nessun dato da eliminare", MsgBoxStyle.Exclamation)
        End If
        Exit Sub
Err_Comando:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim ErrMsg(0 To 17) As String
            ErrMsg(0) = Date.Now.Day.ToString : ErrMsg(1) = "/" : ErrMsg(2) = Date.Now.Month.ToString : ErrMsg(3) = "/" : ErrMsg(4) = Date.Now.Year.ToString : ErrMsg(5) = " Ora:" : ErrMsg(6) = Date.Now.Hour : ErrMsg(7) = ":" : ErrMsg(8) = Date.Now.Minute : ErrMsg(9) = " - Error Number: " : ErrMsg(10) = Err.Number : ErrMsg(11) = " Line:" : ErrMsg(12) = Err.Erl : ErrMsg(13) = " in Form " : ErrMsg(14) = Me.Name.ToString : ErrMsg(15) = " - Descrizione Tecnica: " : ErrMsg(16) = Err.Description : ErrMsg(17) = vbNewLine
            System.IO.File.AppendAllText(path, String.Concat(ErrMsg))
            Exit Sub
        End If
    End Sub
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Only digits, backspace (code 8) and comma (code 44) reach the box, matching the comma
        ' decimal format used for amounts such as "0,00".
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    Private Sub TextBox15_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' A click on the default "0,00" clears it so the user can type a value without deleting
        ' the placeholder.
        If TextBox15.Text = "0,00" Then TextBox15.Text = ""
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    Private Sub TextBox16_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then TextBox16.Text = ""
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    Private Sub TextBox17_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then TextBox17.Text = ""
    End Sub
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Typing is blocked, so the year can only be chosen from the list.
        e.Handled = True
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' A real year enables the month combo, reloads the months, clears the invoice number and
        ' the whole invoice on screen. "Nessuna fattura registrata" disables the month, number and
        ' customer combos. "Selezionare un Anno." changes nothing.
        If Not ComboBox1.Text = "Selezionare un Anno." And Not ComboBox1.Text = "Nessuna fattura registrata" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        ElseIf ComboBox1.Text = "Nessuna fattura registrata" Then
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
            ComboBox8.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the month combo for the chosen year in two steps: a count of the distinct months, then
    ''' a read of exactly that many rows.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo Err_Comando
        Dim num As Integer
        Dim strISCR3 As String
        Dim cmd3 As MySqlCommand
        Dim rs3 As MySqlDataReader
        Dim cmd2 As New MySqlCommand : If objConnection.State = Data.ConnectionState.Closed Then objConnection.Open()
        cmd2.Connection = objConnection
        strISCR3 = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=@anno AND Numerazione='') as T1"
        cmd3 = New MySqlCommand(strISCR3, objConnection)
        cmd3.Parameters.AddWithValue("@anno", ComboBox1.Text)
        rs3 = cmd3.ExecuteReader
        rs3.Read()
        num = rs3.Item(0)
        rs3.Close()
        ' Cleared before filling so that choosing another year does not add its months to those of
        ' the previous one.
        ComboBox9.Items.Clear()
        If Not num = 0 Then
            strISCR3 = "SELECT Mese FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=@anno AND Numerazione='') as T1"
            Dim cmd32 As New MySqlCommand(strISCR3, objConnection)
            cmd32.Parameters.AddWithValue("@anno", ComboBox1.Text)
            Dim rs32 As MySqlDataReader = cmd32.ExecuteReader
            Dim x As Integer
            ' The loop reads as many rows as the first query counted, so if the second query
            ' returns fewer rows, Read fails to advance and reading Item raises an error handled
            ' below.
            For x = 0 To num - 1
                rs32.Read()
                ComboBox9.Items.Add(rs32.Item(0))
            Next
            rs32.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' With no months the combo shows a message as its text and stays disabled, so no
            ' invoice can be chosen for that year.
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = Data.ConnectionState.Open Then objConnection.Close()
        Exit Sub
Err_Comando:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim ErrMsg(0 To 17) As String
            ErrMsg(0) = Date.Now.Day.ToString : ErrMsg(1) = "/" : ErrMsg(2) = Date.Now.Month.ToString : ErrMsg(3) = "/" : ErrMsg(4) = Date.Now.Year.ToString : ErrMsg(5) = " Ora:" : ErrMsg(6) = Date.Now.Hour : ErrMsg(7) = ":" : ErrMsg(8) = Date.Now.Minute : ErrMsg(9) = " - Error Number: " : ErrMsg(10) = Err.Number : ErrMsg(11) = " Line:" : ErrMsg(12) = Err.Erl : ErrMsg(13) = " in Form " : ErrMsg(14) = Me.Name.ToString : ErrMsg(15) = " - Descrizione Tecnica: " : ErrMsg(16) = Err.Description : ErrMsg(17) = vbNewLine
            System.IO.File.AppendAllText(path, String.Concat(ErrMsg))
            Exit Sub
        End If
    End Sub
End Class
