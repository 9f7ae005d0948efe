' Shows one supplier's record in a child form of Principale. On load it takes the supplier ID from
' the current row of the supplier list, closes that list, and fills three areas from MySQL: the
' detail fields, the representatives grid (DataGridView1) and the contact history grid
' (DataGridView2). The query routines share the single objConnection, opening it when it is closed
' and closing it when they finish. Contacts are added or edited through one editor
' (DateTimePicker2, TextBox17, TextBox18), and Button7's back colour records which of the two
' modes it is in. Each contact insert, update or delete also writes a line to the Operazioni
' table, and closing the form brings the supplier list back.
Imports MySql.Data.MySqlClient
Imports System.IO

Imports System.Data.OleDb
Imports System.ComponentModel

Public Class zSchedaFornitore
    ''' <summary>
    ''' Jet OLE DB connection to the file whose path is in Principale.TextBox5. The string is read
    ''' once, when this form instance is created.
    ''' </summary>
    Dim objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' MySQL connection shared by every query on this form. Server, database and credentials are
    ''' copied from Principale's text boxes when the form instance is created, so later edits there
    ''' do not reach a form that is already open.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Supplier key taken from the list form in zSchedaFornitore_Load. riempicampi,
    ''' riempirasppresentanti and salvamodificheanagarafica read this field, while the contact
    ''' routines use the copy in TextBox35.
    ''' </summary>
    Dim ID As Integer
    ''' <summary>
    ''' Set by delete: False on entry, and True only once the DELETE has run. Button6_Click resets
    ''' the editor only when this is True.
    ''' </summary>
    Dim contattoEliminato As Boolean

    ''' <summary>
    ''' Shows the supplier list again as a child of Principale, because zSchedaFornitore_Load closed
    ''' it.
    ''' </summary>
    Private Sub zSchedaFornitore_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        zAnagraficaFornitori.MdiParent = Principale
        zAnagraficaFornitori.Show()
    End Sub


    ''' <summary>
    ''' The ID must be read before zAnagraficaFornitori.Close, because it comes from column 0 of
    ''' that form's current grid row. The three fill routines then need ID and TextBox35 to be
    ''' already set, which is why they run last.
    ''' </summary>
    Private Sub zSchedaFornitore_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ID = zAnagraficaFornitori.DataGridView1.Item(0, zAnagraficaFornitori.DataGridView1.CurrentRow.Index).Value
        zAnagraficaFornitori.Close()
        TextBox35.Text = ID
        riempicampi()
        riempirasppresentanti()
        riempistorico()
    End Sub


    ''' <summary>
    ''' Fills the contact history in two passes. A COUNT(*) sizes the grid with Rows.Add(i), then
    ''' the SELECT fills rows 0 to i-1 one reader row at a time. Rows are appended rather than
    ''' replaced, so callers clear DataGridView2 first, as Button7_Click and delete do. With no
    ''' contacts the grid is left as it was.
    ''' </summary>
    Private Sub riempistorico()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sql As String
        Dim cmd As MySqlCommand
        Dim rdr As MySqlDataReader
        ' Int turns the hidden ID text into a whole number before it is concatenated into the
        ' query text.
        sql = "SELECT count(*) FROM ContattiFornitori WHERE FornitoreID=" & Int(TextBox35.Text) & ""
        cmd = New MySqlCommand(sql, objConnection)
        rdr = cmd.ExecuteReader
        rdr.Read()
        Dim i As Integer = rdr(0)
        rdr.Close()

        If i > 0 Then

            Me.DataGridView2.Rows.Add(i)

            sql = "SELECT * FROM ContattiFornitori WHERE FornitoreID=" & Int(TextBox35.Text) & ""

            Dim cmd1 As New MySqlCommand(sql, objConnection)
            Dim rdr1 As MySqlDataReader
            rdr1 = cmd1.ExecuteReader()
            For I1 As Integer = 0 To i - 1
                rdr1.Read()
                ' Cell 0 keeps the record ID that modificacontatto and delete act on. Cell 1 takes
                ' column 2 and cell 2 takes column 1, because DataGridView2_CellClick parses cell
                ' 1 as the date and copies cell 2 into TextBox17.
                Me.DataGridView2.Rows(I1).Cells(0).Value = rdr1(0)
                Me.DataGridView2.Rows(I1).Cells(1).Value = rdr1(2)
                Me.DataGridView2.Rows(I1).Cells(2).Value = rdr1(1).ToString
                ' Columns 3 to 6 are joined with no separator into one note text. CellClick copies
                ' this text back into TextBox18, where the save routines split it again into
                ' 250-character pieces.
                Me.DataGridView2.Rows(I1).Cells(3).Value = rdr1(3).ToString() & rdr1(4).ToString() & rdr1(5).ToString() & rdr1(6).ToString()
            Next
            rdr1.Close()
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()


    End Sub

    ''' <summary>
    ''' Loads the Fornitori row matching ID into the detail controls by column position, so the
    ''' mapping from control to column depends on the table's column order. Any error jumps to L0.
    ''' On success, execution falls through to L0 with Err.Number at 0, and nothing further happens.
    ''' </summary>
    Private Sub riempicampi()
        On Error GoTo L0

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sql As String
        Dim cmd As MySqlCommand
        Dim rdr As MySqlDataReader

        sql = "SELECT * FROM Fornitori WHERE ID=" & ID & ""
        cmd = New MySqlCommand(sql, objConnection)
        rdr = cmd.ExecuteReader
        rdr.Read()

        TextBox1.Text = rdr(1).ToString
        TextBox2.Text = rdr(2).ToString
        TextBox3.Text = rdr(3).ToString
        TextBox4.Text = rdr(4).ToString
        ' Assigned without ToString, unlike the text fields, so column 5 must hold a date value.
        ' Any other value raises an error, sends control to L0 and leaves the later fields
        ' unfilled.
        DateTimePicker1.Value = rdr(5)
        TextBox6.Text = rdr(6).ToString
        TextBox7.Text = rdr(17).ToString
        TextBox8.Text = rdr(7).ToString
        TextBox9.Text = rdr(8).ToString
        TextBox10.Text = rdr(9).ToString
        TextBox11.Text = rdr(10).ToString
        TextBox12.Text = rdr(11).ToString
        TextBox5.Text = rdr(31).ToString
        TextBox13.Text = rdr(20).ToString
        TextBox14.Text = rdr(22).ToString
        TextBox15.Text = rdr(24).ToString
        TextBox16.Text = rdr(18).ToString
        ' Column 19 is the fallback when column 18 is empty or NULL, because ToString of a DBNull
        ' gives an empty string.
        If TextBox16.Text = "" Then TextBox16.Text = rdr(19).ToString
        ' Columns 26 to 29 are concatenated with no separator.
        TextBox26.Text = rdr(26).ToString & rdr(27).ToString & rdr(28).ToString & rdr(29).ToString

        rdr.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Appends one line to Error.log in the application's startup folder. The line holds
            ' the unpadded day/month/year, the hour:minute, the error number, Erl, the form name
            ' and the error description.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - " & " Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Both are released here because the jump to L0 skipped the normal Close calls above.
            If rdr IsNot Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else

        End If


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
    ''' <summary>
    ''' Hands the save to SchedaFornitore.SalvaDati, passing the shared connection, this form and
    ''' ID. Exit Sub keeps the success path out of L0, so SegnalaErrore runs only on an error and
    ''' reports this form's name.
    ''' </summary>
    Private Sub salvamodificheanagarafica()
        On Error GoTo L0
        SchedaFornitore.SalvaDati(objConnection, Me, ID)
        Exit Sub
