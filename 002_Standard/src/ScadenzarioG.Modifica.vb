' Edits one deadline row of the Scadenzario table in a Jet database, whose ID sits in
' TextBoxScadID, with "0" meaning no row is loaded so every button handler returns at once.
' Marking as done, deleting and modifying each run their write on the shared objConnection, close
' it, reopen it and add an audit row to Operazioni with the user name from Principale.TextBox6.
' Failures jump to label 80, which shows a message and appends a line to Error.log beside the
' executable. The click handlers call the write first and then refresh the screen; Button2
' refreshes only when modifica sets modificaRiuscita.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class ScadenzarioG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built once per form instance from the database path typed in Principale.TextBox5, so a path
    ''' changed after the form is created is not picked up; methods open it only when it is closed
    ''' and close it after each statement.
    ''' </summary>
    Private objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Private IDappuntamento As Integer
    ''' <summary>
    ''' Client numbers parallel to the items of ComboBox5: the selected index picks the value
    ''' written to the Cliente column.
    ''' </summary>
    Dim CLIENTE() As Integer
    ''' <summary>
    ''' Cleared at the start of modifica and set only after both its writes succeed, so
    ''' Button2_Click can tell whether to refresh the screen.
    ''' </summary>
    Private modificaRiuscita As Boolean

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Holds the ID of the loaded row as text; "0" means none, and if the text is not numeric, CInt
    ''' inside the write methods raises an error that is handled at label 80.
    ''' </summary>
    Friend WithEvents TextBoxScadID As System.Windows.Forms.TextBox

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        If TextBoxScadID.Text = "0" Then
            Exit Sub
        End If

        ' The write comes first so the reloads that follow read the row already marked as done.
        fatto()
        ' Shows the done state on the form: CheckBox1 checked and today's date in TextBox5,
        ' keeping the first ten characters of the culture-formatted date, which assumes the date
        ' part is that long.
        CheckBox1.Checked = True
        CheckBox1.Visible = True
        TextBox5.Visible = True
        TextBox5.Text = Date.Today.ToString.Substring(0, 10)
        Button6.Visible = False
        riempidatiappuntamento()
        scadenzesaltate()
        aggiornacondizionivendita()
        CaricaScadenzeGiornaliere()
        ' Button6 ends up hidden whenever CheckBox1 is still visible after the reloads above, so a
        ' row shown as done cannot be marked again.
        If CheckBox1.Visible Then
            Button6.Visible = False
        Else
            Button6.Visible = True
        End If
    End Sub

    Private Sub fatto()
        ' Any failure jumps to label 80, skipping the success message and logging the error
        ' instead.
        On Error GoTo 80

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim comando As System.Data.OleDb.OleDbCommand
        Dim DataDefault As Object
        ' Jet reads #...# date literals as month/day/year, so today is written in that order
        ' whatever the Windows culture.
        DataDefault = Date.Today.Month & "/" & Date.Today.Day & "/" & Date.Today.Year
        Dim adattatore As System.Data.OleDb.OleDbDataAdapter
        Dim id As Integer = CInt(TextBoxScadID.Text)
        ' The ID comes from CInt, so only digits are concatenated into the SQL.
        Dim strsql As String = "UPDATE Scadenzario SET Fatto='S',DataFatto=#" & DataDefault & "# WHERE ID=" & id
        comando = New System.Data.OleDb.OleDbCommand(strsql, objConnection)
        adattatore = comando.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim UTENTE As String
        UTENTE = Principale.TextBox6.Text

        strsql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim comando2 As System.Data.OleDb.OleDbCommand
        Dim adattatore2 As System.Data.OleDb.OleDbDataAdapter
        comando2 = New System.Data.OleDb.OleDbCommand(strsql, objConnection)
        ' Data takes the culture-formatted date string and Ora the hour and minute without zero
        ' padding, so 9:05 is stored as 9:5.
        comando2.Parameters.AddWithValue("@Data", CStr(Now.Date))
        comando2.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        ' The audit text names the row by its three fields and by the date and time currently
        ' shown on the form.
        comando2.Parameters.AddWithValue("@Testo", "Fatta la scadenza: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " Del " & Me.DateTimePicker2.Value.Date & " Ore:" & Me.ComboBox2.Text)
        comando2.Parameters.AddWithValue("@Utente", UTENTE)
        adattatore2 = comando2.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("La scadenza è stata segnata come fatta.")
80:
        ' Err.Number is 0 when the code reaches the label by falling through after success, so
        ' only real failures are shown and logged.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathError As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(PathError, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub elimina()
        On Error GoTo 80

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim comando As System.Data.OleDb.OleDbCommand
        Dim adattatore As System.Data.OleDb.OleDbDataAdapter
        Dim id As Integer = CInt(TextBoxScadID.Text)
        ' The ID is an Integer from CInt, so the concatenated SQL holds only digits.
        Dim strsql As String = "DELETE FROM Scadenzario WHERE ID=" & id
        comando = New System.Data.OleDb.OleDbCommand(strsql, objConnection)
        adattatore = comando.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim UTENTE As String
        UTENTE = Principale.TextBox6.Text

        strsql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim comando2 As System.Data.OleDb.OleDbCommand
        Dim adattatore2 As System.Data.OleDb.OleDbDataAdapter
        comando2 = New System.Data.OleDb.OleDbCommand(strsql, objConnection)
        comando2.Parameters.AddWithValue("@Data", CStr(Now.Date))
        comando2.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        ' The audit row is written after the delete and takes the removed row's details from the
        ' form fields, which still hold them.
        comando2.Parameters.AddWithValue("@Testo", "Eliminata la scadenza: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " Del " & Me.DateTimePicker2.Value.Date & " Ore:" & Me.ComboBox2.Text)
        comando2.Parameters.AddWithValue("@Utente", UTENTE)
        adattatore2 = comando2.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("La scadenza è stata eliminata.")
80:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathError As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(PathError, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If TextBoxScadID.Text = "0" Then
            Exit Sub
        End If

        ' modifica reports through modificaRiuscita; on failure the form is left untouched so the
        ' user can correct the input and retry.
        modifica()
        If Not modificaRiuscita Then
            Exit Sub
        End If
        cancellacampi()
        Me.DataGridView2.Rows.Clear()
        scadenzesaltate()
        CheckBox1.Visible = False
        TextBox5.Visible = False
        aggiornacondizionivendita()
        CaricaScadenzeGiornaliere()
    End Sub

    Private Sub modifica()
        ' Reset before On Error so any failure below leaves it False.
        modificaRiuscita = False
        On Error GoTo 80

        ' The note text is split into up to four 250-character pieces for Nota1 to Nota4. For 600
        ' characters: piece 0 takes 0-249, piece 1 takes 250-499 since 350 remain, piece 2 takes
        ' the last 100 and the loop exits, leaving piece 3 empty. Exactly 250 characters go wholly
        ' into piece 0, empty text gives four empty pieces, and characters beyond 1000 are not
        ' saved.
        Dim NOTEtext(3) As String
        NOTEtext(0) = ""
        NOTEtext(1) = ""
        NOTEtext(2) = ""
        NOTEtext(3) = ""
        For CapoNOTE As Integer = 0 To 3
            If TextBox26.Text.Length - (250 * (CapoNOTE)) > 250 Then
                NOTEtext(CapoNOTE) = TextBox26.Text.Substring(250 * (CapoNOTE), 250)
            Else
                NOTEtext(CapoNOTE) = TextBox26.Text.Substring(250 * (CapoNOTE), TextBox26.Text.Length - (250 * (CapoNOTE)))
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim DataDefault As Object
        Dim DataDefault2 As Object
        Dim oOrario As Object

        ' Datainserimento comes from DateTimePicker3 and Data from DateTimePicker2, both written
        ' month/day/year for the Jet date literals.
        Dim da As Date = DateTimePicker3.Value.Date
        DataDefault = da.Month & "/" & da.Day & "/" & da.Year

        ' Drops the ":00" minutes, so "09:00" is stored as "09" while "09:30" is kept as it is.
        oOrario = Replace(Me.ComboBox2.Text, ":00", "")

        Dim da2 As Date = DateTimePicker2.Value.Date
        DataDefault2 = da2.Month & "/" & da2.Day & "/" & da2.Year
        Dim id As Integer = CInt(TextBoxScadID.Text)


        ' When CheckBox1 is checked the row is saved as done, with DataFatto parsed from TextBox5
        ' in the current culture; otherwise Fatto becomes 'N' and DataFatto is left unchanged.
        If CheckBox1.Checked = True Then

            Dim dafatto As Date = CDate(TextBox5.Text)
            Dim DataDefaultdafatto As Object
            DataDefaultdafatto = dafatto.Month & "/" & dafatto.Day & "/" & dafatto.Year

            Dim strsql As String = "UPDATE Scadenzario SET "

            strsql += "Data=#" & DataDefault2 & "#,Orario=?,Campo1=?,Campo2=?,Campo3=?,"
            strsql += "Nota1=?,Nota2=?,Nota3=?,Nota4=?,Datainserimento=#" & DataDefault & "#,"
            strsql += "Fatto='S',DataFatto=#" & DataDefaultdafatto & "#,"
            ' Cliente is 0 when CheckBox4 is unchecked or ComboBox5 shows no text; otherwise the
            ' selected index picks the client number from CLIENTE.
            If CheckBox4.Checked = False Or ComboBox5.Text = "" Then
                strsql += "Cliente=0,"
            Else
                strsql += "Cliente=" & CLIENTE(ComboBox5.SelectedIndex) & ","
            End If
            strsql += "Campo4=?,Campo5=?,Campo6=? WHERE ID=" & id

            Dim comando As System.Data.OleDb.OleDbCommand
            Dim adattatore As System.Data.OleDb.OleDbDataAdapter
            comando = New System.Data.OleDb.OleDbCommand(strsql, objConnection)
            ' OleDb matches ? placeholders by position, not by name, so values must be added in
            ' their SQL order: Orario, Campo1-3, Nota1-4, then Campo4-6, which take TextBox8,
            ' TextBox7 and TextBox6 in that order.
            comando.Parameters.AddWithValue("@Orario", oOrario)
            comando.Parameters.AddWithValue("@Campo1", TextBox1.Text)
            comando.Parameters.AddWithValue("@Campo2", TextBox2.Text)
            comando.Parameters.AddWithValue("@Campo3", TextBox3.Text)
            comando.Parameters.AddWithValue("@Nota1", NOTEtext(0))
            comando.Parameters.AddWithValue("@Nota2", NOTEtext(1))
            comando.Parameters.AddWithValue("@Nota3", NOTEtext(2))
            comando.Parameters.AddWithValue("@Nota4", NOTEtext(3))
            comando.Parameters.AddWithValue("@Campo4", TextBox8.Text)
            comando.Parameters.AddWithValue("@Campo5", TextBox7.Text)
            comando.Parameters.AddWithValue("@Campo6", TextBox6.Text)
            adattatore = comando.ExecuteScalar()
        Else
            Dim strsql As String = "UPDATE Scadenzario SET "

            strsql += "Data=#" & DataDefault2 & "#,Orario=?,Campo1=?,Campo2=?,Campo3=?,"
            strsql += "Nota1=?,Nota2=?,Nota3=?,Nota4=?,Datainserimento=#" & DataDefault & "#,"
            strsql += "Fatto='N',"
            ' In this branch the fallback to 0 tests for no selected item rather than for empty
            ' text.
            If CheckBox4.Checked = False Or ComboBox5.SelectedIndex < 0 Then
                strsql += "Cliente=0,"
            Else
                strsql += "Cliente=" & CLIENTE(ComboBox5.SelectedIndex) & ","
            End If
            strsql += "Campo4=?,Campo5=?,Campo6=? WHERE ID=" & id

            Dim comando As System.Data.OleDb.OleDbCommand
            Dim adattatore As System.Data.OleDb.OleDbDataAdapter
            comando = New System.Data.OleDb.OleDbCommand(strsql, objConnection)
            ' Same positional order as the other branch; each parameter list must stay in step
            ' with its own SQL.
            comando.Parameters.AddWithValue("@Orario", oOrario)
            comando.Parameters.AddWithValue("@Campo1", TextBox1.Text)
            comando.Parameters.AddWithValue("@Campo2", TextBox2.Text)
            comando.Parameters.AddWithValue("@Campo3", TextBox3.Text)
            comando.Parameters.AddWithValue("@Nota1", NOTEtext(0))
            comando.Parameters.AddWithValue("@Nota2", NOTEtext(1))
            comando.Parameters.AddWithValue("@Nota3", NOTEtext(2))
            comando.Parameters.AddWithValue("@Nota4", NOTEtext(3))
            comando.Parameters.AddWithValue("@Campo4", TextBox8.Text)
            comando.Parameters.AddWithValue("@Campo5", TextBox7.Text)
            comando.Parameters.AddWithValue("@Campo6", TextBox6.Text)
            adattatore = comando.ExecuteScalar()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim UTENTE As String
        UTENTE = Principale.TextBox6.Text

        Dim strsql2 As String = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim comando2 As System.Data.OleDb.OleDbCommand
        Dim adattatore2 As System.Data.OleDb.OleDbDataAdapter
        comando2 = New System.Data.OleDb.OleDbCommand(strsql2, objConnection)
        comando2.Parameters.AddWithValue("@Data", CStr(Now.Date))
        comando2.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        comando2.Parameters.AddWithValue("@Testo", "Modificata la scadenza: " & TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " Del " & Me.DateTimePicker2.Value.Date & " Ore:" & Me.ComboBox2.Text)
        comando2.Parameters.AddWithValue("@Utente", UTENTE)
        adattatore2 = comando2.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Reached only after the update and the audit row have both succeeded.
        modificaRiuscita = True
        MsgBox("La scadenza è stata modificata.")
80:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathError As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(PathError, Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        If TextBoxScadID.Text = "0" Then
            Exit Sub
        End If

        ' After the copy, the lists are reloaded and the fields cleared.
        duplica()
        scadenzesaltate()
        aggiornacondizionivendita()
        CaricaScadenzeGiornaliere()
        cancellacampi()
        ' Resetting the ID to "0" makes the handlers above return at once until another row is
        ' loaded.
        TextBoxScadID.Text = "0"
    End Sub



    ''' <summary>
    ''' Counts the rows of Anagrafica. With no As clause the function returns Object holding the
    ''' Integer count. It opens the connection if needed and leaves it open; the other methods open
    ''' it only when it is closed, so they reuse it.
    ''' </summary>
    Function NumeroClienti()
        Dim nClienti As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim dsql As New OleDbCommand("SELECT Count(*) FROM Anagrafica", objConnection)
        Dim RS As OleDbDataReader = dsql.ExecuteReader
        RS.Read()
        ' Count(*) without grouping always yields exactly one row, so a single Read is enough.
        nClienti = RS.Item(0)
        RS.Close()
        Return nClienti
    End Function

    ''' <summary>
    ''' The client's sales conditions (LavorazioniOrdinazioni), when open, read their deadlines
    ''' again: their hidden CheckBox1 reloads the list, as aggiornacheckscheda does for the card.
    ''' </summary>
    Private Sub aggiornacondizionivendita()
        If LavorazioniOrdinazioni.Visible = True Then
            ' Toggling rather than setting True changes the value on every call, so the other form
            ' sees a change each time.
            LavorazioniOrdinazioni.CheckBox1.Checked = Not LavorazioniOrdinazioni.CheckBox1.Checked
        End If
    End Sub
End Class
