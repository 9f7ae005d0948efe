' Runs two menu entries of the main MDI form and exchanges invoices between the shops of a circuit
' through a shared MySQL database. The loading entry opens one of two forms, chosen by whether
' Contabilità is "0". When TextBoxFOL is "1", the invoice entry first checks the connection. It
' then reads the circuit's lock and shop limit from TABBloccoFatture, claims the lock for this
' shop, and imports pending invoices before opening the invoice form. Import rewrites each pending
' online invoice into this shop's own tables and marks it taken in this shop's NegozioN column;
' invoices every shop has taken are then deleted online. State passes through the form's text
' boxes and the BloccoFatture field: ControlloNMaxFatture writes TextBoxNMaxFatture, and the
' NegozioN loops in the later methods read it.
Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data.MySqlClient


Partial Public Class Principale
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"

#End Region

#Region "Menu Personalizza"
#End Region

#Region "Menu Carichi attiva cancellazioen ordini"

#End Region

#Region "Menu Carichi senza attiva cancellazioen ordini"
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Audio("Click")
        Call ControlloPermesso()

        ' The load form opens only when controlli returns 0; any other result shows the database
        ' message instead.
        If controlli() = 0 Then
            If ControlloIntegrità("Merce", TextBoxiMerce.Text) = False Then Exit Sub
            ' "0" selects the forms for the local Access data, matching ConnessioneFattureLocali;
            ' any other value opens the z forms.
            If TextBoxiContabilità.Text = "0" Then
                ' Setting MdiParent before Show makes the form open as a child window inside this
                ' main form.
                CaricoMerceConFattura.MdiParent = Me
                CaricoMerceConFattura.Show()
            Else

                zCaricoMerceConFattura.MdiParent = Me
                zCaricoMerceConFattura.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ' ReFunControlli is cleared on both outcomes of controlli, so the next menu click starts
        ' from 0.
        ReFunControlli = 0
    End Sub
#End Region

