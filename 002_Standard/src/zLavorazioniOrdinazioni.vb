' Keeps a customer's Lavorazione and Ordinazione entries in the MySQL Scadenzario table: it lists
' them, lets the user add, edit or delete one, and writes an audit row to Operazioni after each
' change. On load the customer key and name are copied from zSchedaCliente and the grid is filled.
' Clicking a row copies it into the edit fields and switches Button2 to edit mode. Button2's back
' colour is the shared state that tells Button2_Click whether to insert (yellow) or update
' (green). Each database step opens the shared MySQL connection if it is closed and closes it
' afterwards, while the Access connection only supplies the name stored in Campo1.
Imports MySql.Data.MySqlClient
Imports System.IO
Public Class zLavorazioniOrdinazioni
    ''' <summary>
    ''' Access connection built from the file path in Principale.TextBox5; here it is only passed to
    ''' LeggiValore to fetch the name written into Campo1.
    ''' </summary>
    Dim objConnectionLOC As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' MySQL connection shared by every query in the form. Methods open it only when it is closed
    ''' and close it when done, so its state carries over from one method to the next.
    ''' </summary>
    Private objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Customer key taken from zSchedaCliente on load; it filters every Scadenzario query and is
    ''' written into the Cliente column of new rows.
    ''' </summary>
    Dim IDCliente As Integer

    Private Sub zLavorazioniOrdinazioni_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Int converts the text to a number and drops any fraction; text that is not numeric
        ' raises an exception here, before the grid is filled.
        IDCliente = Int(zSchedaCliente.TextBox35.Text)
        TextBox1.Text = zSchedaCliente.TextBox1.Text
        TextBox2.Text = zSchedaCliente.TextBox2.Text
        Dim inCliente As String = TextBox1.Text & " " & TextBox2.Text
        inCliente = inCliente.Replace("'", "''")

        riempicombo()
        riempilista()

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch. A count query sizes the grid, then a second query, ordered
    ''' newest Data first, fills row r1 from the r1-th record. Cells map as 0 = record column 0 (the
    ''' ID later used by modifica and elimina), 1 = column 4 (the type shown in ComboBox1), 2 =
    ''' column 10 and 3 = column 1 as dates, 4 = columns 6 to 9 joined into one note.
    ''' </summary>
    Private Sub riempilista()
        DataGridView4.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Only rows whose Campo2 is Lavorazione or Ordinazione are counted; the second query must
        ' keep the same filter, since this count decides how many records are read.
        Dim strSQL As String = "SELECT count(*) FROM Scadenzario WHERE Cliente=" & IDCliente & " AND (Campo2='Lavorazione' OR Campo2='Ordinazione')"
        Dim command As MySqlCommand
        Dim reader As MySqlDataReader
        Dim a3 As Date
        Dim a2 As Date
        Dim x As Integer
        command = New MySqlCommand(strSQL, objConnection)
        reader = command.ExecuteReader
        reader.Read()
        x = CInt(reader(0))
        reader.Close()

        If x > 0 Then

            ' Adds all x rows at once; with x = 0 this block is skipped and the grid stays empty.
            DataGridView4.Rows.Add(x)
            strSQL = "SELECT * FROM Scadenzario WHERE Cliente=" & IDCliente & "  AND (Campo2='Lavorazione' OR Campo2='Ordinazione') ORDER BY Data DESC"
            Dim command2 As New MySqlCommand(strSQL, objConnection)
            Dim reader2 As MySqlDataReader = command2.ExecuteReader

            For r1 = 0 To x - 1

                reader2.Read()
                DataGridView4.Rows(r1).Cells(0).Value = reader2(0)
                DataGridView4.Rows(r1).Cells(1).Value = reader2(4)
                a2 = reader2(1)
                ' The date is written as day/month/year without zero padding, e.g. day 5 of month
                ' 3 gives 5/3/ followed by the year; the mouse click handler converts this text
                ' back into DateTimePicker2.
                DataGridView4.Rows(r1).Cells(3).Value = a2.Date.Day & "/" & a2.Date.Month & "/" & a2.Date.Year
                a3 = reader2(10)
                ' Same format for column 10, which the mouse click handler loads into
                ' DateTimePicker1.
                DataGridView4.Rows(r1).Cells(2).Value = a3.Date.Day & "/" & a3.Date.Month & "/" & a3.Date.Year
                ' The note was saved split over four columns of up to 250 characters each;
                ' concatenating them restores the full text, and empty parts add nothing.
                DataGridView4.Rows(r1).Cells(4).Value = reader2(6).ToString & reader2(7).ToString & reader2(8).ToString & reader2(9).ToString

                ' An S in column 11 colours all five cells green; any other value, including an
                ' empty one, colours them red.
                If reader2(11).ToString = "S" Then
                    For r2 = 0 To 4
                        DataGridView4(r2, r1).Style.ForeColor = Color.Green
                    Next

                Else
                    For r2 = 0 To 4
                        DataGridView4(r2, r1).Style.ForeColor = Color.Red
                    Next
                End If


            Next r1
            reader2.Close()


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If



    End Sub
    ''' <summary>
    ''' Fills the type list with the two values the grid query filters on and preselects
    ''' Lavorazione.
    ''' </summary>
    Private Sub riempicombo()
        ComboBox1.Items.Add("Lavorazione")
        ComboBox1.Items.Add("Ordinazione")
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged

    End Sub

    Private Sub DateTimePicker2_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker2.ValueChanged

    End Sub

    ''' <summary>
    ''' Clears the fields before entering insert mode, so values from a previously clicked row are
    ''' not saved as a new entry.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        cancella()
        nuovo()
    End Sub

    ''' <summary>
    ''' Enters insert mode. The yellow back colour is what Button2_Click checks to call salvanuovo
    ''' instead of modifica, so the colour and the text must change together.
    ''' </summary>
    Private Sub nuovo()
        abilitacampi()
        TextBox9.Focus()

        Button2.Enabled = True
        Button2.BackColor = Color.Yellow
        Button2.Text = "Salva"

    End Sub

    Private Sub abilitacampi()
        TextBox9.Enabled = True
        ComboBox1.Enabled = True
        DateTimePicker1.Enabled = True
        DateTimePicker2.Enabled = True
    End Sub

    Private Sub DataGridView4_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' A left click on a non-empty grid copies the current row back into the edit fields, switches
    ''' Button2 to edit mode (green) and enables Button3 for deletion. Any error, such as no current
    ''' row or a date cell that cannot be converted, jumps to E1.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo E1
        If e.Button = MouseButtons.Left And DataGridView4.Rows.Count > 0 Then

            ComboBox1.SelectedItem = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value.ToString
            ' Cell 2 goes to DateTimePicker1, which the save methods write to Datainserimento;
            ' cell 3 goes to DateTimePicker2, which they write to Data.
            DateTimePicker1.Value = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(2).Value
            DateTimePicker2.Value = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
            TextBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(4).Value.ToString

            abilitacampi()

            Button2.Enabled = True
            Button2.Text = "Modifica"
            Button2.BackColor = Color.Green
            Button3.Enabled = True

        End If

' Normal completion also falls through to this label; Err.Number is then 0 and nothing happens.
' After an error a message box is shown, and a line with the time, error number, Err.Erl and
' description is appended to Error.log in the application folder.
E1:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(ErrFileName, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & _
                               " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        Else

        End If
    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        cancella()
    End Sub

    ''' <summary>
    ''' Resets the edit fields to empty text and today's date and disables Save and Delete. The form
    ''' then has no mode until Button1 or a row click sets one.
    ''' </summary>
    Private Sub cancella()
        ComboBox1.Text = ""
        DateTimePicker1.Value = Date.Now.Date
        DateTimePicker2.Value = Date.Now.Date
        TextBox9.Text = ""

        Button2.Enabled = False
        Button3.Enabled = False
    End Sub

    ''' <summary>
    ''' The branch depends only on Button2's back colour: yellow from nuovo means insert, any other
    ''' colour (green from a row click) means update. After either branch the grid is reloaded and
    ''' aggiornacheckscheda toggles SchedaCliente's checkbox.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        If Button2.BackColor = Color.Yellow Then
            salvanuovo()
            ' After an insert of type Rata the user may chain another insert; nuovo re-enters
            ' insert mode without clearing the fields. Otherwise the form returns to idle with
            ' only Button1 enabled.
            If ComboBox1.Text = "Rata" Then
                If MsgBox("Inserire un'altra rata?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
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
        End If
        riempilista()
        aggiornacheckscheda()
    End Sub


    ''' <summary>
    ''' Inserts a new Scadenzario row for this customer and then an audit row in Operazioni, each in
    ''' its own open/close cycle of objConnection. Any error jumps to E1, and rows already written
    ''' stay in place.
    ''' </summary>
    Private Sub salvanuovo()
        On Error GoTo E1


        Dim myNote(3) As String
        myNote(0) = ""
        myNote(1) = ""
        myNote(2) = ""
        myNote(3) = ""

        Dim i As Integer = 0

        'dividere il testo
        For i = 0 To 3
            ' Splits TextBox9 into up to four 250-character parts. With 600 characters, parts 0
            ' and 1 take 250 each, part 2 gets the last 100 and the loop exits, leaving part 3
            ' empty. Exactly 250 characters fit in part 0 because the test is strictly greater.
            ' Beyond 1000 characters, part 3 takes characters 750 to 999 and the rest is not
            ' saved; empty text gives four empty parts.
            If TextBox9.Text.Length - (250 * i) > 250 Then
                myNote(i) = TextBox9.Text.Substring(250 * i, 250)
            Else
                myNote(i) = TextBox9.Text.Substring(250 * i, TextBox9.Text.Length - (250 * i))
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim a1 As Date = DateTimePicker1.Value
        Dim per1 As String = Principale.DataMySql(a1.Date, "D")
        ' Orario is written as the literal 9 for every new row, not taken from a picker.
        Dim ora1 As String = "9"

        'INSERT
        ' The station's owner is kept in the Access file, where the users' forms write it.
        Dim strSQL As String = "SELECT Nome FROM Utente2 WHERE 1"
        ' LeggiValore runs this query on the Access connection, and its result becomes Campo1.
        Dim nome As String = LeggiValore(objConnectionLOC, strSQL)

        Dim a2 As Date = DateTimePicker2.Value
        Dim per2 As String = Principale.DataMySql(a2.Date, "D")


        ' Some values are fixed in the SQL text: Campo3 and Campo6 are empty, Campo5 is
        ' Riscossione and Cliente is the numeric IDCliente. The rest are parameters, with Data
        ' taken from DateTimePicker2 and Datainserimento from DateTimePicker1.
        strSQL = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente) VALUES (@Data," & ora1 & ",@Campo1,@Campo2,'',@Nota1,@Nota2,@Nota3,@Nota4,@Datainserimento,@Campo4,'Riscossione',''," & IDCliente & ")"
        Dim command As New MySqlCommand(strSQL, objConnection)
        command.Parameters.AddWithValue("@Data", per2)
        command.Parameters.AddWithValue("@Campo1", nome)
        command.Parameters.AddWithValue("@Campo2", ComboBox1.Text)
        command.Parameters.AddWithValue("@Nota1", myNote(0))
        command.Parameters.AddWithValue("@Nota2", myNote(1))
        command.Parameters.AddWithValue("@Nota3", myNote(2))
        command.Parameters.AddWithValue("@Nota4", myNote(3))
        command.Parameters.AddWithValue("@Datainserimento", per1)
        ' Campo4 stores the two customer text fields joined by a space.
        command.Parameters.AddWithValue("@Campo4", TextBox1.Text & " " & TextBox2.Text)
        Dim dataAdapter1 As MySqlDataAdapter
        ' ExecuteScalar runs the INSERT; an INSERT returns no result set, so the value assigned
        ' here is Nothing.
        dataAdapter1 = command.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'inserimento nella tabella operazioni

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim nomeuser As String = Principale.TextBox6.Text

        ' Data and Ora are built as text from the current time. Ora is the date followed by an
        ' unpadded hour:minute:second, e.g. 9:5:3 at 09:05:03. Testo and Utente (from
        ' Principale.TextBox6) are passed as parameters.
        strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim command1 As New MySqlCommand(strSQL, objConnection)
        command1.Parameters.AddWithValue("@Testo", "Inserimento " & ComboBox1.Text & " del cliente: " & TextBox1.Text & " " & TextBox2.Text)
        command1.Parameters.AddWithValue("@Utente", nomeuser)
        Dim dataAdapter2 As MySqlDataAdapter
        dataAdapter2 = command1.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If ComboBox1.Text = "Acconto" Then
            MsgBox("L'acconto è stato inserito.")
        Else
            MsgBox("La rata è stata inserita.")
        End If

