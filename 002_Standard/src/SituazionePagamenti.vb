' Lists, adds, edits, deletes and marks as done the payment entries of one client, which are rows
' of the Scadenzario table whose Campo2 is 'Rata' or 'Acconto'. On load the client ID and names
' come from the SchedaCliente form, and riempilista fills DataGridView4 from the database.
' Clicking a row copies its values into the edit controls and turns Button2 green ("Modifica");
' Button1 turns it yellow ("Salva"). Button2_Click reads that colour to choose between salvanuovo
' (insert) and modifica (update). Each write is followed by a text row in Operazioni, and the
' shared objConnection is opened if closed and closed again after each operation.
Imports System.IO

Public Class SituazionePagamenti
    ''' <summary>
    ''' Built once, when the form is created, from the database path in Principale.TextBox5, so
    ''' later changes to that box do not affect this form. Every method checks State before calling
    ''' Open, because opening an already open connection raises an error.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Numeric key of the client, used to filter the list and written into each inserted row.
    ''' </summary>
    Private IDCliente As Integer
    Private Sub SituazionePagamenti_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Int converts the text and drops any fraction. Non-numeric text raises an error here, and
        ' Load has no handler for it.
        IDCliente = Int(SchedaCliente.TextBox35.Text)
        TextBox1.Text = SchedaCliente.TextBox1.Text
        TextBox2.Text = SchedaCliente.TextBox2.Text
        Dim NomeCliente As String = TextBox1.Text & " " & TextBox2.Text
        NomeCliente = NomeCliente.Replace("'", "''")
        riempicombo()
        riempilista()
    End Sub

    Private Sub riempicombo()
        ' The item texts must match the Campo2 values filtered in riempilista and compared in
        ' Button2_Click. Index 0 ("Rata") is the default here, in Button1 and in Button4.
        ComboBox1.Items.Add("Rata")
        ComboBox1.Items.Add("Acconto")
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub riempilista()
        ' Button6 stays disabled after each reload until CellClick finds a row that is not done.
        DataGridView4.Rows.Clear()
        Button6.Enabled = False
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL As String
        Dim cmd As OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        Dim Record As Integer
        ' Counts first so the grid can be sized in one step. The filter must stay identical to the
        ' second query so that the count matches the rows read.
        SQL = "SELECT count(*) " & _
                "FROM Scadenzario " & _
                "WHERE Cliente=" & IDCliente & " AND (Campo2='Rata' OR Campo2='Acconto')"
        cmd = New OleDb.OleDbCommand(SQL, objConnection)
        dr = cmd.ExecuteReader()
        dr.Read()
        Record = dr(0) 'populate Record with the record count.
        dr.Close()
        If Record > 0 Then
            ' Adds Record empty rows at once. For example, 3 entries give rows 0 to 2, which the
            ' loop then fills by index.
            DataGridView4.Rows.Add(Record)
            SQL = "SELECT * " & _
            "FROM Scadenzario " & _
            "WHERE Cliente=" & IDCliente & "  AND (Campo2='Rata' OR Campo2='Acconto') " & _
            "ORDER BY Data DESC"
            Dim cmd2 As New OleDb.OleDbCommand(SQL, objConnection)
            Dim dr2 As OleDb.OleDbDataReader = cmd2.ExecuteReader()
            Dim start As Integer = 0
            Dim appoEuro As String
            Try
            ' Reads exactly Record rows. Any extra rows from the second query are ignored, and
            ' fewer rows would make a read on an empty reader fail inside the Try.
            For i = start To Record - 1
                dr2.Read()
                ' Cell 0 holds the value that elimina, modifica, fatto and CellClick later use as
                ' the row ID.
                DataGridView4.Rows(i).Cells(0).Value = dr2(0)
                DataGridView4.Rows(i).Cells(1).Value = dr2(4)
                Dim appo As Date = dr2(1)
                ' Cell 3 takes ordinal 1 and cell 2 takes ordinal 10, both as day/month/year
                ' without padding (5 March 2024 becomes "5/3/2024"). CellClick assigns cell 2 to
                ' DateTimePicker1 and cell 3 to DateTimePicker2, which the save routines write to
                ' Datainserimento and Data. Assigning the text back to a picker relies on implicit
                ' string-to-Date conversion under the current culture.
                DataGridView4.Rows(i).Cells(3).Value = appo.Date.Day & "/" & appo.Date.Month & "/" & appo.Date.Year
                appo = dr2(10)
                DataGridView4.Rows(i).Cells(2).Value = appo.Date.Day & "/" & appo.Date.Month & "/" & appo.Date.Year
                ' Joins the four note columns back into one text, the reverse of the 250-character
                ' split in salvanuovo and modifica.
                appoEuro = dr2(6).ToString + dr2(7).ToString + dr2(8).ToString + dr2(9).ToString
                DataGridView4.Rows(i).Cells(4).Value = appoEuro
                ' 'S' at ordinal 11 marks a done entry and colours the row green; any other value
                ' colours it red. CellClick reads the same ordinal to set CheckBox2.
                If dr2(11).ToString = "S" Then
                    For ii = 0 To 4
                        DataGridView4(ii, i).Style.ForeColor = Color.Green
                    Next
                Else
                    For ii = 0 To 4
                        DataGridView4(ii, i).Style.ForeColor = Color.Red
                    Next
                End If
            Next
            Finally
                ' The Finally closes the reader and the connection even if filling the grid
                ' throws. The check after End If covers the case with no rows.
                dr2.Close()
                objConnection.Close()
            End Try
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub


    Private Sub ComboBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Swallows every typed key, so the kind can only be picked from the list.
        e.Handled = True
    End Sub
   
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        
    End Sub

    Private Sub DataGridView4_CellContentClick(sender As Object, e As DataGridViewCellEventArgs)
        
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' Re-runs the same query; riempilista does not read CheckBox1.
        riempilista()
    End Sub
   
    Private Sub aggiornacheckscheda()
        'aggiorna eventuale check scheda cliente se aperta
        If SchedaCliente.Visible Then
            ' Setting the box to False and then True raises CheckedChanged on
            ' SchedaCliente.CheckBox7 even when it was already checked, and the box always ends
            ' checked.
            SchedaCliente.CheckBox7.Checked = False
            SchedaCliente.CheckBox7.Checked = True
        End If
    End Sub

    Private Sub DataGridView4_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView4.MouseClick
        ' Any error, such as a Nothing CurrentRow or a null cell, jumps to errore2, which shows a
        ' message and appends a line to Error.log in the startup folder.
        On Error GoTo errore2
        If e.Button = MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ComboBox1.SelectedItem = (DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value.ToString)
            DateTimePicker1.Value = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(2).Value
            DateTimePicker2.Value = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
            TextBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(4).Value.ToString
            ' Puts the form in update mode: the green colour is what Button2_Click checks.
            abilitacampi()
            Button2.Enabled = True
            Button2.Text = "Modifica"
            Button2.BackColor = Color.Green
            Button3.Enabled = True
        End If
        Exit Sub
errore2:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            ' The line holds the day/month/year, the hour:minute, the error number, the form name
            ' and the description.
            File.AppendAllText(FILE_NAME, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    Private Sub salvanuovo()
        On Error GoTo Err
        Dim cmd As OleDb.OleDbCommand
        Dim myDa As OleDb.OleDbDataAdapter
        Dim Sql As String
        Dim Fatto As String = "N"
        Dim NoteSplit(3) As String
        NoteSplit(0) = ""
        NoteSplit(1) = ""
        NoteSplit(2) = ""
        NoteSplit(3) = ""
        Dim i As Integer
        Dim IDContatto As Object
        Dim datadacont As Object
        Dim Login As String
        i = 0

        ' Splits TextBox9 into 250-character slots for Nota1 to Nota4. For example, 600 characters
        ' give 250, 250 and 100, and the fourth slot stays "". Exactly 250 characters go into one
        ' slot, an empty text gives "", and characters past 1000 are dropped.
        For i = 0 To 3 Step 1
            If (TextBox9.Text.Length - 250 * i) > 250 Then
                NoteSplit(i) = TextBox9.Text.Substring(250 * i, 250)
            Else
                NoteSplit(i) = TextBox9.Text.Substring(250 * i, (TextBox9.Text.Length) - (250 * i))
                Exit For
            End If
        Next
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim mydate As Date = DateTimePicker1.Value
        Dim appodatacontatto As Date
        appodatacontatto = mydate.Date
        ' Uses month/day/year because Jet reads #...# date literals in that order. For example, 5
        ' March 2024 becomes #3/5/2024#.
        datadacont = appodatacontatto.Month & "/" & appodatacontatto.Day & "/" & appodatacontatto.Year
        IDContatto = "9"
        ' Takes the Nome from the first row the reader returns and stores it in Campo1.
        Sql = "SELECT Nome FROM Utente2 WHERE 1"
        Dim cmd2 As New OleDb.OleDbCommand(Sql, objConnection)
        Dim dr As OleDb.OleDbDataReader = cmd2.ExecuteReader()
        dr.Read()
        Login = dr(0)
        dr.Close()
        Dim CheckdataFine As Object
        mydate = DateTimePicker2.Value
        Dim appodatafine As Date
        appodatafine = mydate.Date
        CheckdataFine = appodatafine.Month & "/" & appodatafine.Day & "/" & appodatafine.Year
        ' OleDb binds ? placeholders by position, not by name. The AddWithValue calls must stay in
        ' the order Campo1, Campo2, Nota1 to Nota4, Campo4. New rows get Fatto 'N', so they show
        ' red.
        Sql = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente,Fatto) VALUES (#" & CheckdataFine & "#," & IDContatto & ",?,?,'',?,?,?,?,#" & datadacont & "#,?,'Riscossione',''," & IDCliente & ",'" & Fatto & "')"
        cmd = New OleDb.OleDbCommand(Sql, objConnection)
        cmd.Parameters.AddWithValue("@Campo1", Login)
        cmd.Parameters.AddWithValue("@Campo2", ComboBox1.Text)
        cmd.Parameters.AddWithValue("@Nota1", NoteSplit(0))
        cmd.Parameters.AddWithValue("@Nota2", NoteSplit(1))
        cmd.Parameters.AddWithValue("@Nota3", NoteSplit(2))
        cmd.Parameters.AddWithValue("@Nota4", NoteSplit(3))
        cmd.Parameters.AddWithValue("@Campo4", TextBox1.Text & " " & TextBox2.Text)
        myDa = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Utente As String
        Utente = Principale.TextBox6.Text
        Utente = Utente.Replace("'", "''")
        ' Quotes in the names are doubled inside the text boxes so the names can sit inside a SQL
        ' string literal. The Replace calls after the insert restore them, but an error before
        ' that point jumps to Err and leaves the quotes doubled.
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        ' Ora is hour:minute without padding, so 9:05 is stored as "9:5".
        Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Inserimento " & ComboBox1.Text.Replace("'", "''") & " del cliente: " & TextBox1.Text & " " & TextBox2.Text & "','" & Utente & "');"
        cmd = New OleDb.OleDbCommand(Sql, objConnection)
        myDa = cmd.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If ComboBox1.Text = "Acconto" Then
            MsgBox("L'acconto è stato inserito.")
        Else
            MsgBox("La rata è stata inserita.")
        End If
' No Exit Sub comes before this label, so the success path falls through here. Err.Number is 0 on
' that path, and the block is skipped.
Err: 
        If Err.Number <> 0 Then
            ' Closes the connection before reporting. Errors are handled inside this routine, so
            ' Button2_Click continues normally after a failed insert.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(FILE_NAME, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    Private Sub modifica()
        On Error GoTo Err
        Dim cmd As OleDb.OleDbCommand
        Dim Sql As String
        Dim myDa As OleDb.OleDbDataAdapter
        Dim Rowid As Integer
        Dim Fatto As String = "N"
        Dim IDContatto As Object
        Dim DataDaContatt As Object
        ' CheckBox2 is shown only for rows that are already done. Unchecking it saves the row back
        ' as 'N', and checking it keeps 'S'.
        If CheckBox2.Checked Then
            Fatto = "S"
        End If
        Dim DataDaFatto As Object
        Dim i As Integer
        Dim NoteSplit(3) As String
        Dim Login As String
        NoteSplit(0) = ""
        NoteSplit(1) = ""
        NoteSplit(2) = ""
        NoteSplit(3) = ""
        i = 0
        Dim dr As OleDb.OleDbDataReader
        For i = 0 To 3 Step 1
            If (TextBox9.Text.Length - 250 * i) > 250 Then
                NoteSplit(i) = TextBox9.Text.Substring(250 * i, 250)
            Else
                NoteSplit(i) = TextBox9.Text.Substring(250 * i, (TextBox9.Text.Length) - (250 * i))
                Exit For
            End If
        Next
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim mydate As Date


        mydate = DateTimePicker1.Value
        Dim appodatacontatto As Date
        appodatacontatto = mydate.Date
        DataDaContatt = appodatacontatto.Month & "/" & appodatacontatto.Day & "/" & appodatacontatto.Year

        mydate = DateTimePicker2.Value
        Dim appodatafine As Date
        appodatafine = mydate.Date
        DataDaFatto = appodatafine.Month & "/" & appodatafine.Day & "/" & appodatafine.Year

        ' Uses the grid's current row, so the row must be selected before Button2 is pressed.
        Rowid = Int(DataGridView4.CurrentRow.Cells(0).Value.ToString)
        Sql = "SELECT Nome FROM Utente2 WHERE 1"
        Dim cmd2 As New OleDb.OleDbCommand(Sql, objConnection)
        dr = cmd2.ExecuteReader()
        dr.Read()
        Login = dr(0)
        dr.Close()
        Sql = "UPDATE Scadenzario SET "
        ' Placeholder order is Campo1, Campo2, Nota1 to Nota4, Campo4, matching the AddWithValue
        ' calls below. DataFatto is left unchanged.
        Sql = Sql & "Data=#" & DataDaFatto & "#," & "Campo1=?," & "Campo2=?,"
        Sql = Sql & "Nota1=?,Nota2=?,Nota3=?,Nota4=?,Datainserimento=#" & DataDaContatt & "#,"
        Sql = Sql & "Campo4=?,FATTO='" & Fatto & "' WHERE ID=" & Rowid
        cmd = New OleDb.OleDbCommand(Sql, objConnection)
        cmd.Parameters.AddWithValue("@Campo1", Login)
        cmd.Parameters.AddWithValue("@Campo2", ComboBox1.Text)
        cmd.Parameters.AddWithValue("@Nota1", NoteSplit(0))
        cmd.Parameters.AddWithValue("@Nota2", NoteSplit(1))
        cmd.Parameters.AddWithValue("@Nota3", NoteSplit(2))
        cmd.Parameters.AddWithValue("@Nota4", NoteSplit(3))
        cmd.Parameters.AddWithValue("@Campo4", TextBox1.Text & " " & TextBox2.Text)
        myDa = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Utente As String
        Utente = Principale.TextBox6.Text
        Utente = Utente.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificato elemento " & ComboBox1.Text.Replace("'", "''") & "  Cliente: " & TextBox1.Text & " " & TextBox2.Text & "','" & Utente & "');"
        cmd = New OleDb.OleDbCommand(Sql, objConnection)
        myDa = cmd.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("La scadenza è stata modificata.")
        Exit Sub
Err: If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(FILE_NAME, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Colonna As Integer
        Dim Riga As Integer
        Colonna = DataGridView4.CurrentCellAddress.X
        Riga = DataGridView4.CurrentCellAddress.Y
        If MsgBox("Eliminare l'elemento " & Me.ComboBox1.Text & " selezionato?", vbYesNo) = vbYes Then
            ' elimina must run before riempilista, because the reload clears the grid and
            ' CurrentRow would no longer point to the chosen entry.
            elimina()
            riempilista()
            cancella()
            Button1.Enabled = True
            Button2.Enabled = False
            Button3.Enabled = False
        End If
        ' Runs whether or not the deletion was confirmed.
        aggiornacheckscheda()
    End Sub

    Private Sub elimina()
        On Error GoTo Err
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As OleDb.OleDbCommand
        Dim Sql As String
        Dim myDa As OleDb.OleDbDataAdapter
        Dim Rowid As Integer
        ' The ID comes from hidden-in-plain-sight cell 0 of the selected row, as filled by
        ' riempilista.
        Rowid = Int(DataGridView4.CurrentRow.Cells(0).Value.ToString)
        Sql = "DELETE FROM Scadenzario WHERE ID=" & Rowid
        cmd = New OleDb.OleDbCommand(Sql, objConnection)
        myDa = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Utente As String
        Utente = Principale.TextBox6.Text
        Utente = Utente.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        ' Unlike the other log texts, this one records only the kind of entry, without the client
        ' name.
        Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Eliminato elemento " & ComboBox1.Text.Replace("'", "''") & "','" & Utente & "');"
        cmd = New OleDb.OleDbCommand(Sql, objConnection)
        myDa = cmd.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("L'elemento " & Me.ComboBox1.Text & " è stato eliminato.")
        Exit Sub
Err: If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(FILE_NAME, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        cancella()
    End Sub

    Private Sub nuovo()
        abilitacampi()
        TextBox9.Focus()
        Button2.Enabled = True
        ' Yellow is the flag Button2_Click uses to choose an insert over an update.
        Button2.BackColor = Color.Yellow
        Button2.Text = "Salva"
    End Sub

    ''' <summary>
    ''' Resets both pickers to today, empties the note and disables Button2 and Button3, which
    ''' leaves no pending insert or update.
    ''' </summary>
    Private Sub cancella()
        ComboBox1.Enabled = False
        DateTimePicker1.Value = Date.Now.Date
        DateTimePicker2.Value = Date.Now.Date
        TextBox9.Text = ""
        Button2.Enabled = False
        Button3.Enabled = False
    End Sub

    Private Sub abilitacampi()
        TextBox9.Enabled = True
        ComboBox1.Enabled = True
        DateTimePicker1.Enabled = True
        DateTimePicker2.Enabled = True
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        cancella()
        ' The order matters: clearing comes first, then nuovo enables the fields in insert mode.
        nuovo()
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Yellow means insert mode, set by nuovo. Green, set by a row click, means update mode.
        If Button2.BackColor = Color.Yellow Then
            salvanuovo()
            If ComboBox1.Text = "Rata" Then
                If MsgBox("Inserire un'altra rata?", vbYesNo) = vbYes Then
                    ' nuovo does not clear the note or the dates, so the next instalment starts
                    ' prefilled with the values just saved.
                    nuovo()
                Else
                    cancella()
                    Button1.Enabled = True
                    Button2.Enabled = False
                    Button3.Enabled = False
                End If
            Else
                cancella()
                Button1.Enabled = True
                Button2.Enabled = False
                Button3.Enabled = False
            End If
        Else
            modifica()
            cancella()
            Button1.Enabled = True
        End If
        ' Every path reloads the grid and then refreshes SchedaCliente, so the colours and the
        ' client form reflect the write.
        riempilista()
        aggiornacheckscheda()
    End Sub

    Private Sub DataGridView4_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellClick
        On Error GoTo Err
        ' Loads the edit fields the same way as the MouseClick handler, then reads the record
        ' again by ID to show its done state.
        ComboBox1.SelectedItem = (DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value.ToString)
        DateTimePicker1.Value = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(2).Value
        DateTimePicker2.Value = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
        TextBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(4).Value.ToString
        abilitacampi()
        Button2.Enabled = True
        Button2.Text = "Modifica"
        Button2.BackColor = Color.Green
        Button3.Enabled = True
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL As String
        Dim cmd2 As OleDb.OleDbCommand
        Dim dr2 As OleDb.OleDbDataReader
        ' Reads the full row for the selected ID. Read assumes the row still exists; otherwise the
        ' ordinal access fails and jumps to Err.
        SQL = "SELECT * FROM Scadenzario WHERE ID =" & DataGridView4.CurrentRow.Cells(0).Value
        cmd2 = New OleDb.OleDbCommand(SQL, objConnection)
        dr2 = cmd2.ExecuteReader()
        dr2.Read()
        ' A done row shows CheckBox2 checked and the date at ordinal 12 in TextBox5, and hides
        ' Button6. An open row hides those controls and offers Button6 to mark it done.
        If dr2(11).ToString = "S" Then
            CheckBox2.Visible = True
            CheckBox2.Enabled = True
            TextBox5.Visible = True
            Button6.Visible = False
            CheckBox2.Checked = True
            Dim appo As Date = dr2(12)
            TextBox5.Text = appo.Date
        Else
            CheckBox2.Visible = False
            TextBox5.Visible = False
            Button6.Visible = True
            Button6.Enabled = True
            CheckBox2.Checked = False
            TextBox5.Text = ""
        End If
        dr2.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
Err: If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(FILE_NAME, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    Private Sub DataGridView4_CellContentClick_1(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' fatto marks the row done, then the reload turns it green and disables Button6 again.
        fatto()
        riempilista()
        aggiornacheckscheda()
    End Sub

    Private Sub fatto()
        On Error GoTo Err
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cmd As OleDb.OleDbCommand
        Dim Sql As String
        Dim myDa As OleDb.OleDbDataAdapter
        Dim DataInizioFatto As Object
        ' Today's date in month/day/year order for the Jet literal, written as DataFatto together
        ' with Fatto 'S'.
        DataInizioFatto = Date.Today.Month & "/" & Date.Today.Day & "/" & Date.Today.Year
        Dim Rowid As Integer
        Rowid = Int(DataGridView4.CurrentRow.Cells(0).Value.ToString)
        Sql = "UPDATE Scadenzario SET Fatto=" & "'S',DataFatto=#" & DataInizioFatto & "# WHERE ID=" & Rowid
        cmd = New OleDb.OleDbCommand(Sql, objConnection)
        myDa = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Utente As String
        Utente = Principale.TextBox6.Text
        Utente = Utente.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Segnato come FATTO : " & ComboBox1.Text.Replace("'", "''") & " del cliente: " & TextBox1.Text & " " & TextBox2.Text & "','" & Utente & "');"
        cmd = New OleDb.OleDbCommand(Sql, objConnection)
        myDa = cmd.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("La scadenza è stata segnata come fatta.")
        Exit Sub
Err: If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(FILE_NAME, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Reloads from the database and returns the form to its idle state with "Rata" selected.
        riempilista()
        cancella()
        ComboBox1.SelectedIndex = 0
        Button1.Enabled = True
        Button2.Enabled = False
        Button3.Enabled = False
    End Sub
End Class