#Region "Menu Inserimento Fatture"
    Private Sub ToolStripMenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        Audio("Click")
        ' Unlike the loading menu, the integrity check here runs before ControlloPermesso, and a
        ' False result leaves before anything else happens.
        If ControlloIntegrità("Fatture", TextBoxiContabilità.Text) = False Then Exit Sub
        Call ControlloPermesso()

        ' Only "1" enables the online path with its lock and import; any other value goes straight
        ' to opening the form.
        If TextBoxFOL.Text = "1" Then
            Try


                Call ConnessioneInternet()
                ' Invoice entry continues only when InternetCheck is 1, Connessione is True and
                ' StatoInternet has a modem, LAN or proxy flag. Any other state shows the no-connection
                ' message.
                If InternetCheck = 1 And Connessione = True And (StatoInternet And &H7) <> 0 Then
                    ' This loads MaxNegozi into TextBoxNMaxFatture and the current holder into
                    ' BloccoFatture. If the circuit has no row, both keep whatever values they
                    ' already had.
                    ControlloNMaxFatture()


                    ' A free lock (0) or one already held by this shop lets the shop proceed. For
                    ' example, shop 3 goes on if BloccoFatture is 3, but sees "terminale N°5" if
                    ' it is 5. A non-numeric shop number makes Int throw, which lands in the Catch
                    ' below.
                    If BloccoFatture = 0 Or BloccoFatture = Int(TextBoxNegozioFatture.Text) Then
                        Call BloccaFatture()
                    Else
                        MsgBox("Funzione occupata dal terminale N°" & BloccoFatture & ".", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    ' Importing before the form opens lets the form list invoices that other shops
                    ' have issued since the last import.
                    Call AggiornamentoFatture()

                    FattureINS.Text = "Menu"
                    If controlli() = 0 Then
                        If TextBoxiContabilità.Text = "0" Then
                            InsFattura.MdiParent = Me
                            InsFattura.Show()
                        Else
                            zInsFattura.MdiParent = Me
                            zInsFattura.Show()
                        End If
                    Else
                        MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
                    End If

                    ReFunControlli = 0
                Else
                    MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
                End If


            Catch ex As Exception
                ' Err is filled from the caught exception, so Err.Number and Err.Description
                ' describe it in both the message and the log line.
                MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
                       "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim myFile As String = Application.StartupPath & "\Error.log"
                ' The log line goes to Error.log next to the executable. Day, month, hour and
                ' minute are written without zero padding, so a time at seven past nine appears as
                ' "9:7".
                File.AppendAllText(myFile, (Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
            End Try
        Else
            ' On this offline path there is no lock and no import, and exceptions from controlli
            ' or Show are not caught here.
            FattureINS.Text = "Menu"

            If controlli() = 0 Then
                If TextBoxiContabilità.Text = "0" Then
                    InsFattura.MdiParent = Me
                    InsFattura.Show()
                Else
                    zInsFattura.MdiParent = Me
                    zInsFattura.Show()
                End If
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If

            ReFunControlli = 0
        End If

    End Sub

#Region "Controllo N° massimo Fatture"
    Private Sub ControlloNMaxFatture()


        Dim StringaSQLFatture As Object
        Dim cmdResFatture As MySqlCommand
        Dim dtrFatture As MySqlDataReader
        Dim VarTemp As Integer
        ' Each call builds a new connection from the text boxes, so the State test below always
        ' finds it Closed.
        Dim objConnectionMySql As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;")

        Try

            'Apro la connessione.
            If objConnectionMySql.State = ConnectionState.Closed Then
                objConnectionMySql.Open()
            End If
            'Conto i negozi.
            StringaSQLFatture = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "

            cmdResFatture = New MySqlCommand(StringaSQLFatture, objConnectionMySql)
            cmdResFatture.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
            ' The count is read first so that the second query runs only when the circuit has a
            ' row. count(*) returns a Long, which is narrowed to Integer here.
            dtrFatture = cmdResFatture.ExecuteReader
            dtrFatture.Read()
            VarTemp = dtrFatture(0)
            dtrFatture.Close()

            If VarTemp > 0 Then

                'Prendo il numero massimo di negozi abilitati.
                StringaSQLFatture = "SELECT MaxNegozi,Blocco FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
                cmdResFatture = New MySqlCommand(StringaSQLFatture, objConnectionMySql)
                cmdResFatture.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
                dtrFatture = cmdResFatture.ExecuteReader
                dtrFatture.Read()
                ' When several rows share the circuit, only the first row read sets MaxNegozi and
                ' Blocco.
                TextBoxNMaxFatture.Text = dtrFatture(0)
                ' The caller compares this value with 0 and with this shop's number to decide
                ' whether the function is busy.
                BloccoFatture = dtrFatture(1)
            End If

            'Chiudo la connessione.
            If objConnectionMySql.State = ConnectionState.Open Then
                objConnectionMySql.Close()
            End If
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFile, (Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        End Try
    End Sub

#End Region

#Region "Funzione Occupato"
    Private Sub BloccaFatture()


        Dim StringaSQLFatture As Object
        Dim cmdResFatture As MySqlCommand
        Dim dtrFatture As MySqlDataReader
        Dim VarTemp As Integer
        Dim objConnectionMySql As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;")

        Try

            'Apro la connessione.
            If objConnectionMySql.State = ConnectionState.Closed Then
                objConnectionMySql.Open()
            End If
            'Conto i negozi.
            StringaSQLFatture = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "

            cmdResFatture = New MySqlCommand(StringaSQLFatture, objConnectionMySql)
            cmdResFatture.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
            dtrFatture = cmdResFatture.ExecuteReader
            dtrFatture.Read()
            VarTemp = dtrFatture(0)
            dtrFatture.Close()

            ' With no row for the circuit, nothing is written and the shop proceeds without a
            ' recorded lock.
            If VarTemp > 0 Then


                ' Writing this shop's number into Blocco is what makes other terminals see the
                ' function as taken.
                StringaSQLFatture = "UPDATE `TABBloccoFatture` SET `Blocco`=@Blocco WHERE `Circuito`=@Circuito "
                cmdResFatture = New MySqlCommand(StringaSQLFatture, objConnectionMySql)
                cmdResFatture.Parameters.AddWithValue("@Blocco", TextBoxNegozioFatture.Text)
                cmdResFatture.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
                Dim DTres As OleDbDataAdapter
                DTres = cmdResFatture.ExecuteScalar()
            End If

            'Chiudo la connessione.
            If objConnectionMySql.State = ConnectionState.Open Then
                objConnectionMySql.Close()
            End If
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFile, (Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        End Try
    End Sub
#End Region

#Region "Aggiornamento Fatture"
    Private Sub AggiornamentoFatture()

        Dim StringaSQLFatture As Object
        Dim cmdResFatture As MySqlCommand
        Dim dtrFatture As MySqlDataReader
        Dim VarTemp As Integer
        Dim objConnectionMySql As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;")

        Try


            'Apro la connessione.
            If objConnectionMySql.State = ConnectionState.Closed Then
                objConnectionMySql.Open()
            End If

            'Conto le fatture da sincronizzare.
            StringaSQLFatture = "SELECT count(*) FROM `Fatture` WHERE `Circuito`=@Circuito AND `Negozio" & TextBoxNegozioFatture.Text.Replace("`", "``") & "`<>@Negozio"
            cmdResFatture = New MySqlCommand(StringaSQLFatture, objConnectionMySql)
            cmdResFatture.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
            cmdResFatture.Parameters.AddWithValue("@Negozio", TextBoxNegozioFatture.Text)
            dtrFatture = cmdResFatture.ExecuteReader
            dtrFatture.Read()
            VarTemp = dtrFatture(0)
            dtrFatture.Close()

            ' With nothing pending, no message is shown and the form opens directly.
            If VarTemp > 0 Then

                MsgBox("E' necessario sincronizzare '" & VarTemp & "' fatture del DataBase." & vbCrLf & "Premere 'OK' ed attendere il termine dell'operazione.", MsgBoxStyle.Information)
                ' Import runs before cleanup so that this shop's marks are written before the
                ' all-shops test decides what to delete.
                Call SincronizzaFatture()
                Call EliminaFattureSincronizzate()
                MsgBox("Sincronizzazione delle fatture terminata.", MsgBoxStyle.Information)
            End If

            'Chiudo la connessione.
            If objConnectionMySql.State = ConnectionState.Open Then
                objConnectionMySql.Close()
            End If

        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim myFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(myFile, (Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf))

        End Try

    End Sub
#End Region

#End Region


    ''' <summary>
    ''' Libera il blocco delle fatture online del circuito (TABBloccoFatture.Blocco = 0).
    ''' </summary>
    Private Sub SbloccaFattureOnline()
        Dim ConOnline As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;")
        Try
            ' The count guards the UPDATE so that a circuit without a row is left alone.
            If ConOnline.State = ConnectionState.Closed Then ConOnline.Open()
            Dim SQLLv As String = "SELECT count(*) FROM `TABBloccoFatture` WHERE `Circuito`=@Circuito "
            Dim CmdIdTot As New MySqlCommand(SQLLv, ConOnline)
            CmdIdTot.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
            Dim ReadIdTot As MySqlDataReader = CmdIdTot.ExecuteReader()
            ReadIdTot.Read()
            Dim esisteRiga As Integer = CInt(ReadIdTot(0))
            ReadIdTot.Close()
            If esisteRiga > 0 Then
                ' '0' is the free value that the invoice menu accepts as BloccoFatture = 0.
                SQLLv = "UPDATE TABBloccoFatture SET Blocco='0' WHERE Circuito=@Circuito"
                Dim CmdSblocca As New MySqlCommand(SQLLv, ConOnline)
                CmdSblocca.Parameters.AddWithValue("@Circuito", TextBoxCircuitoFatture.Text)
                Dim ReadSblocca As MySqlDataAdapter = CmdSblocca.ExecuteScalar()
            End If
            If ConOnline.State = ConnectionState.Open Then ConOnline.Close()
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End Try
    End Sub

    ''' <summary>
    ''' Brings into this shop's invoices (Access files, or MariaDB when Contabilità is remote) every
    ''' invoice of the circuit not yet taken by this shop: one inserted (INS) or modified (MOD)
    ''' elsewhere replaces the local invoice of the same number, year and series, with its client,
    ''' rows, VAT rates, notes and receipt number; one deleted (DEL) removes it. Each is then marked
    ''' taken with this shop's number in its NegozioN column.
    ''' </summary>
    Private Sub SincronizzaFatture()
        Dim negozio As String = TextBoxNegozioFatture.Text
        ' Both connections belong to one Using block and are disposed when it ends. There is no
        ' Try here, so an error propagates to AggiornamentoFatture's Catch.
        Using remoto As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;"), locale As System.Data.Common.DbConnection = ConnessioneFattureLocali()
            remoto.Open()
            locale.Open()
            ' ORDER BY ID applies operations in the order they were written, so a later MOD or DEL
            ' of the same invoice overrides an earlier one. The rows are read whole so that the
            ' remote connection is free for the marking UPDATE in each pass.
            Dim fatture As DataTable = LeggiFattureOnLine(remoto, "SELECT ID,Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,Operazione,iva1,iva2,iva3,iva4 FROM Fatture WHERE Circuito=@p0 AND `Negozio" & negozio.Replace("`", "``") & "`<>@p1 ORDER BY ID", TextBoxCircuitoFatture.Text, negozio)
            For Each f As DataRow In fatture.Rows
                ' ExecuteScalar returns Nothing when no local invoice has this number, year and
                ' series, which skips the deletion.
                Dim vecchia As Object = EseguiFatture(locale, "SELECT ID FROM Fatture WHERE Numero=@p0 AND Anno=@p1 AND Numerazione=@p2", f("Numero"), f("Anno"), f("Numerazione"))
                If vecchia IsNot Nothing Then
                    ' Child rows are removed before the header. Each entry ends with its key
                    ' column, so appending "=@p0" completes the WHERE clause.
                    For Each tabella As String In {"ContenutoFattura WHERE Fattura", "ClienteFattura WHERE Fattura", "IntestazioneFattura WHERE Fattura", "IvaFatture WHERE IDFattura", "Fatture WHERE ID"}
                        EseguiFatture(locale, "DELETE FROM " & tabella & "=@p0", CInt(vecchia))
                    Next
                    ' Table01 and Table03 hold the invoice ID as text, so the ID is passed as a
                    ' string here.
                    EseguiFatture(locale, "DELETE FROM Table01 WHERE CampoA1=@p0", vecchia.ToString)
                    EseguiFatture(locale, "DELETE FROM Table03 WHERE Codice=@p0", vecchia.ToString)
                End If
                ' A DEL only removes the local copy, while INS and MOD reinsert the invoice from
                ' the online data.
                If f("Operazione").ToString <> "DEL" Then
                    ' ARTIVA starts as '' and is set only if a note is copied below.
                    EseguiFatture(locale, "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,'',@p8)", f("Numero"), f("Giorno"), f("Mese"), f("Anno"), f("Pagamento"), f("ST"), f("SIN"), f("SIM"), f("Numerazione"))
                    ' The new local ID is read back as the highest ID, and the later child rows
                    ' are attached to it.
                    Dim id As Integer = EseguiFatture(locale, "SELECT max(ID) FROM Fatture")
                    ' The issuer header is copied from this shop's own DatiFatture, not from the
                    ' online invoice.
                    EseguiFatture(locale, "INSERT INTO IntestazioneFattura (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) SELECT @p0,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo FROM DatiFatture", id)
                    EseguiFatture(locale, "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (@p0,@p1,@p2,@p3,@p4)", id, f("iva1"), f("iva2"), f("iva3"), f("iva4"))
                    For Each c As DataRow In LeggiFattureOnLine(remoto, "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=@p0", f("ID")).Rows
                        ' The local ID goes first as @p0, then the twelve client columns follow as
                        ' @p1 to @p12 in the order of the SELECT.
                        EseguiFatture(locale, "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12)", New Object() {id}.Concat(c.ItemArray).ToArray())
                    Next
                    ' ORDER BY ID keeps the invoice rows in their original order.
                    For Each r As DataRow In LeggiFattureOnLine(remoto, "SELECT Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3 FROM ContenutoFattura WHERE Fattura=@p0 ORDER BY ID", f("ID")).Rows
                        EseguiFatture(locale, "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8)", New Object() {id}.Concat(r.ItemArray).ToArray())
                    Next
                    For Each t As DataRow In LeggiFattureOnLine(remoto, "SELECT CampoA2 FROM Table01 WHERE CampoA1=@p0 AND Circuito=@p1", f("ID").ToString, TextBoxCircuitoFatture.Text).Rows
                        EseguiFatture(locale, "INSERT INTO Table01 (CampoA1,CampoA2) VALUES (@p0,@p1)", id.ToString, t(0))
                    Next
                    ' The exemption note: ARTIVA holds the ID of its Table03 row.
                    For Each n As DataRow In LeggiFattureOnLine(remoto, "SELECT CampoA1,Note1 FROM Table03 WHERE ID=@p0", Val(f("ARTIVA").ToString)).Rows
                        EseguiFatture(locale, "INSERT INTO Table03 (Codice,CampoA1,Note1) VALUES (@p0,@p1,@p2)", id.ToString, n(0), n(1))
                        ' The inner query runs first. The highest Table03 ID, the note just
                        ' inserted, is stored as text in the invoice's ARTIVA, linking the invoice
                        ' to its local note.
                        EseguiFatture(locale, "UPDATE Fatture SET ARTIVA=@p0 WHERE ID=@p1", EseguiFatture(locale, "SELECT max(ID) FROM Table03").ToString, id)
                    Next
                End If
                ' This runs for DEL as well. Once this shop's number is in its own column,
                ' AggiornamentoFatture no longer counts the invoice for this shop.
                EseguiFatture(remoto, "UPDATE Fatture SET `Negozio" & negozio.Replace("`", "``") & "`=@p0 WHERE ID=@p1", negozio, f("ID"))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Removes from the circuit's online invoices those that every shop, up to MaxNegozi, has taken
    ''' (each NegozioN holds its own number), with their clients, rows, receipt numbers and notes.
    ''' </summary>
    Private Sub EliminaFattureSincronizzate()
        ' The filter requires every NegozioN to hold its own number. For example, MaxNegozi 3
        ' gives " AND `Negozio1`='1' AND `Negozio2`='2' AND `Negozio3`='3'".
        Dim presa As String = ""
        ' With MaxNegozi 0 the loop adds nothing, and every invoice of the circuit matches.
        For negozio As Integer = 1 To Int(TextBoxNMaxFatture.Text)
            presa = presa & " AND `Negozio" & negozio & "`='" & negozio & "'"
        Next
        Using remoto As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;")
            remoto.Open()
            ' The IDs are read whole so that the deletes can run on the same connection.
            For Each f As DataRow In LeggiFattureOnLine(remoto, "SELECT ID FROM Fatture WHERE Circuito=@p0" & presa, TextBoxCircuitoFatture.Text).Rows
                ' Child rows go before the header. All five keys hold the online invoice ID,
                ' passed here as text.
                For Each tabella As String In {"ClienteFattura WHERE Fattura", "ContenutoFattura WHERE Fattura", "Table01 WHERE CampoA1", "Table03 WHERE Codice", "Fatture WHERE ID"}
                    EseguiFatture(remoto, "DELETE FROM " & tabella & "=@p0", f("ID").ToString)
                Next
            Next
        End Using
    End Sub

    ' The connection to this shop's invoices: the Access file, or MariaDB when Contabilità is remote.
    Private Function ConnessioneFattureLocali() As System.Data.Common.DbConnection
        ' The returned connection is not opened; callers open it. The Jet provider reads the
        ' Access file named in TextBox5.
        If TextBoxiContabilità.Text = "0" Then Return New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Return New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
    End Function

    ' A statement with its values as @p0, @p1, ... in order; the first column of its first row.
    Friend Function EseguiFatture(ByVal cn As System.Data.Common.DbConnection, ByVal sql As String, ByVal ParamArray valori() As Object) As Object
        ' The command is created by the connection itself, so the same code serves both OleDb and
        ' MySql.
        Dim cmd As System.Data.Common.DbCommand = cn.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To valori.Length - 1
            Dim parametro As System.Data.Common.DbParameter = cmd.CreateParameter()
            ' Values are added in placeholder order. This matters for OLE DB, which binds
            ' parameters by position rather than by name.
            parametro.ParameterName = "@p" & i
            ' A Nothing value becomes DBNull, so the provider sends SQL NULL.
            parametro.Value = If(valori(i), DBNull.Value)
            cmd.Parameters.Add(parametro)
        Next
        ' For INSERT, UPDATE and DELETE the result is ignored. For counts, callers compare it with
        ' 0; for max(ID), they use it as the new row's key.
        Return cmd.ExecuteScalar()
    End Function

    ' The rows of a query on the online invoices, read whole so that other statements can run meanwhile.
    Private Function LeggiFattureOnLine(ByVal cn As MySqlConnection, ByVal sql As String, ByVal ParamArray valori() As Object) As DataTable
        Dim cmd As New MySqlCommand(sql, cn)
        For i As Integer = 0 To valori.Length - 1
            ' Unlike EseguiFatture, a Nothing value is passed through as is, without conversion to
            ' DBNull.
            cmd.Parameters.AddWithValue("@p" & i, valori(i))
        Next
        LeggiFattureOnLine = New DataTable
        ' The connection is already open here, and the adapter leaves it open after filling the
        ' table.
        Call New MySqlDataAdapter(cmd).Fill(LeggiFattureOnLine)
    End Function

    ''' <summary>
    ''' Sends one of this shop's invoices (number, year, series) to the circuit's online invoices, as
    ''' Emetti Fattura sends its own: header (MOD when the circuit holds it already, else INS), this
    ''' shop's number in its NegozioN column and '0' in the others, client, rows and receipt number.
    ''' </summary>
    Friend Sub InviaFatturaOnLine(ByVal numero As Object, ByVal anno As Object, ByVal numerazione As String)
        ' Errors are shown and logged here and are not thrown to the caller.
        Try
            Using remoto As New MySqlConnection("Data Source=" & TextBoxDominioFatture.Text & ";Database=" & TextBoxDataBaseFatture.Text & ";User=" & TextBoxUserFatture.Text & ";Password=" & TextBoxPassFatture.Text & ";Connect Timeout=30;"), locale As System.Data.Common.DbConnection = ConnessioneFattureLocali()
                remoto.Open()
                locale.Open()
                Dim id As Object = EseguiFatture(locale, "SELECT ID FROM Fatture WHERE Numero=@p0 AND Anno=@p1 AND Numerazione=@p2", numero, anno, numerazione)
                ' If the invoice is not found locally, nothing is sent, and leaving the Using
                ' still disposes both connections.
                If id Is Nothing Then Exit Sub
                ' For MaxNegozi 3 and shop 2, campi becomes ",Negozio1,Negozio2,Negozio3" and
                ' valori becomes ",'0','2','0'". The sender is already marked as having taken its
                ' own invoice.
                Dim campi As String = "", valori As String = ""
                For negozio As Integer = 1 To Int(TextBoxNMaxFatture.Text)
                    campi = campi & ",Negozio" & negozio
                    valori = valori & ",'" & If(negozio.ToString = TextBoxNegozioFatture.Text, negozio.ToString, "0") & "'"
                Next
                ' The outcome only sets the Operazione label. A new online row is inserted either
                ' way, and receivers apply the rows in ID order.
                Dim operazione As String = If(EseguiFatture(remoto, "SELECT count(*) FROM Fatture WHERE Numero=@p0 AND Anno=@p1 AND Numerazione=@p2 AND Circuito=@p3", numero, anno, numerazione, TextBoxCircuitoFatture.Text) > 0, "MOD", "INS")
                Dim testata As DataTable = LeggiFattureLocali(locale, "SELECT Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione FROM Fatture WHERE ID=@p0", id)
                ' @p0 to @p9 are the ten header columns in SELECT order and @p10 is the circuit.
                ' The VAT rates @p11 to @p14 come from the IVA text boxes on this form, not from
                ' the local IvaFatture table.
                EseguiFatture(remoto, "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,Circuito,Operazione" & campi & ",iva1,iva2,iva3,iva4) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,'" & operazione & "'" & valori & ",@p11,@p12,@p13,@p14)",
                              testata.Rows(0).ItemArray.Concat({TextBoxCircuitoFatture.Text, IVA1.Text, IVA2.Text, IVA3.Text, IVA4.Text}).ToArray())
                ' The new online ID is taken as the highest ID in the circuit, and the client,
                ' rows and receipt numbers below are attached to it.
                Dim remotoId As Object = EseguiFatture(remoto, "SELECT max(ID) FROM Fatture WHERE Circuito=@p0", TextBoxCircuitoFatture.Text)
                For Each c As DataRow In LeggiFattureLocali(locale, "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=@p0", id).Rows
                    ' The layout is @p0 for the online ID, @p1 to @p12 for the client columns and
                    ' @p13 for the circuit.
                    EseguiFatture(remoto, "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione,Circuito) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9,@p10,@p11,@p12,@p13)", New Object() {remotoId}.Concat(c.ItemArray).Concat({TextBoxCircuitoFatture.Text}).ToArray())
                Next
                ' ORDER BY ID keeps the rows in the same order they had locally.
                For Each r As DataRow In LeggiFattureLocali(locale, "SELECT Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3 FROM ContenutoFattura WHERE Fattura=@p0 ORDER BY ID", id).Rows
                    EseguiFatture(remoto, "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3,Circuito) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,@p8,@p9)", New Object() {remotoId}.Concat(r.ItemArray).Concat({TextBoxCircuitoFatture.Text}).ToArray())
                Next
                ' The local ID selects the receipt numbers, and they are sent under the online ID
                ' as text.
                For Each t As DataRow In LeggiFattureLocali(locale, "SELECT CampoA2 FROM Table01 WHERE CampoA1=@p0", id.ToString).Rows
                    EseguiFatture(remoto, "INSERT INTO Table01 (CampoA1,CampoA2,Circuito) VALUES (@p0,@p1,@p2)", remotoId.ToString, t(0), TextBoxCircuitoFatture.Text)
                Next
            End Using
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End Try
    End Sub

    ' The rows of a query on this shop's invoices, read whole.
    Private Function LeggiFattureLocali(ByVal cn As System.Data.Common.DbConnection, ByVal sql As String, ByVal ParamArray valori() As Object) As DataTable
        Dim cmd As System.Data.Common.DbCommand = cn.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To valori.Length - 1
            Dim parametro As System.Data.Common.DbParameter = cmd.CreateParameter()
            parametro.ParameterName = "@p" & i
            ' Values are passed as given, without the DBNull conversion that EseguiFatture
            ' applies.
            parametro.Value = valori(i)
            cmd.Parameters.Add(parametro)
        Next
        LeggiFattureLocali = New DataTable
        ' Load reads every row, and the Using closes the reader, so the connection can run the
        ' next command.
        Using lettore As System.Data.Common.DbDataReader = cmd.ExecuteReader()
            LeggiFattureLocali.Load(lettore)
        End Using
    End Function
End Class