L0:
        SegnalaErrore(Me.Name)
    End Sub

    ''' <summary>
    ''' Closing first means the next use of the default instance gives a fresh mail form instead of
    ''' re-showing an old one.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        zScriviMail2.Close()
        zScriviMail2.MdiParent = Principale
        zScriviMail2.Show()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        InsNuovoR()
    End Sub

    Private Sub InsNuovoR()
        zInsRappresentante.MdiParent = Principale
        zInsRappresentante.Show()
    End Sub

    ''' <summary>
    ''' Uses the same count-then-read pattern as riempistorico, for the representatives of supplier
    ''' ID ordered by Cognome. The count also sets Label17, singular for 1 and plural above 1. At 0
    ''' it disables Button1 and Button3; the SELECT still runs, but its loop from 0 to -1 reads
    ''' nothing. Rows are appended, so callers clear DataGridView1 first, as
    ''' CheckBox1_CheckedChanged and eliminaselezionato do.
    ''' </summary>
    Private Sub riempirasppresentanti()


        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sql As String
        Dim cmd As MySqlCommand
        Dim rdr As MySqlDataReader

        sql = "SELECT Count(*) FROM Rappresentanti WHERE FornitoreID=" & ID
        cmd = New MySqlCommand(sql, objConnection)
        rdr = cmd.ExecuteReader
        rdr.Read()
        Dim i As Integer = rdr(0)
        rdr.Close()

        If i > 1 Then
            Me.DataGridView1.Rows.Add(i)
            Label17.Text = i & " rappresentanti trovati"
        Else
            If i = 1 Then
                Me.DataGridView1.Rows.Add(i)
                Label17.Text = i & " rappresentante trovato"
            Else
                Label17.Text = "Nessun rappresentante trovato"
                Button1.Enabled = False
                Button3.Enabled = False
            End If

        End If

        sql = "SELECT * FROM Rappresentanti WHERE FornitoreID=" & ID & " ORDER BY Cognome"

        Dim cmd1 As New MySqlCommand(sql, objConnection)
        Dim rdr1 As MySqlDataReader
        rdr1 = cmd1.ExecuteReader()
        For I1 As Integer = 0 To i - 1
            rdr1.Read()
            ' Cell 0 holds the ID that eliminaselezionato deletes by. Cells 2 and 3 hold columns 2
            ' and 3, which its confirmation message shows.
            Me.DataGridView1.Rows(I1).Cells(0).Value = rdr1(0)
            Me.DataGridView1.Rows(I1).Cells(1).Value = rdr1(1)
            Me.DataGridView1.Rows(I1).Cells(2).Value = rdr1(2).ToString
            Me.DataGridView1.Rows(I1).Cells(3).Value = rdr1(3).ToString
            Me.DataGridView1.Rows(I1).Cells(4).Value = rdr1(24).ToString
            Me.DataGridView1.Rows(I1).Cells(5).Value = rdr1(25).ToString
            ' Cells 4 and 5 come from columns 24 and 25. This cell joins columns 10 to 13 with no
            ' separator.
            Me.DataGridView1.Rows(I1).Cells(6).Value = rdr1(10).ToString() & rdr1(11).ToString() & rdr1(12).ToString() & rdr1(13).ToString()
        Next
        rdr1.Close()


        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Clears the grid before refilling, because riempirasppresentanti appends rows to whatever is
    ''' already there.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Me.DataGridView1.Rows.Clear()
        riempirasppresentanti()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick


    End Sub

    ''' <summary>
    ''' Turns edit and delete back on whenever the grid has a current row. This undoes the disable
    ''' that riempirasppresentanti sets when no representatives were found.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.SelectionChanged
        Button1.Enabled = DataGridView1.CurrentRow IsNot Nothing
        Button3.Enabled = Button1.Enabled
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        modificarappresentante()
    End Sub

    Private Sub modificarappresentante()
        zModRappresentante.MdiParent = Principale
        zModRappresentante.Show()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        eliminaselezionato()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, naming the selected representative from cells 2 and 3. It then
    ''' deletes by the ID in cell 0 through a parameter, and clears and reloads the grid so the
    ''' count, label and buttons are recomputed. The connection is closed first, because
    ''' riempirasppresentanti opens it again itself.
    ''' </summary>
    Private Sub eliminaselezionato()
        If MsgBox("Eliminare " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim sql As String
            Dim cmd As MySqlCommand
            Dim da As MySqlDataAdapter

            sql = "DELETE FROM Rappresentanti WHERE ID = @ID"

            cmd = New MySqlCommand(sql, objConnection)
            cmd.Parameters.AddWithValue("@ID", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)

            da = cmd.ExecuteScalar()

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            clearlista()
            riempirasppresentanti()
        End If

    End Sub
    Private Sub clearlista()
        Me.DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Switches the editor to new-contact mode: it clears and enables the fields and colours
    ''' Button7 yellow. Button7_Click tests that colour to choose nuovocontatto over
    ''' modificacontatto.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        cancellacontatto()
        DateTimePicker2.Enabled = True
        TextBox17.Enabled = True
        TextBox18.Enabled = True

        Button7.Text = "SALVA NUOVO CONTATTO"
        Button7.BackColor = Color.Yellow
        Button7.Enabled = True
    End Sub
    ''' <summary>
    ''' Inserts a contact from the editor for the supplier in TextBox35, then writes an Operazioni
    ''' record with the user taken from Principale.TextBox6. The history grid is reloaded by the
    ''' caller, Button7_Click, not here.
    ''' </summary>
    Private Sub nuovocontatto()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sql As String
        Dim cmd As MySqlCommand
        Dim rdr As MySqlDataAdapter

        Dim note As String
        Dim notelunghelahh(3) As String
        notelunghelahh(0) = ""
        notelunghelahh(1) = ""
        notelunghelahh(2) = ""
        notelunghelahh(3) = ""

        Dim I As String
        Dim t As Integer = 0

        ' Splits TextBox18 into up to four pieces of 250 characters. With 600 characters the
        ' pieces are 0-249, 250-499 and 500-599, and the fourth stays empty because the loop exits
        ' at the short piece. Exactly 250 characters fill only the first piece. Anything past 1000
        ' characters is not stored, because the fourth piece is capped at 250.
        For I9888 As Integer = 0 To 3
            If TextBox18.Text.Length - 250 * I9888 > 250 Then
                notelunghelahh(I9888) = TextBox18.Text.Substring(250 * I9888, 250)
            Else
                notelunghelahh(I9888) = TextBox18.Text.Substring(250 * I9888, TextBox18.Text.Length - 250 * I9888)
                Exit For
            End If
        Next

        ' Principale.DataMySql with mode "D" converts the picked day for the Data parameter; .Date
        ' drops the time of day first.
        I = Principale.DataMySql(DateTimePicker2.Value.Date, "D")

        sql = "INSERT INTO ContattiFornitori (Tipologia,Data,Nota1,Nota2,Nota3,Nota4,FornitoreID) VALUES (@Tipologia,@Data,@Nota1,@Nota2,@Nota3,@Nota4,@FornitoreID)"
        cmd = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@Tipologia", TextBox17.Text)
        cmd.Parameters.AddWithValue("@Data", I)
        cmd.Parameters.AddWithValue("@Nota1", notelunghelahh(0))
        cmd.Parameters.AddWithValue("@Nota2", notelunghelahh(1))
        cmd.Parameters.AddWithValue("@Nota3", notelunghelahh(2))
        cmd.Parameters.AddWithValue("@Nota4", notelunghelahh(3))
        ' The supplier is taken from hidden TextBox35, which is filled in zSchedaFornitore_Load.
        cmd.Parameters.AddWithValue("@FornitoreID", TextBox35.Text)


        rdr = cmd.ExecuteScalar()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql1 As String
        Dim cmd1 As MySqlCommand
        Dim rdr1 As MySqlDataAdapter

        Dim Riferimento As String
        Riferimento = Principale.TextBox6.Text
        ' Audit record. Data is the day, and Ora is the same day followed by hour:minute:second
        ' without zero padding, for example 9:5:3 at three seconds past five past nine.
        sql1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        cmd1 = New MySqlCommand(sql1, objConnection)
        cmd1.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        cmd1.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        cmd1.Parameters.AddWithValue("@Testo", "Inserito il contatto del forniotre: " & TextBox1.Text & " (" & TextBox2.Text & " " & TextBox3.Text & ")")
        cmd1.Parameters.AddWithValue("@Utente", Riferimento)
        rdr1 = cmd1.ExecuteScalar()


        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Il contatto è stato salvato.")

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub
    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        cancellacontatto()

    End Sub

    ''' <summary>
    ''' Empties the editor and sets its date to today. It leaves Button7's mode and enabled state
    ''' alone, which callers set themselves.
    ''' </summary>
    Private Sub cancellacontatto()
        TextBox17.Text = ""
        TextBox18.Text = ""
        DateTimePicker2.Value = Date.Today
    End Sub
    ''' <summary>
    ''' Loads the clicked contact into the editor, switches Button7 to edit mode (green) and enables
    ''' Button6 for deletion. Clicks on the header row, where RowIndex is -1, are ignored.
    ''' </summary>
    Private Sub DataGridView2_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        If e.RowIndex = -1 Then Exit Sub
        Dim it As DateTime
        ' When cell 1 parses as a date, its time part is dropped. Otherwise the string is rebuilt
        ' as month/day/year from day/month/year parts.
        If DateTime.TryParse(DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value, it) Then
            it = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value
            it = it.Date
        Else
            ' yy is the last four characters. dd is the first two characters with a trailing slash
            ' trimmed, so "7/" becomes "7". mm is the two characters after the first slash,
            ' trimmed the same way when the month has one digit.
            Dim tempo As String = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value
            Dim lunghezza As Integer = tempo.ToString.Length
            Dim yy As String = tempo.Substring(lunghezza - 4, 4)
            Dim mm As String = tempo.Substring(tempo.IndexOf("/") + 1, 2).ToString.TrimEnd("/")
            Dim dd As String = tempo.Substring(0, 2).ToString.TrimEnd("/")

            it = mm & "/" & dd & "/" & yy
        End If
        DateTimePicker2.Value = it
        TextBox17.Text = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(2).Value
        TextBox18.Text = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(3).Value
        Button6.Enabled = True
        Button7.Text = "SALVA MODIFICHE CONTATTO"
        Button7.BackColor = Color.Green
        Button7.Enabled = True
        DateTimePicker2.Enabled = True
        TextBox17.Enabled = True
        TextBox18.Enabled = True

    End Sub


    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub


    ''' <summary>
    ''' Yellow means Button8 put the editor in new-contact mode. Any other colour, such as the green
    ''' set by CellClick, means the selected row is edited. Either way the history grid is cleared
    ''' and reloaded so the change shows.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        If Button7.BackColor = Color.Yellow Then
            nuovocontatto()
        Else
            modificacontatto()
        End If
        Me.DataGridView2.Rows.Clear()
        riempistorico()
    End Sub

    ''' <summary>
    ''' Updates the contact whose ID is in cell 0 of DataGridView2's current row, using the same
    ''' 250-character note split as nuovocontatto. It then writes an Operazioni record. It relies on
    ''' CellClick having loaded that row into the editor.
    ''' </summary>
    Private Sub modificacontatto()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sql As String
        Dim cmd As MySqlCommand
        Dim rdr As MySqlDataAdapter

        Dim note As String
        Dim notelunghelahh(3) As String
        notelunghelahh(0) = ""
        notelunghelahh(1) = ""
        notelunghelahh(2) = ""
        notelunghelahh(3) = ""

        Dim I As String
        Dim t As Integer = 0

        For I9888 As Integer = 0 To 3
            If TextBox18.Text.Length - 250 * I9888 > 250 Then
                notelunghelahh(I9888) = TextBox18.Text.Substring(250 * I9888, 250)
            Else
                notelunghelahh(I9888) = TextBox18.Text.Substring(250 * I9888, TextBox18.Text.Length - 250 * I9888)
                Exit For
            End If
        Next

        I = Principale.DataMySql(DateTimePicker2.Value.Date, "D")
        sql = "UPDATE ContattiFornitori SET Tipologia=@Tipologia,Data=@Data,Nota1=@Nota1,Nota2=@Nota2,Nota3=@Nota3,Nota4=@Nota4 WHERE ID=@ID"
        cmd = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@Tipologia", TextBox17.Text)
        cmd.Parameters.AddWithValue("@Data", I)
        cmd.Parameters.AddWithValue("@Nota1", notelunghelahh(0))
        cmd.Parameters.AddWithValue("@Nota2", notelunghelahh(1))
        cmd.Parameters.AddWithValue("@Nota3", notelunghelahh(2))
        cmd.Parameters.AddWithValue("@Nota4", notelunghelahh(3))
        ' The target is whichever row is current when Button7 is pressed.
        cmd.Parameters.AddWithValue("@ID", DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(0).Value)


        rdr = cmd.ExecuteScalar()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql1 As String
        Dim cmd1 As MySqlCommand
        Dim rdr1 As MySqlDataAdapter

        Dim Riferimento As String
        Riferimento = Principale.TextBox6.Text
        sql1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        cmd1 = New MySqlCommand(sql1, objConnection)
        cmd1.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        cmd1.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        cmd1.Parameters.AddWithValue("@Testo", "Modificato il contatto del forniotre: " & TextBox1.Text & " (" & TextBox2.Text & " " & TextBox3.Text & ")")
        cmd1.Parameters.AddWithValue("@Utente", Riferimento)
        rdr1 = cmd1.ExecuteScalar()


        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("I dati del contatto sono stati modificati.")

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' The editor is cleared and Button7 disabled only when delete reports that the DELETE ran. A
    ''' declined confirmation leaves the editor as it was.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        delete()
        If Not contattoEliminato Then Exit Sub
        Button7.Enabled = False
        cancellacontatto()
    End Sub

    ''' <summary>
    ''' Deletes the current DataGridView2 contact after a confirmation that shows its date and type
    ''' from cells 1 and 2. It then reloads the history and logs the deletion. Declining exits
    ''' before L0. Errors jump to L0, which shows them and appends them to Error.log in the same way
    ''' as riempicampi's handler.
    ''' </summary>
    Private Sub delete()

        On Error GoTo L0
        contattoEliminato = False


        If MsgBox("Eliminare " & DataGridView2.Item(1, DataGridView2.CurrentRow.Index).Value & " " & DataGridView2.Item(2, DataGridView2.CurrentRow.Index).Value & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            Dim sql As String
            Dim cmd As MySqlCommand
            Dim rdr As MySqlDataAdapter

            sql = "DELETE FROM ContattiFornitori WHERE ID = @ID"

            cmd = New MySqlCommand(sql, objConnection)
            cmd.Parameters.AddWithValue("@ID", DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value)

            rdr = cmd.ExecuteScalar()
            contattoEliminato = True

            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' The connection is closed before riempistorico, which opens and closes it on its own.
            ' It is reopened below for the log insert.
            DataGridView2.Rows.Clear()
            riempistorico()
        Else
            Exit Sub
        End If

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sql1 As String
        Dim cmd1 As MySqlCommand
        Dim rdr1 As MySqlDataAdapter

        Dim Riferimento As String
        Riferimento = Principale.TextBox6.Text
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        sql1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        cmd1 = New MySqlCommand(sql1, objConnection)
        cmd1.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        cmd1.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        ' TextBox17 and TextBox18 still hold the editor's values here, because Button6_Click
        ' clears the editor only after delete returns.
        cmd1.Parameters.AddWithValue("@Testo", "Eliminato il contatto del forniotre: " & TextBox17.Text & " " & TextBox18.Text)
        cmd1.Parameters.AddWithValue("@Utente", Riferimento)
        rdr1 = cmd1.ExecuteScalar()
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - " & " Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        zSitiWeb.MdiParent = Principale
        zSitiWeb.Show()
    End Sub

    ''' <summary>
    ''' Button2, which saves the record, is enabled only while the name field is not empty.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged
        ' Trailing spaces are removed when the field is left, in TextBox1_Leave.

        If TextBox1.Text = "" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If

    End Sub

    Private Sub TextBox1_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox1.Leave
        TextBox1.Text = TextBox1.Text.TrimEnd(" ")
    End Sub

    ''' <summary>
    ''' Uppercases each typed letter through Maius, so the code that TextBox4_TextChanged checks
    ''' uses the uppercase letters controlloCODFISC compares against.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString
    End Sub

    ''' <summary>
    ''' The check runs only when the text reaches exactly 16 characters, which covers the indexes 0
    ''' to 15 that controlloCODFISC reads. A failed check only warns; it does not block the entry.
    ''' </summary>
    Private Sub TextBox4_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox4.TextChanged
        If TextBox4.Text.Length = 16 Then
            If controlloCODFISC(TextBox4.Text) = True Then
            Else
                MsgBox("ATTENZIONE!!!" & Chr(13) & "Il Codice Fiscale inserito non è corretto.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the last character of a 16-character code. Characters at indexes 1, 3, ..., 13 are
    ''' summed through one table into pari, and those at indexes 0, 2, ..., 14 through another into
    ''' dispari. The total mod 26 selects the letter expected at index 15, where 0 gives A and 25
    ''' gives Z. For example, a total of 53 leaves 1, so index 15 must be B. Characters outside 0-9
    ''' and uppercase A-Z add nothing.
    ''' </summary>
    Function controlloCODFISC(ByVal stringa As String)
        Dim pari As Integer = 0
        Dim dispari As Integer = 0
        Dim totale As Integer = 0
        Dim resto As Integer
        Dim i As Integer

        ' Zero-based odd indexes are the 2nd, 4th, ..., 14th characters counting from one. In this
        ' table each digit 0-9 adds the same amount as the letter A-J in the same place.
        For i = 1 To 13 Step 2
            Select Case stringa(i)
                Case "0" : pari += 0
                Case "1" : pari += 1
                Case "2" : pari += 2
                Case "3" : pari += 3
                Case "4" : pari += 4
                Case "5" : pari += 5
                Case "6" : pari += 6
                Case "7" : pari += 7
                Case "8" : pari += 8
                Case "9" : pari += 9
                Case "A" : pari += 0
                Case "B" : pari += 1
                Case "C" : pari += 2
                Case "D" : pari += 3
                Case "E" : pari += 4
                Case "F" : pari += 5
                Case "G" : pari += 6
                Case "H" : pari += 7
                Case "I" : pari += 8
                Case "J" : pari += 9
                Case "K" : pari += 10
                Case "L" : pari += 11
                Case "M" : pari += 12
                Case "N" : pari += 13
                Case "O" : pari += 14
                Case "P" : pari += 15
                Case "Q" : pari += 16
                Case "R" : pari += 17
                Case "S" : pari += 18
                Case "T" : pari += 19
                Case "U" : pari += 20
                Case "V" : pari += 21
                Case "W" : pari += 22
                Case "X" : pari += 23
                Case "Y" : pari += 24
                Case "Z" : pari += 25
            End Select

        Next

        ' Zero-based even indexes are the 1st, 3rd, ..., 15th characters counting from one. Here
        ' too, digits 0-9 and letters A-J in the same place add the same amount.
        For i = 0 To 14 Step 2
            Select Case stringa(i)
                Case "0" : dispari += 1
                Case "1" : dispari += 0
                Case "2" : dispari += 5
                Case "3" : dispari += 7
                Case "4" : dispari += 9
                Case "5" : dispari += 13
                Case "6" : dispari += 15
                Case "7" : dispari += 17
                Case "8" : dispari += 19
                Case "9" : dispari += 21
                Case "A" : dispari += 1
                Case "B" : dispari += 0
                Case "C" : dispari += 5
                Case "D" : dispari += 7
                Case "E" : dispari += 9
                Case "F" : dispari += 13
                Case "G" : dispari += 15
                Case "H" : dispari += 17
                Case "I" : dispari += 19
                Case "J" : dispari += 21
                Case "K" : dispari += 2
                Case "L" : dispari += 4
                Case "M" : dispari += 18
                Case "N" : dispari += 20
                Case "O" : dispari += 11
                Case "P" : dispari += 3
                Case "Q" : dispari += 6
                Case "R" : dispari += 8
                Case "S" : dispari += 12
                Case "T" : dispari += 14
                Case "U" : dispari += 16
                Case "V" : dispari += 10
                Case "W" : dispari += 22
                Case "X" : dispari += 25
                Case "Y" : dispari += 24
                Case "Z" : dispari += 23
            End Select
        Next

        totale = pari + dispari
        ' Both sums are non-negative, so the remainder is always between 0 and 25 and one of the
        ' letter cases below applies.
        resto = totale Mod 26

        Select Case resto
            Case 0 : If stringa(15) = "A" Then Return (True) Else Return (False)
            Case 1 : If stringa(15) = "B" Then Return (True) Else Return (False)
            Case 2 : If stringa(15) = "C" Then Return (True) Else Return (False)
            Case 3 : If stringa(15) = "D" Then Return (True) Else Return (False)
            Case 4 : If stringa(15) = "E" Then Return (True) Else Return (False)
            Case 5 : If stringa(15) = "F" Then Return (True) Else Return (False)
            Case 6 : If stringa(15) = "G" Then Return (True) Else Return (False)
            Case 7 : If stringa(15) = "H" Then Return (True) Else Return (False)
            Case 8 : If stringa(15) = "I" Then Return (True) Else Return (False)
            Case 9 : If stringa(15) = "J" Then Return (True) Else Return (False)
            Case 10 : If stringa(15) = "K" Then Return (True) Else Return (False)
            Case 11 : If stringa(15) = "L" Then Return (True) Else Return (False)
            Case 12 : If stringa(15) = "M" Then Return (True) Else Return (False)
            Case 13 : If stringa(15) = "N" Then Return (True) Else Return (False)
            Case 14 : If stringa(15) = "O" Then Return (True) Else Return (False)
            Case 15 : If stringa(15) = "P" Then Return (True) Else Return (False)
            Case 16 : If stringa(15) = "Q" Then Return (True) Else Return (False)
            Case 17 : If stringa(15) = "R" Then Return (True) Else Return (False)
            Case 18 : If stringa(15) = "S" Then Return (True) Else Return (False)
            Case 19 : If stringa(15) = "T" Then Return (True) Else Return (False)
            Case 20 : If stringa(15) = "U" Then Return (True) Else Return (False)
            Case 21 : If stringa(15) = "V" Then Return (True) Else Return (False)
            Case 22 : If stringa(15) = "W" Then Return (True) Else Return (False)
            Case 23 : If stringa(15) = "X" Then Return (True) Else Return (False)
            Case 24 : If stringa(15) = "Y" Then Return (True) Else Return (False)
            Case 25 : If stringa(15) = "Z" Then Return (True) Else Return (False)
            Case Else : Return (False)
        End Select
    End Function
    ''' <summary>
    ''' Moves ASCII codes 97 to 122 (a to z) down by 32 to their uppercase codes, so 98 ('b')
    ''' becomes 66 ('B'). Any other code, including accented letters, is returned unchanged.
    ''' </summary>
    Function Maius(ByVal KeyAscii As Integer)
        Dim Maiuscole
        Maiuscole = IIf(KeyAscii > 96 And KeyAscii < 123, KeyAscii - 32, KeyAscii)
        Return Maiuscole
    End Function

End Class
