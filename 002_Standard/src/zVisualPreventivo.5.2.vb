' Saves an edited quote back to MySQL and handles input on the form that shows it. emettifattura
' runs one fixed sequence on the shared objConnection. It finds the quote's ID from the number and
' year combos, then updates the quote's header. It copies the issuer row from DatiPreventivi and
' the client row from Anagrafica (or the form's own fields) into per-quote tables. Last, it
' replaces the quote lines from DataGridView1 and records an entry in Operazioni. The header
' updates and the line rewrite are keyed on the ID found first, so the number and year combos must
' identify an existing quote. The other handlers limit three amount boxes to digits, backspace and
' comma, and the year combo resets the number selection.
Imports System.IO
Imports MySql.Data.MySqlClient

Partial Public Class zVisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' objConnection must be closed when this starts, since it is opened at the top without
    ''' checking its state; every read and write below shares that one connection.
    ''' </summary>
    Private Sub emettifattura()

        Dim Sql As String
        Dim dbCommand As MySqlCommand
        Dim dbCommand1 As MySqlCommand
        Dim dbCommand2 As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim Reader2 As MySqlDataReader
        Dim dbDataSet As DataSet
        Dim dbDataSet2 As DataSet
        Dim dbAdapter As MySqlDataAdapter
        Dim i As Integer
        Dim dbAdapter2 As MySqlDataAdapter
        Dim dbAdapter3 As MySqlDataAdapter
        Dim IVAPercENT As Double
        Dim descrizione As String
        Dim unita As String
        Dim quantita As String
        Dim prezzo As String
        Dim iva As String
        Dim sconto As String
        Dim giornoemissione As Integer
        Dim meseemissione As Integer
        Dim annoeissione As Integer
        Dim dbCommand4 As MySqlCommand
        Dim dbAdapter4 As MySqlDataAdapter
        Dim Reader3 As MySqlDataReader
        Dim numfatt As Integer
        Dim nome As String
        Dim via As String
        Dim n As String
        Dim cap As String
        Dim citta As String
        Dim stato As String
        Dim regione As String
        Dim piv As String
        Dim cf As String
        Dim pagamento As String
        Dim logo As String
        Dim dbCommand5 As MySqlCommand
        Dim dbAdapter5 As MySqlDataAdapter
        Dim Reader4 As MySqlDataReader
        Dim ReaderCli As MySqlDataReader
        Dim dbCommand6 As MySqlCommand
        Dim dbAdapter6 As MySqlDataAdapter
        Dim dbAdapter8 As MySqlDataAdapter
        Dim fattura As Integer
        Dim NOMECLI As String
        Dim VIACLI As String
        Dim NCLI As String
        Dim CAPCLI As String
        Dim CITTACLI As String
        Dim PIVACLI As String
        Dim CFCLI As String
        Dim PROVCLI As Object
        Dim STATOCLI As String
        Dim unita1 As String
        Dim quantita1 As String
        Dim prezzo1 As String
        Dim iva1 As String
        Dim sconto1 As String
        Dim descrizione1 As String
        Dim TIPOCLI As String
        Dim lingua As Object
        Dim ora As Date

        Dim dbCommand00 As MySqlCommand
        Dim dbAdapter00 As MySqlDataAdapter
        Dim Reader00 As MySqlDataReader

        Dim oraagg As String
        Dim utente As String
        Dim dbCommand7 As MySqlCommand
        Dim dbAdapter7 As MySqlDataAdapter
        Dim trans As MySqlTransaction = Nothing

        Try

            'Calcolo numero Fattura

            dbCommand = New MySqlCommand

            objConnection.Open()

            dbCommand.Connection = objConnection

            Dim giornoOggi As Integer, mese As Integer, anno As Integer
            Dim DataPF As Date = Date.Now()

            giornoOggi = DataPF.Date.Day
            mese = DataPF.Date.Month
            anno = DataPF.Date.Year

            ' If no quote matches the number and year, Read returns False and reading Reader2(0)
            ' throws, which sends control to the Catch before anything is written.
            Sql = "SELECT ID FROM Preventivi WHERE Numero=@numero AND Anno=@anno"

            dbCommand1 = New MySqlCommand(Sql, objConnection)
            dbCommand1.Parameters.AddWithValue("@numero", Me.ComboBox7.Text)
            dbCommand1.Parameters.AddWithValue("@anno", Me.ComboBox1.Text)

            Reader2 = dbCommand1.ExecuteReader()

            Reader2.Read()

            fattura = CInt(Reader2(0))

            ' Each reader is closed before the next command runs, because the connection allows
            ' only one open reader at a time.
            Reader2.Close()


            ' Numero and Anno are set to the same values used in the lookup, so the row keeps its
            ' key; the three amounts from TextBox15-17 are passed as text exactly as typed, comma
            ' decimals included.
            Sql = "UPDATE Preventivi SET Numero=@numero,Giorno=@giorno,Mese=@mese,Anno=@anno,Pagamento=@pagamento,ST=@st,SIN=@sin,SIM=@sim WHERE ID=@id"
            dbCommand2 = New MySqlCommand(Sql, objConnection)
            dbCommand2.Parameters.AddWithValue("@numero", ComboBox7.Text)
            dbCommand2.Parameters.AddWithValue("@giorno", GIORNO)
            dbCommand2.Parameters.AddWithValue("@mese", Me.ComboBox9.Text)
            dbCommand2.Parameters.AddWithValue("@anno", Me.ComboBox1.Text)
            dbCommand2.Parameters.AddWithValue("@pagamento", Me.ComboBox4.Text)
            dbCommand2.Parameters.AddWithValue("@st", Me.TextBox15.Text)
            dbCommand2.Parameters.AddWithValue("@sin", Me.TextBox16.Text)
            dbCommand2.Parameters.AddWithValue("@sim", Me.TextBox17.Text)
            dbCommand2.Parameters.AddWithValue("@id", fattura)
            dbAdapter8 = CType(dbCommand2.ExecuteScalar(), MySqlDataAdapter)

            ' Only the first row of DatiPreventivi is read, and its columns are taken by position
            ' 1 to 10, so reordering that table's columns changes what lands in each field; an
            ' empty table makes the first access throw.
            Sql = "SELECT * FROM DatiPreventivi"
            dbCommand4 = New MySqlCommand(Sql, objConnection)


            Reader3 = dbCommand4.ExecuteReader()

            Reader3.Read()

            nome = Reader3(1).ToString()
            via = Reader3(2).ToString()
            n = Reader3(3).ToString()
            cap = Reader3(4).ToString()
            citta = Reader3(5).ToString()
            stato = Reader3(6).ToString()
            piv = Reader3(7).ToString()
            cf = Reader3(8).ToString()
            regione = Reader3(9).ToString()
            logo = Reader3(10).ToString()


            Reader3.Close()

            ' Copies the issuer data into the quote's own header row, so the quote holds its own
            ' values rather than a link to DatiPreventivi.
            Sql = "UPDATE IntestazionePreventivo SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Citta=@citta,Stato=@stato,Piva=@piva,CF=@cf,Reg=@reg,Logo=@logo WHERE Fattura=@fattura"
            dbCommand5 = New MySqlCommand(Sql, objConnection)
            dbCommand5.Parameters.AddWithValue("@nome", nome)
            dbCommand5.Parameters.AddWithValue("@via", via)
            dbCommand5.Parameters.AddWithValue("@n", n)
            dbCommand5.Parameters.AddWithValue("@cap", cap)
            dbCommand5.Parameters.AddWithValue("@citta", citta)
            dbCommand5.Parameters.AddWithValue("@stato", stato)
            dbCommand5.Parameters.AddWithValue("@piva", piv)
            dbCommand5.Parameters.AddWithValue("@cf", cf)
            dbCommand5.Parameters.AddWithValue("@reg", regione)
            dbCommand5.Parameters.AddWithValue("@logo", logo)
            dbCommand5.Parameters.AddWithValue("@fattura", fattura)
            dbAdapter6 = CType(dbCommand5.ExecuteScalar(), MySqlDataAdapter)


            ' The client ID is taken from CLIENTE at the position selected in ComboBox8; a count
            ' of exactly 1 means the client record still exists and its stored data is used.
            Sql = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""

            dbCommand6 = New MySqlCommand(Sql, objConnection)


            Reader4 = dbCommand6.ExecuteReader()

            Reader4.Read()
            Dim contaCli As Long = CLng(Reader4(0))
            Reader4.Close()

            If contaCli = 1 Then

                'Aggiorna Fattura

                Sql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
                dbCommand6 = New MySqlCommand(Sql, objConnection)

                ReaderCli = dbCommand6.ExecuteReader()

                ReaderCli.Read()

                ' Fields are read by position; province comes from column 31 and country from
                ' column 11, so these indexes must match the Anagrafica column order.
                NOMECLI = ReaderCli(1).ToString()
                VIACLI = ReaderCli(2).ToString()
                NCLI = ReaderCli(3).ToString()
                CAPCLI = ReaderCli(4).ToString()
                CITTACLI = ReaderCli(5).ToString()
                PIVACLI = ReaderCli(6).ToString()
                CFCLI = ReaderCli(7).ToString()
                PROVCLI = ReaderCli(31).ToString()
                STATOCLI = ReaderCli(11).ToString()

                ReaderCli.Close()

                lingua = ""

                ' Intestazione stores "R" when RadioButton1 is checked and "CN" otherwise; both
                ' branches make the same choice.
                If RadioButton1.Checked = True Then
                    lingua = "R"
                Else
                    lingua = "CN"
                End If
                Sql = "UPDATE ClientePreventivo SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intestazione  WHERE Fattura=@fattura"
                dbCommand6 = New MySqlCommand(Sql, objConnection)
                dbCommand6.Parameters.AddWithValue("@nome", NOMECLI)
                dbCommand6.Parameters.AddWithValue("@via", VIACLI)
                dbCommand6.Parameters.AddWithValue("@n", NCLI)
                dbCommand6.Parameters.AddWithValue("@cap", CAPCLI)
                dbCommand6.Parameters.AddWithValue("@citta", CITTACLI)
                dbCommand6.Parameters.AddWithValue("@piva", PIVACLI)
                dbCommand6.Parameters.AddWithValue("@cf", CFCLI)
                dbCommand6.Parameters.AddWithValue("@stato", STATOCLI)
                dbCommand6.Parameters.AddWithValue("@prov", PROVCLI)
                dbCommand6.Parameters.AddWithValue("@intestazione", lingua)
                dbCommand6.Parameters.AddWithValue("@fattura", fattura)
                dbAdapter8 = CType(dbCommand6.ExecuteScalar(), MySqlDataAdapter)

            Else

                ' When the client is gone from Anagrafica, the values currently shown on the form
                ' are written into ClientePreventivo instead of the stored record.
                MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "Il preventivo sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)

                lingua = ""

                If RadioButton1.Checked = True Then
                    lingua = "R"
                Else
                    lingua = "CN"
                End If

                Sql = "UPDATE ClientePreventivo SET Nome=@nome,Via=@via,N=@n,CAP=@cap,Città=@citta,Piva=@piva,CF=@cf,Stato=@stato,Prov=@prov,Intestazione=@intestazione WHERE Fattura=@fattura"
                dbCommand6 = New MySqlCommand(Sql, objConnection)
                dbCommand6.Parameters.AddWithValue("@nome", Me.ComboBox1.Text)
                dbCommand6.Parameters.AddWithValue("@via", Me.TextBox8.Text)
                dbCommand6.Parameters.AddWithValue("@n", Me.TextBox3.Text)
                dbCommand6.Parameters.AddWithValue("@cap", Me.TextBox4.Text)
                dbCommand6.Parameters.AddWithValue("@citta", Me.TextBox5.Text)
                dbCommand6.Parameters.AddWithValue("@piva", Me.TextBox7.Text)
                dbCommand6.Parameters.AddWithValue("@cf", Me.TextBox9.Text)
                dbCommand6.Parameters.AddWithValue("@stato", Me.TextBox18.Text)
                dbCommand6.Parameters.AddWithValue("@prov", Me.TextBox22.Text)
                dbCommand6.Parameters.AddWithValue("@intestazione", lingua)
                dbCommand6.Parameters.AddWithValue("@fattura", fattura)
                dbAdapter8 = CType(dbCommand6.ExecuteScalar(), MySqlDataAdapter)
            End If

            ' All existing lines are deleted and the grid is written back in full. An empty grid
            ' leaves the quote with no lines. A transaction wraps the delete and the inserts, so
            ' an error partway through keeps the existing rows.
            trans = objConnection.BeginTransaction()
            Sql = "DELETE FROM ContenutoPreventivo WHERE Fattura=" & fattura & ""
            dbCommand6 = New MySqlCommand(Sql, objConnection)
            dbCommand6.Transaction = trans
            dbAdapter6 = CType(dbCommand6.ExecuteScalar(), MySqlDataAdapter)

            ' Cells are read by index: 3 goes to Descrizione, 0 to Un, 1 to Quantità, 4 to
            ' PrezzoUni, 6 (after conversion) to AliquotaIVA and 7 to Sconto, so reordering the
            ' grid's columns changes what is stored.
            For i = 0 To Me.DataGridView1.RowCount - 1

                descrizione1 = CStr(Me.DataGridView1.Rows(i).Cells(3).Value)
                unita = CStr(Me.DataGridView1.Rows(i).Cells(0).Value)
                quantita = CStr(Me.DataGridView1.Rows(i).Cells(1).Value)
                prezzo1 = CStr(Me.DataGridView1.Rows(i).Cells(2).Value)
                prezzo = CStr(Me.DataGridView1.Rows(i).Cells(4).Value)

                iva = CStr(Me.DataGridView1.Rows(i).Cells(6).Value)
                sconto = CStr(Me.DataGridView1.Rows(i).Cells(7).Value)

                ' A numeric rate is taken as a percentage: "22" is stored as 0.22. "Esente" and
                ' an empty cell give 0.
                If IsNumeric(iva) Then IVAPercENT = CDbl(iva) / 100 Else IVAPercENT = 0

                ' Fattura is concatenated as an Integer, so it needs no quoting; the text fields
                ' are bound as parameters and stored as typed.
                Sql = "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (" & fattura & ",@descrizione,@unita,@quantita,@prezzo,@aliquota,@sconto)"
                dbCommand7 = New MySqlCommand(Sql, objConnection)
                dbCommand7.Transaction = trans
                dbCommand7.Parameters.AddWithValue("@descrizione", descrizione1)
                dbCommand7.Parameters.AddWithValue("@unita", unita)
                dbCommand7.Parameters.AddWithValue("@quantita", quantita)
                dbCommand7.Parameters.AddWithValue("@prezzo", prezzo)
                ' The rate is passed as a number, so the current culture does not affect it.
                dbCommand7.Parameters.AddWithValue("@aliquota", IVAPercENT)
                dbCommand7.Parameters.AddWithValue("@sconto", sconto)
                dbAdapter7 = CType(dbCommand7.ExecuteScalar(), MySqlDataAdapter)
            Next
            ' Clearing trans after the commit keeps the Catch from calling Rollback on a
            ' transaction that has already been committed.
            trans.Commit()
            trans = Nothing

            ' The connection is still open after the commit, so this reopen normally does nothing.
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            ' The user recorded in the log is whatever text Principale.TextBox6 holds at this
            ' moment.
            utente = Principale.TextBox6.Text

            ' Data and Ora both start from today's date formatted by Principale.DataMySql with
            ' "D"; Ora appends hour, minute and second with no zero padding, so 09:05:03 is
            ' written as 9:5:3.
            Sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@testo,@utente);"
            dbCommand00 = New MySqlCommand(Sql, objConnection)
            dbCommand00.Parameters.AddWithValue("@testo", "Eliminata il preventivo N°" & Me.ComboBox7.Text & " del " & Me.ComboBox1.Text)
            dbCommand00.Parameters.AddWithValue("@utente", utente)
            dbAdapter00 = CType(dbCommand00.ExecuteScalar(), MySqlDataAdapter)


            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            Reader4.Close()

            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCr & vbLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly, Nothing)

                ' Messages are appended to Error.log in the program's start folder, with the date
                ' as day/month/year and the time as hour:minute, both unpadded.
                Dim percorso As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(percorso, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" _
                & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " _
                & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
                Exit Sub
            End If

        Catch ex As Exception

            ' Rolls back only while a transaction is open: trans is Nothing before
            ' BeginTransaction and after the commit, so the header and client updates made earlier
            ' are never undone, and neither is a completed line rewrite.
            If trans IsNot Nothing Then trans.Rollback()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            ' Inside a Catch, Visual Basic fills Err from the caught exception, so the message box
            ' and the Error.log entry report that error's number and description.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCr & vbLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly, Nothing)

                Dim percorso As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(percorso, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" _
                & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " _
                & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf)
                Exit Sub
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Any key other than a digit, backspace (code 8) or comma (code 44) is discarded by setting
    ''' Handled, so the box takes a comma as its decimal separator.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears TextBox15 when it still shows "0,00".
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If Me.TextBox15.Text = "0,00" Then
            Me.TextBox15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as TextBox15: the "0,00" value is cleared on click so typing starts from an empty
    ''' box; any other content is left alone.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If Me.TextBox16.Text = "0,00" Then
            Me.TextBox16.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as TextBox15: the "0,00" value is cleared on click; any other content is kept.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If Me.TextBox17.Text = "0,00" Then
            Me.TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Any year other than the "Selezionare" prompt enables the month combo and refills it through
    ''' riempimesi, then blanks and disables ComboBox7 before calling cancellafattura, so a number
    ''' chosen under another year is not carried into the lookup in emettifattura.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        If Me.ComboBox1.Text <> "Selezionare" Then
            Me.ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub
End Class
