' Manages the "iNet" remote-server link: one row of the local Access table Table19 holds an
' address, database name, user, password and six SI/NO module flags, and CampoA1 marks it ON or
' OFF. On Shown, CaricaDati fills the form from that row when it is ON, and Label11 then serves as
' the active/inactive state that the buttons test. Activation goes through Attiva, which picks
' Modifica or InsNuovo; modification goes through Modifica; both are followed by Aggiorna, which
' copies the row into Principale's iNet text boxes. Deactivation flips CampoA1 to OFF and clears
' the same boxes directly. Activation, modification and deactivation append a row to Operazioni on
' the MySQL server named in those boxes, while Identifica fetches the four connection values from
' ServerRemoti through the base connection string.
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient
Public Class ServerRemoto

    ''' <summary>
    ''' Jet connection to the Access file whose path is in Principale.TextBox5, shared by all
    ''' local-table methods; it is built when the form is created, so a path changed later reaches
    ''' only Identifica, which builds its own connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' MySQL connection string built from key=value pairs returned by Principale.Decodifica, joined
    ''' with "=" and separated by ";"; only Identifica opens a connection with it.
    ''' </summary>
    Dim base As String = Principale.Decodifica("C`s`" + Chr(31) + "Rntqbd", 1) & "=" & Principale.Decodifica("sss*eb_o*aq", 4) & ";" & Principale.Decodifica("B_r_`_qc", 2) & "=" & Principale.Decodifica("da^,0.43Z?\o\]\n`", 5) & ";" & Principale.Decodifica("Rpbo", 3) & "=" & Principale.Decodifica("c`]+/-32YHce", 6) & ";" & Principale.Decodifica("HYkkogj\", 8) & "=" & Principale.Decodifica("lh_mob]^h", 7) & ";" & Principale.Decodifica(":fee\Zk" + Chr(23) + "K`d\flk4*'", 9) & ";"

    ''' <summary>
    ''' Left empty; the form is filled from Shown instead.
    ''' </summary>
    Private Sub ServerRemoto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub
    ''' <summary>
    ''' Loads the saved configuration once the form is on screen.
    ''' </summary>
    Private Sub ServerRemoto_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        CaricaDati()
    End Sub
    ''' <summary>
    ''' Fills the four text boxes and six radio-button pairs from the ON row and sets Label11, which
    ''' Button1, Button2 and Button4 read to decide between activate, modify and deactivate.
    ''' </summary>
    Private Sub CaricaDati()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim conta As Integer
        Dim comm As OleDbCommand
        Dim mycomme As OleDbDataReader
        Dim controllainet As String
        ' The row is counted first so the second reader is opened only when an ON row exists; with
        ' none, Label11 becomes NON ATTIVO and the controls keep their designer values.
        controllainet = "SELECT Count(*) FROM Table19 WHERE CODICE='iNET' AND CampoA1='ON'"
        comm = New OleDbCommand(controllainet, objConnection)
        mycomme = comm.ExecuteReader
        mycomme.Read()
        conta = mycomme.Item(0)
        mycomme.Close()
        If conta > 0 Then
            Dim cerca As String
            ' recupero i dati salvati in tabella
            cerca = "SELECT CampoA2,CampoA3,CampoA4,CampoA5, CampoA6,CampoA7,CampoA8,CampoA9,CampoA10,CampoA11 FROM Table19 WHERE CODICE='iNET' AND CampoA1='ON'"
            ' inserisco i dati recuperati nei vari campi del form
            Dim comms As OleDbCommand
            Dim mycommes As OleDbDataReader
            comms = New OleDbCommand(cerca, objConnection)
            mycommes = comms.ExecuteReader()
            mycommes.Read()
            ' Reader index n is the (n+2)th CampoA column: 0 is CampoA2 (address) and 3 is CampoA5
            ' (password), matching the order in which Modifica and InsNuovo write TextBox1 to
            ' TextBox4.
            TextBox1.Text = mycommes.Item(0).ToString ' ind
            TextBox4.Text = mycommes.Item(3).ToString ' pass
            TextBox2.Text = mycommes.Item(1).ToString ' nomedb
            TextBox3.Text = mycommes.Item(2).ToString ' user
            ' Each flag pair selects its first button only for the exact text "SI"; "NO", any
            ' other text or a Null (empty after ToString) selects the second.
            If mycommes.Item(4).ToString = "SI" Then ' anagrafica si
                Me.RadioButton1.Checked = True
            Else
                Me.RadioButton2.Checked = True
            End If
            If mycommes.Item(5).ToString = "SI" Then ' magazzino si
                Me.RadioButton3.Checked = True
            Else
                Me.RadioButton4.Checked = True
            End If
            ' Index 6 is CampoA8, which Modifica fills from RadioButton9, so preventivi sits
            ' before contabilità (CampoA9) in both reading and writing.
            If mycommes.Item(6).ToString = "SI" Then ' preventivi si
                Me.RadioButton9.Checked = True
            Else
                Me.RadioButton10.Checked = True
            End If
            If mycommes.Item(7).ToString = "SI" Then ' contabilita si
                Me.RadioButton5.Checked = True
            Else
                Me.RadioButton6.Checked = True
            End If
            If mycommes.Item(8).ToString = "SI" Then ' scadenzario si
                Me.RadioButton7.Checked = True
            Else
                Me.RadioButton8.Checked = True
            End If
            If mycommes.Item(9).ToString = "SI" Then ' account si
                Me.RadioButton11.Checked = True
            Else
                Me.RadioButton12.Checked = True
            End If
            Label11.Text = "ATTIVO"
        Else
            Label11.Text = "NON ATTIVO"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Activation needs all four fields filled and an internet-check value other than "0". If the
    ''' service is already active, the user can confirm an overwrite; answering No exits before
    ''' anything is logged.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or Principale.TextBoxInternetCheck.Text = "0" Then
            MsgBox("Impossibile attivare il servizio.", vbExclamation)
            Exit Sub
        Else
            If Label11.Text = "ATTIVO" Then
                Dim testo As String
                testo = "Il servizio è già attivo. Modificare i parametri?"
                If MsgBox(testo, vbYesNo) = vbYes Then
                    Modifica()
                    Aggiorna()
                Else
                    Exit Sub
                End If
            Else
                ' Attiva ends in Aggiorna, so Principale's iNet boxes hold the just-saved values
                ' before the log connection below is built from them.
                MsgBox("Il sistema si sta preparando all'attivazione." & vbCrLf & "Attendere il messaggio di attivazione avvenuta.")
                Attiva()
            End If
        End If
        ' DICHIARO, DICHIARO E IMPOSTO 
        Dim MyConnectionS As MySqlConnection = New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Dim adapterS As MySqlDataAdapter
        Dim CommandS As MySqlCommand
        Dim testoS As String
        Dim ComandoS As Object
        If MyConnectionS.State = ConnectionState.Closed Then
            MyConnectionS.Open()
        End If
        testoS = Principale.TextBox6.Text
        ' Data gets the date from Principale.DataMySql in "D" mode and Ora gets that date plus
        ' unpadded H:M:S, e.g. 9:5:3 at 09:05:03. Only the user text from Principale.TextBox6 goes
        ' in as the @Utente parameter.
        ComandoS = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','ATTIVATO SISTEMA iNet',@Utente);"
        CommandS = New MySqlCommand(ComandoS, MyConnectionS)
        CommandS.Parameters.AddWithValue("@Utente", testoS)
        adapterS = CommandS.ExecuteScalar()
        If MyConnectionS.State = ConnectionState.Open Then
            MyConnectionS.Close()
        End If
    End Sub
    ''' <summary>
    ''' Rewrites every Table19 row whose CODICE is iNet with the form's values and sets CampoA1 to
    ''' ON. Attiva uses it for an OFF row, and the modify paths use it for an ON row.
    ''' </summary>
    Private Sub Modifica()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Cerca As String
        Dim comm As OleDbCommand
        Dim adapter As OleDbDataAdapter
        ' inserisco i dati nella tabella
        Dim TextBox11eEscape As String
        ' Doubling single quotes keeps a value such as O'Brien inside its SQL literal as O''Brien.
        TextBox11eEscape = TextBox1.Text.Replace("'", "''")
        Dim value2 As String
        Dim TextBox33eEscape As String
        TextBox33eEscape = TextBox3.Text.Replace("'", "''")
        Dim TextBox44eEscape As String
        TextBox44eEscape = TextBox4.Text.Replace("'", "''")
        Dim TextBox22eEscape As String
        TextBox22eEscape = TextBox2.Text.Replace("'", "''")
        ' Each flag is "SI" only when the first button of its pair is checked, mirroring how
        ' CaricaDati reads it back.
        value2 = "NO" : If RadioButton1.Checked = True Then value2 = "SI"
        Dim value4 As String
        value4 = "NO" : If RadioButton3.Checked = True Then value4 = "SI"
        Dim value5 As String
        value5 = "NO" : If RadioButton5.Checked = True Then value5 = "SI"
        Dim value6 As String
        value6 = "NO" : If RadioButton7.Checked = True Then value6 = "SI"
        Dim value7 As String
        value7 = "NO" : If RadioButton9.Checked = True Then value7 = "SI"
        Dim value8 As String
        value8 = "NO" : If RadioButton11.Checked = True Then value8 = "SI"
        Dim ComandoS As Object
        ' Column targets must stay aligned with the reader indexes in CaricaDati and Aggiorna:
        ' value7 (RadioButton9) goes to CampoA8, and value5 (RadioButton5) goes to CampoA9.
        ComandoS = "UPDATE Table19 SET CampoA1='ON',CampoA2='" & TextBox11eEscape & "',CampoA3='" & TextBox22eEscape & "',CampoA4='" & TextBox33eEscape & "',CampoA5='" & TextBox44eEscape & "', CampoA6='" & value2 & "',CampoA7='" & value4 & "',CampoA8='" & value7 & "',CampoA9='" & value5 & "',CampoA10='" & value6 & "',CampoA11='" & value8 & "' WHERE CODICE='iNet'"
        comm = New OleDbCommand(ComandoS, objConnection)
        adapter = comm.ExecuteScalar()
        ' Marks the form active so a later Button2 click is allowed to deactivate.
        Label11.Text = "ATTIVO"
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reuses a switched-off row instead of adding another. After an earlier deactivation the count
    ''' is 1, so Modifica flips that row back to ON; with no OFF row, InsNuovo creates one. Aggiorna
    ''' follows either way.
    ''' </summary>
    Private Sub Attiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open() ' APRO CONNESSIONE
        End If
        Dim conta As Integer
        Dim Cerca As String
        Dim comm As OleDbCommand
        Dim myComm As OleDbDataReader
        Cerca = "SELECT Count(*) FROM Table19 WHERE CODICE='iNET' AND CampoA1='OFF'"
        comm = New OleDbCommand(Cerca, objConnection)
        myComm = comm.ExecuteReader
        myComm.Read()
        conta = myComm.Item(0)
        myComm.Close()
        ' Closed before branching; Modifica or InsNuovo reopens the shared connection because they
        ' open it only when it is closed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If conta > 0 Then
            Modifica()
            Aggiorna()
        Else
            InsNuovo()
            Aggiorna()
        End If
    End Sub
    ''' <summary>
    ''' Same escaping and flag derivation as Modifica, but it inserts a fresh row with CODICE iNet
    ''' and CampoA1 ON.
    ''' </summary>
    Private Sub InsNuovo()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Cerca As String
        Dim comm As OleDbCommand
        Dim adapter As OleDbDataAdapter
        ' inserisco i dati nella tabella
        Dim TextBox11eEscape As String
        TextBox11eEscape = TextBox1.Text.Replace("'", "''")
        Dim value2 As String
        Dim TextBox33eEscape As String
        TextBox33eEscape = TextBox3.Text.Replace("'", "''")
        Dim TextBox44eEscape As String
        TextBox44eEscape = TextBox4.Text.Replace("'", "''")
        Dim TextBox22eEscape As String
        TextBox22eEscape = TextBox2.Text.Replace("'", "''")
        value2 = "NO" : If RadioButton1.Checked = True Then value2 = "SI"
        Dim value4 As String
        value4 = "NO" : If RadioButton3.Checked = True Then value4 = "SI"
        Dim value5 As String
        value5 = "NO" : If RadioButton5.Checked = True Then value5 = "SI"
        Dim value6 As String
        value6 = "NO" : If RadioButton7.Checked = True Then value6 = "SI"
        Dim value7 As String
        value7 = "NO" : If RadioButton9.Checked = True Then value7 = "SI"
        Dim value8 As String
        value8 = "NO" : If RadioButton11.Checked = True Then value8 = "SI"
        Dim ComandoS As Object
        ' The VALUES order follows the column list, so value7 lands in CampoA8 and value5 in
        ' CampoA9, as in Modifica.
        ComandoS = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5, CampoA6,CampoA7,CampoA8,CampoA9,CampoA10,CampoA11) VALUES('iNet','ON','" & TextBox11eEscape & "','" & TextBox22eEscape & "','" & TextBox33eEscape & "','" & TextBox44eEscape & "','" & value2 & "','" & value4 & "','" & value7 & "','" & value5 & "','" & value6 & "','" & value8 & "')"
        comm = New OleDbCommand(ComandoS, objConnection)
        adapter = comm.ExecuteScalar()
        Label11.Text = "ATTIVO"
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Publishes the saved row to Principale: the connection values go into the TextBoxi boxes, and
    ''' each module flag becomes "1" for SI or "0" otherwise. It then calls
    ''' Principale.AggiornaDBINTERNET and confirms. The first reader's Read result is not checked,
    ''' so it relies on an ON row being present; its callers run it right after Modifica or
    ''' InsNuovo.
    ''' </summary>
    Private Sub Aggiorna()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim conta As Integer
        Dim comm As OleDbCommand
        Dim myComm As OleDbDataReader
        Dim Cerca As String
        Cerca = "SELECT Count(*) FROM Table19 WHERE CODICE='iNET' AND CampoA1='ON'"
        comm = New OleDbCommand(Cerca, objConnection)
        myComm = comm.ExecuteReader
        myComm.Read()
        conta = myComm.Item(0)
        myComm.Close()

        Dim cercas As String
        ' recupero i dati salvati in tabella
        cercas = "SELECT CampoA2,CampoA3,CampoA4,CampoA5, CampoA6,CampoA7,CampoA8,CampoA9,CampoA10,CampoA11 FROM Table19 WHERE CODICE='iNET' AND CampoA1='ON'"
        ' inserisco i dati recuperati nei vari campi del form
        Dim comms As OleDbCommand
        Dim mycommes As OleDbDataReader
        comms = New OleDbCommand(cercas, objConnection)
        mycommes = comms.ExecuteReader()
        mycommes.Read()
        Principale.TextBoxiIndirizzo.Text = mycommes.Item(0).ToString ' ind
        Principale.TextBoxiDatabase.Text = mycommes.Item(1).ToString ' nomedb
        Principale.TextBoxiUser.Text = mycommes.Item(2).ToString ' user
        Principale.TextBoxiPassword.Text = mycommes.Item(3).ToString ' pass
        ' Enables iNet only for exactly one ON row; two matching rows give a count of 2, so
        ' TextBoxiSystem is set to "0" and the menu item is hidden.
        If conta = 1 Then
            Principale.TextBoxiSystem.Text = "1"
            Principale.INetToolStripMenuItem.Visible = True
        Else
            Principale.TextBoxiSystem.Text = "0"
            Principale.INetToolStripMenuItem.Visible = False
        End If
        If mycommes.Item(4).ToString = "SI" Then ' anagrafica si
            Principale.TextBoxiAnagrafica.Text = "1"
        Else
            Principale.TextBoxiAnagrafica.Text = "0"
        End If
        If mycommes.Item(5).ToString = "SI" Then ' magazzino si
            Principale.TextBoxiMerce.Text = "1"
        Else
            Principale.TextBoxiMerce.Text = "0"
        End If
        If mycommes.Item(6).ToString = "SI" Then ' preventivi si
            Principale.TextBoxiPreventivi.Text = "1"
        Else
            Principale.TextBoxiPreventivi.Text = "0"
        End If
        If mycommes.Item(7).ToString = "SI" Then ' contabilita si
            Principale.TextBoxiContabilità.Text = "1"
        Else
            Principale.TextBoxiContabilità.Text = "0"
        End If
        If mycommes.Item(8).ToString = "SI" Then ' scadenzario si
            Principale.TextBoxiScadenzario.Text = "1"
        Else
            Principale.TextBoxiScadenzario.Text = "0"
        End If
        If mycommes.Item(9).ToString = "SI" Then ' account si
            Principale.TextBoxiAccount.Text = "1"
        Else
            Principale.TextBoxiAccount.Text = "0"
        End If
        ' The reader is closed before the connection so the connection can close cleanly.
        mycommes.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Principale.AggiornaDBINTERNET()
        MsgBox("Operazione Eseguita", vbInformation)
    End Sub

    ''' <summary>
    ''' Deactivation is offered only while Label11 reads ATTIVO. It sets only CampoA1 to OFF and
    ''' keeps the stored values, so a later activation finds that row and reuses it through
    ''' Modifica.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Label11.Text = "ATTIVO" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim Cerca As String
            Dim comm As OleDbCommand
            Dim adapter As OleDbDataAdapter
            Dim strSQL As String
            strSQL = "UPDATE Table19 SET CampoA1='OFF' WHERE CODICE='iNet'"
            comm = New OleDbCommand(strSQL, objConnection)
            adapter = comm.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' Clears every module flag on Principale and hides the iNet menu item without
            ' rereading the table, then calls Principale.AggiornaDB.
            Principale.TextBoxiSystem.Text = "0"
            Principale.INetToolStripMenuItem.Visible = False
            Principale.TextBoxiAnagrafica.Text = "0"
            Principale.TextBoxiMerce.Text = "0"
            Principale.TextBoxiContabilità.Text = "0"
            Principale.TextBoxiPreventivi.Text = "0"
            Principale.TextBoxiScadenzario.Text = "0"
            Principale.TextBoxiAccount.Text = "0"
            Label11.Text = "NON ATTIVO"
            Principale.AggiornaDB()
            ' DICHIARO, DICHIARO E IMPOSTO 
            Dim MyConnectionS As MySqlConnection = New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
            Dim adapterS As MySqlDataAdapter
            Dim CommandS As MySqlCommand
            Dim testoS As String
            Dim ComandoS As Object
            If MyConnectionS.State = ConnectionState.Closed Then
                MyConnectionS.Open()
            End If
            testoS = Principale.TextBox6.Text
            ComandoS = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','DISATTIVATO SITEMA iNet',@Utente);"
            CommandS = New MySqlCommand(ComandoS, MyConnectionS)
            CommandS.Parameters.AddWithValue("@Utente", testoS)
            adapterS = CommandS.ExecuteScalar()
            If MyConnectionS.State = ConnectionState.Open Then
                MyConnectionS.Close()
            End If
        Else
            MsgBox("Il servizio è già disattivato.", vbExclamation)
        End If
    End Sub
    ''' <summary>
    ''' Proceeds only when the internet check is exactly "1", whereas Button1 blocks only on "0"; an
    ''' empty check value therefore stops this button but not Button1.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Principale.TextBoxInternetCheck.Text = "1" Then
            Identifica()
        Else
            MsgBox("Impossibile procedere!" & vbCrLf & "Nessuna Connessione Internet!", vbCritical)
        End If
    End Sub
    ''' <summary>
    ''' Looks up the code typed in TextBox5 in ServerRemoti through the base connection, using a
    ''' parameter. A match copies Indirizzo, NomeDB, UserDB and PassDB into TextBox1 to TextBox4,
    ''' but nothing is saved until Button1 or Button4 is pressed.
    ''' </summary>
    Private Sub Identifica()
        Dim comm As MySqlCommand
        Dim myerComm As MySqlDataReader
        Dim conta As Integer
        Dim interConnection As New MySqlConnection(base)
        If interConnection.State = ConnectionState.Closed Then
            interConnection.Open()
        End If
        Dim cerca As String
        cerca = "SELECT Count(*) FROM ServerRemoti WHERE Identificazione=@Identificazione"
        comm = New MySqlCommand(cerca, interConnection)
        comm.Parameters.AddWithValue("@Identificazione", TextBox5.Text)
        myerComm = comm.ExecuteReader
        myerComm.Read()
        ' Counting first avoids reading an empty result; an unknown code shows the error and
        ' leaves the text boxes untouched.
        conta = myerComm.Item(0)
        myerComm.Close()

        If conta > 0 Then
            cerca = "SELECT Indirizzo,NomeDB,UserDB,PassDB FROM ServerRemoti WHERE Identificazione=@Identificazione"
            Dim commes As MySqlCommand
            Dim mycommes As MySqlDataReader
            commes = New MySqlCommand(cerca, interConnection)
            commes.Parameters.AddWithValue("@Identificazione", TextBox5.Text)
            mycommes = commes.ExecuteReader()
            mycommes.Read()
            TextBox1.Text = mycommes.Item(0).ToString ' ind
            TextBox2.Text = mycommes.Item(1).ToString ' nomedb
            TextBox3.Text = mycommes.Item(2).ToString ' user
            TextBox4.Text = mycommes.Item(3).ToString ' pass
            mycommes.Close()

        Else
            MsgBox("Identificativo NON valido!", vbCritical)
        End If
        If interConnection.State = ConnectionState.Open Then
            interConnection.Close()
        End If
        ' A local connection shadowing the field and built from the current path; it logs the
        ' lookup to the Access Operazioni table whether or not the code matched.
        Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open() ' APRO CONNESSIONE
        End If
        Dim comms As OleDbCommand
        Dim myerComms As OleDbDataAdapter
        Dim testoeEscape As String
        testoeEscape = Principale.TextBox6.Text
        testoeEscape = testoeEscape.Replace("'", "''")
        Dim noteeEscape As String
        noteeEscape = "Isata Funzione Identifica iNet : " & TextBox5.Text.Replace("'", "''")
        ' Here date and time are concatenated as text: Now.Date is converted with VB's
        ' date-to-string rules, and Ora holds unpadded hours:minutes such as 14:7. Both texts have
        ' their quotes doubled.
        cerca = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & noteeEscape & "','" & testoeEscape & "');"
        comms = New OleDbCommand(cerca, objConnection)
        myerComms = comms.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Modify-only path: it needs the four fields filled but skips the internet check, and if the
    ''' service is not active it stops without logging. Otherwise it runs Modifica and Aggiorna
    ''' after confirmation and then logs the change remotely.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Then
            MsgBox("Impossibile attivare il servizio.", vbExclamation)
            Exit Sub
        Else
            If Label11.Text = "ATTIVO" Then
                Dim testo As String
                testo = "Il servizio è già attivo. Modificare i parametri?"
                If MsgBox(testo, vbYesNo) = vbYes Then
                    Modifica()
                    Aggiorna()
                Else
                    Exit Sub
                End If
            Else
                MsgBox("Il servizio non è attivo.", vbInformation)
                Exit Sub
            End If
        End If
        ' DICHIARO, DICHIARO E IMPOSTO 
        Dim MyConnectionS As MySqlConnection = New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
        Dim adapterS As MySqlDataAdapter
        Dim CommandS As MySqlCommand
        Dim testoS As String
        Dim ComandoS As Object
        If MyConnectionS.State = ConnectionState.Closed Then
            MyConnectionS.Open()
        End If
        testoS = Principale.TextBox6.Text
        ' Same log format as activation, with the MODIFICATO text; the connection values come from
        ' what Aggiorna just wrote to Principale.
        ComandoS = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','MODIFICATO SISTEMA iNet',@Utente);"
        CommandS = New MySqlCommand(ComandoS, MyConnectionS)
        CommandS.Parameters.AddWithValue("@Utente", testoS)
        adapterS = CommandS.ExecuteScalar()
        If MyConnectionS.State = ConnectionState.Open Then
            MyConnectionS.Close()
        End If
    End Sub
End Class