' On error the connection is closed, so the next method's open-if-closed check opens it again; the
' error is then reported and logged as elsewhere.
E1:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(ErrFileName, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & _
                               " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        Else

        End If

    End Sub

    ''' <summary>
    ''' Updates the Scadenzario row whose ID is in cell 0 of the grid's current row, using the same
    ''' note split and field mapping as salvanuovo. Orario, Campo3, Campo5, Campo6 and Cliente keep
    ''' their stored values, and an Operazioni row then records the change.
    ''' </summary>
    Private Sub modifica()
        On Error GoTo E1
        Dim myNote(3) As String
        myNote(0) = ""
        myNote(1) = ""
        myNote(2) = ""
        myNote(3) = ""

        Dim i As Integer = 0

        'dividere il testo
        For i = 0 To 3
            If TextBox9.Text.Length - (250 * i) > 250 Then
                myNote(i) = TextBox9.Text.Substring(250 * i, 250)
            Else
                myNote(i) = TextBox9.Text.Substring(250 * i, TextBox9.Text.Length - (250 * i))
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim a1 As Date = DateTimePicker1.Value
        Dim per1 As String = Principale.DataMySql(a1.Date, "D")


        Dim a2 As Date = DateTimePicker2.Value
        Dim per2 As String = Principale.DataMySql(a2.Date, "D")

        ' The ID comes from the grid's current row at save time, which is the row last clicked.
        ' With no current row this throws, and control goes to E1 before the UPDATE runs.
        Dim myid As Integer = Int(DataGridView4.CurrentRow.Cells(0).Value.ToString)

        Dim strSQL As String

        strSQL = "SELECT Nome FROM Utente2 WHERE 1"
        Dim nome As String = LeggiValore(objConnectionLOC, strSQL)

        strSQL = "UPDATE Scadenzario SET " & "Data=@Data,Campo1=@Campo1,Campo2=@Campo2," & "Nota1=@Nota1,Nota2=@Nota2,Nota3=@Nota3,Nota4=@Nota4,Datainserimento=@Datainserimento," & "Campo4=@Campo4 WHERE ID=" & myid
        Dim command As New MySqlCommand(strSQL, objConnection)
        command.Parameters.AddWithValue("@Data", per2)
        command.Parameters.AddWithValue("@Campo1", nome)
        command.Parameters.AddWithValue("@Campo2", ComboBox1.Text)
        command.Parameters.AddWithValue("@Nota1", myNote(0))
        command.Parameters.AddWithValue("@Nota2", myNote(1))
        command.Parameters.AddWithValue("@Nota3", myNote(2))
        command.Parameters.AddWithValue("@Nota4", myNote(3))
        command.Parameters.AddWithValue("@Datainserimento", per1)
        command.Parameters.AddWithValue("@Campo4", TextBox1.Text & " " & TextBox2.Text)
        Dim dataAdapter1 As MySqlDataAdapter
        dataAdapter1 = command.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'inserimento nella tabella operazioni

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim nomeuser As String = Principale.TextBox6.Text

        strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim command1 As New MySqlCommand(strSQL, objConnection)
        command1.Parameters.AddWithValue("@Testo", "Modificato elemento " & ComboBox1.Text & "  Cliente: " & TextBox1.Text & " " & TextBox2.Text)
        command1.Parameters.AddWithValue("@Utente", nomeuser)
        Dim dataAdapter2 As MySqlDataAdapter
        dataAdapter2 = command1.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("La scadenza è stata modificata.")


E1:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(ErrFileName, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & _
                               " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        Else

        End If

    End Sub


    ''' <summary>
    ''' Asks for confirmation, naming the type shown in ComboBox1; on Yes it deletes, reloads and
    ''' resets the form. aggiornacheckscheda runs whether or not the user confirmed.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim myc As Integer = DataGridView4.CurrentCellAddress.X
        Dim myr As Integer = DataGridView4.CurrentCellAddress.Y

        If MsgBox("Eliminare l'elemento " & ComboBox1.Text & " selezionato?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            elimina()
            riempilista()
            cancella()
            Button1.Enabled = True
            Button2.Enabled = False
            Button3.Enabled = False
        End If
        aggiornacheckscheda()
    End Sub

    ''' <summary>
    ''' Deletes the Scadenzario row whose ID is in cell 0 of the current grid row, then logs the
    ''' deletion in Operazioni, opening and closing the connection around each statement.
    ''' </summary>
    Private Sub elimina()
        On Error GoTo E1
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim myid As Integer = Int(DataGridView4.CurrentRow.Cells(0).Value.ToString)

        Dim strSQL As String = "DELETE FROM Scadenzario WHERE ID=" & myid
        Dim command As New MySqlCommand(strSQL, objConnection)
        Dim dataAdapter1 As MySqlDataAdapter
        dataAdapter1 = command.ExecuteScalar


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'inserimento nella tabella operazioni

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim nomeuser As String = Principale.TextBox6.Text

        strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim command1 As New MySqlCommand(strSQL, objConnection)
        ' The audit text names only the type from ComboBox1. It still holds the clicked row's type
        ' because Button3_Click calls cancella only after elimina.
        command1.Parameters.AddWithValue("@Testo", "Eliminato elemento " & ComboBox1.Text)
        command1.Parameters.AddWithValue("@Utente", nomeuser)
        Dim dataAdapter2 As MySqlDataAdapter
        dataAdapter2 = command1.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("L'elemento " & ComboBox1.Text & " è stato eliminato.")
E1:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(ErrFileName, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & _
                               " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description + vbCrLf)
        Else

        End If

    End Sub

    ''' <summary>
    ''' Reloads the grid on any change of CheckBox1. riempilista reads nothing from the checkbox, so
    ''' the query is the same either way.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged

        riempilista()

    End Sub

    ''' <summary>
    ''' Setting Checked to False and then True makes CheckBox7's CheckedChanged handlers run even
    ''' when it was already checked, since WinForms raises that event only on an actual change.
    ''' Nothing happens while SchedaCliente is hidden.
    ''' </summary>
    Private Sub aggiornacheckscheda()
        If SchedaCliente.Visible = True Then
            SchedaCliente.CheckBox7.Checked = False
            SchedaCliente.CheckBox7.Checked = True
        End If

    End Sub

End Class
