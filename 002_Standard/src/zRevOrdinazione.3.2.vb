' Saves an order that is being edited on this form back to MySQL: its header row in Ordinazioni,
' the issuer and recipient copies stored against it, its line items, a companion Table01 value and
' a log entry in Operazioni. Everything runs through the shared objConnection field, which is
' opened on demand and closed at the end. The order is located once by number and year, and its ID
' then keys every later write. The issuer data comes from DatiOrdinazione and the recipient data
' from Fornitori or from the form's text boxes. Line items are rebuilt from DataGridView1 and can
' trigger a per-row check when the order is confirmed.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps must run in this order, because every later statement filters on Nff, the ID read
    ''' first from ComboBox7 (number) and ComboBox1 (year). The method also relies on the form-level
    ''' GIORNO and CLIENTE fields and on ComboBox8 having a selection. Each statement is a separate
    ''' command with no transaction around them.
    ''' </summary>
    Private Sub emettifattura()
        Dim prezzo2 As Double
        Dim objCmd9 As MySqlCommand
        Dim DA9 As MySqlDataAdapter
        Dim reader As MySqlDataReader
        Dim command As MySqlCommand
        Dim confermato As String
        Dim consegnata As Integer
        Dim datoattuale As Date
        Dim giornoa As Integer
        Dim mesea As Integer
        Dim annoa As Integer
        Dim Nome As String
        Dim Via As String
        Dim N As String
        Dim CAP As String
        Dim Citta As String
        Dim Stato As String
        Dim Piva As String
        Dim CF As String
        Dim reg As String
        Dim logo As String

        Nome = ""
        logo = ""
        Dim Regi As String
        Dim Citta2 As String
        Dim Stato2 As String
        Dim CAP2 As String
        Dim N2 As String
        Dim Via2 As String
        Dim Cognome2 As String
        Dim Nome2 As String
        Dim Piva2 As String
        Dim CF2 As String
        Dim RagSociale2 As String

        Dim command9 As MySqlCommand

        RagSociale2 = ""
        Cognome2 = ""
        logo = ""
        Citta2 = ""
        Stato2 = ""
        Piva2 = ""
        CF2 = ""
        Regi = ""
        Nome2 = ""
        Via2 = ""
        CAP2 = ""
        N2 = ""
        Via = ""
        N = ""
        CAP = ""
        Citta = ""
        Stato = ""
        Piva = ""
        CF = ""
        reg = ""
        command9 = New MySqlClient.MySqlCommand()
        ' A State of 0 is ConnectionState.Closed, so the connection is opened only when needed and
        ' an already open one is reused.
        If objConnection.State = 0 Then

            objConnection.Open()

        End If
        command9.Connection = objConnection

        datoattuale = Now.Date
        giornoa = datoattuale.Day
        mesea = datoattuale.Month
        annoa = datoattuale.Year

        ' These two flags go straight into the UPDATE text rather than as parameters. For example,
        ' a checked CheckBox4 and a checked CheckBox6 produce Confermato='SI',Consegnata=1.
        confermato = "NO"
        If CheckBox4.Checked = True Then
            confermato = "SI"
        End If
        consegnata = "0"
        If CheckBox6.Checked = True Then
            consegnata = "1"
        End If

        Dim tornoID2 As String
        tornoID2 = "SELECT ID FROM Ordinazioni WHERE Numero=@Numero AND Anno=@Anno"
        Dim datao As MySqlCommand
        datao = New MySqlCommand(tornoID2, objConnection)
        datao.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        datao.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim datar As MySqlDataReader
        datar = datao.ExecuteReader()
        Dim Nff As Integer
        ' If no order has this number and year, Read returns False and GetValue throws. The
        ' Finally block still closes the reader, so the shared connection is not left busy.
        Try
            datar.Read()
            Nff = datar.GetValue(0)
        Finally
            datar.Close()
        End Try
        ' An empty TextBox1 leaves GIORNO with whatever value the field already held, and a
        ' non-numeric entry makes CInt throw before anything is written.
        If TextBox1.Text <> "" Then

            GIORNO = CInt(TextBox1.Text)


        End If
        Dim stm1 As String
        ' Giorno, Giorniconsegna and the ID are concatenated into the text, while the other
        ' columns are bound as parameters. All Ordinazioni columns are overwritten, including
        ' Numero and Anno, which are set to the same values that were used to find the row.
        stm1 = "UPDATE Ordinazioni SET Numero=@Numero,Giorno=" & GIORNO & ",Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM,Validita=@Validita,Confermato='" & confermato & "',Consegnata=" & consegnata & ",Giorniconsegna=" & NumericUpDown1.Value & " WHERE ID=" & Nff & ""

        objCmd9 = New MySqlClient.MySqlCommand(stm1, objConnection)
        objCmd9.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmd9.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        objCmd9.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCmd9.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        objCmd9.Parameters.AddWithValue("@ST", TextBox15.Text)
        objCmd9.Parameters.AddWithValue("@SIN", TextBox16.Text)
        objCmd9.Parameters.AddWithValue("@SIM", TextBox17.Text)
        objCmd9.Parameters.AddWithValue("@Validita", TextBox23.Text)
        DA9 = objCmd9.ExecuteScalar

        ' The shop's own details are copied only when DatiOrdinazione holds exactly one row. With
        ' zero or several rows, the issuer copy below is left as it was.
        stm1 = "SELECT count(*) FROM DatiOrdinazione"
        command = New MySqlClient.MySqlCommand(stm1, objConnection)
        reader = command.ExecuteReader
        reader.Read()
        Dim Dat As Object
        Dat = reader.GetValue(0)
        reader.Close()

        Dim stm0 As String
        If Dat = 1 Then
            stm0 = "SELECT * FROM DatiOrdinazione"

            Dim command0 As MySqlCommand
            Dim reader0 As MySqlDataReader
            command0 = New MySqlClient.MySqlCommand(stm0, objConnection)
            reader0 = command0.ExecuteReader
            reader0.Read()
            ' The issuer fields are read by column position 1 to 10, so they depend on the column
            ' order of DatiOrdinazione; position 0 is skipped.
            Nome = reader0.GetValue(1).ToString
            Via = reader0.GetValue(2).ToString
            N = reader0.GetValue(3).ToString
            CAP = reader0.GetValue(4).ToString
            Citta = reader0.GetValue(5).ToString
            Stato = reader0.GetValue(6).ToString
            Piva = reader0.GetValue(7).ToString
            CF = reader0.GetValue(8).ToString
            reg = reader0.GetValue(9).ToString
            logo = reader0.GetValue(10).ToString()

            reader0.Close()

        End If

        ' IntestazioneOrdinazione and ClienteOrdinazione hold per-order copies of the party
        ' details, matched through Fattura = the order ID Nff.
        stm0 = "UPDATE IntestazioneOrdinazione SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=" & Nff & ""


        Dim com0 As MySqlCommand
        Dim resul0 As MySqlDataAdapter
        com0 = New MySqlClient.MySqlCommand(stm0, objConnection)
        com0.Parameters.AddWithValue("@Nome", Nome)
        com0.Parameters.AddWithValue("@Via", Via)
        com0.Parameters.AddWithValue("@N", N)
        com0.Parameters.AddWithValue("@CAP", CAP)
        com0.Parameters.AddWithValue("@Citta", Citta)
        com0.Parameters.AddWithValue("@Stato", Stato)
        com0.Parameters.AddWithValue("@Piva", Piva)
        com0.Parameters.AddWithValue("@CF", CF)
        com0.Parameters.AddWithValue("@Reg", reg)
        com0.Parameters.AddWithValue("@Logo", logo)

        If Dat = 1 Then resul0 = com0.ExecuteScalar

        ' The supplier ID comes from CLIENTE at ComboBox8's selected index. With no selection the
        ' index is -1, which is outside the array.
        stm0 = "SELECT count(*) FROM Fornitori WHERE ID=" + CLIENTE(ComboBox8.SelectedIndex).ToString + ""
        Dim cmd As MySqlCommand
        cmd = New MySqlClient.MySqlCommand(stm0, objConnection)
        Dim DTR4 As MySqlDataReader
        DTR4 = cmd.ExecuteReader()
        DTR4.Read()
        Dim num As Integer
        num = DTR4.GetValue(0)

        DTR4.Close()

        ' Both conditions must hold to copy the supplier record: exactly one Fornitori row for the
        ' selected ID, and CheckBox5 ticked. In every other case the recipient data is taken from
        ' the text boxes after a warning.
        If num = 1 And CheckBox5.Checked Then

            Dim stm9 As String
            stm9 = "SELECT * FROM Fornitori WHERE ID=" + CLIENTE(ComboBox8.SelectedIndex).ToString + ""
            Dim cmd9 As MySqlCommand

            cmd9 = New MySqlClient.MySqlCommand(stm9, objConnection)
            Dim DTR9 As MySqlDataReader
            DTR9 = cmd9.ExecuteReader()
            DTR9.Read()
            ' The supplier columns are taken by position (1, 3, 2, 8, 9, 10, 7, 17, 4, 31, 11), so
            ' a change to the Fornitori column order silently shifts these values. Position 31
            ' feeds the Provincia column.
            RagSociale2 = DTR9.GetValue(1).ToString
            Cognome2 = DTR9.GetValue(3).ToString
            Nome2 = DTR9.GetValue(2).ToString
            Via2 = DTR9.GetValue(8).ToString
            N2 = DTR9.GetValue(9).ToString
            CAP2 = DTR9.GetValue(10).ToString
            Citta2 = DTR9.GetValue(7).ToString
            Piva2 = DTR9.GetValue(17).ToString
            CF2 = DTR9.GetValue(4).ToString
            Regi = DTR9.GetValue(31).ToString
            Stato2 = DTR9.GetValue(11).ToString
            DTR9.Close()
            ' Intestazione is "R" when RadioButton1 is checked and "CN" otherwise. The same rule
            ' is repeated in the Else branch.
            Dim tipocliente As Object
            tipocliente = ""
            If RadioButton1.Checked Then
                tipocliente = "R"
            Else
                tipocliente = "CN"
            End If
            stm9 = "UPDATE ClienteOrdinazione SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & Nff & ""

            Dim commandc As MySqlCommand
            Dim resultc As MySqlDataAdapter
            commandc = New MySqlClient.MySqlCommand(stm9, objConnection)
            commandc.Parameters.AddWithValue("@RagSociale", RagSociale2)
            commandc.Parameters.AddWithValue("@Cognome", Cognome2)
            commandc.Parameters.AddWithValue("@Nome", Nome2)
            commandc.Parameters.AddWithValue("@Via", Via2)
            commandc.Parameters.AddWithValue("@N", N2)
            commandc.Parameters.AddWithValue("@CAP", CAP2)
            commandc.Parameters.AddWithValue("@Citta", Citta2)
            commandc.Parameters.AddWithValue("@Piva", Piva2)
            commandc.Parameters.AddWithValue("@CF", CF2)
            commandc.Parameters.AddWithValue("@Stato", Stato2)
            commandc.Parameters.AddWithValue("@Provincia", Regi)
            commandc.Parameters.AddWithValue("@Intestazione", tipocliente)
            resultc = commandc.ExecuteScalar
        Else

            ' The warning box is only informational; execution continues and overwrites
            ' ClienteOrdinazione with whatever the text boxes currently show, including empty
            ' strings.
            MsgBox("L'Ordinazione sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)
            RagSociale2 = TextBox20.Text
            Cognome2 = TextBox19.Text
            Nome2 = TextBox21.Text
            Via2 = TextBox4.Text
            N2 = TextBox5.Text
            CAP2 = TextBox7.Text
            Citta2 = TextBox3.Text
            Piva2 = TextBox8.Text
            CF2 = TextBox9.Text
            Regi = TextBox22.Text
            Stato2 = TextBox18.Text
            Dim tipocliente As Object
            tipocliente = ""
            If RadioButton1.Checked Then
                tipocliente = "R"
            Else
                tipocliente = "CN"
            End If
            Dim stm9 As String
            stm9 = "UPDATE ClienteOrdinazione SET RagSociale=@RagSociale,Cognome=@Cognome,Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Provincia=@Provincia,Intestazione=@Intestazione WHERE Fattura=" & Nff & ""
            Dim commandc As MySqlCommand
            Dim resultc As MySqlDataAdapter
            commandc = New MySqlClient.MySqlCommand(stm9, objConnection)
            commandc.Parameters.AddWithValue("@RagSociale", RagSociale2)
            commandc.Parameters.AddWithValue("@Cognome", Cognome2)
            commandc.Parameters.AddWithValue("@Nome", Nome2)
            commandc.Parameters.AddWithValue("@Via", Via2)
            commandc.Parameters.AddWithValue("@N", N2)
            commandc.Parameters.AddWithValue("@CAP", CAP2)
            commandc.Parameters.AddWithValue("@Citta", Citta2)
            commandc.Parameters.AddWithValue("@Piva", Piva2)
            commandc.Parameters.AddWithValue("@CF", CF2)
            commandc.Parameters.AddWithValue("@Stato", Stato2)
            commandc.Parameters.AddWithValue("@Provincia", Regi)
            commandc.Parameters.AddWithValue("@Intestazione", tipocliente)
            resultc = commandc.ExecuteScalar

        End If

        ' The lines are replaced rather than merged: all existing ContenutoOrdinazione rows for
        ' the order are deleted, then one row is inserted per grid row. An exception partway
        ' through the loop leaves only the rows inserted before it.
        stm1 = "DELETE FROM ContenutoOrdinazione WHERE Fattura=" & Nff & ""
        Dim cmb5d As MySqlCommand
        Dim DAraddd As MySqlDataAdapter
        cmb5d = New MySqlClient.MySqlCommand(stm1, objConnection)
        DAraddd = cmb5d.ExecuteScalar

        ' Each grid row is read by cell index, and Nothing in a cell that is converted with
        ' ToString (1, 4, 7, 9) throws.
        For jj As Integer = 0 To DataGridView1.RowCount - 1 Step +1

            Dim fataba7 As String
            fataba7 = DataGridView1.Rows.Item(jj).Cells(3).Value
            Dim art As String
            art = DataGridView1.Rows.Item(jj).Cells(0).Value
            Dim qta2 As String
            ' Commas are turned into dots so that values typed with a decimal comma reach MySQL as
            ' decimal text; for example, "1,5" is stored as "1.5".
            qta2 = DataGridView1.Rows.Item(jj).Cells(1).Value.ToString().Replace(",", ".")

            Dim prezzo1 As String
            prezzo1 = DataGridView1.Rows.Item(jj).Cells(2).Value
            Dim aliq121 As String
            aliq121 = DataGridView1.Rows.Item(jj).Cells(4).Value.ToString().Replace(",", ".")
            Dim Prez3 As String
            Prez3 = DataGridView1.Rows.Item(jj).Cells(9).Value.ToString().Replace(",", ".")
            Dim uma As String
            uma = DataGridView1.Rows.Item(jj).Cells(6).Value
            Dim sconto As String
            sconto = DataGridView1.Rows.Item(jj).Cells(7).Value.ToString().Replace(",", ".")
            Dim rifart As String
            rifart = DataGridView1.Rows.Item(jj).Cells(2).Value
            ' Cell 6 is divided by 100 and formatted with a dot separator. For example, a value of
            ' 22 becomes 0.22 and is sent as "0.22".
            prezzo2 = CDbl((DataGridView1.Rows.Item(jj).Cells(6).Value) / 100)
            Dim scontoS As String
            scontoS = prezzo2.ToString()
            scontoS = scontoS.Replace(",", ".")

            ' Parameters are bound by name, so the order of the column list does not have to match
            ' the order of the AddWithValue calls below.
            stm1 = "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (" & Nff & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"
            Dim cmb1 As MySqlCommand
            Dim DA1 As MySqlDataAdapter
            cmb1 = New MySqlClient.MySqlCommand(stm1, objConnection)
            cmb1.Parameters.AddWithValue("@Descrizione", fataba7)
            cmb1.Parameters.AddWithValue("@Un", art)
            cmb1.Parameters.AddWithValue("@Quantita", qta2)
            cmb1.Parameters.AddWithValue("@PrezzoUni", aliq121)
            cmb1.Parameters.AddWithValue("@AliquotaIVA", scontoS)
            cmb1.Parameters.AddWithValue("@Sconto", sconto)
            ' A grid cell with no value gives Nothing here, so If substitutes an empty string for
            ' the CODICE column.
            cmb1.Parameters.AddWithValue("@CODICE", If(rifart, ""))
            cmb1.Parameters.AddWithValue("@Prez3", Prez3)
            DA1 = cmb1.ExecuteScalar

            ' This runs per row and only after that row has been inserted, so
            ' controllaMerceOrdinata sees the row for index jj already stored under Nff.
            If CheckBox4.Checked = True Then
                controllaMerceOrdinata(Nff, jj)
            End If

        Next


        ' Table01 is used as a key-value store keyed by the order ID as text in CampoA3. It gets
        ' an update when a row already exists and an insert otherwise, and in both cases it stores
        ' TextBox23, the same text saved as Validita.
        stm1 = "SELECT count(CampoA4) FROM Table01 WHERE CampoA3='" & Nff & "'"
        Dim comsta As MySqlCommand
        comsta = New MySqlClient.MySqlCommand(stm1, objConnection)
        Dim datast As MySqlDataReader
        datast = comsta.ExecuteReader()
        datast.Read()
        Dim numst As Integer
        numst = datast.GetValue(0)

        datast.Close()
        If numst > 0 Then
            Dim Al As String
            Al = TextBox23.Text
            stm1 = "UPDATE Table01 SET CampoA4=@CampoA4 WHERE CampoA3='" & Nff & "'"

            Dim cmdsta As MySqlCommand
            Dim dadsta As MySqlDataAdapter
            cmdsta = New MySqlClient.MySqlCommand(stm1, objConnection)
            cmdsta.Parameters.AddWithValue("@CampoA4", Al)
            dadsta = cmdsta.ExecuteScalar
        Else
            Dim textIS As String
            textIS = TextBox23.Text
            stm1 = "INSERT INTO Table01 (CampoA3,CampoA4) VALUES ('" & Nff & "',@CampoA4)"
            Dim cmdsta As MySqlCommand
            Dim dadsta As MySqlDataAdapter
            cmdsta = New MySqlClient.MySqlCommand(stm1, objConnection)
            cmdsta.Parameters.AddWithValue("@CampoA4", textIS)
            dadsta = cmdsta.ExecuteScalar
        End If

        ' The connection is checked again before logging so that the Operazioni insert has an open
        ' connection.
        If objConnection.State = 0 Then

            objConnection.Open()

        End If

        Dim contenutoS As String
        contenutoS = Principale.TextBox6.Text
        ' Ora joins the date text from Principale.DataMySql with the current time, whose parts are
        ' not zero-padded; for example, 9:05:07 is written as 9:5:7. Utente is taken from the main
        ' form's TextBox6.
        stm1 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        Dim sta As MySqlCommand
        Dim dadd As MySqlDataAdapter
        sta = New MySqlClient.MySqlCommand(stm1, objConnection)
        sta.Parameters.AddWithValue("@Testo", "Modificata l'Ordinazione N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        sta.Parameters.AddWithValue("@Utente", contenutoS)
        dadd = sta.ExecuteScalar

        ' A State of 1 is ConnectionState.Open, so the connection is closed only if it is still
        ' open.
        If (objConnection.State = 1) Then
            objConnection.Close()
        End If
        If (objConnection.State = 1) Then
            objConnection.Close()
        End If

        ' When Err reports an error, a message box is shown and a line is appended to Error.log in
        ' the application's startup folder, shaped as day/month/year Ora:hour:minute followed by
        ' the error number, line, form name and description.
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim path As String
            path = System.Windows.Forms.Application.StartupPath + "\Error.log"

            File.AppendAllText(path, DateTime.Now.Day.ToString() + "/" + DateTime.Now.Month.ToString() + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" + DateTime.Now.Minute.ToString() + " - Error Number: " + Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + vbCrLf)

            Exit Sub

        End If

    End Sub

End Class
