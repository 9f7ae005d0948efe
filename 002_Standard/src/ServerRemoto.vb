' Edits the settings of the iNet link on a form. They live in one row of the local Access table
' Table19 with CODICE 'iNet': CampoA1 is 'ON' or 'OFF', CampoA2 to CampoA5 hold the server,
' database, user and password, and CampoA6 to CampoA11 hold six SI/NO switches. CaricaDati fills
' the form from the active row and sets Label11, and the buttons read that label to decide between
' activating, modifying and refusing. Every save ends in Aggiorna, which copies the stored row
' into Principale's iNet text boxes and menu. Identifica fetches the four connection values from a
' remote MySQL table by an identifier, and each operation appends a row to an Operazioni log
' table.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class ServerRemoto


   ''' <summary>
   ''' Shared by every OleDb method here, each of which opens it if closed and closes it when done.
   ''' The path comes from Principale.TextBox5 when the form instance is created, so a later change
   ''' to that box is not seen through this field.
   ''' </summary>
   Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
   ''' <summary>
   ''' Built once per form instance by joining Principale.Decodifica results into key=value pairs
   ''' separated by ";". Identifica uses it as the MySQL connection string for the ServerRemoti
   ''' lookup.
   ''' </summary>
   Dim base As String = Principale.Decodifica("C`s`" & Chr(31) & "Rntqbd", 1) & "=" & Principale.Decodifica("sss*eb_o*aq", 4) & ";" & Principale.Decodifica("B_r_`_qc", 2) & "=" & Principale.Decodifica("da^,0.43Z?\o\]\n`", 5) & ";" & Principale.Decodifica("Rpbo", 3) & "=" & Principale.Decodifica("c`]+/-32YHce", 6) & ";" & Principale.Decodifica("HYkkogj\", 8) & "=" & Principale.Decodifica("lh_mob]^h", 7) & ";" & Principale.Decodifica(":fee\Zk" & Chr(23) & "K`d\flk4*'", 9) & ";"

   Private Sub ServerRemoto_Load(sender As Object, e As EventArgs) Handles Me.Load

   End Sub

   ''' <summary>
   ''' Shown is raised only the first time the form is displayed, so the stored settings load once
   ''' per form instance.
   ''' </summary>
   Private Sub ServerRemoto_Shown(sender As Object, e As EventArgs) Handles Me.Shown
      CaricaDati()
   End Sub

   ''' <summary>
   ''' Sets Label11 to "ATTIVO" when at least one row with CampoA1='ON' exists, and then loads the
   ''' first such row into the four text boxes and six radio-button pairs. With no active row, the
   ''' controls keep their designer values and only the label changes.
   ''' </summary>
   Private Sub CaricaDati()

      If objConnection.State = ConnectionState.Closed Then objConnection.Open()


      Dim comando As OleDbCommand
      Dim lettore As OleDbDataReader

      Dim ris As Integer
      Dim strsql As Object
      ' Counts first so the field read below runs only when a row exists, and Read is not called
      ' on an empty result.
      strsql = "SELECT Count(*) FROM Table19 WHERE CODICE='iNET' AND CampoA1='ON'"
      comando = New OleDbCommand(strsql, objConnection)
      lettore = comando.ExecuteReader()
      lettore.Read()
      ris = CInt(lettore.Item(0))
      lettore.Close()


      If ris > 0 Then
         'Se lo trova
         strsql = "SELECT CampoA2,CampoA3,CampoA4,CampoA5, CampoA6,CampoA7,CampoA8,CampoA9,CampoA10,CampoA11 FROM Table19 WHERE CODICE='iNET' AND CampoA1='ON'"
         Dim Comando2 As New OleDbCommand(strsql, objConnection)
         Dim lettore2 As OleDbDataReader = Comando2.ExecuteReader()
         lettore2.Read()

         ' Column positions follow the SELECT list: item 0 is CampoA2 into TextBox1, item 1 is
         ' CampoA3 into TextBox2, item 2 is CampoA4 into TextBox3, and item 3 is CampoA5 into
         ' TextBox4. Modifica, InsNuovo and Aggiorna use the same mapping.
         TextBox1.Text = lettore2.Item(0).ToString
         TextBox4.Text = lettore2.Item(3).ToString
         TextBox2.Text = lettore2.Item(1).ToString
         TextBox3.Text = lettore2.Item(2).ToString

         ' Only the exact text "SI" picks the first button of a pair. "NO", any other text, or a
         ' null that ToString turns into "" picks the second.
         If lettore2.Item(4).ToString = "SI" Then
            RadioButton1.Checked = True
         Else
            RadioButton2.Checked = True
         End If

         If lettore2.Item(5).ToString = "SI" Then
            RadioButton3.Checked = True
         Else
            RadioButton4.Checked = True
         End If

         ' CampoA8 (item 6) drives RadioButton9/10 and CampoA9 (item 7) drives RadioButton5/6,
         ' which matches the order Modifica writes Prev and Contab.
         If lettore2.Item(6).ToString = "SI" Then
            RadioButton9.Checked = True
         Else
            RadioButton10.Checked = True
         End If

         If lettore2.Item(7).ToString = "SI" Then
            RadioButton5.Checked = True
         Else
            RadioButton6.Checked = True
         End If


         If lettore2.Item(8).ToString = "SI" Then
            RadioButton7.Checked = True
         Else
            RadioButton8.Checked = True
         End If

         If lettore2.Item(9).ToString = "SI" Then
            RadioButton11.Checked = True
         Else
            RadioButton12.Checked = True
         End If

         ' Button1, Button2 and Button4 branch on this exact text, so it acts as the form's record
         ' of the stored state.
         Label11.Text = "ATTIVO"
      Else
         Label11.Text = "NON ATTIVO"
      End If


      If objConnection.State = ConnectionState.Open Then objConnection.Close()
   End Sub

   Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
      ' All four connection boxes must be filled. Principale.TextBoxInternetCheck blocks only on
      ' "0", so any other value, including empty, lets activation go ahead.
      If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Or Principale.TextBoxInternetCheck.Text = "0" Then
         MsgBox("Impossibile attivare il servizio.", MsgBoxStyle.Exclamation)
         Exit Sub
      ElseIf Label11.Text = "ATTIVO" Then
         ' When the link is already active, confirming overwrites the row through Modifica and
         ' reloads Principale through Aggiorna. Declining leaves the method before the log entry
         ' is written.
         If MsgBox("Il servizio è già attivo. Modificare i parametri?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Modifica()
            Aggiorna()
         Else
            Exit Sub
         End If
      Else
         ' Attiva decides whether to reuse an 'OFF' row or insert a new one.
         MsgBox("Il sistema si sta preparando all'attivazione." & vbCrLf & "Attendere il messaggio di attivazione avvenuta.")
         Attiva()
      End If

      'Scrittura nel LOG
      Dim objconn As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
      If objconn.State = ConnectionState.Closed Then objconn.Open()
      Dim Memoria As String = Principale.TextBox6.Text
      ' This log entry is written only after Modifica or Attiva has run above, and it uses the
      ' Principale credentials that Aggiorna has just refreshed. Ora joins the date with unpadded
      ' parts: 14:07:03 is stored as "14:7:3".
      Dim str As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','ATTIVATO SISTEMA iNet',@Utente);"
      Dim strsql As New MySqlCommand(str, objconn)
      strsql.Parameters.AddWithValue("@Utente", Memoria)
      Dim strsqlreader As MySqlDataAdapter = strsql.ExecuteScalar
      If objconn.State = ConnectionState.Open Then objconn.Close()

   End Sub

   ''' <summary>
   ''' Writes the form's current values into every Table19 row with CODICE 'iNet' and sets CampoA1
   ''' to 'ON'. It therefore reactivates a row that was 'OFF' as well as editing an active one.
   ''' </summary>
   Private Sub Modifica()
      If objConnection.State = ConnectionState.Closed Then objConnection.Open()
      Dim NOME As String = TextBox1.Text
      Dim PASS As String = TextBox3.Text
      Dim PASS2 As String = TextBox4.Text
      Dim USER As String = TextBox2.Text
      ' Each switch defaults to "NO" and becomes "SI" only when the first button of its pair is
      ' checked, giving the two values that CaricaDati and Aggiorna test for.
      Dim Anag As String = "NO"
      If RadioButton1.Checked = True Then Anag = "SI"
      Dim Merce As String = "NO"
      If RadioButton3.Checked = True Then Merce = "SI"
      Dim Contab As String = "NO"
      If RadioButton5.Checked = True Then Contab = "SI"
      Dim Scad As String = "NO"
      If RadioButton7.Checked = True Then Scad = "SI"
      Dim Prev As String = "NO"
      If RadioButton9.Checked = True Then Prev = "SI"
      Dim ACC As String = "NO"
      If RadioButton11.Checked = True Then ACC = "SI"

      ' The six switch values are fixed "SI"/"NO" literals joined into the text, while the four
      ' typed values are bound as parameters. CampoA8 receives Prev and CampoA9 receives Contab,
      ' matching the order the readers use.
      Dim str As Object = "UPDATE Table19 SET CampoA1='ON',CampoA2=?,CampoA3=?,CampoA4=?,CampoA5=?, CampoA6='" & Anag & "',CampoA7='" & Merce & "',CampoA8='" & Prev & "',CampoA9='" & Contab & "',CampoA10='" & Scad & "',CampoA11='" & ACC & "' WHERE CODICE='iNet'"
      Dim Comando As New OleDbCommand(str, objConnection)
      ' OleDb binds "?" markers by position and ignores parameter names, so these four Add calls
      ' must stay in the same order as CampoA2 to CampoA5 in the SQL.
      Comando.Parameters.AddWithValue("@CampoA2", NOME)
      Comando.Parameters.AddWithValue("@CampoA3", USER)
      Comando.Parameters.AddWithValue("@CampoA4", PASS)
      Comando.Parameters.AddWithValue("@CampoA5", PASS2)
      Dim lettore As OleDbDataAdapter = Comando.ExecuteScalar
      Label11.Text = "ATTIVO"
      If objConnection.State = ConnectionState.Open Then objConnection.Close()
   End Sub

   ''' <summary>
   ''' Chooses between updating and inserting. If at least one 'iNet' row is 'OFF', Modifica
   ''' switches it back on. If none is, InsNuovo adds a new row, so an existing row, if any, is
   ''' never duplicated by this path.
   ''' </summary>
   Private Sub Attiva()
      If objConnection.State = ConnectionState.Closed Then objConnection.Open()
      Dim comando As OleDbCommand
      Dim lettore As OleDbDataReader

      Dim ris As Integer
      Dim strsql As Object
      strsql = "SELECT Count(*) FROM Table19 WHERE CODICE='iNET' AND CampoA1='OFF'"
      comando = New OleDbCommand(strsql, objConnection)
      lettore = comando.ExecuteReader()
      lettore.Read()
      ris = CInt(lettore.Item(0))
      lettore.Close()

      ' The connection is closed before the helpers run, and each helper reopens it on its own.
      If objConnection.State = ConnectionState.Open Then objConnection.Close()

      If ris > 0 Then
         Modifica()
         Aggiorna()
      Else
         InsNuovo()
         Aggiorna()
      End If
   End Sub

   ''' <summary>
   ''' Inserts a fresh 'iNet' row with CampoA1='ON', using the same column mapping and positional
   ''' parameter order as Modifica.
   ''' </summary>
   Private Sub InsNuovo()
      If objConnection.State = ConnectionState.Closed Then objConnection.Open()


      Dim NOME As String = TextBox1.Text
      Dim PASS As String = TextBox3.Text
      Dim PASS2 As String = TextBox4.Text
      Dim USER As String = TextBox2.Text
      Dim Anag As String = "NO"
      If RadioButton1.Checked = True Then Anag = "SI"
      Dim Merce As String = "NO"
      If RadioButton3.Checked = True Then Merce = "SI"
      Dim Contab As String = "NO"
      If RadioButton5.Checked = True Then Contab = "SI"
      Dim Scad As String = "NO"
      If RadioButton7.Checked = True Then Scad = "SI"
      Dim Prev As String = "NO"
      If RadioButton9.Checked = True Then Prev = "SI"
      Dim ACC As String = "NO"
      If RadioButton11.Checked = True Then ACC = "SI"


      Dim str As Object = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5, CampoA6,CampoA7,CampoA8,CampoA9,CampoA10,CampoA11) VALUES('iNet','ON',?,?,?,?,'" & Anag & "','" & Merce & "','" & Prev & "','" & Contab & "','" & Scad & "','" & ACC & "')"
      Dim Comando As New OleDbCommand(str, objConnection)
      Comando.Parameters.AddWithValue("@CampoA2", NOME)
      Comando.Parameters.AddWithValue("@CampoA3", USER)
      Comando.Parameters.AddWithValue("@CampoA4", PASS)
      Comando.Parameters.AddWithValue("@CampoA5", PASS2)
      Dim lettore As OleDbDataAdapter = Comando.ExecuteScalar
      Label11.Text = "ATTIVO"
      If objConnection.State = ConnectionState.Open Then objConnection.Close()

   End Sub

   ''' <summary>
   ''' Pushes the stored active row into Principale's iNet text boxes and menu, then calls
   ''' Principale.AggiornaDBINTERNET. It reads the row without checking Read's result, so callers
   ''' run it only after Modifica or InsNuovo has just written an 'ON' row.
   ''' </summary>
   Private Sub Aggiorna()
      If objConnection.State = ConnectionState.Closed Then objConnection.Open()
      Dim ris As Integer

      Dim comando As OleDbCommand
      Dim lettore As OleDbDataReader
      Dim strsql As Object = "SELECT Count(*) FROM Table19 WHERE CODICE='iNET' AND CampoA1='ON'"
      comando = New OleDbCommand(strsql, objConnection)
      lettore = comando.ExecuteReader()
      lettore.Read()
      ris = CInt(lettore.Item(0))
      lettore.Close()

      strsql = "SELECT CampoA2,CampoA3,CampoA4,CampoA5, CampoA6,CampoA7,CampoA8,CampoA9,CampoA10,CampoA11 FROM Table19 WHERE CODICE='iNET' AND CampoA1='ON'"
      Dim Comando2 As New OleDbCommand(strsql, objConnection)
      Dim lettore2 As OleDbDataReader = Comando2.ExecuteReader()
      lettore2.Read()

      Principale.TextBoxiIndirizzo.Text = lettore2.Item(0).ToString
      Principale.TextBoxiDatabase.Text = lettore2.Item(1).ToString
      Principale.TextBoxiUser.Text = lettore2.Item(2).ToString
      Principale.TextBoxiPassword.Text = lettore2.Item(3).ToString
      ' The menu is enabled only when exactly one row is active. For example, two 'ON' rows give
      ' ris = 2, so TextBoxiSystem becomes "0" and the menu is hidden, even though the connection
      ' values were still copied from the first row.
      If ris = 1 Then
         Principale.TextBoxiSystem.Text = "1"
         Principale.INetToolStripMenuItem.Visible = True
      Else
         Principale.TextBoxiSystem.Text = "0"
         Principale.INetToolStripMenuItem.Visible = False
      End If


      ' Each SI/NO column becomes "1" or "0" in Principale. Item 6 (CampoA8) feeds
      ' TextBoxiPreventivi and item 7 (CampoA9) feeds TextBoxiContabilità.
      If lettore2.Item(4).ToString = "SI" Then
         Principale.TextBoxiAnagrafica.Text = "1"
      Else
         Principale.TextBoxiAnagrafica.Text = "0"
      End If

      If lettore2.Item(5).ToString = "SI" Then
         Principale.TextBoxiMerce.Text = "1"
      Else
         Principale.TextBoxiMerce.Text = "0"
      End If


      If lettore2.Item(6).ToString = "SI" Then
         Principale.TextBoxiPreventivi.Text = "1"
      Else
         Principale.TextBoxiPreventivi.Text = "0"
      End If


      If lettore2.Item(7).ToString = "SI" Then
         Principale.TextBoxiContabilità.Text = "1"
      Else
         Principale.TextBoxiContabilità.Text = "0"
      End If

      If lettore2.Item(8).ToString = "SI" Then
         Principale.TextBoxiScadenzario.Text = "1"
      Else
         Principale.TextBoxiScadenzario.Text = "0"
      End If

      If lettore2.Item(9).ToString = "SI" Then
         Principale.TextBoxiAccount.Text = "1"
      Else
         Principale.TextBoxiAccount.Text = "0"
      End If
      lettore2.Close()

      If objConnection.State = ConnectionState.Open Then objConnection.Close()

      ' Runs after the local connection is closed, with Principale already holding the new values.
      Principale.AggiornaDBINTERNET()
      MsgBox("Operazione Eseguita", MsgBoxStyle.Information)
   End Sub

   ''' <summary>
   ''' Deactivates the link by setting CampoA1 to 'OFF' on the 'iNet' row or rows, keeping the
   ''' stored values so that Attiva can reuse them through Modifica.
   ''' </summary>
   Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
      If Label11.Text = "ATTIVO" Then
         If objConnection.State = ConnectionState.Closed Then objConnection.Open()


         Dim str As Object = "UPDATE Table19 SET CampoA1='OFF' WHERE CODICE='iNet'"
         Dim Comando As New OleDbCommand(str, objConnection)
         Dim lettore As OleDbDataAdapter = Comando.ExecuteScalar
         If objConnection.State = ConnectionState.Open Then objConnection.Close()

         ' Clears every iNet flag in Principale to "0" and hides the menu, without rereading the
         ' table. The four connection boxes are left as they were.
         Principale.TextBoxiSystem.Text = "0"
         Principale.INetToolStripMenuItem.Visible = False

         Principale.TextBoxiAnagrafica.Text = "0"
         Principale.TextBoxiMerce.Text = "0"
         Principale.TextBoxiContabilità.Text = "0"
         Principale.TextBoxiPreventivi.Text = "0"
         Principale.TextBoxiScadenzario.Text = "0"
         Principale.TextBoxiAccount.Text = "0"
         Label11.Text = "NON ATTIVO"

         ' Uses AggiornaDB here, whereas the save paths call AggiornaDBINTERNET.
         Principale.AggiornaDB()

         'Scrittura nel LOG
         Dim objconn As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
         If objconn.State = ConnectionState.Closed Then objconn.Open()
         Dim Memoria As String = Principale.TextBox6.Text
         str = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','DISATTIVATO SITEMA iNet',@Utente);"
         Dim strsql As New MySqlCommand(str, objconn)
         strsql.Parameters.AddWithValue("@Utente", Memoria)
         Dim strsqlreader As MySqlDataAdapter = strsql.ExecuteScalar
         If objconn.State = ConnectionState.Open Then objconn.Close()
      Else
         MsgBox("Il servizio è già disattivato.", MsgBoxStyle.Exclamation)
      End If
   End Sub

   Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
      ' Only the exact value "1" allows the lookup, which is stricter than Button1's test against
      ' "0".
      If Principale.TextBoxInternetCheck.Text = "1" Then
         Identifica()
      Else
         MsgBox("Impossibile procedere!" & vbCrLf & "Nessuna Connessione Internet!", MsgBoxStyle.Critical)
      End If

   End Sub

   ''' <summary>
   ''' Looks up Indirizzo, NomeDB, UserDB and PassDB on the remote ServerRemoti table by the
   ''' identifier in TextBox5 and copies them into TextBox1 to TextBox4 without saving them. It then
   ''' logs the attempt locally whether or not the identifier matched.
   ''' </summary>
   Private Sub Identifica()
      Dim objconn2 As New MySqlConnection(base)
      If objconn2.State = ConnectionState.Closed Then objconn2.Open()

      Dim comando As MySqlCommand

      Dim lettore As MySqlDataReader
      Dim ris As Integer
      Dim str As Object = "SELECT Count(*) FROM ServerRemoti WHERE Identificazione=@Identificazione"
      comando = New MySqlCommand(str, objconn2)
      comando.Parameters.AddWithValue("@Identificazione", TextBox5.Text)
      lettore = comando.ExecuteReader()


      lettore.Read()
      ' The count is assigned through VB's implicit conversion, and a count of 0 leads to the
      ' error message with the text boxes left unchanged.
      ris = lettore.Item(0)
      lettore.Close()

      If ris > 0 Then
         ' When several rows share the identifier, only the first one returned is used.
         str = "SELECT Indirizzo,NomeDB,UserDB,PassDB FROM ServerRemoti WHERE Identificazione=@Identificazione"
         Dim Comando2 As New MySqlCommand(str, objconn2)
         Comando2.Parameters.AddWithValue("@Identificazione", TextBox5.Text)
         Dim lettore2 As MySqlDataReader = Comando2.ExecuteReader()
         lettore2.Read()
         TextBox1.Text = lettore2.Item(0).ToString
         TextBox2.Text = lettore2.Item(1).ToString
         TextBox3.Text = lettore2.Item(2).ToString
         TextBox4.Text = lettore2.Item(3).ToString
         lettore2.Close()
      Else
         MsgBox("Identificativo NON valido!", MsgBoxStyle.Critical)
      End If

      If objconn2.State = ConnectionState.Open Then objconn2.Close()

      ' This local connection is separate from the form's field and reads Principale.TextBox5 at
      ' call time.
      Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")


      If objConnection.State = ConnectionState.Closed Then objConnection.Open()

      Dim Memoria3 = Principale.TextBox6.Text
      Dim MemoriaDue3 As String = "Isata Funzione Identifica iNet : " & TextBox5.Text
      ' The Data and Ora values are concatenated as text: Data is Now.Date converted using the
      ' current culture, and Ora holds hour and minute without seconds, unlike the MySQL log
      ' entries. Only Testo and Utente are bound as positional parameters, in that order.
      Dim strq As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"


      Dim Test As New OleDbCommand(strq, objConnection)
      Test.Parameters.AddWithValue("@Testo", MemoriaDue3)
      Test.Parameters.AddWithValue("@Utente", Memoria3)
      Dim lettoreOK As OleDbDataAdapter = Test.ExecuteScalar
      If objConnection.State = ConnectionState.Open Then objConnection.Close()
   End Sub

   Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
      ' Unlike Button1, this does not check TextBoxInternetCheck, and the log below is written
      ' only when the parameters were changed.
      If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Then
         MsgBox("Impossibile attivare il servizio.", MsgBoxStyle.Exclamation)
         Exit Sub
      Else

         ' Button4 only edits an existing activation. When Label11 says the link is not active, it
         ' shows a message and exits instead of calling Attiva.
         If Label11.Text = "ATTIVO" Then
            If MsgBox("Il servizio è già attivo. Modificare i parametri?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
               Modifica()
               Aggiorna()
            Else
               Exit Sub
            End If
         Else
            MsgBox("Il servizio non è attivo.", MsgBoxStyle.Information)
            Exit Sub
         End If
      End If
      'Scrittura nel LOG
      Dim objconn As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
      If objconn.State = ConnectionState.Closed Then objconn.Open()
      Dim Memoria As String = Principale.TextBox6.Text
      Dim str As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "','MODIFICATO SISTEMA iNet',@Utente);"
      Dim strsql As New MySqlCommand(str, objconn)
      strsql.Parameters.AddWithValue("@Utente", Memoria)
      Dim strsqlreader As MySqlDataAdapter = strsql.ExecuteScalar
      If objconn.State = ConnectionState.Open Then objconn.Close()
   End Sub


End Class
