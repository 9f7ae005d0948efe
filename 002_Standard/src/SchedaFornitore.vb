' Shows one supplier's card in an MDI child form and lets the user edit its master data, its list
' of representatives, its history of contacts and its discount percentage. Each method opens the
' one shared Jet connection if it is closed, runs its commands and closes it again. On load the
' supplier ID is taken from whichever list form opened the card, and the fields, representatives,
' contact history and discount are filled in that order. Save, delete and contact buttons write
' through OleDb commands and then reload the matching grid. Most contact writes also add an entry
' to the Operazioni table.
Imports System.Data.OleDb
Public Class SchedaFornitore
    ''' <summary>
    ''' The single connection that every method shares. Its database path is read from
    ''' Principale.TextBox5 once, when the form instance is built, so a path changed later only
    ''' applies to a new instance of this form.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Supplier key, set once in Load. riempicampi and riempirasppresentanti build their queries
    ''' from this field, while the other methods read the same value back from TextBox35.
    ''' </summary>
    Private ID As Integer
    ''' <summary>
    ''' Set by delete() and read by Button6_Click, so the form fields are reset only when a contact
    ''' was really deleted.
    ''' </summary>
    Private contattoEliminato As Boolean
    Private Sub SchedaFornitore_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The supplier register is closed in Load, so closing the card shows it again inside the
        ' main MDI window.
        AnagraficaFornitori.MdiParent = Principale
        AnagraficaFornitori.Show()
    End Sub

    Private Sub SchedaFornitore_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' From the register (VISUALIZZA LA SCHEDA) its chosen row; else the phone book's found one.
        If AnagraficaFornitori.Visible Then
            ID = AnagraficaFornitori.DataGridView1.Item(0, AnagraficaFornitori.DataGridView1.CurrentRow.Index).Value
        Else
            ID = RubricaTelefonica.DataGridView4.Item(0, RubricaTelefonica.DataGridView4.CurrentRow.Index).Value
        End If
        ' The register is closed only after its current row has been read. Closing it first would
        ' leave no row to take the ID from.
        AnagraficaFornitori.Close()
        ' TextBox35 must be filled before riempistorico and RecuperaSconto run, because both parse
        ' their supplier key from this text.
        TextBox35.Text = ID

        ' Each fill method opens and closes the connection on its own, so their order only matters
        ' for TextBox35 and ID, which are both set above.
        riempicampi()
        riempirasppresentanti()
        riempistorico()
        RecuperaSconto()

    End Sub
    ''' <summary>
    ''' Loads the supplier's discount into NumericUpDown1. If no ListiniSconto row exists yet, it
    ''' creates one with 0%, so the UPDATE in Button11_Click always finds a row to change.
    ''' </summary>
    Private Sub RecuperaSconto()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim mySelectQuery As String
        Dim command As OleDbCommand
        Dim Conta As Integer
        Dim dr As OleDbDataReader
        ' Int() parses the key back from TextBox35. If the text is not numeric, this throws, and
        ' the method has no error handler.
        mySelectQuery = "SELECT count(*) FROM ListiniSconto WHERE IDFornitore=" & Int(TextBox35.Text) & ""
        command = New OleDbCommand(mySelectQuery, objConnection)
        dr = command.ExecuteReader
        dr.Read()
        Conta = dr.Item(0)
        dr.Close()
        ' Zero rows means a first visit. Any positive count reads the Percentuale of the first
        ' matching row only.
        If Conta > 0 Then
            mySelectQuery = "SELECT Percentuale FROM ListiniSconto WHERE IDFornitore=" & Int(TextBox35.Text) & ""
            Dim command1 As OleDbCommand = New OleDbCommand(mySelectQuery, objConnection)
            Dim dr1 As OleDbDataReader = command1.ExecuteReader
            dr1.Read()

            Dim Sconto As Integer = dr1.Item(0)
            dr1.Close()
            NumericUpDown1.Value = Sconto
        Else
            ' The new row starts at 0, and NumericUpDown1 keeps its designer value in this branch.
            mySelectQuery = "INSERT INTO ListiniSconto (IDfornitore,Percentuale) VALUES (" & Int(TextBox35.Text) & ",0)"
            Dim command2 As OleDbCommand = New OleDbCommand(mySelectQuery, objConnection)
            Dim da2 As OleDbDataAdapter = command2.ExecuteScalar()
        End If

        ' Closing here lets the next method reopen the connection cleanly. The shared object only
        ' supports one open reader at a time.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Fills DataGridView2 with the supplier's contacts. It appends rows and never clears them, so
    ''' callers such as Button7_Click and delete() clear the grid first, or old rows would stay
    ''' under the new ones.
    ''' </summary>
    Private Sub riempistorico()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim mySelectQuery As String
        Dim command As OleDbCommand
        Dim Conta As Integer
        Dim dr As OleDbDataReader
        mySelectQuery = "SELECT count(*) FROM ContattiFornitori WHERE FornitoreID=" & Int(TextBox35.Text) & ""
        command = New OleDbCommand(mySelectQuery, objConnection)
        dr = command.ExecuteReader
        dr.Read()
        Conta = dr.Item(0)
        dr.Close()
        If Conta > 0 Then
            ' Adds Conta empty rows in one call. The loop below then writes into rows 0 to
            ' Conta-1, which assumes the grid was empty before.
            DataGridView2.Rows.Add(Conta)
            mySelectQuery = "SELECT * FROM ContattiFornitori WHERE FornitoreID=" & Int(TextBox35.Text) & ""
            Dim command1 As OleDbCommand = New OleDbCommand(mySelectQuery, objConnection)
            Dim dr1 As OleDbDataReader = command1.ExecuteReader

            ' Reads exactly as many rows as the count query found. If rows are added between the
            ' two queries, the extra ones are not shown.
            For i = 0 To Conta - 1
                dr1.Read()
                ' The grid columns are 0 = contact ID, 1 = date, 2 = type and 3 = note text.
                ' DataGridView2_CellClick and delete() read them back by these positions.
                DataGridView2.Rows(i).Cells(0).Value = dr1.Item(0)
                DataGridView2.Rows(i).Cells(1).Value = dr1.Item(2)
                DataGridView2.Rows(i).Cells(2).Value = dr1.Item(1).ToString
                ' The four Nota columns are joined back into one text. This reverses the
                ' 250-character split done in nuovocontatto and modificacontatto.
                DataGridView2.Rows(i).Cells(3).Value = dr1.Item(3).ToString & dr1.Item(4).ToString & dr1.Item(5).ToString & dr1.Item(6).ToString
            Next

            dr1.Close()
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Copies the Fornitori row for ID into the text boxes by column position. SalvaDati writes
    ''' them back in a different, name-based order, so both must be changed together when a column
    ''' moves.
    ''' </summary>
    Private Sub riempicampi()
        On Error GoTo Err_Handler
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' ID is an Integer here, so the concatenated query holds only digits.
        Dim mySelectQuery As String = "SELECT * FROM Fornitori WHERE ID=" & ID & ""
        Dim command As New OleDb.OleDbCommand(mySelectQuery, objConnection)
        Dim dr As OleDbDataReader
        dr = command.ExecuteReader()

        ' If no row matches ID, Read returns False and the first Item call raises an error, which
        ' jumps to Err_Handler.
        dr.Read()
        TextBox1.Text = dr.Item(1).ToString
        TextBox2.Text = dr.Item(2).ToString
        TextBox3.Text = dr.Item(3).ToString
        TextBox4.Text = dr.Item(4).ToString
        ' This is assigned without ToString. A null or non-date column raises an error and leaves
        ' the later fields unfilled.
        DateTimePicker1.Value = dr.Item(5)
        TextBox6.Text = dr.Item(6).ToString
        ' TextBox7 is filled from column 17, out of sequence with its neighbours. SalvaDati saves
        ' it as Piva.
        TextBox7.Text = dr.Item(17).ToString
        TextBox8.Text = dr.Item(7).ToString
        TextBox9.Text = dr.Item(8).ToString
        TextBox10.Text = dr.Item(9).ToString
        TextBox11.Text = dr.Item(10).ToString
        TextBox12.Text = dr.Item(11).ToString
        ' TextBox5 is filled from column 31. In SalvaDati it is the twelfth value, so it goes to
        ' @p11, which is ResProvincia.
        TextBox5.Text = dr.Item(31).ToString
        TextBox13.Text = dr.Item(20).ToString
        TextBox14.Text = dr.Item(22).ToString
        TextBox15.Text = dr.Item(24).ToString
        TextBox16.Text = dr.Item(18).ToString
        ' If column 18 is empty, column 19 is shown instead. SalvaDati always saves TextBox16 to
        ' Mail1, so a value shown from the fallback column ends up copied into Mail1 on save.
        If TextBox16.Text = "" Then
            TextBox16.Text = dr.Item(19).ToString
        End If
        ' The four note columns are joined into one multi-line box, in the same way as the contact
        ' notes.
        TextBox26.Text = dr.Item(26).ToString & dr.Item(27).ToString & dr.Item(28).ToString & dr.Item(29).ToString

        dr.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' An error shows a message, appends a line to Error.log in the application's startup folder, and
