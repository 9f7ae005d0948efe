' Saves, loads and deletes the contact-lens records of the client open in the form, and keeps each
' record paired with a Scadenzario reminder through that row's LAC column. salvanuovelentine
' inserts a LentineScheda row, reads back its ID, then files the reminder and an Operazioni log
' entry. ComboBox5's handler loads a record into the fields and sets IDLentine and TextBox50,
' which Button35 and eliminascadenza then use to delete the record and its reminder. The database
' methods share objConnection and open it only when it is closed. Free text goes into SQL literals
' with apostrophes doubled, and the text boxes are restored afterwards.
Imports System.Data.OleDb
Partial Public Class SchedaCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts the lens record, then its reminder, then a log entry, in that order, because the
    ''' reminder needs the new record's ID. Dates are bound as positional parameters, and text
    ''' fields are written as quoted literals.
    ''' </summary>
    Private Sub salvanuovelentine()
        'Salvataggio delle nuove lenti
        Dim network(3) As String
        network(0) = ""
        network(1) = ""
        network(2) = ""
        network(3) = ""


        Dim indice As Integer = 0
        ' The split works on the text as typed, so each slot holds up to 250 characters of the
        ' note before its apostrophes are doubled. The doubling on the next line is undone right
        ' after the loop.
        Dim notaoriginale As String = TextBox73.Text
        TextBox73.Text = TextBox73.Text.Replace("'", "''")
        For indice = 0 To 3
            ' Worked cases: 600 characters give 250, 250, 100 and "". Exactly 250 fills one slot
            ' and exits, because the test is "> 250". An empty note gives Substring(0, 0) = "".
            ' After four full slots the loop ends, so text past 1000 characters is not stored.
            If notaoriginale.Length - 250 * indice > 250 Then
                network(indice) = notaoriginale.Substring(250 * indice, 250).Replace("'", "''")
            Else
                network(indice) = notaoriginale.Substring(250 * indice, notaoriginale.Length - 250 * indice).Replace("'", "''")
                Exit For
            End If
        Next
        TextBox73.Text = TextBox73.Text.Replace("''", "'")
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Only the date part is kept. These two values become Acquisto and Scadenza.
        Dim datapassaggio As Date = DateTimePicker2.Value.Date
        Dim datascadenzapass As Date = DateTimePicker3.Value.Date
        ' Orario gets the bare current hour, written unquoted into the SQL, so a save at 14:30
        ' stores 14.
        Dim ora_mod As Object = Date.Now.Hour.ToString
        ' Every field placed between quotes below has its apostrophes doubled so the text stays
        ' inside its literal, for example O'Neil becomes O''Neil. The restore block after the
        ' inserts must cover the same boxes.
        TextBox52.Text = TextBox52.Text.Replace("'", "''")
        TextBox53.Text = TextBox53.Text.Replace("'", "''")
        TextBox56.Text = TextBox56.Text.Replace("'", "''")
        TextBox57.Text = TextBox57.Text.Replace("'", "''")
        TextBox58.Text = TextBox58.Text.Replace("'", "''")
        TextBox60.Text = TextBox60.Text.Replace("'", "''")
        TextBox61.Text = TextBox61.Text.Replace("'", "''")
        TextBox63.Text = TextBox63.Text.Replace("'", "''")
        TextBox64.Text = TextBox64.Text.Replace("'", "''")
        TextBox67.Text = TextBox67.Text.Replace("'", "''")
        TextBox68.Text = TextBox68.Text.Replace("'", "''")
        TextBox69.Text = TextBox69.Text.Replace("'", "''")
        TextBox71.Text = TextBox71.Text.Replace("'", "''")
        TextBox72.Text = TextBox72.Text.Replace("'", "''")
        TextBox73.Text = TextBox73.Text.Replace("'", "''")
        TextBox85.Text = TextBox85.Text.Replace("'", "''")
        TextBox86.Text = TextBox86.Text.Replace("'", "''")
        TextBox91.Text = TextBox91.Text.Replace("'", "''")
        TextBox92.Text = TextBox92.Text.Replace("'", "''")
        TextBox88.Text = TextBox88.Text.Replace("'", "''")
        TextBox87.Text = TextBox87.Text.Replace("'", "''")
        Dim stringsql As String
        stringsql = "INSERT INTO LentineScheda (Cliente,Acquisto,Scadenza,"
        stringsql += "ProduttoreD,ModelloD,SperaD,CilindroD,AsseD,RBaseD,DiametroD,"
        stringsql += "ProduttoreS,ModelloS,SperaS,CilindroS,AsseS,RBaseS,DiametroS,"
        stringsql += "NOTE1,NOTE2,NOTE3,NOTE4,MaterialeD,MaterialeS,ADDizionaleD,ADDizionaleS,BarcodeDX,BarcodeSX) VALUES ("
        ' ID is the client's key and is written as a bare number into Cliente. The two ? marks are
        ' Acquisto and Scadenza.
        stringsql += ID & ",?,?,"
        stringsql += "'" & TextBox72.Text & "','" & TextBox71.Text & "','" & TextBox69.Text & "','" & TextBox68.Text & "','" & TextBox67.Text & "','" & TextBox64.Text & "','" & TextBox63.Text & "',"
        stringsql += "'" & TextBox61.Text & "','" & TextBox60.Text & "','" & TextBox58.Text & "','" & TextBox57.Text & "','" & TextBox56.Text & "','" & TextBox53.Text & "','" & TextBox52.Text & "',"
        stringsql += "'" & network(0) & "','" & network(1) & "','" & network(2) & "','" & network(3) & "','" & TextBox85.Text & "','" & TextBox86.Text & "','" & TextBox91.Text & "','" & TextBox92.Text & "','" & TextBox88.Text & "','" & TextBox87.Text & "')"
        Dim objCommand = NuovoComando(objConnection, stringsql)
        ' OLE DB binds by position: purchase date first, expiry date second, as in the column
        ' list.
        objCommand.Parameters.AddWithValue("?", datapassaggio)
        objCommand.Parameters.AddWithValue("?", datascadenzapass)
        Dim objDataAdapter = CType(objCommand.ExecuteScalar(), OleDbDataAdapter)
        ' The highest ID is taken as the row just inserted. It is stored in the reminder's LAC
        ' column, which eliminascadenza later matches against TextBox50.
        stringsql = "SELECT Max(ID) FROM LentineScheda"
        Dim objCommandForm = NuovoComando(objConnection, stringsql)
        Dim myReaderMID As Common.DbDataReader
        myReaderMID = objCommandForm.ExecuteReader()
        myReaderMID.Read()
        Dim LAC As Object
        LAC = myReaderMID(0)
        myReaderMID.Close()
        ' Reminder row: Data is the lens expiry, Campo1 the logged-in user, Campo2 'Ricontatto',
        ' Campo5 'Vendita', and Nota1 starts with a fixed prefix before the first note slot.
        stringsql = "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo3,Nota1,Nota2,Nota3,Nota4,"
        stringsql += "Datainserimento,Campo4,Campo5,Campo6,LAC,Cliente) VALUES (?,"
        stringsql += ora_mod & ","
        stringsql += "'" & Principale.TextBox6.Text.Replace("'", "''") & "','Ricontatto','" & TextBox5.Text.Replace("'", "''") & "',"
        stringsql += "'(Scadenza L.A.C.) " & network(0) & "','" & network(1) & "','" & network(2) & "','" & network(3) & "',?,"
        stringsql += "'" & TextBox1.Text.Replace("'", "''") & " " & TextBox2.Text.Replace("'", "''") & "','Vendita',"
        stringsql += "'" & TextBox6.Text.Replace("'", "''") & "'," & LAC & "," & ID & ")"
        Dim objCommand1 = NuovoComando(objConnection, stringsql)
        ' This order is the reverse of the lens insert. The first ? is Data (expiry) and the
        ' second is Datainserimento (purchase date).
        objCommand1.Parameters.AddWithValue("?", datascadenzapass)
        objCommand1.Parameters.AddWithValue("?", datapassaggio)
        Dim objDataAdapter1 = CType(objCommand1.ExecuteScalar(), OleDbDataAdapter)

        ' Puts back what the user typed, so the form shows single apostrophes again after the
        ' save.
        TextBox52.Text = TextBox52.Text.Replace("''", "'")
        TextBox53.Text = TextBox53.Text.Replace("''", "'")
        TextBox56.Text = TextBox56.Text.Replace("''", "'")
        TextBox57.Text = TextBox57.Text.Replace("''", "'")
        TextBox58.Text = TextBox58.Text.Replace("''", "'")
        TextBox60.Text = TextBox60.Text.Replace("''", "'")
        TextBox61.Text = TextBox61.Text.Replace("''", "'")
        TextBox63.Text = TextBox63.Text.Replace("''", "'")
        TextBox64.Text = TextBox64.Text.Replace("''", "'")
        TextBox67.Text = TextBox67.Text.Replace("''", "'")
        TextBox68.Text = TextBox68.Text.Replace("''", "'")
        TextBox69.Text = TextBox69.Text.Replace("''", "'")
        TextBox71.Text = TextBox71.Text.Replace("''", "'")
        TextBox72.Text = TextBox72.Text.Replace("''", "'")
        TextBox73.Text = TextBox73.Text.Replace("''", "'")
        TextBox85.Text = TextBox85.Text.Replace("''", "'")
        TextBox86.Text = TextBox86.Text.Replace("''", "'")
        TextBox91.Text = TextBox91.Text.Replace("''", "'")
        TextBox92.Text = TextBox92.Text.Replace("''", "'")
        TextBox88.Text = TextBox88.Text.Replace("''", "'")
        TextBox87.Text = TextBox87.Text.Replace("''", "'")
        'REGISTRAZIONE RAPIDA
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The user and client names are doubled for the log literal and restored right after the
        ' insert.
        Dim utente As String = Principale.TextBox6.Text
        utente = utente.Replace("'", "''")
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        stringsql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,'" & Now.Hour & ":" & Now.Minute & "','" & "Modificati i dati Lentine del Cliente: " & TextBox1.Text & " " & TextBox2.Text & "','" & utente & "');"
        Dim objCommand2 = NuovoComando(objConnection, stringsql)
        objCommand2.Parameters.AddWithValue("?", Now.Date)
        Dim objDataAdapter2 = CType(objCommand2.ExecuteScalar(), OleDbDataAdapter)
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        ' Closed only if open, leaving the connection closed for the next caller.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("I dati del cliente sono stati salvati.")
    End Sub

    ''' <summary>
    ''' ComboBox5's text is a LentineScheda ID. It is copied to TextBox50 and IDLentine, which the
    ''' delete path reads later. Columns are read by position, so the indexes follow the table order
    ''' listed below, and each box maps to the column salvanuovelentine writes it to.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        TextBox50.Text = ComboBox5.Text
        IDLentine = ComboBox5.Text
        Dim objCommand As Common.DbCommand
        Dim myReaderMID As Common.DbDataReader
        Dim sqlIniziale, FilterID As Object
        sqlIniziale = "SELECT * FROM LentineScheda WHERE ID=" & IDLentine & ""
        FilterID = sqlIniziale
        objCommand = NuovoComando(objConnection, FilterID)
        myReaderMID = objCommand.ExecuteReader
        '        LentineScheda ID(0),Cliente(1),Acquisto(2),Scadenza(3),ProduttoreD(4),ModelloD(5),SperaD(6),CilindroD(7),AsseD(8),
        'RBaseD(9),DiametroD(10),ProduttoreS(11),ModelloS(12),SperaS(13),CilindroS(14),AsseS (15),RBaseS  (16),DiametroS (17),Note1 (18),Note2 (19),
        'Note3 (20),Note4 (21)
        'LEGGO I DATI COL READER E LI PASSO A DELLE VARIABILI
        Try
        ' If no row matches, the first Item access raises an error. Finally still closes the
        ' reader and the connection, and the error leaves the handler.
        myReaderMID.Read()
        DateTimePicker2.Value = myReaderMID.Item(2)
        DateTimePicker3.Value = myReaderMID.Item(3)
        TextBox72.Text = myReaderMID.Item(4)
        TextBox71.Text = myReaderMID.Item(5)
        TextBox69.Text = myReaderMID.Item(6)
        TextBox68.Text = myReaderMID.Item(7)
        TextBox67.Text = myReaderMID.Item(8)
        TextBox64.Text = myReaderMID.Item(9)
        TextBox63.Text = myReaderMID.Item(10)
        ' ToString turns a DBNull into "", so an empty material column loads as a blank box.
        TextBox85.Text = myReaderMID.Item(22).ToString
        TextBox61.Text = myReaderMID.Item(11)
        TextBox60.Text = myReaderMID.Item(12)
        TextBox58.Text = myReaderMID.Item(13)
        TextBox57.Text = myReaderMID.Item(14)
        TextBox56.Text = myReaderMID.Item(15)
        TextBox53.Text = myReaderMID.Item(16)
        TextBox52.Text = myReaderMID.Item(17)
        TextBox86.Text = myReaderMID.Item(23).ToString
        ' These four columns are assigned directly. A DBNull or a missing column raises an error,
        ' which is caught here, and the box is simply cleared.
        Try
            TextBox91.Text = myReaderMID.Item(24)
        Catch Ex As Exception
            TextBox91.Text = ""
        End Try
        Try
            TextBox92.Text = myReaderMID.Item(25)
        Catch Ex As Exception
            TextBox92.Text = ""
        End Try
        Try
            TextBox88.Text = myReaderMID.Item(26)
        Catch Ex As Exception
            TextBox88.Text = ""
        End Try
        Try
            TextBox87.Text = myReaderMID.Item(27)
        Catch Ex As Exception
            TextBox87.Text = ""
        End Try

        ' Rejoins NOTE1..NOTE4 into one note, the reverse of the split done when saving.
        TextBox73.Text = myReaderMID.Item(18) & myReaderMID.Item(19) & myReaderMID.Item(20) & myReaderMID.Item(21)

        Finally
        ' Runs on success and on error, closing the reader before the connection.
        myReaderMID.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
    End Sub
    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        Principale.Audio("Click")
        ' Shows the whole note, which may be longer than the box displays.
        MsgBox(TextBox73.Text, MsgBoxStyle.OkOnly, "Zoom Note")
    End Sub
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox6.SelectedIndexChanged
        ' Mirrors the selection into ComboBox5, whose handler loads the record. The two combos
        ' must therefore list records in the same order.
        ComboBox5.SelectedIndex = ComboBox6.SelectedIndex
        CheckBox17.Enabled = True
        CheckBox18.Enabled = True
    End Sub
    Private Sub Button35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button35.Click
        Principale.Audio("Canc")
        If MsgBox("Eliminare definitivamente la visita lentine " & ComboBox6.SelectedText & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Try
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim objCommand As Common.DbCommand
                Dim objDataAdapter As OleDbDataAdapter
                Dim sqlIniziale As Object
                ' IDLentine was set by ComboBox5's handler, so this deletes the record currently
                ' loaded.
                sqlIniziale = "DELETE FROM LentineScheda WHERE ID=" & IDLentine & ""

                objCommand = NuovoComando(objConnection, sqlIniziale)
                objDataAdapter = objCommand.ExecuteScalar()
                ' Closed here because eliminascadenza opens the connection itself when it finds it
                ' closed.
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                ' Runs while TextBox50 still holds the deleted record's ID. Its errors are handled
                ' inside it and do not reach the Catch below.
                eliminascadenza()
                ' Synchronisation happens only when the status label reads exactly "Rete On Line
                ' ON".
                If Principale.ToolStripStatusLabel2.Text = "Rete On Line ON" Then
                    SincronizzaAOL.ModClienteAOL(ID)
                End If
                riempilentine()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Deletes the reminder only when exactly one Scadenzario row has LAC equal to TextBox50. With
    ''' zero or several matches it changes nothing and logs nothing. For example, record 57 with one
    ''' reminder gets it deleted and logged, but if two rows carry LAC 57 both stay.
    ''' </summary>
    Private Sub eliminascadenza()
        ' Any runtime error jumps to GestioneErrori, and the remaining steps are skipped.
        On Error GoTo GestioneErrori
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim stringsql As String
        stringsql = "SELECT count(*) FROM Scadenzario WHERE LAC=?"
        Dim objCommand = NuovoComando(objConnection, stringsql)
        ' CInt raises an error on an empty or non-numeric TextBox50, which reaches the handler
        ' before anything is read or deleted.
        objCommand.Parameters.AddWithValue("?", CInt(TextBox50.Text))
        Dim myReaderMID As Common.DbDataReader
        Dim conta1 As Integer
        myReaderMID = objCommand.ExecuteReader()
        myReaderMID.Read()
        conta1 = myReaderMID(0)
        myReaderMID.Close()
        If conta1 = 1 Then
            Dim objCommandRegistra As Common.DbCommand
            Dim objDataAdapterRegistra As OleDbDataAdapter
            Dim utente As String
            utente = Principale.TextBox6.Text
            stringsql = "DELETE FROM Scadenzario WHERE LAC=?"
            Dim objCommand2 = NuovoComando(objConnection, stringsql)
            objCommand2.Parameters.AddWithValue("?", CInt(TextBox50.Text))
            Dim objDataAdapter2 = CType(objCommand2.ExecuteScalar(), OleDbDataAdapter)
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim utente2 As String = Principale.TextBox6.Text
            utente2 = utente2.Replace("'", "''")
            TextBox1.Text = TextBox1.Text.Replace("'", "''")
            TextBox2.Text = TextBox2.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")
            ' The log text names the client, the expiry date from DateTimePicker3, and the current
            ' hour followed by ":00".
            stringsql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,'" & Now.Hour & ":" & Now.Minute & "','" & "Eliminata la scadenza lentine : " & TextBox1.Text & " " & TextBox2.Text & " Del " & DateTimePicker3.Value.Date & " Ore:" & System.DateTime.Now.Hour.ToString & ":00 ','" & utente2 & "');"
            objCommandRegistra = NuovoComando(objConnection, stringsql)
            objCommandRegistra.Parameters.AddWithValue("?", Now.Date)
            objDataAdapterRegistra = objCommandRegistra.ExecuteScalar()
            TextBox1.Text = TextBox1.Text.Replace("''", "'")
            TextBox2.Text = TextBox2.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
' Also reached on normal completion. Only a non-zero Err.Number shows the message and appends one
' line to Error.log in the startup folder.
GestioneErrori:
        If Err.Number <> 0 Then
            '****** Codice per il rilevamento degli errori ******.
            'Visualizza il messaggio di errore
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Questo codice crea un log impostare il path a piacere es.: "C:\Error.log"
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            '****** Fine del codice per la gestione degli errori ******.
        End If
    End Sub
End Class
