' Loads the day's entries from the Scadenzario table for the date in DateTimePicker1 into
' DataGridView2, fills the edit fields from the selected grid row, and inserts new entries
' followed by a row in Operazioni. Each database method opens the shared objConnection if it is
' closed and closes it when it finishes. RicavaPaziente is the exception: it expects the caller to
' have opened the connection already. Saving runs in a fixed order: Button1_Click validates the
' input and calls salvanuono, then checks salvataggioRiuscito before it reloads the grid and
' clears the fields. TextBoxScadID holds the selected entry's ID, and "0" means no entry is
' selected.
Imports System.Data
Imports System.Windows
Imports System.Data.OleDb
Partial Public Class ScadenzarioG
    Inherits System.Windows.Forms.Form

    ' True once salvanuono has written the new entry.
    Private salvataggioRiuscito As Boolean

    ''' <summary>
    ''' Rebuilds DataGridView2 from scratch. A Count(*) query runs first, and the row loop then
    ''' reads exactly that many records from the ordered query instead of looping on the value Read
    ''' returns.
    ''' </summary>
    Private Sub CaricaScadenzeGiornaliere()
        Dim CmdRicerca As OleDbCommand
        Dim camposcad2 As Integer
        Dim reader As OleDbDataReader
        Dim i As Integer
        Dim ss As Object
        Dim strSql2 As String
        Dim ricercaeffettuta2 As Integer
        Dim Stringascadenza As String

        strSql2 = ""
        DataGridView2.Rows.Clear()
        TextBoxScadID.Text = "0"

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The date goes in as an Access literal in month/day/year order, so day 5 of month 3
        ' becomes #3/5/year#. strSql2 is empty here, so appending it changes nothing.
        ss = "SELECT Count(*) FROM Scadenzario WHERE Data=#" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year & "#" & strSql2
        CmdRicerca = New OleDbCommand(ss, objConnection)
        reader = CmdRicerca.ExecuteReader
        reader.Read()
        camposcad2 = reader.Item(0)
        reader.Close()

        ' Works as a two-state toggle for the row stripes: 1 paints Azure and switches to 2, and 2
        ' paints WhiteSmoke and switches back, so the first row is always Azure.
        ricercaeffettuta2 = 1

        If camposcad2 > 0 Then
            Stringascadenza = ""
            ' Sorting by Orario first puts entries with the same time next to each other, which
            ' the blanking of repeated times below depends on.
            ss = "SELECT * FROM Scadenzario WHERE Data=#" & DateTimePicker1.Value.Month & "/" & DateTimePicker1.Value.Day & "/" & DateTimePicker1.Value.Year & "#" & strSql2 & " ORDER BY Orario,Campo3,Campo6"
            CmdRicerca = New OleDbCommand(ss, objConnection)
            reader = CmdRicerca.ExecuteReader
            For i = 0 To camposcad2 - 1
                reader.Read()
                DataGridView2.Rows.Add(1)
                If ricercaeffettuta2 = 1 Then
                    DataGridView2.Rows(i).DefaultCellStyle.BackColor = Color.Azure
                    ricercaeffettuta2 = 2
                Else
                    DataGridView2.Rows(i).DefaultCellStyle.BackColor = Color.WhiteSmoke
                    ricercaeffettuta2 = 1
                End If
                DataGridView2.Item(0, i).Value = reader.Item(0)
                ' Column 1 shows the time only when it differs from the row above. Rows at 9, 9
                ' and 10 show "9", "" and "10", and the first row always shows its time.
                If i > 0 Then
                    If reader.Item(2).ToString <> Stringascadenza Then
                        DataGridView2.Item(1, i).Value = reader.Item(2)
                        Stringascadenza = reader.Item(2)
                    Else
                        DataGridView2.Item(1, i).Value = ""
                    End If
                Else
                    DataGridView2.Item(1, i).Value = reader.Item(2)
                    Stringascadenza = reader.Item(2)
                End If

                DataGridView2.Item(2, i).Value = reader.Item(5)
                DataGridView2.Item(3, i).Value = reader.Item(15)
                ' Column 4 joins the values at positions 3 and 13 into one "Da: … A: …" range.
                DataGridView2.Item(4, i).Value = "Da: " & reader.Item(3) & " A: " & reader.Item(13)
                ' Runs while this reader is still open on the same connection. An ID of 0 gives an
                ' empty name without any query.
                DataGridView2.Item(5, i).Value = RicavaPaziente(reader.Item(17))
                DataGridView2.Item(6, i).Value = reader.Item(4)
                DataGridView2.Item(7, i).Value = reader.Item(14)
                ' The note is stored in four columns (positions 6–9), and they are joined back
                ' together here in order.
                DataGridView2.Item(8, i).Value = reader.Item(6) & reader.Item(7) & reader.Item(8) & reader.Item(9)

                ' Position 11 sets the row's text colour: "N" gives DarkRed, and any other value
                ' gives Blue.
                If reader(11) = "N" Then
                    DataGridView2.Rows(i).DefaultCellStyle.ForeColor = Color.DarkRed
                Else
                    DataGridView2.Rows(i).DefaultCellStyle.ForeColor = Color.Blue
                End If

            Next
            reader.Close()

        End If

        ' Closes the connection whether or not it was open before this method ran.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Builds "Cognome Nome" from the Anagrafica row, surname first. A record with Nome X and
    ''' Cognome Y gives "Y X". There is no declared return type, so the result is an Object.
    ''' </summary>
    Function RicavaPaziente(ByVal IDCli As Integer)
        Dim CmdRicerca As OleDbCommand
        Dim ss As Object
        Dim RisultatiQuery As OleDbDataReader
        Dim RagioneSociale As String
        If IDCli = 0 Then
            Return ""
        End If
        ss = "SELECT Nome,Cognome FROM Anagrafica WHERE ID=" & IDCli
        CmdRicerca = New OleDbCommand(ss, objConnection)
        RisultatiQuery = CmdRicerca.ExecuteReader
        RisultatiQuery.Read()
        RagioneSociale = RisultatiQuery.Item(1) & " " & RisultatiQuery.Item(0)
        RisultatiQuery.Close()
        Return RagioneSociale
    End Function

    Private Sub svuotalista()
        DataGridView2.Rows.Clear()
    End Sub


    ''' <summary>
    ''' Loads the grid's current entry into the edit controls. Any runtime error jumps to L1, which
    ''' shows a message, appends a line to Error.log in the startup folder, and closes the reader
    ''' and connection.
    ''' </summary>
    Private Sub riempidatiappuntamento()
        On Error GoTo L1
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        TextBoxScadID.Text = DataGridView2.CurrentRow.Cells(0).Value
        If TextBoxScadID.Text = "" Then Exit Sub
        Dim ss As String
        Dim CmdRicerca, commandRicercaRecord As OleDbCommand
        Dim readerScad, readerRicercaRecord As OleDbDataReader
        Dim camporicerca As Integer
        Dim dataAl As Date
        Dim ore As Object
        Dim i As Integer
        ' The existence check comes first, so an ID missing from Scadenzario ends the method
        ' before the full record is read.
        ss = "SELECT Count(*) FROM Scadenzario WHERE ID =" & DataGridView2.CurrentRow.Cells(0).Value
        commandRicercaRecord = New OleDbCommand(ss, objConnection)
        readerRicercaRecord = commandRicercaRecord.ExecuteReader
        readerRicercaRecord.Read()
        camporicerca = readerRicercaRecord.Item(0)
        readerRicercaRecord.Close()
        If camporicerca = 0 Then Exit Sub
        ss = "SELECT * FROM Scadenzario WHERE ID =" & DataGridView2.CurrentRow.Cells(0).Value
        CmdRicerca = New OleDbCommand(ss, objConnection)
        readerScad = CmdRicerca.ExecuteReader
        readerScad.Read()

        ' Position 17 holds the linked client ID. A value other than "0" or empty makes Button9
        ' visible, enables Button10, ticks CheckBox4, and selects the ComboBox5 item whose CLIENTE
        ' entry matches.
        TextBox10.Text = readerScad.Item(17).ToString
        If TextBox10.Text <> "0" And TextBox10.Text <> "" Then
            Button9.Visible = True
            Button10.Enabled = True
            ControlloModuloSMS()
            CheckBox4.Checked = True

            For i = 0 To NumeroClienti() - 1
                If CLIENTE(i) = TextBox10.Text Then
                    ComboBox5.SelectedIndex = i
                    Exit For
                End If
            Next
        Else
            Button9.Visible = False
            Button10.Enabled = False
        End If

        IDappuntamento = readerScad.Item(0)
        ' The stored time has no minutes, so ":00" is appended to match the combo items; stored
        ' "9" becomes "9:00". salvanuono strips the same suffix before saving.
        ore = readerScad.Item(2).ToString & ":00"
        ComboBox2.SelectedItem = ore.ToString
        ' If no combo item equals the rebuilt time, SelectedItem leaves the text empty, so the
        ' value is written straight into the text.
        If ComboBox2.Text = "" Then
            ComboBox2.Text = ore.ToString
        End If
        TextBox1.Text = readerScad.Item(3).ToString
        TextBox2.Text = readerScad.Item(4).ToString
        TextBox3.Text = readerScad.Item(5).ToString
        TextBox8.Text = readerScad.Item(13).ToString
        TextBox7.Text = readerScad.Item(14).ToString
        TextBox6.Text = readerScad.Item(15).ToString
        ' Joins the four note columns back into one text, reversing the 250-character split done
        ' in salvanuono.
        TextBox26.Text = readerScad.Item(6).ToString & readerScad.Item(7).ToString & readerScad.Item(8).ToString & readerScad.Item(9).ToString
        dataAl = readerScad.Item(10)
        DateTimePicker2.Value = readerScad.Item(1)
        DateTimePicker3.Value = readerScad.Item(10)

        ' When position 11 is "S", CheckBox1 and the date from position 12 are shown and Button6
        ' is hidden. Any other value hides them and shows and enables Button6.
        If readerScad.Item(11).ToString = "S" Then
            CheckBox1.Visible = True
            TextBox5.Visible = True
            Button6.Visible = False
            CheckBox1.Checked = True
            TextBox5.Text = CDate(readerScad.Item(12)).Date
        Else
            CheckBox1.Visible = False
            TextBox5.Visible = False
            Button6.Visible = True
            Button6.Enabled = True
            CheckBox1.Checked = False
            TextBox5.Text = ""
        End If
        ComboBox2.SelectedItem = readerScad.Item(2).ToString & ":00"
        readerScad.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' L1 is reached both after normal completion and after an error. Err.Number is non-zero only in