' then releases the reader and the connection so that later methods can open it again.
Err_Handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line holds day/month/year, hour:minute, the error number, Err.Erl, the form
            ' name and Err.Description.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            Exit Sub
        End If
    End Sub
    Private Sub riempicampianagrafica()

    End Sub
    Private Sub InsNuovo()

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        InsNuovo()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        salvamodificheanagarafica()
    End Sub
    Private Sub salvamodificheanagarafica()
        On Error GoTo Err_Handler
        ' SalvaDati is Shared and takes the connection, the form and the key as arguments. Errors
        ' from it are reported through SegnalaErrore under this form's name.
        SalvaDati(objConnection, Me, ID)
        Exit Sub
Err_Handler:
        SegnalaErrore(Me.Name)
    End Sub
    ''' <summary>
    ''' The fields of a supplier card saved into its Fornitori row, the columns riempicampi reads
    ''' them from; zSchedaFornitore saves through it on MySQL.
    ''' </summary>
    Friend Shared Sub SalvaDati(ByVal cn As System.Data.Common.DbConnection, ByVal scheda As Form, ByVal id As Integer)
        Dim valori As New List(Of Object)
        ' The order of this list is the order of the @p placeholders. For example, TextBox6 is
        ' fifth, so it becomes @p4 (Sesso). Reordering either list writes the values into the
        ' wrong columns.
        For Each campo As String In {"TextBox1", "TextBox2", "TextBox3", "TextBox4", "TextBox6", "TextBox7", "TextBox8", "TextBox9", "TextBox10", "TextBox11", "TextBox12", "TextBox5", "TextBox13", "TextBox14", "TextBox15", "TextBox16"}
            valori.Add(CampoDi(scheda, campo).Text)
        Next
        ' The UPDATE expects DividiNote to add exactly four values, @p16 to @p19. Any other count
        ' shifts id away from @p20.
        valori.AddRange(DividiNote(CampoDi(scheda, "TextBox26").Text))
        ' The key goes last so that it binds to @p20 in the WHERE clause.
        valori.Add(id)
        EseguiComando(cn, "UPDATE Fornitori SET RagioneSociale=@p0,Cognome=@p1,Nome=@p2,CodiceFiscale=@p3,Sesso=@p4,Piva=@p5,ResCitta=@p6,ResVia=@p7,ResN=@p8,ResCap=@p9,ResStato=@p10,ResProvincia=@p11,Tel1=@p12,Fax1=@p13,Cell1=@p14,Mail1=@p15,Nota1=@p16,Nota2=@p17,Nota3=@p18,Nota4=@p19 WHERE ID=@p20", valori.ToArray())
        ' valori(0) to valori(2) are TextBox1 to TextBox3, so the log names the company and the
        ' contact person.
        RegistraOperazione(cn, "Modificato il fornitore: " & valori(0) & " (" & valori(1) & " " & valori(2) & ")")
        MsgBox("I dati del fornitore sono stati modificati.")
    End Sub

    ''' <summary>
    ''' Closing first means a mail form that is already open is reopened under Principale, not just
    ''' brought to the front.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        ScriviMail2.Close()
        ScriviMail2.MdiParent = Principale
        ScriviMail2.Show()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        InsNuovoR()
    End Sub
    ''' <summary>
    ''' The representative entry form opens as an MDI child. This grid is not refreshed when it
    ''' closes; CheckBox1 or a delete reloads it.
    ''' </summary>
    Private Sub InsNuovoR()
        InsRappresentante.MdiParent = Principale
        InsRappresentante.Show()
    End Sub
    ''' <summary>
    ''' Counts and lists the supplier's representatives in DataGridView1, sorted by Cognome. Like
    ''' riempistorico, it appends rows, so callers clear the grid first.
    ''' </summary>
    Private Sub riempirasppresentanti()
        Dim command As OleDbCommand, dr As OleDbDataReader
        Dim numero As Integer, Query As Object
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Query is declared as Object, and ID is concatenated as a number.
        Query = "SELECT Count(*) FROM Rappresentanti WHERE FornitoreID=" & ID
        command = New OleDbCommand(Query, objConnection)
        dr = command.ExecuteReader
        dr.Read()
        numero = dr.Item(0)
        dr.Close()
        ' The label uses the singular for exactly one representative and the plural for two or
        ' more.
        If numero > 1 Then
            DataGridView1.Rows.Add(numero)
            Label17.Text = numero & " rappresentanti trovati"
        ElseIf numero = 1 Then
            DataGridView1.Rows.Add(numero)
            Label17.Text = numero & " rappresentante trovato"
        Else
            Label17.Text = "Nessun rappresentante trovato"
            ' With no representatives there is no row to edit or delete, so both buttons are
            ' disabled. DataGridView1_SelectionChanged enables them again once a current row
            ' exists.
            Button1.Enabled = False
            Button3.Enabled = False

        End If
        ' The reader is opened even when numero is 0. The loop below then runs zero times and the
        ' reader is just closed.
        Query = "SELECT * FROM Rappresentanti WHERE FornitoreID=" & ID & " ORDER BY Cognome"
        Dim dr1 As OleDbDataReader, command1 As OleDbCommand
        command1 = New OleDbCommand(Query, objConnection)

        dr1 = command1.ExecuteReader
        ' Writes into rows 0 to numero-1, which were added above. This relies on the grid having
        ' been cleared by the caller.
        For i = 0 To numero - 1
            dr1.Read()
            DataGridView1.Rows(i).Cells(0).Value = dr1.Item(0)
            DataGridView1.Rows(i).Cells(1).Value = dr1.Item(1)
            DataGridView1.Rows(i).Cells(2).Value = dr1.Item(2).ToString
            DataGridView1.Rows(i).Cells(3).Value = dr1.Item(3).ToString
            ' Columns 4 and 5 come from fields 24 and 25 of the Rappresentanti row.
            DataGridView1.Rows(i).Cells(4).Value = dr1.Item(24).ToString
            DataGridView1.Rows(i).Cells(5).Value = dr1.Item(25).ToString
            ' Fields 10 to 13 are joined into one note cell, in the same way as the supplier's
            ' note columns.
            DataGridView1.Rows(i).Cells(6).Value = dr1.Item(10).ToString & dr1.Item(11).ToString & dr1.Item(12).ToString & dr1.Item(13).ToString
        Next
        dr1.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub


    ''' <summary>
    ''' Toggling the checkbox clears the grid and runs the same query again.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        DataGridView1.Rows.Clear()
        riempirasppresentanti()
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

    End Sub

    ''' <summary>
    ''' Edit and delete are enabled only while the grid has a current row.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
        Button1.Enabled = DataGridView1.CurrentRow IsNot Nothing
        Button3.Enabled = Button1.Enabled
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        modificarappresentante()
    End Sub
    ''' <summary>
    ''' ModRappresentante is opened without being passed a row, so it has to find the selected
    ''' representative by itself.
    ''' </summary>
    Private Sub modificarappresentante()
        ModRappresentante.MdiParent = Principale
        ModRappresentante.Show()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        eliminaselezionato()
    End Sub
    ''' <summary>
    ''' Asks for confirmation, using grid columns 2 and 3 as the name, then deletes by the ID in
    ''' column 0 and reloads the list. Answering No changes nothing.
    ''' </summary>
    Private Sub eliminaselezionato()
        If MsgBox("Eliminare " & DataGridView1.Item(2, DataGridView1.CurrentRow.Index).Value & " " & DataGridView1.Item(3, DataGridView1.CurrentRow.Index).Value & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' The ID is concatenated straight from the cell value into the DELETE statement.
            Dim mySelectQuery As String = "DELETE FROM Rappresentanti WHERE ID = " & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & ""
            Dim command As New OleDb.OleDbCommand(mySelectQuery, objConnection)
            Dim da As OleDb.OleDbDataAdapter = command.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' The grid is cleared before the refill because riempirasppresentanti only appends
            ' rows.
            clearlista()
            riempirasppresentanti()
        End If
    End Sub
    Private Sub clearlista()
        DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Puts the contact panel into "new contact" mode: it empties the fields, enables them, and
    ''' marks Button7 yellow.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        cancellacontatto()
        DateTimePicker2.Enabled = True
        TextBox17.Enabled = True
        TextBox18.Enabled = True
        ' Button7_Click uses the yellow BackColor as the mode flag for inserting. Changing this
        ' colour here or there breaks the choice between insert and update.
        Button7.Text = "SALVA NUOVO CONTATTO"
        Button7.BackColor = Color.Yellow
        Button7.Enabled = True

    End Sub
    ''' <summary>
    ''' Inserts a contact for the supplier in TextBox35, then logs it in Operazioni with the user
    ''' from Principale.TextBox6.
    ''' </summary>
    Private Sub nuovocontatto()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' All four note slots start as empty strings, so unused columns are stored as "" and not
        ' as null.
        Dim note(3) As String, i As Integer
        For i = 0 To 3
            note(i) = ""
        Next

        Dim count As Integer = 0
        ' Splits the note into 250-character pieces. For 600 characters the pieces are 0-249,
        ' 250-499 and 500-599, and note(3) stays empty. Empty text gives note(0) = "". Anything
        ' after 1000 characters is not stored.
        For i = 0 To 3
            If (TextBox18.Text.Length - (250 * i)) > 250 Then
                note(i) = TextBox18.Text.Substring(250 * i, 250)
            Else
                note(i) = TextBox18.Text.Substring(250 * i, TextBox18.Text.Length - (250 * i))
                Exit For
            End If
        Next

        ' The date is sent as text in month/day/year order. For example, 5 March 2024 becomes
        ' "3/5/2024".
        Dim DataOdierna = DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Year
        ' OleDb binds "?" markers by position, not by name, so the AddWithValue calls below must
        ' follow the column order of the INSERT exactly.
        Dim mySelectQuery As String = "INSERT INTO ContattiFornitori (Tipologia,Data,Nota1,Nota2,Nota3,Nota4,FornitoreID) VALUES (?,?,?,?,?,?,?)"
        Dim command As New OleDb.OleDbCommand(mySelectQuery, objConnection)
        command.Parameters.AddWithValue("?", TextBox17.Text)
        command.Parameters.AddWithValue("?", DataOdierna)
        command.Parameters.AddWithValue("?", note(0))
        command.Parameters.AddWithValue("?", note(1))
        command.Parameters.AddWithValue("?", note(2))
        command.Parameters.AddWithValue("?", note(3))
        ' The supplier key is passed as the TextBox35 text, not as the ID integer.
        command.Parameters.AddWithValue("?", TextBox35.Text)
        Dim da As OleDb.OleDbDataAdapter = command.ExecuteScalar()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The user name written to the log is read from the main form.
        Dim titolo = Principale.TextBox6.Text
        ' Operazioni stores the date as a string, the time as hour:minute without zero padding
        ' (for example "9:5"), the text and the user.
        mySelectQuery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim command1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(mySelectQuery, objConnection)
        command1.Parameters.AddWithValue("?", CStr(DateAndTime.Now.Date))
        command1.Parameters.AddWithValue("?", DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute)
        command1.Parameters.AddWithValue("?", "Inserito il contatto del forniotre: " & TextBox1.Text & " (" & TextBox2.Text & " " & TextBox3.Text & ")")
        command1.Parameters.AddWithValue("?", titolo)
        Dim da1 As OleDb.OleDbDataAdapter = command1.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Il contatto è stato salvato.")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        cancellacontatto()
    End Sub
    ''' <summary>
    ''' Clears the contact fields and resets the date to today. It does not change Button7's mode or
    ''' enabled state.
    ''' </summary>
    Private Sub cancellacontatto()
        TextBox17.Text = ""
        TextBox18.Text = ""
        DateTimePicker2.Value = Date.Today

    End Sub
    ''' <summary>
    ''' Loads the clicked contact into the edit fields and switches Button7 to update mode. Header
    ''' clicks (RowIndex = -1) are ignored.
    ''' </summary>
    Private Sub DataGridView2_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        If e.RowIndex = -1 Then
            Exit Sub
        End If
        Dim DataOdierna As Date
        Dim DataSelezionata As Date
        ' Cell 1 holds the contact date as read from the database. If the current culture parses
        ' it, only the date part is kept.
        If (Date.TryParse(DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value, DataOdierna)) Then
            DataSelezionata = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value
            DataOdierna = DataSelezionata.Date
        Else
            Dim tempdata As String
            tempdata = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(1).Value
            Dim tempY As String
            Dim temp1 As String
            Dim temp0 As String
            Dim lungh As Integer
            lungh = tempdata.ToString.Length
            ' Fallback for dates that do not parse: the first two parts are swapped and the last
            ' four characters are kept as the year. For example, "5/13/2021" gives temp0 = "5",
            ' temp1 = "13" and the result "13/5/2021". Text shorter than four characters raises an
            ' error here.
            tempY = tempdata.Substring(lungh - 4, 4)
            temp1 = tempdata.Substring(tempdata.IndexOf("/") + 1, 2).ToString.TrimEnd("/")
            temp0 = tempdata.Substring(0, 2).ToString.TrimEnd("/")
            DataOdierna = temp1 & "/" & temp0 & "/" & tempY
        End If
        ' The date is shown in the picker so that modificacontatto can send it back.
        DateTimePicker2.Value = DataOdierna
        TextBox17.Text = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(2).Value
        TextBox18.Text = DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(3).Value
        ' Deleting is only possible once a contact row has been chosen.
        Button6.Enabled = True
        ' A BackColor other than yellow makes Button7_Click call modificacontatto.
        Button7.Text = "SALVA MODIFICHE CONTATTO"
        Button7.BackColor = Color.Green
        Button7.Enabled = True
        DateTimePicker2.Enabled = True
        TextBox17.Enabled = True
        TextBox18.Enabled = True
    End Sub

    Private Sub DataGridView2_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

    ''' <summary>
    ''' Dispatches on Button7's colour: yellow inserts, any other colour updates. Either way, the
    ''' history grid is cleared and reloaded afterwards.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If Button7.BackColor = Color.Yellow Then
            nuovocontatto()
        Else
            modificacontatto()
        End If
        ' The grid must be cleared before riempistorico, which only appends rows.
        DataGridView2.Rows.Clear()
        riempistorico()

    End Sub
    ''' <summary>
    ''' Updates the selected contact using the same 250-character note split and month/day/year date
    ''' text as nuovocontatto, then logs the change.
    ''' </summary>
    Private Sub modificacontatto()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim note(3) As String, i As Integer
        For i = 0 To 3
            note(i) = ""
        Next

        Dim count As Integer = 0
        For i = 0 To 3
            If (TextBox18.Text.Length - (250 * i)) > 250 Then
                note(i) = TextBox18.Text.Substring(250 * i, 250)
            Else
                note(i) = TextBox18.Text.Substring(250 * i, TextBox18.Text.Length - (250 * i))
                Exit For
            End If
        Next

        Dim DataOdierna = DateTimePicker2.Value.Month & "/" & DateTimePicker2.Value.Day & "/" & DateTimePicker2.Value.Year
        Dim mySelectQuery As String = "UPDATE ContattiFornitori SET Tipologia=?,Data=?,Nota1=?,Nota2=?,Nota3=?,Nota4=? WHERE ID=?"
        Dim command As New OleDb.OleDbCommand(mySelectQuery, objConnection)
        command.Parameters.AddWithValue("?", TextBox17.Text)
        command.Parameters.AddWithValue("?", DataOdierna)
        command.Parameters.AddWithValue("?", note(0))
        command.Parameters.AddWithValue("?", note(1))
        command.Parameters.AddWithValue("?", note(2))
        command.Parameters.AddWithValue("?", note(3))
        ' The row to update is the grid's current row at save time. If the selection changed after
        ' the row was loaded, a different contact is overwritten.
        command.Parameters.AddWithValue("?", DataGridView2.Rows(DataGridView2.CurrentRow.Index).Cells(0).Value)
        Dim da As OleDb.OleDbDataAdapter = command.ExecuteScalar()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim titolo = Principale.TextBox6.Text
        mySelectQuery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim command1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(mySelectQuery, objConnection)
        command1.Parameters.AddWithValue("?", CStr(DateAndTime.Now.Date))
        command1.Parameters.AddWithValue("?", DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute)
        ' The log text names the supplier from TextBox1 to TextBox3, not the contact itself.
        command1.Parameters.AddWithValue("?", "Modificato il contatto del forniotre: " & TextBox1.Text & " (" & TextBox2.Text & " " & TextBox3.Text & ")")
        command1.Parameters.AddWithValue("?", titolo)
        Dim da1 As OleDb.OleDbDataAdapter = command1.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("I dati del contatto sono stati modificati.")

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' delete() sets contattoEliminato. If the user answered No or an error occurred, the fields
    ''' and Button7 are left as they were.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        delete()
        ' The fields are cleared only after delete() has logged them, because its log text reads
        ' TextBox17 and TextBox18.
        If Not contattoEliminato Then Exit Sub
        Button7.Enabled = False
        cancellacontatto()
    End Sub
    ''' <summary>
    ''' Deletes the current contact after confirmation, reloads the history, and writes an
    ''' Operazioni entry. Errors are reported and logged to Error.log.
    ''' </summary>
    Private Sub delete()
        On Error GoTo Err_Handler
        ' Reset on each call, so an earlier successful delete cannot leave the flag set.
        contattoEliminato = False
        ' The prompt shows grid columns 1 and 2, the date and the type, of the current row.
        If MsgBox("Eliminare " & DataGridView2.Item(1, DataGridView2.CurrentRow.Index).Value & " " & DataGridView2.Item(2, DataGridView2.CurrentRow.Index).Value & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim mySelectQuery As String = "DELETE FROM ContattiFornitori WHERE ID = " & DataGridView2.Item(0, DataGridView2.CurrentRow.Index).Value & ""
            Dim command As New OleDb.OleDbCommand(mySelectQuery, objConnection)
            Dim da As OleDb.OleDbDataAdapter = command.ExecuteScalar()
            ' Set right after the DELETE runs, so the flag is true even if the later logging step
            ' fails.
            contattoEliminato = True
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' The history is rebuilt from the database, which also drops the deleted row.
            DataGridView2.Rows.Clear()
            riempistorico()
        Else
            Exit Sub
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The log describes the contact through TextBox17 and TextBox18. These hold the contact's
        ' values only if it was loaded by clicking it.
        Dim titolo = Principale.TextBox6.Text
        Dim mySelectQuery1 As String = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim command1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(mySelectQuery1, objConnection)
        command1.Parameters.AddWithValue("?", CStr(DateAndTime.Now.Date))
        command1.Parameters.AddWithValue("?", DateAndTime.Now.Hour & ":" & DateAndTime.Now.Minute)
        command1.Parameters.AddWithValue("?", "Eliminato il contatto del forniotre: " & TextBox17.Text & " " & TextBox18.Text)
        command1.Parameters.AddWithValue("?", titolo)
        Dim da1 As OleDb.OleDbDataAdapter = command1.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
' This handler does not close the connection. If the error happened while it was open, it stays
' open until a method that checks its state closes it.
Err_Handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Opens the SitiWeb form as an MDI child of the main window.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        SitiWeb.MdiParent = Principale
        SitiWeb.Show()

    End Sub

    ''' <summary>
    ''' Saving the master data needs a non-empty TextBox1, since the log and RagioneSociale both use
    ''' it.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text = "" Then
            Button2.Enabled = False
        Else
            Button2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only trailing spaces are removed; leading spaces are kept.
    ''' </summary>
    Private Sub TextBox1_Leave(sender As Object, e As EventArgs) Handles TextBox1.Leave
        TextBox1.Text = TextBox1.Text.TrimEnd(" ")
    End Sub

    ''' <summary>
    ''' Each typed letter is upper-cased through Maius, so the check-character comparison, which
    ''' only matches upper-case letters, sees the text as typed.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        e.KeyChar = Convert.ToChar(Maius(Asc(e.KeyChar))).ToString
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        ' The check runs only at exactly 16 characters, the length controlloCODFISC indexes up to.
        ' Shorter or longer text is not checked.
        If TextBox4.Text.Length = 16 Then
            Dim Controllo As Object
            Controllo = controlloCODFISC(TextBox4.Text)
            If Controllo = True Then

            Else
                MsgBox("ATTENZIONE!!!" & Chr(13) & "Il Codice Fiscale inserito non è corretto.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Computes a check letter and compares it with the 16th character (index 15). Characters at
    ''' odd indices 1 to 13 are scored with the first table, and those at even indices 0 to 14 with
    ''' the second. The sum modulo 26 selects a letter from A to Z. It needs at least 16 characters
    ''' and returns a Boolean as Object.
    ''' </summary>
    Public Function controlloCODFISC(ByVal stringa As String)
        Dim val1 As Integer = 0
        Dim val2 As Integer = 0
        Dim val3 As Integer = 0
        Dim resto As Integer = 0
        ' Odd 0-based indices 1, 3, ... 13: seven characters. A character that matches no Case,
        ' such as a lower-case letter, adds nothing.
        For i = 1 To 13 Step 2

            Select Case stringa(i)
                Case "0" : val1 = val1 + 0
                Case "1" : val1 = val1 + 1
                Case "2" : val1 = val1 + 2
                Case "3" : val1 = val1 + 3
                Case "4" : val1 = val1 + 4
                Case "5" : val1 = val1 + 5
                Case "6" : val1 = val1 + 6
                Case "7" : val1 = val1 + 7
                Case "8" : val1 = val1 + 8
                Case "9" : val1 = val1 + 9
                Case "A" : val1 = val1 + 0
                Case "B" : val1 = val1 + 1
                Case "C" : val1 = val1 + 2
                Case "D" : val1 = val1 + 3
                Case "E" : val1 = val1 + 4
                Case "F" : val1 = val1 + 5
                Case "G" : val1 = val1 + 6
                Case "H" : val1 = val1 + 7
                Case "I" : val1 = val1 + 8
                Case "J" : val1 = val1 + 9
                Case "K" : val1 = val1 + 10
                Case "L" : val1 = val1 + 11
                Case "M" : val1 = val1 + 12
                Case "N" : val1 = val1 + 13
                Case "O" : val1 = val1 + 14
                Case "P" : val1 = val1 + 15
                Case "Q" : val1 = val1 + 16
                Case "R" : val1 = val1 + 17
                Case "S" : val1 = val1 + 18
                Case "T" : val1 = val1 + 19
                Case "U" : val1 = val1 + 20
                Case "V" : val1 = val1 + 21
                Case "W" : val1 = val1 + 22
                Case "X" : val1 = val1 + 23
                Case "Y" : val1 = val1 + 24
                Case "Z" : val1 = val1 + 25
            End Select
        Next

        ' Even 0-based indices 0, 2, ... 14: eight characters, scored with a different table from
        ' the odd ones.
        For i = 0 To 14 Step 2

            Select Case stringa(i)
                Case "0" : val2 = val2 + 1
                Case "1" : val2 = val2 + 0
                Case "2" : val2 = val2 + 5
                Case "3" : val2 = val2 + 7
                Case "4" : val2 = val2 + 9
                Case "5" : val2 = val2 + 13
                Case "6" : val2 = val2 + 15
                Case "7" : val2 = val2 + 17
                Case "8" : val2 = val2 + 19
                Case "9" : val2 = val2 + 21
                Case "A" : val2 = val2 + 1
                Case "B" : val2 = val2 + 0
                Case "C" : val2 = val2 + 5
                Case "D" : val2 = val2 + 7
                Case "E" : val2 = val2 + 9
                Case "F" : val2 = val2 + 13
                Case "G" : val2 = val2 + 15
                Case "H" : val2 = val2 + 17
                Case "I" : val2 = val2 + 19
                Case "J" : val2 = val2 + 21
                Case "K" : val2 = val2 + 2
                Case "L" : val2 = val2 + 4
                Case "M" : val2 = val2 + 18
                Case "N" : val2 = val2 + 20
                Case "O" : val2 = val2 + 11
                Case "P" : val2 = val2 + 3
                Case "Q" : val2 = val2 + 6
                Case "R" : val2 = val2 + 8
                Case "S" : val2 = val2 + 12
                Case "T" : val2 = val2 + 14
                Case "U" : val2 = val2 + 16
                Case "V" : val2 = val2 + 10
                Case "W" : val2 = val2 + 22
                Case "X" : val2 = val2 + 25
                Case "Y" : val2 = val2 + 24
                Case "Z" : val2 = val2 + 23
            End Select
        Next

        val3 = val1 + val2
        ' The remainder after dividing by 26 is written into resto. For example, a total of 53
        ' gives resto 1, so the 16th character must be "B".
        Math.DivRem(val3, 26, resto)
        ' Remainder 0 maps to "A", 1 to "B", and so on up to 25 mapping to "Z". Only an exact
        ' upper-case match returns True.
        Select Case resto
            Case 0 : If stringa(15) = "A" Then
                    Return True
                Else
                    Return False
                End If
            Case 1 : If stringa(15) = "B" Then
                    Return True
                Else
                    Return False
                End If
            Case 2 : If stringa(15) = "C" Then
                    Return True
                Else
                    Return False
                End If
            Case 3 : If stringa(15) = "D" Then
                    Return True
                Else
                    Return False
                End If
            Case 4 : If stringa(15) = "E" Then
                    Return True
                Else
                    Return False
                End If
            Case 5 : If stringa(15) = "F" Then
                    Return True
                Else
                    Return False
                End If
            Case 6 : If stringa(15) = "G" Then
                    Return True
                Else
                    Return False
                End If
            Case 7 : If stringa(15) = "H" Then
                    Return True
                Else
                    Return False
                End If
            Case 8 : If stringa(15) = "I" Then
                    Return True
                Else
                    Return False
                End If
            Case 9 : If stringa(15) = "J" Then
                    Return True
                Else
                    Return False
                End If
            Case 10 : If stringa(15) = "K" Then
                    Return True
                Else
                    Return False
                End If
            Case 11 : If stringa(15) = "L" Then
                    Return True
                Else
                    Return False
                End If
            Case 12 : If stringa(15) = "M" Then
                    Return True
                Else
                    Return False
                End If
            Case 13 : If stringa(15) = "N" Then
                    Return True
                Else
                    Return False
                End If
            Case 14 : If stringa(15) = "O" Then
                    Return True
                Else
                    Return False
                End If
            Case 15 : If stringa(15) = "P" Then
                    Return True
                Else
                    Return False
                End If
            Case 16 : If stringa(15) = "Q" Then
                    Return True
                Else
                    Return False
                End If
            Case 17 : If stringa(15) = "R" Then
                    Return True
                Else
                    Return False
                End If
            Case 18 : If stringa(15) = "S" Then
                    Return True
                Else
                    Return False
                End If
            Case 19 : If stringa(15) = "T" Then
                    Return True
                Else
                    Return False
                End If
            Case 20 : If stringa(15) = "U" Then
                    Return True
                Else
                    Return False
                End If
            Case 21 : If stringa(15) = "V" Then
                    Return True
                Else
                    Return False
                End If
            Case 22 : If stringa(15) = "W" Then
                    Return True
                Else
                    Return False
                End If
            Case 23 : If stringa(15) = "X" Then
                    Return True
                Else
                    Return False
                End If
            Case 24 : If stringa(15) = "Y" Then
                    Return True
                Else
                    Return False
                End If
            Case 25 : If stringa(15) = "Z" Then
                    Return True
                Else
                    Return False
                End If
            ' Not reachable for a non-negative sum, because DivRem by 26 always gives 0 to 25.
            Case Else : Return False
        End Select
    End Function
    ''' <summary>
    ''' Upper-cases a-z by subtracting 32 from codes 97 to 122. For example, "a" (97) becomes "A"
    ''' (65). Every other code is returned unchanged.
    ''' </summary>
    Public Function Maius(ByVal KeyAscii As Integer)
        Maius = IIf(KeyAscii > 96 And KeyAscii < 123, KeyAscii - 32, KeyAscii)
    End Function

    ''' <summary>
    ''' Saves the discount percentage. The UPDATE changes nothing if the ListiniSconto row is
    ''' missing, which RecuperaSconto prevents at load time.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' NumericUpDown1.Value is a Decimal turned into text in the current culture, so a
        ' fractional value may be written with a comma.
        Dim mySelectQuery As String = "UPDATE ListiniSconto SET Percentuale=" & NumericUpDown1.Value & " WHERE IDFornitore=" & Int(TextBox35.Text)
        Dim command As New OleDb.OleDbCommand(mySelectQuery, objConnection)
        Dim da As OleDb.OleDbDataAdapter = command.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
