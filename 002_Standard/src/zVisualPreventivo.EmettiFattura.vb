' Rewrites a saved quote from the values on this form and keeps the year and month pickers in step
' with the database. The save routine finds the quote by number and year and updates its header.
' It then copies the issuer data from DatiPreventivi and the customer data, taken from Anagrafica
' or from the form, into the quote's own rows. Next it replaces the quote's lines from
' DataGridView1 inside a transaction and writes an Operazioni entry. Picking a year refills the
' month list, and each database routine closes the shared objConnection before returning and
' appends any error to Error.log.
Imports MySql.Data.MySqlClient
Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day of the quote written by emettifattura; because it is an Integer it is concatenated into
    ''' the UPDATE text rather than bound as a parameter, so it always renders as plain digits.
    ''' </summary>
    Dim GIORNO As Integer

    ''' <summary>
    ''' Month picker: riempimesi fills it with the distinct months stored for the year in ComboBox1,
    ''' and emettifattura writes its text as the Mese of the quote.
    ''' </summary>
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Rewrites an existing quote. It finds the quote's ID, updates the header, recopies the issuer
    ''' and customer blocks, replaces every line from the grid, then logs. Only the line replacement
    ''' runs in a transaction, so an error part-way leaves the statements before it applied.
    ''' </summary>
    Private Sub emettifattura()
        ' Any run-time error jumps to errorEMETTIFATTURA with no Resume, so the routine stops at
        ' the failing statement and never reaches the later steps.
        On Error GoTo errorEMETTIFATTURA

        Dim DESCRIZIONE As String
        Dim QUANTITA As String
        Dim PUNITARIO As String
        Dim ALIQUOTAIVA As Double
        Dim UNITAMISURA As String
        Dim SCONTO As String

        Dim NOME As String
        Dim VIA As String
        Dim NCIVICO As String
        Dim CAP As String
        Dim CITTA As String
        Dim STATO As String
        Dim PIVA As String
        Dim CF As String

        Dim NOMEC As String
        Dim VIAC As String
        Dim NCIVICOC As String
        Dim CAPC As String
        Dim CITTAC As String
        Dim STATOC As String
        Dim PIVAC As String
        Dim CFC As String

        Dim REGIME As String
        Dim LOGO As String
        Dim COMMENTO As String
        Dim IDINTESTAZIONE As String
        Dim IDCLIENTE As String
        Dim SPESEEXTRA As Double
        Dim SPESEEXTRAC As Double
        Dim REGIMEC As String
        Dim LUOGOEMISSIONE As String
        Dim QUALEFATTURA As String
        Dim SEZIONALE As String
        Dim PROV As String
        Dim PROVC As String


        Dim myCommand As New MySqlCommand
        Dim trans As MySqlTransaction = Nothing

        ' Opened without checking its state, unlike the reopen near the end; both the normal exit
        ' and the error handler close it again.
        objConnection.Open()

        myCommand.Connection = objConnection

        Dim mySQLcomando1 As String
        Dim myCmd1 As MySqlCommand
        Dim mysqldataadapter1 As MySqlDataAdapter
        Dim mySQLcomando2 As String
        Dim myCmd2 As MySqlCommand
        Dim mysqldataadapter2 As MySqlDataAdapter
        Dim mysqldataadapter3 As MySqlDataAdapter
        Dim mySQLcomando3 As String
        Dim mySQLcomando4 As String
        Dim mySQLcomando5 As String
        Dim data As String
        Dim giorno1 As Integer
        Dim mese1 As Integer
        Dim anno1 As Integer

        Dim mySqlComando As String
        Dim SACCOUNT As String
        Dim PASSWORD As String
        Dim SERVER As String
        Dim HOSTING As String
        Dim DNS As String
        Dim WEBMAIL As String
        Dim SCADACCOUNT As Date
        Dim SCADSERVER As Date
        Dim SCADHOSTING As Date
        Dim SCADDNS As Date
        Dim SCADWEBMAIL As Date
        Dim SCADDOMINIO As Date
        Dim DOMINIO As String
        Dim NOTE As String

        Dim objRead7 As MySqlDataReader

        Dim myCmd11, myCmd12 As MySqlCommand
        Dim mysqldataadapter11, mysqldataadapter12 As MySqlDataAdapter
        Dim mySQLcomando11, mySQLcomando12 As String
        Dim IDFATTURA As Integer
        Dim objRead As MySqlDataReader

        ' The quote is identified by the number and year shown in ComboBox7 and ComboBox1. When no
        ' row matches, Read returns False and reading column 0 fails, so the handler runs before
        ' anything has been written. With several matches only the first row's ID is used.
        mySQLcomando1 = "SELECT ID FROM Preventivi WHERE Numero=@Numero AND Anno=@Anno"
        myCmd1 = New MySqlCommand(mySQLcomando1, objConnection)
        myCmd1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        myCmd1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objRead = myCmd1.ExecuteReader()
        objRead.Read()
        IDFATTURA = CInt(objRead(0))
        objRead.Close()

        Dim myCmd3 As MySqlCommand
        Dim mysqldataadapter8 As MySqlDataAdapter

        ' Only IDFATTURA and GIORNO are spliced into the text and every other value is bound from
        ' the form controls. For example, ID 42 and day 7 give Giorno=7 and WHERE ID=42.
        mySQLcomando4 = "UPDATE Preventivi SET Numero=@Numero,Giorno=" & GIORNO & ",Mese=@Mese,Anno=@Anno,Pagamento=@Pagamento,ST=@ST,SIN=@SIN,SIM=@SIM WHERE ID=" & IDFATTURA & ""   ' UPDATE DEL DATABASE
        myCmd3 = New MySqlCommand(mySQLcomando4, objConnection)
        myCmd3.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        myCmd3.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        myCmd3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myCmd3.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        myCmd3.Parameters.AddWithValue("@ST", TextBox15.Text)
        myCmd3.Parameters.AddWithValue("@SIN", TextBox16.Text)
        myCmd3.Parameters.AddWithValue("@SIM", TextBox17.Text)
        ' ExecuteScalar only runs the statement here; the returned value is stored in a variable
        ' that is never read.
        mysqldataadapter8 = myCmd3.ExecuteScalar()

        Dim myCmd5, myCommand6 As MySqlCommand
        Dim mysqldataadapter9, mysqldataadapter6 As MySqlDataAdapter
        Dim mySQLcomando9, mySQLcomando6 As String
        Dim objRead1 As MySqlDataReader

        ' Only the first row of DatiPreventivi is read, and its columns are taken by position 1 to
        ' 10, so reordering that table's columns changes which value lands in which field. An
        ' empty table makes the read fail after the header update has already been saved.
        mySQLcomando9 = "SELECT * FROM DatiPreventivi"
        myCmd5 = New MySqlCommand(mySQLcomando9, objConnection)
        objRead1 = myCmd5.ExecuteReader()
        objRead1.Read()

        NOME = objRead1(1).ToString
        VIA = objRead1(2).ToString
        NCIVICO = objRead1(3).ToString
        CAP = objRead1(4).ToString
        CITTA = objRead1(5).ToString
        STATO = objRead1(6).ToString
        PIVA = objRead1(7).ToString
        CF = objRead1(8).ToString
        REGIME = objRead1(9).ToString
        LOGO = objRead1(10).ToString

        objRead1.Close()

        ' Copies the issuer details into this quote's own row, so later edits to DatiPreventivi
        ' leave the quote unchanged until it is rewritten again.
        mySQLcomando6 = "UPDATE IntestazionePreventivo SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Citta=@Citta,Stato=@Stato,Piva=@Piva,CF=@CF,Reg=@Reg,Logo=@Logo WHERE Fattura=" & IDFATTURA & ""   ' UPDATE DEL DATABASE
        myCmd5 = New MySqlCommand(mySQLcomando6, objConnection)
        myCmd5.Parameters.AddWithValue("@Nome", NOME)
        myCmd5.Parameters.AddWithValue("@Via", VIA)
        myCmd5.Parameters.AddWithValue("@N", NCIVICO)
        myCmd5.Parameters.AddWithValue("@CAP", CAP)
        myCmd5.Parameters.AddWithValue("@Citta", CITTA)
        myCmd5.Parameters.AddWithValue("@Stato", STATO)
        myCmd5.Parameters.AddWithValue("@Piva", PIVA)
        myCmd5.Parameters.AddWithValue("@CF", CF)
        myCmd5.Parameters.AddWithValue("@Reg", REGIME)
        myCmd5.Parameters.AddWithValue("@Logo", LOGO)
        mysqldataadapter6 = myCmd5.ExecuteScalar()

        'fatturazione SE ESISTE
        mySQLcomando11 = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        ' The customer ID is taken from CLIENTE at the position selected in ComboBox8, so CLIENTE
        ' has to stay aligned with that combo's items.
        myCmd11 = New MySqlCommand(mySQLcomando11, objConnection)
        objRead7 = myCmd11.ExecuteReader()
        objRead7.Read()
        Dim NUMCLIENTI As Object = objRead7(0)
        objRead7.Close()
        ' count(*) arrives as an Object and is compared late-bound. A count of 1 reloads the
        ' customer from Anagrafica, and any other count, such as 0 after the record was deleted,
        ' warns and saves the values shown on the form instead.
        If NUMCLIENTI = 1 Then

            mySQLcomando11 = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            myCmd11 = New MySqlCommand(mySQLcomando11, objConnection)
            objRead = myCmd11.ExecuteReader()
            objRead.Read()

            ' Fields are read by ordinal, with the province from column 31 and the country from
            ' column 11, so these positions depend on the Anagrafica column order.
            NOME = objRead(1).ToString
            VIA = objRead(2).ToString
            NCIVICO = objRead(3).ToString
            CAP = objRead(4).ToString
            CITTA = objRead(5).ToString
            PIVA = objRead(6).ToString
            CF = objRead(7).ToString
            PROV = (objRead(31)).ToString
            STATO = objRead(11).ToString

            objRead.Close()

            Dim INTESTAZIONE As String = ""
            ' RadioButton1 picks the stored Intestazione code: checked gives R and unchecked gives
            ' CN.
            If RadioButton1.Checked = True Then INTESTAZIONE = "R" Else INTESTAZIONE = "CN"

            mySQLcomando12 = "UPDATE ClientePreventivo SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Prov=@Prov,Intestazione=@Intestazione  WHERE Fattura=" & IDFATTURA & ""   ' UPDATE DEL DATABASE
            myCmd12 = New MySqlCommand(mySQLcomando12, objConnection)
            myCmd12.Parameters.AddWithValue("@Nome", NOME)
            myCmd12.Parameters.AddWithValue("@Via", VIA)
            myCmd12.Parameters.AddWithValue("@N", NCIVICO)
            myCmd12.Parameters.AddWithValue("@CAP", CAP)
            myCmd12.Parameters.AddWithValue("@Citta", CITTA)
            myCmd12.Parameters.AddWithValue("@Piva", PIVA)
            myCmd12.Parameters.AddWithValue("@CF", CF)
            myCmd12.Parameters.AddWithValue("@Stato", STATO)
            myCmd12.Parameters.AddWithValue("@Prov", PROV)
            myCmd12.Parameters.AddWithValue("@Intestazione", INTESTAZIONE)
            mysqldataadapter12 = myCmd12.ExecuteScalar()
        Else
            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & Chr(13) & "Il preventivo sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)

            Dim INTESTAZIONE As String = ""
            If RadioButton1.Checked = True Then INTESTAZIONE = "R" Else INTESTAZIONE = "CN"

            ' Same statement as in the branch above, but the values are taken from the form's
            ' controls instead of the database.
            mySQLcomando12 = "UPDATE ClientePreventivo SET Nome=@Nome,Via=@Via,N=@N,CAP=@CAP,Città=@Citta,Piva=@Piva,CF=@CF,Stato=@Stato,Prov=@Prov,Intestazione=@Intestazione WHERE Fattura=" & IDFATTURA & ""
            myCmd12 = New MySqlCommand(mySQLcomando12, objConnection)
            myCmd12.Parameters.AddWithValue("@Nome", ComboBox1.Text)
            myCmd12.Parameters.AddWithValue("@Via", TextBox8.Text)
            myCmd12.Parameters.AddWithValue("@N", TextBox3.Text)
            myCmd12.Parameters.AddWithValue("@CAP", TextBox4.Text)
            myCmd12.Parameters.AddWithValue("@Citta", TextBox5.Text)
            myCmd12.Parameters.AddWithValue("@Piva", TextBox7.Text)
            myCmd12.Parameters.AddWithValue("@CF", TextBox9.Text)
            myCmd12.Parameters.AddWithValue("@Stato", TextBox18.Text)
            myCmd12.Parameters.AddWithValue("@Prov", TextBox22.Text)
            myCmd12.Parameters.AddWithValue("@Intestazione", INTESTAZIONE)
            mysqldataadapter12 = myCmd12.ExecuteScalar()
        End If

        Dim myCmd7, myCommand8 As MySqlCommand
        Dim mysqldataadapter7, mysqldataadapter As MySqlDataAdapter
        Dim mySQLcomando7, mySQLcomando8 As String


        ' The grid is taken as the complete set of lines. Rows no longer in it are dropped. A
        ' transaction wraps the delete and the inserts, so if the loop below fails the quote keeps
        ' its lines.
        trans = objConnection.BeginTransaction()
        ' Every existing line of the quote is removed first, and the loop then inserts one row per
        ' grid row, so a grid with no rows leaves the quote with no lines after the commit.
        mySQLcomando7 = "DELETE FROM ContenutoPreventivo WHERE Fattura=" & IDFATTURA & ""
        myCmd7 = New MySqlCommand(mySQLcomando7, objConnection)
        myCmd7.Transaction = trans
        mysqldataadapter7 = myCmd7.ExecuteScalar()

        Dim mySQLcomando10 As String
        Dim myCmd, myCmd10 As MySqlCommand
        Dim objRead6 As MySqlDataReader
        Dim NOMINATIVO As String
        Dim IVA As String


        ' Cells are read by fixed column index, so reordering the grid's columns changes what is
        ' saved; column 5 is never read.
        For k As Integer = 0 To DataGridView1.RowCount - 1
            DESCRIZIONE = DataGridView1.Rows(k).Cells(3).Value
            UNITAMISURA = DataGridView1.Rows(k).Cells(0).Value
            PUNITARIO = DataGridView1.Rows(k).Cells(1).Value
            QUANTITA = DataGridView1.Rows(k).Cells(2).Value
            SCONTO = DataGridView1.Rows(k).Cells(4).Value
            IVA = DataGridView1.Rows(k).Cells(6).Value
            NOMINATIVO = DataGridView1.Rows(k).Cells(7).Value

            ' A numeric rate is taken as a percentage: "22" is stored as 0.22. "Esente" and an
            ' empty cell give 0.
            If IsNumeric(IVA) Then ALIQUOTAIVA = CDbl(IVA) / 100 Else ALIQUOTAIVA = 0.0

            ' IDFATTURA is concatenated while the row values are bound, so a description that
            ' contains quote characters is stored exactly as typed.
            mySqlComando = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (" & IDFATTURA & ",@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto)"
            myCmd = New MySqlCommand(mySqlComando, objConnection)
            myCmd.Transaction = trans
            myCmd.Parameters.AddWithValue("@Descrizione", DESCRIZIONE)
            myCmd.Parameters.AddWithValue("@Un", UNITAMISURA)
            myCmd.Parameters.AddWithValue("@Quantita", PUNITARIO)
            myCmd.Parameters.AddWithValue("@PrezzoUni", SCONTO)
            ' Sent as a Double, so the current culture does not change the value.
            myCmd.Parameters.AddWithValue("@AliquotaIVA", ALIQUOTAIVA)
            myCmd.Parameters.AddWithValue("@Sconto", NOMINATIVO)

            mysqldataadapter = myCmd.ExecuteScalar()
        Next
        ' Clearing trans after Commit keeps the error handler from calling Rollback on a
        ' transaction that has already been committed.
        trans.Commit()
        trans = Nothing

        ' The connection is normally still open at this point; the check reopens it only if it was
        ' closed in the meantime.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim myCommand3 As MySqlCommand
        Dim NOMEOPERATORE As String
        Dim DESCRIZIONES As String
        NOMEOPERATORE = Principale.TextBox6.Text
        ' Ora joins the date with Now.Hour, Now.Minute and Now.Second without padding, so 9:05:03
        ' is written as 9:5:3. The entry is written after the commit, so a failure here shows an
        ' error even though the quote is already saved.
        mySQLcomando3 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@Testo,@Utente);"
        myCommand3 = New MySqlCommand(mySQLcomando3, objConnection)
        myCommand3.Parameters.AddWithValue("@Testo", "Eliminata il preventivo N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        myCommand3.Parameters.AddWithValue("@Utente", NOMEOPERATORE)
        mysqldataadapter3 = myCommand3.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        objRead7.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
errorEMETTIFATTURA:
        ' trans is set only between BeginTransaction and Commit, so Rollback runs only for
        ' failures during the line replacement.
        If Err.Number <> 0 Then
            If trans IsNot Nothing Then trans.Rollback()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Error.log lives in the application's startup folder and AppendAllText creates it on
            ' first use. Each entry is one line with an unpadded day/month/year date, so the third
            ' of July starts with 3/7.
            Dim PATCHERRORAPP As String = Application.StartupPath + "\Error.log"

            System.IO.File.AppendAllText(PATCHERRORAPP, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + Date.Now.Hour.ToString + ":" + Date.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and comma (code 44), which matches the comma
    ''' decimal format of the 0,00 placeholder. Setting Handled swallows every other typed key.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A click clears the box only while it still shows exactly 0,00, so a real amount is never
    ''' wiped by a click.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing as TextBox15.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Reacts to any year except the Selezionare prompt. Enabling ComboBox9 here is overridden when
    ''' the year has no quotes, because riempimesi then disables it. ComboBox7 is emptied and
    ''' disabled after the months are reloaded, and then cancellafattura is called.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Counts the distinct months for the year first, then reads exactly that many rows from a
    ''' second query with the same filter. The count decides both the loop length and whether the
    ''' combo is enabled. For example, quotes in months 3 and 7 give a count of 2, so two rows are
    ''' read and two items are added.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errorRIEMPIMESI
        Dim ricordanumerazione As Integer
        Dim messimag As Integer
        Dim objReadera As MySqlDataReader
        Dim datab1 As MySqlDataAdapter
        Dim datab2 As MySqlDataAdapter
        Dim mySqlCommand2 As MySqlCommand


        Dim myCommand As New MySqlCommand

        ' Opens the connection only if it is closed, but the routine always closes it at the end,
        ' so a caller that had it open finds it closed afterwards.
        If Me.objConnection.State = ConnectionState.Closed Then Me.objConnection.Open()

        myCommand.Connection = Me.objConnection
        Dim MYSQLCOMANDO As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=@Anno) AS MESI"
        mySqlCommand2 = New MySqlCommand(MYSQLCOMANDO, objConnection)
        mySqlCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)


        objReadera = mySqlCommand2.ExecuteReader
        objReadera.Read()
        messimag = CInt(objReadera(0))

        objReadera.Close()

        ' Cleared before the branch so months from the previously chosen year never remain in the
        ' list.
        ComboBox9.Items.Clear()

        If messimag <> 0 Then
            MYSQLCOMANDO = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=@Anno) AS MESI"
            Dim mySqlCommand3 As MySqlCommand
            Dim objRead As MySqlDataReader
            Dim ricercain1 As Integer
            Dim ricercain2 As Integer
            Dim PIVAA As String
            Dim PIVAAC As String
            mySqlCommand3 = New MySqlCommand(MYSQLCOMANDO, objConnection)
            mySqlCommand3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            ' The query has no ORDER BY, so the months appear in the order the server returns
            ' them.
            objRead = mySqlCommand3.ExecuteReader
            For ricercain As Integer = 0 To messimag - 1
                objRead.Read()
                Me.ComboBox9.Items.Add(objRead(0))
            Next
            objRead.Close()
            Me.ComboBox9.Text = "Selezionare"
            Me.ComboBox9.Enabled = True
        Else
            ' Nessun Preventivo replaces the prompt and the combo is disabled, so no month can be
            ' picked for a year without quotes.
            Me.ComboBox9.Text = "Nessun Preventivo"
            Me.ComboBox9.Enabled = False
        End If

        If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
        Exit Sub
errorRIEMPIMESI:

        ' Same handling as in emettifattura, but there is no transaction to roll back. An error
        ' while reading can leave ComboBox9 holding only the months added before the failure.
        If Err.Number <> 0 Then
            If Me.objConnection.State = ConnectionState.Open Then Me.objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PATCHERRORAPP As String = Application.StartupPath + "\Error.log"
            System.IO.File.AppendAllText(PATCHERRORAPP, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" + Date.Now.Hour.ToString + ":" + Date.Now.Minute.ToString + " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        End If
    End Sub
End Class
