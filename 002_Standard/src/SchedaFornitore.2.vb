' Shows one supplier's record from a Jet database: on load it takes the supplier ID selected in
' AnagraficaFornitori's grid, closes that list, and fills the detail boxes, the representatives
' grid, the contact history grid and the discount percentage. The single objConnection field is
' shared by every database method, and each one opens it when it is closed and closes it before
' returning. Contact history is edited through TextBox17, TextBox18 and DateTimePicker2. Button7's
' back colour decides whether a save inserts or updates, and each contact insert, update or delete
' also writes a row to Operazioni. TextBox4 uppercases typed letters and, once it holds 16
' characters, runs a check-character test on them.
Imports System.Data.OleDb
Public Class SchedaFornitore

    ''' <summary>
    ''' The connection string is built when the form instance is created, so it uses the database
    ''' path in Principale.TextBox5 at that moment. Every query on this form goes through this one
    ''' connection.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The supplier key read in Load. riempicampi and riempirasppresentanti use it directly; the
    ''' other methods read the copy stored in TextBox35.
    ''' </summary>
    Dim ID As Integer

    ''' <summary>
    ''' Load closes the supplier list, so closing this form shows that list again as an MDI child of
    ''' Principale.
    ''' </summary>
    Private Sub SchedaFornitore_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        AnagraficaFornitori.MdiParent = Principale
        AnagraficaFornitori.Show()
    End Sub

    Private Sub SchedaFornitore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Takes the key from the first column of the list's current row. This must run before the
        ' list is closed on the next line.
        ID = AnagraficaFornitori.DataGridView1.Item(0, AnagraficaFornitori.DataGridView1.CurrentRow.Index).Value
        AnagraficaFornitori.Close()
        ' TextBox35 keeps the key as text. RecuperaSconto, riempistorico, nuovocontatto and
        ' Button11_Click read it back with Int().
        TextBox35.Text = ID
        riempicampi()
        riempirasppresentanti()
        riempistorico()
        RecuperaSconto()

    End Sub
    ''' <summary>
    ''' Loads the supplier's discount into NumericUpDown1, creating a zero-percent ListiniSconto row
    ''' the first time the supplier is opened.
    ''' </summary>
    Private Sub RecuperaSconto()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsql As String
        ' A count query runs first, so the code can choose between reading an existing row and
        ' inserting a new one.
        strsql = "SELECT count(*) FROM ListiniSconto WHERE IDFornitore=" & Int(TextBox35.Text) & ""
        Dim sqlc As New OleDbCommand(strsql, objConnection)
        Dim DR As OleDbDataReader
        DR = sqlc.ExecuteReader
        DR.Read()
        Dim numrec As Integer = DR.Item(0)
        DR.Close()
        If numrec > 0 Then
            strsql = "SELECT Percentuale FROM ListiniSconto WHERE IDFornitore=" & Int(TextBox35.Text) & ""
            Dim sqlc2 As New OleDbCommand(strsql, objConnection)
            Dim DR2 As OleDbDataReader
            DR2 = sqlc2.ExecuteReader
            DR2.Read()
            ' Only the first matching row is read, and its value is converted to Integer before it
            ' is shown.
            Dim Percentuale As Integer = DR2.Item(0)
            DR2.Close()
            NumericUpDown1.Value = Percentuale
        Else
            ' The row starts at 0 so that a row exists later: Button11_Click only runs an UPDATE,
            ' which would change nothing without it. For example, a new supplier shows 0, and
            ' saving 10 afterwards updates this row.
            strsql = "INSERT INTO ListiniSconto (IDfornitore,Percentuale) VALUES (" & Int(TextBox35.Text) & ",0)"
            Dim command As New OleDb.OleDbCommand(strsql, objConnection)
            Dim adaptertab2 As OleDb.OleDbDataAdapter = command.ExecuteScalar
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Fills DataGridView2 with the supplier's contacts. It counts them, adds that many empty rows,
    ''' and then writes the rows by index from 0. For this to work the grid must be empty first,
    ''' which is why Button7_Click and delete clear it before calling here.
    ''' </summary>
    Private Sub riempistorico()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsql As String
        strsql = "SELECT count(*) FROM ContattiFornitori WHERE FornitoreID=" & Int(TextBox35.Text) & ""
        Dim sqlc As New OleDbCommand(strsql, objConnection)
        Dim DR As OleDbDataReader
        DR = sqlc.ExecuteReader
        DR.Read()
        Dim numrec As Integer = DR.Item(0)
        DR.Close()
        If numrec > 0 Then
            DataGridView2.Rows.Add(numrec)
            strsql = "SELECT * FROM ContattiFornitori WHERE FornitoreID=" & Int(TextBox35.Text) & ""
            Dim sqlc2 As New OleDbCommand(strsql, objConnection)
            Dim DR2 As OleDbDataReader
            DR2 = sqlc2.ExecuteReader
            ' The loop reads exactly numrec records. With a count of 0 the whole block is skipped
            ' and the grid stays empty.
            For i = 0 To numrec - 1
                DR2.Read()
                ' Grid column 0 holds the record key. modificacontatto and delete use that value
                ' in their WHERE clauses.
                DataGridView2.Rows(i).Cells(0).Value = DR2.Item(0)
                ' Column 1 gets the record's third field. DataGridView2_CellClick parses this cell
                ' as the contact date, and delete shows it in its confirmation message.
                DataGridView2.Rows(i).Cells(1).Value = DR2.Item(2)
                DataGridView2.Rows(i).Cells(2).Value = DR2.Item(1).ToString
                ' Joins fields 3 to 6 back into one note, reversing the four 250-character parts
                ' written by nuovocontatto and modificacontatto. CellClick puts this joined text
                ' into TextBox18.
                DataGridView2.Rows(i).Cells(3).Value = DR2.Item(3).ToString + DR2.Item(4).ToString + DR2.Item(5).ToString + DR2.Item(6).ToString
            Next
            DR2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Copies the supplier's Fornitori row into the detail boxes by field position. Any error jumps
    ''' to handler, which shows a message and appends a line to Error.log.
    ''' </summary>
    Private Sub riempicampi()
        On Error GoTo handler

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsql As String
        ' ID is the key chosen in the list, so DR.Read is expected to land on that single row.
        strsql = "SELECT * FROM Fornitori WHERE ID=" & CStr(ID) & ""
        Dim sqlc As New OleDbCommand(strsql, objConnection)
        Dim DR As OleDbDataReader
        DR = sqlc.ExecuteReader
        DR.Read()
        TextBox1.Text = DR.Item(1).ToString
        TextBox2.Text = DR.Item(2).ToString
        TextBox3.Text = DR.Item(3).ToString
        TextBox4.Text = DR.Item(4).ToString
        ' CDate needs a value that converts to a date. Any other value in field 5 raises an error
        ' and goes to handler.
        DateTimePicker1.Value = CDate(DR.Item(5))
        TextBox6.Text = DR.Item(6).ToString
        TextBox7.Text = DR.Item(17).ToString
        TextBox8.Text = DR.Item(7).ToString
        TextBox9.Text = DR.Item(8).ToString
        TextBox10.Text = DR.Item(9).ToString
        TextBox11.Text = DR.Item(10).ToString
        TextBox12.Text = DR.Item(11).ToString
        TextBox5.Text = DR.Item(31).ToString
        TextBox13.Text = DR.Item(20).ToString
        TextBox14.Text = DR.Item(22).ToString
        TextBox15.Text = DR.Item(24).ToString
        TextBox16.Text = DR.Item(18).ToString
        ' When field 18 is empty, TextBox16 shows field 19 instead.
        If TextBox16.Text = "" Then
            TextBox16.Text = DR.Item(19).ToString
        End If
        ' TextBox26 shows fields 26 to 29 joined into one string with no separator.
        TextBox26.Text = DR.Item(26).ToString + DR.Item(27).ToString + DR.Item(28).ToString + DR.Item(29).ToString
        DR.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' A successful run also falls through to this label, but Err.Number is 0 then, so nothing is shown
' or logged.
handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' The log line writes day/month/year and hour:minute without zero padding, so 9:05 is
            ' written as 9:5. The file sits in the application's startup folder and grows with
            ' each error.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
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
    Private Sub salvamodificheanagarafica()


    End Sub
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        ' Closing the default instance first means the Show call below gets a fresh mail form
        ' rather than one left in an earlier state.
        ScriviMail2.Close()
        ScriviMail2.MdiParent = Principale
        ScriviMail2.Show()
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        InsNuovoR()
    End Sub
    Private Sub InsNuovoR()
        ' Opens the new-representative form inside the Principale MDI window.
        InsRappresentante.MdiParent = Principale
        InsRappresentante.Show()

    End Sub
    ''' <summary>
    ''' Fills DataGridView1 with the supplier's representatives and sets Label17, Button1 and
    ''' Button3 from how many there are. It uses the same count-then-fill-by-index pattern as
    ''' riempistorico, so the grid must be empty when it is called.
    ''' </summary>
    Private Sub riempirasppresentanti()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As Object
        strsql = "SELECT Count(*) FROM Rappresentanti WHERE FornitoreID=" & CStr(ID)
        Dim sqlc As New OleDbCommand(strsql, objConnection)
        Dim DR As OleDbDataReader
        DR = sqlc.ExecuteReader
        DR.Read()
        Dim numrecord As Integer = DR.Item(0)
        DR.Close()
        ' Edit and delete are enabled only when there is at least one representative to act on.
        Button1.Enabled = numrecord > 0
        Button3.Enabled = numrecord > 0
        ' The label wording changes with the count: more than one gives the plural text, exactly
        ' one gives the singular text, and zero gives the no-representatives text.
        If numrecord > 1 Then
            DataGridView1.Rows.Add(numrecord)
            Label17.Text = numrecord & " rappresentanti trovati"
        ElseIf numrecord = 1 Then
            DataGridView1.Rows.Add(numrecord)
            Label17.Text = numrecord & " rappresentante trovato"
        Else
            Label17.Text = "Nessun rappresentante trovato"
            Button1.Enabled = False
            Button3.Enabled = False
        End If
        ' Rows are ordered by Cognome, so grid row i is the i-th surname in that order. With zero
        ' records the loop below doesn't run.
        strsql = "SELECT * FROM Rappresentanti WHERE FornitoreID=" & CStr(ID) & " ORDER BY Cognome"
        Dim sqlc2 As New OleDbCommand(strsql, objConnection)
        Dim DR2 As OleDbDataReader
        DR2 = sqlc2.ExecuteReader
        For i = 0 To numrecord - 1
            DR2.Read()
            DataGridView1.Rows(i).Cells(0).Value = DR2.Item(0)
            DataGridView1.Rows(i).Cells(1).Value = DR2.Item(1)
            DataGridView1.Rows(i).Cells(2).Value = DR2.Item(2).ToString
            DataGridView1.Rows(i).Cells(3).Value = DR2.Item(3).ToString
            DataGridView1.Rows(i).Cells(4).Value = DR2.Item(24).ToString
            DataGridView1.Rows(i).Cells(5).Value = DR2.Item(25).ToString
            ' Column 6 joins fields 10 to 13 into one string.
            DataGridView1.Rows(i).Cells(6).Value = DR2.Item(10).ToString + DR2.Item(11).ToString + DR2.Item(12).ToString + DR2.Item(13).ToString
        Next
        DR2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The grid is cleared first because riempirasppresentanti adds rows and writes from index
        ' 0.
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
    Private Sub modificarappresentante()
        ' Opens the edit-representative form inside Principale. Nothing is passed to it here.
        ModRappresentante.MdiParent = Principale
        ModRappresentante.Show()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        eliminaselezionato()
    End Sub
    Private Sub eliminaselezionato()
        ' MsgBox style 4 is Yes/No. The prompt names the current row by its columns 2 and 3, and
        ' the DELETE that follows uses column 0 of that same row.
        Select Case MsgBox("Eliminare " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value & " ?", 4)
            Case MsgBoxResult.Yes
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim strsql As String
                strsql = "DELETE FROM Rappresentanti WHERE ID = " & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & ""
                Dim command As New OleDb.OleDbCommand(strsql, objConnection)
                Dim adaptertab2 As OleDb.OleDbDataAdapter = command.ExecuteScalar
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                ' Clearing and reloading refreshes the grid, Label17 and the enabled state of the
                ' buttons after the delete.
                clearlista()
                riempirasppresentanti()
            Case MsgBoxResult.No
        End Select

    End Sub
    Private Sub clearlista()
        DataGridView1.Rows.Clear()

    End Sub
    ''' <summary>
    ''' Switches the contact panel into new-contact mode. Button7_Click takes Yellow to mean
    ''' "insert", while CellClick sets Green to mean "update".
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
    ''' Inserts a contact built from TextBox17, TextBox18 and DateTimePicker2 for the supplier in
    ''' TextBox35, then writes a matching Operazioni entry.
    ''' </summary>
    Private Sub nuovocontatto()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsql, strsql2 As String
        Dim varNote(3) As String
        varNote(0) = ""
        varNote(1) = ""
        varNote(2) = ""
        varNote(3) = ""
        Dim a As Integer = 0
        Dim w As Integer
        ' Splits the note into parts of up to 250 characters each. For a 600-character note: w=0
        ' gives 0–249, w=1 gives 250–499, w=2 finds 100 left and takes 500–599, then exits. An
        ' empty note gives one empty part. Only the first 1000 characters fit into the four parts.
        For w = 0 To 3
            If TextBox18.Text.Length - 250 * w > 250 Then
                varNote(w) = TextBox18.Text.Substring(250 * w, 250)
            Else
                varNote(w) = TextBox18.Text.Substring(250 * w, TextBox18.Text.Length - 250 * w)
                Exit For
            End If
        Next
        ' The date goes in as a quoted month/day/year literal. The other values use ?
        ' placeholders, which OleDb binds by position, so the AddWithValue calls must follow the
        ' placeholder order.
        Dim data As Object = DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Year
        strsql = "INSERT INTO ContattiFornitori (Tipologia,Data,Nota1,Nota2,Nota3,Nota4,FornitoreID) VALUES (?,'" & data & "',?,?,?,?,'" & TextBox35.Text & "')"
        Dim command As New OleDb.OleDbCommand(strsql, objConnection)
        command.Parameters.AddWithValue("?", TextBox17.Text)
        command.Parameters.AddWithValue("?", varNote(0))
        command.Parameters.AddWithValue("?", varNote(1))
        command.Parameters.AddWithValue("?", varNote(2))
        command.Parameters.AddWithValue("?", varNote(3))
        Dim adaptertab2 As OleDb.OleDbDataAdapter = command.ExecuteScalar

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Utente As String = Principale.TextBox6.Text
        ' Single quotes are doubled so that the user name and company fields can sit inside the
        ' quoted SQL literals below.
        Utente = Utente.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        ' Now.Date is turned into text with the current culture's date format before it is placed
        ' in the Data literal.
        strsql2 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Inserito il contatto del forniotre: " & TextBox1.Text & " (" & TextBox2.Text & " " & TextBox3.Text & ")','" & Utente & "');"
        Dim command2 As New OleDb.OleDbCommand(strsql2, objConnection)
        Dim adaptertab3 As OleDb.OleDbDataAdapter = command2.ExecuteScalar
        ' Undoes the doubling so the boxes show their text again. These changes to TextBox1 also
        ' raise TextBox1_TextChanged.
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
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
    Private Sub cancellacontatto()
        TextBox17.Text = ""
        TextBox18.Text = ""
        DateTimePicker2.Value = Date.Today
    End Sub

    ''' <summary>
    ''' Clicking a data row loads that contact into the edit fields and puts Button7 into update
    ''' mode. Header clicks have RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub DataGridView2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        If e.RowIndex <> -1 Then
            Dim newdatareinserimento As Date
            Dim data As Date
            ' When the cell text parses as a date, the cell value itself is converted and its time
            ' part is dropped.
            If Date.TryParse(DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value, newdatareinserimento) Then
                data = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value
                newdatareinserimento = data.Date
            Else
                Dim riferimentodata As String
                riferimentodata = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value
                Dim lung As Integer = riferimentodata.ToString.Length
                ' Fallback parse: the last four characters give the year, the two characters after
                ' the first "/" give the month, and the first two characters give the day, with a
                ' trailing "/" trimmed. For "3/12/2021" this gives year 2021, month "12" and day
                ' "3".
                Dim anno As String = riferimentodata.Substring(lung - 4, 4)
                Dim mese As String = riferimentodata.Substring(riferimentodata.IndexOf("/") + 1, 2).ToString.TrimEnd("/")
                Dim giorno As String = riferimentodata.Substring(0, 2).ToString.TrimEnd("/")
                newdatareinserimento = New Date(CInt(anno), CInt(mese), CInt(giorno))
            End If
            DateTimePicker2.Value = newdatareinserimento
            ' Column 2 holds the contact type and column 3 holds the joined note, matching the
            ' layout riempistorico writes.
            TextBox17.Text = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(2).Value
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
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Yellow comes only from Button8_Click, so any other colour runs the update. Either way
        ' the grid is then cleared and reloaded.
        If Button7.BackColor = Color.Yellow Then
            nuovocontatto()
        Else
            modificacontatto()
        End If
        DataGridView2.Rows.Clear()
        riempistorico()
    End Sub
    ''' <summary>
    ''' Uses the same 250-character note split as nuovocontatto, but runs an UPDATE on the record
    ''' whose key is in column 0 of DataGridView2's current row. That row must still be the one
    ''' CellClick loaded into the fields.
    ''' </summary>
    Private Sub modificacontatto()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsql, strsql2 As String
        Dim varNote(3) As String
        varNote(0) = ""
        varNote(1) = ""
        varNote(2) = ""
        varNote(3) = ""
        Dim a As Integer = 0
        Dim w As Integer
        For w = 0 To 3
            If TextBox18.Text.Length - 250 * w > 250 Then
                varNote(w) = TextBox18.Text.Substring(250 * w, 250)
            Else
                varNote(w) = TextBox18.Text.Substring(250 * w, TextBox18.Text.Length - 250 * w)
                Exit For
            End If
        Next

        ' The date is a quoted month/day/year literal, while Tipologia and the four note parts
        ' bind to the ? placeholders in order.
        Dim data As Object = DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Year
        strsql = "UPDATE ContattiFornitori SET Tipologia=?,Data='" & data & "',Nota1=?,Nota2=?,Nota3=?,Nota4=? WHERE ID=" & DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(0).Value
        Dim command As New OleDb.OleDbCommand(strsql, objConnection)
        command.Parameters.AddWithValue("?", TextBox17.Text)
        command.Parameters.AddWithValue("?", varNote(0))
        command.Parameters.AddWithValue("?", varNote(1))
        command.Parameters.AddWithValue("?", varNote(2))
        command.Parameters.AddWithValue("?", varNote(3))
        Dim adaptertab2 As OleDb.OleDbDataAdapter = command.ExecuteScalar

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Utente As String = Principale.TextBox6.Text
        Utente = Utente.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        ' Writes the change to the Operazioni log using the same quote-doubling pattern as
        ' nuovocontatto, with the text marked as a modification.
        strsql2 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificato il contatto del forniotre: " & TextBox1.Text & " (" & TextBox2.Text & " " & TextBox3.Text & ")','" & Utente & "');"
        Dim command2 As New OleDb.OleDbCommand(strsql2, objConnection)
        Dim adaptertab3 As OleDb.OleDbDataAdapter = command2.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("I dati del contatto sono stati modificati.")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' delete reads TextBox17 and TextBox18 for its log text, so it must run before
        ' cancellacontatto clears them.
        delete()
        Button7.Enabled = False
        cancellacontatto()
    End Sub
    ''' <summary>
    ''' Asks for confirmation, deletes the current DataGridView2 contact by its column 0 key,
    ''' reloads the grid, and logs the deletion. Errors go to handler, which logs them as in
    ''' riempicampi.
    ''' </summary>
    Private Sub delete()
        On Error GoTo handler
        ' The prompt shows columns 1 and 2, which hold the contact date and type.
        Select Case MsgBox("Eliminare " & DataGridView2.Item(1, DataGridView2.CurrentRow.Index).Value & " " & DataGridView2.Item(2, DataGridView2.CurrentRow.Index).Value & " ?", 4)
            Case MsgBoxResult.Yes
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim strsql As String
                strsql = "DELETE FROM ContattiFornitori WHERE ID = " & DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value & ""
                Dim command As New OleDb.OleDbCommand(strsql, objConnection)
                Dim adaptertab2 As OleDb.OleDbDataAdapter = command.ExecuteScalar
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                DataGridView2.Rows.Clear()
                riempistorico()
            ' Any answer other than Yes leaves the method before the log insert and before
            ' handler, so nothing is written.
            Case Else
                Exit Sub
        End Select

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim Utente As String = Principale.TextBox6.Text
        Utente = Utente.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        ' The log text goes in as a parameter, so apostrophes in TextBox17 or TextBox18 need no
        ' doubling. The user name is still placed inside a literal, so it is doubled.
        Dim strsql2 As String = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,'" & Utente & "');"
        Dim command2 As New OleDb.OleDbCommand(strsql2, objConnection)
        ' TextBox17 and TextBox18 still hold the values CellClick loaded, because the grid reload
        ' above doesn't touch them.
        command2.Parameters.AddWithValue("?", "Eliminato il contatto del forniotre: " & TextBox17.Text & " " & TextBox18.Text)
        Dim adaptertab3 As OleDb.OleDbDataAdapter = command2.ExecuteScalar
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        SitiWeb.MdiParent = Principale
        SitiWeb.Show()
    End Sub

    ''' <summary>
    ''' Trailing spaces are trimmed when the box is not being typed in. An empty company name disables Button2.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        TextBox1.Text = TextBox1.Text.TrimEnd(" ")
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Setting Text here raises this event again. On that second pass there are no trailing
        ' spaces left, so it stops. Trimming is skipped while the box has focus, so a space typed
        ' between words isn't removed.
        If Not TextBox1.Focused Then TextBox1.Text = TextBox1.Text.TrimEnd(" ")
        If TextBox1.Text = "" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        ' Typed letters a–z are replaced with their uppercase forms before they reach the box, so
        ' the check-character test compares uppercase letters.
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ' The test runs only when the text is exactly 16 characters long, and a warning appears
        ' only when it fails.
        If TextBox4.Text.Length = 16 Then
            If controlloCODFISC(TextBox4.Text) = True Then
            Else
                MsgBox("ATTENZIONE!!!" & Chr(13) & "Il Codice Fiscale inserito non è corretto.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a weight for each of characters 0–14 and compares the sum modulo 26 with character 15.
    ''' Indexing reaches stringa(15), so the string must be at least 16 characters long. Characters
    ''' outside 0–9 and A–Z add nothing to either sum.
    ''' </summary>
    Public Function controlloCODFISC(ByVal stringa As String)

        Dim SommaPari As Integer = 0
        Dim SommaDispari As Integer = 0

        Dim SommaTotale As Integer = 0
        Dim RestoDivisione As Integer = 0


        ' The i += 1 together with the Next step means this loop visits indices 1, 3, 5 up to 13,
        ' which is seven characters, using the weights in this Select Case.
        For i As Integer = 1 To 13

            Select Case stringa(i)

                Case "0"
                    SommaPari += 0
                Case "1"
                    SommaPari += 1
                Case "2"
                    SommaPari += 2
                Case "3"
                    SommaPari += 3
                Case "4"
                    SommaPari += 4
                Case "5"
                    SommaPari += 5
                Case "6"
                    SommaPari += 6
                Case "7"
                    SommaPari += 7
                Case "8"
                    SommaPari += 8
                Case "9"
                    SommaPari += 9

                Case "A"
                    SommaPari += 0
                Case "B"
                    SommaPari += 1
                Case "C"
                    SommaPari += 2
                Case "D"
                    SommaPari += 3
                Case "E"
                    SommaPari += 4
                Case "F"
                    SommaPari += 5
                Case "G"
                    SommaPari += 6
                Case "H"
                    SommaPari += 7
                Case "I"
                    SommaPari += 8
                Case "J"
                    SommaPari += 9
                Case "K"
                    SommaPari += 10
                Case "L"
                    SommaPari += 11
                Case "M"
                    SommaPari += 12
                Case "N"
                    SommaPari += 13
                Case "O"
                    SommaPari += 14
                Case "P"
                    SommaPari += 15
                Case "Q"
                    SommaPari += 16
                Case "R"
                    SommaPari += 17
                Case "S"
                    SommaPari += 18
                Case "T"
                    SommaPari += 19
                Case "U"
                    SommaPari += 20
                Case "V"
                    SommaPari += 21
                Case "W"
                    SommaPari += 22
                Case "X"
                    SommaPari += 23
                Case "Y"
                    SommaPari += 24
                Case "Z"
                    SommaPari += 25
            End Select
            i += 1

        Next

        ' The same double step visits indices 0, 2, 4 up to 14, which is eight characters, using
        ' the second weight table.
        For i As Integer = 0 To 14

            Select Case stringa(i)

                Case "0"
                    SommaDispari += 1
                Case "1"
                    SommaDispari += 0
                Case "2"
                    SommaDispari += 5
                Case "3"
                    SommaDispari += 7
                Case "4"
                    SommaDispari += 9
                Case "5"
                    SommaDispari += 13
                Case "6"
                    SommaDispari += 15
                Case "7"
                    SommaDispari += 17
                Case "8"
                    SommaDispari += 19
                Case "9"
                    SommaDispari += 21
                Case "A"
                    SommaDispari += 1
                Case "B"
                    SommaDispari += 0
                Case "C"
                    SommaDispari += 5
                Case "D"
                    SommaDispari += 7
                Case "E"
                    SommaDispari += 9
                Case "F"
                    SommaDispari += 13
                Case "G"
                    SommaDispari += 15
                Case "H"
                    SommaDispari += 17
                Case "I"
                    SommaDispari += 19
                Case "J"
                    SommaDispari += 21
                Case "K"
                    SommaDispari += 2
                Case "L"
                    SommaDispari += 4
                Case "M"
                    SommaDispari += 18
                Case "N"
                    SommaDispari += 20
                Case "O"
                    SommaDispari += 11
                Case "P"
                    SommaDispari += 3
                Case "Q"
                    SommaDispari += 6
                Case "R"
                    SommaDispari += 8
                Case "S"
                    SommaDispari += 12
                Case "T"
                    SommaDispari += 14
                Case "U"
                    SommaDispari += 16
                Case "V"
                    SommaDispari += 10
                Case "W"
                    SommaDispari += 22
                Case "X"
                    SommaDispari += 25
                Case "Y"
                    SommaDispari += 24
                Case "Z"
                    SommaDispari += 23
            End Select
            i += 1

        Next

        SommaTotale = SommaPari + SommaDispari
        ' DivRem leaves the remainder in RestoDivisione, which is 0–25 for a non-negative total.
        ' For example, a total of 55 gives remainder 3, so character 15 must be "D" for the
        ' function to return True.
        Math.DivRem(SommaTotale, 26, RestoDivisione)

        'Codice A-Z in base al resto della divisione per 26
        Select Case RestoDivisione

            Case 0
                If stringa(15) = "A" Then
                    Return True
                Else
                    Return False
                End If
            Case 1
                If stringa(15) = "B" Then
                    Return True
                Else
                    Return False
                End If
            Case 2
                If stringa(15) = "C" Then
                    Return True
                Else
                    Return False
                End If
            Case 3
                If stringa(15) = "D" Then
                    Return True
                Else
                    Return False
                End If
            Case 4
                If stringa(15) = "E" Then
                    Return True
                Else
                    Return False
                End If
            Case 5
                If stringa(15) = "F" Then
                    Return True
                Else
                    Return False
                End If
            Case 6
                If stringa(15) = "G" Then
                    Return True
                Else
                    Return False
                End If
            Case 7
                If stringa(15) = "H" Then
                    Return True
                Else
                    Return False
                End If
            Case 8
                If stringa(15) = "I" Then
                    Return True
                Else
                    Return False
                End If
            Case 9
                If stringa(15) = "J" Then
                    Return True
                Else
                    Return False
                End If
            Case 10
                If stringa(15) = "K" Then
                    Return True
                Else
                    Return False
                End If
            Case 11
                If stringa(15) = "L" Then
                    Return True
                Else
                    Return False
                End If
            Case 12
                If stringa(15) = "M" Then
                    Return True
                Else
                    Return False
                End If
            Case 13
                If stringa(15) = "N" Then
                    Return True
                Else
                    Return False
                End If
            Case 14
                If stringa(15) = "O" Then
                    Return True
                Else
                    Return False
                End If
            Case 15
                If stringa(15) = "P" Then
                    Return True
                Else
                    Return False
                End If
            Case 16
                If stringa(15) = "Q" Then
                    Return True
                Else
                    Return False
                End If
            Case 17
                If stringa(15) = "R" Then
                    Return True
                Else
                    Return False
                End If
            Case 18
                If stringa(15) = "S" Then
                    Return True
                Else
                    Return False
                End If
            Case 19
                If stringa(15) = "T" Then
                    Return True
                Else
                    Return False
                End If
            Case 20
                If stringa(15) = "U" Then
                    Return True
                Else
                    Return False
                End If
            Case 21
                If stringa(15) = "V" Then
                    Return True
                Else
                    Return False
                End If
            Case 22
                If stringa(15) = "W" Then
                    Return True
                Else
                    Return False
                End If
            Case 23
                If stringa(15) = "X" Then
                    Return True
                Else
                    Return False
                End If
            Case 24
                If stringa(15) = "Y" Then
                    Return True
                Else
                    Return False
                End If
            Case 25
                If stringa(15) = "Z" Then
                    Return True
                Else
                    Return False
                End If
            Case Else
                Return False
        End Select

    End Function
    ''' <summary>
    ''' Shifts the codes for a–z (97–122) down by 32 to reach A–Z and returns every other code
    ''' unchanged. For example, 97 ("a") becomes 65 ("A").
    ''' </summary>
    Public Function Maius(ByVal KeyAscii As Integer)
        Maius = IIf(KeyAscii > 96 And KeyAscii < 123, KeyAscii - 32, KeyAscii)
    End Function

    ''' <summary>
    ''' Saves NumericUpDown1 as the supplier's discount. This is an UPDATE only, so it relies on the
    ''' row RecuperaSconto made sure exists when the form loaded.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql As Object = "UPDATE ListiniSconto SET Percentuale=" & NumericUpDown1.Value & " WHERE IDFornitore=" & Int(TextBox35.Text)
        Dim command As New OleDb.OleDbCommand(strsql, objConnection)
        Dim adaptertab2 As OleDb.OleDbDataAdapter = command.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
