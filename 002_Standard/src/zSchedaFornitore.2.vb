' Shows and edits one supplier's record from a MySQL database, with one grid for its
' representatives and one for its history of contacts. On load the form takes the supplier ID from
' the current row of the supplier list form and closes that form, then fills the fields and both
' grids; closing this form brings the list back. Contacts are added, changed and deleted through
' one editor (DateTimePicker2, TextBox17, TextBox18), and Button7's back colour records whether a
' save inserts or updates. Each contact write also adds a row to the Operazioni table. Every
' database method opens the shared objConnection only when it is closed and closes it when done,
' so these methods are called one after another rather than from inside one another.
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

''' <summary>
''' Used through its default instance, as are the other forms it opens. Its state is the controls,
''' the ID field and the two connection fields.
''' </summary>
Public Class zSchedaFornitore

    ''' <summary>
    ''' Connection string for a Jet file whose path is read from the main form's TextBox5 when this
    ''' form instance is created.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The one MySQL connection used by every database method below. Its string is built once, when
    ''' the form instance is created, from the main form's server, database, user and password
    ''' boxes, so later edits to those boxes don't reach a form that already exists.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Supplier key, set in Load from column 0 of the list's current row. riempicampi and
    ''' riempirasppresentanti use this field, while riempistorico and nuovocontatto use its text
    ''' copy in TextBox35.
    ''' </summary>
    Dim ID As Integer
    Private Sub SchedaFornitore_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Load closed the supplier list, so it is shown again here as a child of the main form.
        zAnagraficaFornitori.MdiParent = Principale
        zAnagraficaFornitori.Show()
    End Sub

    Private Sub SchedaFornitore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The list must have a current row, or CurrentRow is Nothing and Load fails. The cell
        ' value is converted implicitly to Integer.
        ID = zAnagraficaFornitori.DataGridView1.Item(0, zAnagraficaFornitori.DataGridView1.CurrentRow.Index).Value
        ' The ID is read before the list is closed; FormClosing shows the list again.
        zAnagraficaFornitori.Close()
        ' TextBox35 keeps the ID as text. riempistorico reads it back with Int, and nuovocontatto
        ' sends it as FornitoreID.
        TextBox35.Text = ID
        ' riempicampi catches its own errors. The two grid fills below have no handler, so a
        ' database error in them leaves Load with an exception.
        riempicampi()

        riempirasppresentanti()
        riempistorico()
    End Sub
    ''' <summary>
    ''' Fills DataGridView2 with the supplier's contacts. It first counts the matching rows and adds
    ''' that many empty grid rows, then reads the rows and writes them into grid rows 0 to count-1.
    ''' Rows.Add appends, so the grid must be empty first; Button7_Click and delete clear it before
    ''' calling here.
    ''' </summary>
    Private Sub riempistorico()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQLUsers As String
        Dim strSQLDB As String
        ' Int turns the text into a number and rounds it down, so "42" gives 42. Text that is not
        ' numeric throws an error here.
        strSQLDB = "SELECT count(*) FROM ContattiFornitori WHERE FornitoreID=" & Int(TextBox35.Text) & ""
        Dim CommandDB As MySqlCommand = New MySqlCommand(strSQLDB, objConnection)
        Dim ReaderDB As MySqlDataReader = CommandDB.ExecuteReader()
        ReaderDB.Read()
        Dim coununtaz As Integer
        ' COUNT(*) comes back as a 64-bit value and is narrowed to Integer.
        coununtaz = ReaderDB(0)
        ReaderDB.Close()
        If coununtaz > 0 Then
            ' Rows.Add with a count adds that many empty rows at once, for example 3 rows when the
            ' supplier has 3 contacts.
            DataGridView2.Rows.Add(coununtaz)
            strSQLUsers = "SELECT * FROM ContattiFornitori WHERE FornitoreID=" & Int(TextBox35.Text) & ""
            Dim cmd As New MySqlCommand(strSQLUsers, objConnection)
            Dim reader As MySqlDataReader = cmd.ExecuteReader()
            ' Reads exactly as many rows as were counted. The two queries run one after another on
            ' the same connection.
            For cont As Integer = 0 To coununtaz - 1
                reader.Read()
                ' Fields are read by position. Cell 0 is column 0, the key used by
                ' modificacontatto and delete. Cell 1 is column 2, the date parsed back in
                ' CellClick. Cell 2 is column 1, the type. Cell 3 joins columns 3 to 6, the four
                ' note fields that the save methods split the note into.
                DataGridView2.Rows(cont).Cells(0).Value = reader(0)
                DataGridView2.Rows(cont).Cells(1).Value = reader(2)
                DataGridView2.Rows(cont).Cells(2).Value = reader(1).ToString
                DataGridView2.Rows(cont).Cells(3).Value = reader(3).ToString & reader(4).ToString & reader(5).ToString & reader(6).ToString

            Next

            reader.Close()


        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads the supplier row whose ID matches the field and copies its columns by position into
    ''' the text boxes and the date picker. Any failure jumps to Catch, which closes the connection,
    ''' shows the error number and appends a line to Error.log. Boxes filled before the failure keep
    ''' their values, and the rest stay as they were.
    ''' </summary>
    Private Sub riempicampi()
        Err.Clear()
        Try
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim strSQLUsers As String
            strSQLUsers = "SELECT * FROM Fornitori WHERE ID=" + CStr(ID) + ""
            Dim cmd As New MySqlCommand(strSQLUsers, objConnection)
            Dim reader As MySqlDataReader = cmd.ExecuteReader()
            ' The result of Read is not checked. If no row matches, the first column access throws
            ' and Catch handles it.
            reader.Read()
            TextBox1.Text = reader(1).ToString
            TextBox2.Text = reader(2).ToString
            TextBox3.Text = reader(3).ToString
            TextBox4.Text = reader(4).ToString
            ' CDate on a null column throws, so the fields after this one are left unfilled and
            ' Catch runs.
            DateTimePicker1.Value = CDate(reader(5))
            TextBox6.Text = reader(6).ToString
            ' The columns are not taken in order: TextBox7 gets column 17, while TextBox8 to
            ' TextBox12 get columns 7 to 11.
            TextBox7.Text = reader(17).ToString
            TextBox8.Text = reader(7).ToString
            TextBox9.Text = reader(8).ToString
            TextBox10.Text = reader(9).ToString
            TextBox11.Text = reader(10).ToString
            TextBox12.Text = reader(11).ToString
            TextBox5.Text = reader(31).ToString
            TextBox13.Text = reader(20).ToString
            TextBox14.Text = reader(22).ToString
            TextBox15.Text = reader(24).ToString
            ' TextBox16 takes column 18 and falls back to column 19 when column 18 is empty or
            ' null; ToString of a null value gives an empty string.
            TextBox16.Text = reader(18).ToString
            If TextBox16.Text = "" Then
                TextBox16.Text = reader(19).ToString
            End If
            ' Columns 26 to 29 are joined with no separator.
            TextBox26.Text = reader(26).ToString & reader(27).ToString & reader(28).ToString & reader(29).ToString


            reader.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & "" & System.Environment.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                ' The final True makes the call append to Error.log in the application folder. The
                ' date is written as day/month/year and the time as unpadded hour:minute, so 9:05
                ' is written as "Ora:9:5".
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & System.Environment.NewLine, True)
            End If
        Catch
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' A Catch block with no variable still sets Err from the caught exception, so
            ' Err.Number is filled here.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & "" & System.Environment.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & System.Environment.NewLine, True)

            End If
        End Try
    End Sub
    Private Sub riempicampianagrafica()

    End Sub
    Private Sub InsNuovo()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        InsNuovo()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        salvamodificheanagarafica()
    End Sub
    Private Sub salvamodificheanagarafica()

    End Sub

    ''' <summary>
    ''' Closing the default instance before showing it means the next reference creates a fresh mail
    ''' form, which then opens as a child of the main form.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click


        zScriviMail2.Close()
        zScriviMail2.MdiParent = Principale
        zScriviMail2.Show()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        InsNuovoR()
    End Sub
    ''' <summary>
    ''' Opens the form for inserting a representative as an MDI child of the main form.
    ''' </summary>
    Private Sub InsNuovoR()
        InsRappresentante.MdiParent = Principale
        InsRappresentante.Show()
    End Sub
    ''' <summary>
    ''' Fills DataGridView1 with the supplier's representatives sorted by Cognome. It uses the same
    ''' count-then-read pattern as riempistorico, so the grid must be empty first, and it sets the
    ''' label and the two buttons from the count.
    ''' </summary>
    Private Sub riempirasppresentanti()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQLUsers As String
        Dim strSQLDB As String
        strSQLDB = "SELECT Count(*) FROM Rappresentanti WHERE FornitoreID=" & ID

        Dim CommandDB As MySqlCommand = New MySqlCommand(strSQLDB, objConnection)
        Dim ReaderDB As MySqlDataReader = CommandDB.ExecuteReader()
        ReaderDB.Read()
        Dim coununtaz As Integer
        coununtaz = ReaderDB(0)
        ReaderDB.Close()
        Button1.Enabled = True
        Button3.Enabled = True
        ' For example, a count of 3 gives "3 rappresentanti trovati" and a count of 1 gives "1
        ' rappresentante trovato". A count of 0 adds no rows and disables Button1 and Button3
        ' (edit and delete), which were enabled just above.
        If coununtaz > 1 Then
            DataGridView1.Rows.Add(coununtaz)
            Label17.Text = coununtaz & " rappresentanti trovati"
        ElseIf coununtaz = 1 Then
            DataGridView1.Rows.Add(coununtaz)
            Label17.Text = coununtaz & " rappresentante trovato"
        Else
            Label17.Text = "Nessun rappresentante trovato"
            Button1.Enabled = False
            Button3.Enabled = False


        End If

        ' This query also runs when the count is 0; the loop below then reads nothing.
        strSQLUsers = "SELECT * FROM Rappresentanti WHERE FornitoreID=" & ID & " ORDER BY Cognome"
        Dim cmd As New MySqlCommand(strSQLUsers, objConnection)
        Dim reader As MySqlDataReader = cmd.ExecuteReader()
        For cont As Integer = 0 To coununtaz - 1
            reader.Read()
            ' Cell 0 is the key that eliminaselezionato deletes by, and cells 2 and 3 appear in
            ' its confirmation message. Cells 4 and 5 come from columns 24 and 25, and cell 6
            ' joins columns 10 to 13.
            DataGridView1.Rows(cont).Cells(0).Value = reader(0)
            DataGridView1.Rows(cont).Cells(1).Value = reader(1)
            DataGridView1.Rows(cont).Cells(2).Value = reader(2).ToString
            DataGridView1.Rows(cont).Cells(3).Value = reader(3).ToString
            DataGridView1.Rows(cont).Cells(4).Value = reader(24).ToString
            DataGridView1.Rows(cont).Cells(5).Value = reader(25).ToString
            DataGridView1.Rows(cont).Cells(6).Value = reader(10).ToString & reader(11).ToString & reader(12).ToString & reader(13).ToString
        Next
        reader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The grid is cleared and then reloaded. The check box's state is not passed to the query,
        ' so the same rows come back.
        DataGridView1.Rows.Clear()


        riempirasppresentanti()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

    End Sub

    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        modificarappresentante()
    End Sub
    ''' <summary>
    ''' Opens the representative edit form as an MDI child. Button1 is enabled only while at least
    ''' one representative is listed.
    ''' </summary>
    Private Sub modificarappresentante()
        ModRappresentante.MdiParent = Principale
        ModRappresentante.Show()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        eliminaselezionato()

    End Sub
    ''' <summary>
    ''' Asks for confirmation using cells 2 and 3 of the current row, deletes that row's
    ''' representative by the key in cell 0, then empties and reloads the grid. There is no error
    ''' handler, and nothing is written to Operazioni.
    ''' </summary>
    Private Sub eliminaselezionato()
        Dim msg, rispo
        Dim strSQLUsers As String

        msg = "Eliminare " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value & " ?"
        rispo = MsgBox(msg, MsgBoxStyle.YesNo)

        Select Case rispo
            ' MsgBox returns 6 for Yes; No returns 7 and nothing happens.
            Case 6
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If


                strSQLUsers = "DELETE FROM Rappresentanti WHERE ID = @ID"
                Dim cmd As New MySqlCommand(strSQLUsers, objConnection)
                cmd.Parameters.AddWithValue("@ID", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
                ' ExecuteScalar runs the DELETE here; the returned value is not read afterwards.
                Dim rdr2 As MySqlDataAdapter = cmd.ExecuteScalar()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                ' The grid is cleared before the reload because riempirasppresentanti writes rows
                ' from index 0.
                clearlista()
                riempirasppresentanti()
        End Select


    End Sub
    Private Sub clearlista()
        DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Switches the editor to new-contact mode. Button7_Click reads the yellow colour as the signal
    ''' to insert instead of update.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        cancellacontatto()
        DateTimePicker2.Enabled = True
        TextBox17.Enabled = True
        TextBox18.Enabled = True
        Button7.Text = "SALVA NUOVO CONTATTO"
        Button7.BackColor = Color.Yellow
        Button7.Enabled = True
    End Sub
    ''' <summary>
    ''' Inserts a contact for the supplier in TextBox35 from the editor, then writes an Operazioni
    ''' row naming the supplier and the user from the main form's TextBox6.
    ''' </summary>
    Private Sub nuovocontatto()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim rdr1 As MySqlDataAdapter
        Dim strdatamysql As String
        Dim arr(3)
        arr(0) = ""
        arr(1) = ""
        arr(2) = ""
        arr(3) = ""
        Dim Loopcount As Integer
        ' Splits TextBox18 into pieces of up to 250 characters for Nota1 to Nota4. With 600
        ' characters, pass 0 takes characters 0 to 249 and pass 1 takes 250 to 499. Pass 2 sees
        ' 100 left, which is not more than 250, so it takes Substring(500, 100) and exits, leaving
        ' arr(3) empty. Exactly 500 characters gives two full pieces, and empty text gives "" in
        ' arr(0). Beyond 1000 characters, four full pieces are stored and the rest is not saved.
        For Loopcount = 0 To 3
            If (TextBox18.Text.Length - (250 * Loopcount)) > 250 Then
                arr(Loopcount) = TextBox18.Text.Substring(250 * Loopcount, 250)
            Else
                arr(Loopcount) = TextBox18.Text.Substring(250 * Loopcount, (TextBox18.Text.Length - (250 * Loopcount)))
                Exit For
            End If
        Next
        ' The date part is turned into text by the main form's DataMySql helper with mode "D" and
        ' passed as a parameter.
        strdatamysql = Principale.DataMySql(DateTimePicker2.Value.Date, "D")

        strSQL = "INSERT INTO ContattiFornitori (Tipologia,Data,Nota1,Nota2,Nota3,Nota4,FornitoreID) VALUES (@Tipologia,@Data,@Nota1,@Nota2,@Nota3,@Nota4,@FornitoreID)"

        Dim CmdDati1 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
        CmdDati1.Parameters.AddWithValue("@Tipologia", TextBox17.Text)
        CmdDati1.Parameters.AddWithValue("@Data", strdatamysql)
        CmdDati1.Parameters.AddWithValue("@Nota1", arr(0))
        CmdDati1.Parameters.AddWithValue("@Nota2", arr(1))
        CmdDati1.Parameters.AddWithValue("@Nota3", arr(2))
        CmdDati1.Parameters.AddWithValue("@Nota4", arr(3))
        ' FornitoreID is passed as the text of TextBox35.
        CmdDati1.Parameters.AddWithValue("@FornitoreID", TextBox35.Text)
        rdr1 = CmdDati1.ExecuteScalar()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim UtenteQUI1 As String
        UtenteQUI1 = Principale.TextBox6.Text

        ' Only Testo and Utente are parameters. Data and Ora are built into the SQL from the
        ' current date and an unpadded time, so 14:05:07 is written as 14:5:7.
        strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim CmdDati3 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
        ' The log text names the supplier from TextBox1 to TextBox3.
        CmdDati3.Parameters.AddWithValue("@Testo", "Inserito il contatto del forniotre: " & TextBox1.Text & " (" & TextBox2.Text & " " & TextBox3.Text & ")")
        CmdDati3.Parameters.AddWithValue("@Utente", UtenteQUI1)
        Dim RdrDati3 As MySqlDataAdapter = CmdDati3.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Il contatto è stato salvato.")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        cancellacontatto()
    End Sub
    ''' <summary>
    ''' Empties the editor and sets its date to today. Button7's mode and enabled state are left as
    ''' they are.
    ''' </summary>
    Private Sub cancellacontatto()
        TextBox17.Text = ""
        TextBox18.Text = ""


        DateTimePicker2.Value = Date.Today
    End Sub

    ''' <summary>
    ''' Loads the clicked contact into the editor and switches Button7 to green, which means update,
    ''' and enables delete. Header clicks give RowIndex -1 and are ignored. Values are read from
    ''' CurrentRow.
    ''' </summary>
    Private Sub DataGridView2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        If e.RowIndex <> -1 Then
            Dim datacon As Date
            Dim dadata As Date
            Dim presadata As String
            Dim giorno As String
            Dim anno As String
            Dim mese As String
            Dim lunghezza As Integer
            ' Dates the current culture can parse are taken directly as their date part.
            If Date.TryParse(DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value, dadata) = True Then
                datacon = CDate(DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value)
                dadata = datacon.Date
            Else
                ' When the current culture can't parse the cell, day, month and year are cut out
                ' by position and rebuilt as month/day/year. For "15/11/2021" the length is 10, so
                ' anno is "2021". The first slash is at index 2, so mese is Substring(3, 2), which
                ' is "11", and giorno is "15"; this gives "11/15/2021". For "5/3/2021", "3/" and
                ' "5/" lose their slash and give "3/5/2021".
                presadata = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value
                lunghezza = presadata.ToString.Length
                anno = presadata.Substring(lunghezza - 4, 4)
                mese = presadata.Substring(presadata.IndexOf("/") + 1, 2).ToString.TrimEnd("/")
                giorno = presadata.Substring(0, 2).ToString.TrimEnd("/")
                dadata = CDate(mese & "/" & giorno & "/" & anno)
            End If
            DateTimePicker2.Value = dadata
            TextBox17.Text = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(2).Value
            ' Cell 3 holds the four note fields joined, so saving the edit splits the text again
            ' into 250-character pieces.
            TextBox18.Text = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(3).Value
            Button6.Enabled = True
            Button7.Text = "SALVA MODIFICHE CONTATTO"
            Button7.BackColor = Color.Green
            Button7.Enabled = True
            DateTimePicker2.Enabled = True
            TextBox17.Enabled = True
            TextBox18.Enabled = True
        End If
    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    ''' <summary>
    ''' Yellow, set by Button8, means insert; green, set by CellClick, means update. The grid is
    ''' emptied before riempistorico because that method writes rows from index 0.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If Button7.BackColor = Color.Yellow Then
            nuovocontatto()
        Else
            modificacontatto()
        End If
        DataGridView2.Rows.Clear()
        riempistorico()

    End Sub
    ''' <summary>
    ''' Updates the contact whose key is in cell 0 of DataGridView2's current row. The note is split
    ''' into four pieces the same way as in nuovocontatto, and FornitoreID is left unchanged. An
    ''' Operazioni row records the change.
    ''' </summary>
    Private Sub modificacontatto()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim rdr1 As MySqlDataAdapter
        Dim strdatamysql As String
        Dim arr(3)
        arr(0) = ""
        arr(1) = ""
        arr(2) = ""
        arr(3) = ""
        Dim Loopcount As Integer
        For Loopcount = 0 To 3
            If (TextBox18.Text.Length - (250 * Loopcount)) > 250 Then
                arr(Loopcount) = TextBox18.Text.Substring(250 * Loopcount, 250)
            Else
                arr(Loopcount) = TextBox18.Text.Substring(250 * Loopcount, (TextBox18.Text.Length - (250 * Loopcount)))
                Exit For
            End If
        Next
        strdatamysql = Principale.DataMySql(DateTimePicker2.Value.Date, "D")

        strSQL = "UPDATE ContattiFornitori SET Tipologia=@Tipologia,Data=@Data,Nota1=@Nota1,Nota2=@Nota2,Nota3=@Nota3,Nota4=@Nota4 WHERE ID=@ID"

        Dim CmdDati1 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
        CmdDati1.Parameters.AddWithValue("@Tipologia", TextBox17.Text)
        CmdDati1.Parameters.AddWithValue("@Data", strdatamysql)
        CmdDati1.Parameters.AddWithValue("@Nota1", arr(0))
        CmdDati1.Parameters.AddWithValue("@Nota2", arr(1))
        CmdDati1.Parameters.AddWithValue("@Nota3", arr(2))
        CmdDati1.Parameters.AddWithValue("@Nota4", arr(3))
        ' The key is taken from the row that is current at save time, so that row must still be
        ' the one loaded into the editor.
        CmdDati1.Parameters.AddWithValue("@ID", DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(0).Value)
        rdr1 = CmdDati1.ExecuteScalar()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim UtenteQUI1 As String
        UtenteQUI1 = Principale.TextBox6.Text

        strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim CmdDati3 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
        CmdDati3.Parameters.AddWithValue("@Testo", "Modificato il contatto del forniotre: " & TextBox1.Text & " (" & TextBox2.Text & " " & TextBox3.Text & ")")
        CmdDati3.Parameters.AddWithValue("@Utente", UtenteQUI1)
        Dim RdrDati3 As MySqlDataAdapter = CmdDati3.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("I dati del contatto sono stati modificati.")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' These two steps run after delete returns, whether or not the deletion was confirmed.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        delete()
        Button7.Enabled = False
        cancellacontatto()
    End Sub
    ''' <summary>
    ''' Asks for confirmation using the date and type cells of the current contact, deletes that
    ''' contact by its key in cell 0, and reloads the grid. It then logs the deletion to Operazioni
    ''' using the editor's text, and reports any error through the message box and Error.log.
    ''' </summary>
    Private Sub delete()
        Err.Clear()
        Try


            Dim msg, rispo
            Dim strSQLUsers As String
            Dim strSQL As String

            msg = "Eliminare " & DataGridView2.Item(1, DataGridView2.CurrentRow.Index).Value & " " & DataGridView2.Item(2, DataGridView2.CurrentRow.Index).Value & " ?"
            rispo = MsgBox(msg, MsgBoxStyle.YesNo)

            Select Case rispo
                Case 6
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If


                    strSQLUsers = "DELETE FROM ContattiFornitori WHERE ID = @ID"
                    Dim cmd As New MySqlCommand(strSQLUsers, objConnection)
                    cmd.Parameters.AddWithValue("@ID", DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value)
                    Dim rdr2 As MySqlDataAdapter = cmd.ExecuteScalar()
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                    DataGridView2.Rows.Clear()
                    riempistorico()
                Case Else
                    ' Exit Try leaves the whole block when the answer is not Yes, so nothing is
                    ' logged.
                    Exit Try
            End Select

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim UtenteQUI As String
            UtenteQUI = Principale.TextBox6.Text

            ' Each single quote in TextBox1 to TextBox3 is doubled here and halved again after the
            ' insert, so O'Brien reads O''Brien in between. TextBox1's TextChanged handler fires
            ' on both changes.
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox2.Text = TextBox2.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")
            strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
            Dim CmdDati3 As MySqlCommand = New MySqlCommand(strSQL, objConnection)
            ' The editor still holds the deleted contact because Button6_Click clears it only
            ' after this method returns.
            CmdDati3.Parameters.AddWithValue("@Testo", "Eliminato il contatto del forniotre: " & TextBox17.Text & " " & TextBox18.Text)
            CmdDati3.Parameters.AddWithValue("@Utente", UtenteQUI)
            Dim RdrDati3 As MySqlDataAdapter = CmdDati3.ExecuteScalar()

            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString & System.Environment.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & System.Environment.NewLine, True)
            End If
        Catch
            ' Unlike riempicampi's Catch, this one does not close the connection before reporting.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Str(Err.Number) + " in Form " + Me.Name.ToString & System.Environment.NewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & System.Environment.NewLine, True)

            End If

        End Try
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Opens that form as an MDI child of the main form.
        zSitiWeb.MdiParent = Principale
        zSitiWeb.Show()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Trailing spaces are removed when the box loses focus, and saving is allowed only while
        ' the name is not empty.
        If TextBox1.Text.TrimEnd(" ") = "" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If

    End Sub

    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        TextBox1.Text = TextBox1.Text.TrimEnd(" ")
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' Lowercase ASCII letters typed into the box are turned into capitals, so the tables in
        ' controlloCODFISC, which list only capitals, can match. For example 'a' (97) becomes 'A'
        ' (65).
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ' The check runs only when the length is exactly 16, so shorter or longer text is never
        ' checked. Style 48 shows the exclamation icon.
        If TextBox4.Text.Length = 16 Then

            If controlloCODFISC(TextBox4.Text) = True Then
            Else
                MsgBox("ATTENZIONE!!!" & Chr(13) & "Il Codice Fiscale inserito non è corretto.", 48)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Checksum test. The characters at 0-based positions 1, 3, …, 13 add a value from the first
    ''' table, where digits count as themselves and A to Z count as 0 to 25. Positions 0, 2, …, 14
    ''' add a value from the second table. The total modulo 26 picks the letter A to Z that must
    ''' appear at position 15. Characters not in a table add nothing. The string needs at least 16
    ''' characters or Chars throws. The return value is a Boolean held as Object.
    ''' </summary>
    Function controlloCODFISC(ByVal stringa As String)
        Dim sum, sum1, sumt, resto As Integer

        sum = 0 : sum1 = 0 : sumt = 0

        For I = 1 To 13 Step 2
            Select Case stringa.Chars(I)
                Case "0" : sum = sum + 0
                Case "1" : sum = sum + 1
                Case "2" : sum = sum + 2
                Case "3" : sum = sum + 3
                Case "4" : sum = sum + 4
                Case "5" : sum = sum + 5
                Case "6" : sum = sum + 6
                Case "7" : sum = sum + 7
                Case "8" : sum = sum + 8
                Case "9" : sum = sum + 9
                Case "A" : sum = sum + 0
                Case "B" : sum = sum + 1
                Case "C" : sum = sum + 2
                Case "D" : sum = sum + 3
                Case "E" : sum = sum + 4
                Case "F" : sum = sum + 5
                Case "G" : sum = sum + 6
                Case "H" : sum = sum + 7
                Case "I" : sum = sum + 8
                Case "J" : sum = sum + 9
                Case "K" : sum = sum + 10
                Case "L" : sum = sum + 11
                Case "M" : sum = sum + 12
                Case "N" : sum = sum + 13
                Case "O" : sum = sum + 14
                Case "P" : sum = sum + 15
                Case "Q" : sum = sum + 16
                Case "R" : sum = sum + 17
                Case "S" : sum = sum + 18
                Case "T" : sum = sum + 19
                Case "U" : sum = sum + 20
                Case "V" : sum = sum + 21
                Case "W" : sum = sum + 22
                Case "X" : sum = sum + 23
                Case "Y" : sum = sum + 24
                Case "Z" : sum = sum + 25
            End Select
        Next

        For I = 0 To 14 Step 2
            Select Case stringa.Chars(I)
                Case "0" : sum1 = sum1 + 1
                Case "1" : sum1 = sum1 + 0
                Case "2" : sum1 = sum1 + 5
                Case "3" : sum1 = sum1 + 7
                Case "4" : sum1 = sum1 + 9
                Case "5" : sum1 = sum1 + 13
                Case "6" : sum1 = sum1 + 15
                Case "7" : sum1 = sum1 + 17
                Case "8" : sum1 = sum1 + 19
                Case "9" : sum1 = sum1 + 21
                Case "A" : sum1 = sum1 + 1
                Case "B" : sum1 = sum1 + 0
                Case "C" : sum1 = sum1 + 5
                Case "D" : sum1 = sum1 + 7
                Case "E" : sum1 = sum1 + 9
                Case "F" : sum1 = sum1 + 13
                Case "G" : sum1 = sum1 + 15
                Case "H" : sum1 = sum1 + 17
                Case "I" : sum1 = sum1 + 19
                Case "J" : sum1 = sum1 + 21
                Case "K" : sum1 = sum1 + 2
                Case "L" : sum1 = sum1 + 4
                Case "M" : sum1 = sum1 + 18
                Case "N" : sum1 = sum1 + 20
                Case "O" : sum1 = sum1 + 11
                Case "P" : sum1 = sum1 + 3
                Case "Q" : sum1 = sum1 + 6
                Case "R" : sum1 = sum1 + 8
                Case "S" : sum1 = sum1 + 12
                Case "T" : sum1 = sum1 + 14
                Case "U" : sum1 = sum1 + 16
                Case "V" : sum1 = sum1 + 10
                Case "W" : sum1 = sum1 + 22
                Case "X" : sum1 = sum1 + 25
                Case "Y" : sum1 = sum1 + 24
                Case "Z" : sum1 = sum1 + 23
            End Select
        Next

        sumt = sum + sum1
        ' DivRem puts the remainder in resto and the quotient is discarded. For example, sum 40
        ' plus sum1 60 gives 100, and 100 mod 26 is 22, so position 15 must be "W".
        System.Math.DivRem(sumt, 26, resto)

        Select Case resto
            ' Remainders 0 to 25 map to A to Z, each compared with the 16th character.
            Case 0 : If stringa(15) = "A" Then Return True Else Return False
            Case 1 : If stringa(15) = "B" Then Return True Else Return False
            Case 2 : If stringa(15) = "C" Then Return True Else Return False
            Case 3 : If stringa(15) = "D" Then Return True Else Return False
            Case 4 : If stringa(15) = "E" Then Return True Else Return False
            Case 5 : If stringa(15) = "F" Then Return True Else Return False
            Case 6 : If stringa(15) = "G" Then Return True Else Return False
            Case 7 : If stringa(15) = "H" Then Return True Else Return False
            Case 8 : If stringa(15) = "I" Then Return True Else Return False
            Case 9 : If stringa(15) = "J" Then Return True Else Return False
            Case 10 : If stringa(15) = "K" Then Return True Else Return False
            Case 11 : If stringa(15) = "L" Then Return True Else Return False
            Case 12 : If stringa(15) = "M" Then Return True Else Return False
            Case 13 : If stringa(15) = "N" Then Return True Else Return False
            Case 14 : If stringa(15) = "O" Then Return True Else Return False
            Case 15 : If stringa(15) = "P" Then Return True Else Return False
            Case 16 : If stringa(15) = "Q" Then Return True Else Return False
            Case 17 : If stringa(15) = "R" Then Return True Else Return False
            Case 18 : If stringa(15) = "S" Then Return True Else Return False
            Case 19 : If stringa(15) = "T" Then Return True Else Return False
            Case 20 : If stringa(15) = "U" Then Return True Else Return False
            Case 21 : If stringa(15) = "V" Then Return True Else Return False
            Case 22 : If stringa(15) = "W" Then Return True Else Return False
            Case 23 : If stringa(15) = "X" Then Return True Else Return False
            Case 24 : If stringa(15) = "Y" Then Return True Else Return False
            Case 25 : If stringa(15) = "Z" Then Return True Else Return False
            Case Else : Return False
        End Select

    End Function
    ''' <summary>
    ''' Codes 97 to 122 ('a' to 'z') lose 32 and become 'A' to 'Z'; any other code is returned
    ''' unchanged. For example 122 gives 90 ('Z'), and 123 stays 123. The result is returned as
    ''' Object.
    ''' </summary>
    Function Maius(ByVal KeyAscii As Integer)
        Dim s
        s = IIf(KeyAscii > 96 And KeyAscii < 123, KeyAscii - 32, KeyAscii)
        Return s
    End Function


End Class