' the error case.
L1:     If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If readerScad IsNot Nothing AndAlso Not readerScad.IsClosed Then readerScad.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else

        End If

    End Sub


    Private Sub cancelladati()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox26.Text = ""
        TextBox5.Text = ""
        CheckBox1.Checked = False
        ComboBox2.Text = ""
        DateTimePicker2.Value = Date.Today

    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Discards every key press, so TextBox5 changes only through code.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Clears the fields and also resets the selected ID to "0", which puts the form back into
    ''' new-entry mode. Button4 clears the fields but keeps the ID.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        cancellacampi()
        TextBoxScadID.Text = "0"
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        cancellacampi()
    End Sub
    ''' <summary>
    ''' Clears more than cancelladati does: it also resets TextBox6–8, CheckBox4 and
    ''' DateTimePicker3.
    ''' </summary>
    Private Sub cancellacampi()
        CheckBox4.Checked = False
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox26.Text = ""
        ComboBox2.Text = ""
        CheckBox1.Checked = False
        DateTimePicker2.Value = Date.Today
        DateTimePicker3.Value = Date.Today
    End Sub


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' Clicks on the header row (index -1) are ignored. After an entry is loaded, Button5 is
    ''' disabled and Buttons 2, 3 and 7 are enabled.
    ''' </summary>
    Private Sub DataGridView4_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        CheckBox4.Checked = False
        If e.RowIndex = -1 Then Exit Sub
        riempidatiappuntamento()
        Button5.Enabled = False
        Button2.Enabled = True
        Button3.Enabled = True
        Button7.Enabled = True
    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' TrimEnd removes only trailing spaces, so a field that holds only spaces counts as empty
        ' and stops the save.
        If TextBox1.Text.TrimEnd(" ") = "" Or TextBox8.Text.TrimEnd(" ") = "" Then
            MsgBox("I campi " + Chr(34) + "DA" + Chr(34) + " e " + Chr(34) + "A" + Chr(34) + " non possono essere vuoti!!!", MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End If
        If ComboBox2.Text <> "" Then
            ' salvanuono reports its own errors; if the entry was not written, the typed fields
            ' are kept and nothing is reloaded.
            salvanuono()
            If Not salvataggioRiuscito Then Exit Sub
            ' Runs only after a successful insert, and before the grid is reloaded for
            ' DateTimePicker1's date.
            scadenzesaltate()
            CaricaScadenzeGiornaliere()
            cancellacampi()
            TextBoxScadID.Text = "0"
        Else
            MsgBox("Prima di salvare è necessario selezionare un orario.", MsgBoxStyle.Exclamation, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Inserts one Scadenzario row from the edit fields, then writes a log row in Operazioni.
    ''' salvataggioRiuscito starts False and turns True only once the insert has run.
    ''' </summary>
    Private Sub salvanuono()

        On Error GoTo L0
        salvataggioRiuscito = False
        Dim CmdRicerca As OleDbCommand
        Dim ss As String
        Dim datDal, datAl As Object
        Dim note(3) As String
        note(0) = ""
        note(1) = ""
        note(2) = ""
        note(3) = ""
        Dim da15 As OleDbDataAdapter
        Dim dal123 As Object
        Dim Checkplus As Integer
        Dim i As Integer
        Dim cmdinsmot As OleDbCommand
        Dim adainsmot As OleDbDataAdapter
        Dim operset As String
        Dim utenteoperazioni As String
        Checkplus = 0

        ' Splits TextBox26 into 250-character pieces. For 600 characters: piece 0 is characters
        ' 0–249, piece 1 is 250–499, piece 2 is the last 100, and the loop stops with note(3)
        ' still "". Empty text gives Substring(0,0), which is "". Characters past 1000 are not
        ' stored.
        For i = 0 To 3
            If TextBox26.Text.Length - (250 * i) > 250 Then
                note(i) = TextBox26.Text.Substring((250 * i), 250)
            Else
                note(i) = TextBox26.Text.Substring((250 * i), TextBox26.Text.Length - (250 * i))
                Exit For
            End If
        Next
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' DateTimePicker3 goes into Datainserimento and DateTimePicker2 into Data, both as
        ' month/day/year literals built into the SQL text.
        Dim elianondata As Date = DateTimePicker3.Value.Date
        datAl = elianondata.Month & "/" & elianondata.Day & "/" & elianondata.Year

        ' Removes the ":00" suffix, so "10:00" is stored as "10".
        dal123 = Replace(ComboBox2.Text, ":00", "")

        Dim elianondatadal As Date = DateTimePicker2.Value.Date
        datDal = elianondatadal.Month & "/" & elianondatadal.Day & "/" & elianondatadal.Year

        ' The Cliente column is included only when CheckBox4 is ticked and ComboBox5 has text. The
        ' CLIENTE value at the selected index is concatenated into the SQL.
        If CheckBox4.Checked = False Or ComboBox5.Text = "" Then
            ss = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6) VALUES (#" & datDal & "#,?,?,?,?,?,?,?,?,#" & datAl & "#,?,?,?)"
        Else
            ss = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,Datainserimento,Campo4,Campo5,Campo6,Cliente) VALUES (#" & datDal & "#,?,?,?,?,?,?,?,?,#" & datAl & "#,?,?,?," & CLIENTE(ComboBox5.SelectedIndex) & ")"
        End If

        CmdRicerca = New OleDbCommand(ss, objConnection)
        ' OleDb matches "?" parameters by position, not by name. The order must follow the column
        ' list: Orario, Campo1–3, Nota1–4, then Campo4–6, skipping Datainserimento because that
        ' value is a literal.
        CmdRicerca.Parameters.AddWithValue("?", dal123)
        CmdRicerca.Parameters.AddWithValue("?", TextBox1.Text)
        CmdRicerca.Parameters.AddWithValue("?", TextBox2.Text)
        CmdRicerca.Parameters.AddWithValue("?", TextBox3.Text)
        CmdRicerca.Parameters.AddWithValue("?", note(0))
        CmdRicerca.Parameters.AddWithValue("?", note(1))
        CmdRicerca.Parameters.AddWithValue("?", note(2))
        CmdRicerca.Parameters.AddWithValue("?", note(3))
        CmdRicerca.Parameters.AddWithValue("?", TextBox8.Text)
        CmdRicerca.Parameters.AddWithValue("?", TextBox7.Text)
        CmdRicerca.Parameters.AddWithValue("?", TextBox6.Text)
        da15 = CmdRicerca.ExecuteScalar
        ' Set straight after the insert, so an error while writing the log row still leaves it
        ' True.
        salvataggioRiuscito = True
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        utenteoperazioni = Principale.TextBox6.Text

        ' Apostrophes are doubled because the Operazioni insert is built as one SQL string.
        ' TextBox1–3 are changed in place and restored after the log insert runs.
        utenteoperazioni = utenteoperazioni.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")

        ' The time is written as Hour:Minute without zero padding, so 9:05 becomes "9:5".
        operset = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Inserita la scadenza: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " Del " & DateTimePicker2.Value.Date & " Ore:" & ComboBox2.Text.Replace("'", "''") & "','" & utenteoperazioni & "');"
        cmdinsmot = New OleDbCommand(operset, objConnection)
        adainsmot = cmdinsmot.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("La scadenza è stata inserita.")
' L0 is reached on both paths. Only a non-zero Err.Number shows the message and appends the line
' to Error.log.
L0:     If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub

End Class
