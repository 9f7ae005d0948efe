' Saves a receipt built on this form to MySQL, and handles some of the form's input and button
' events. Button2 sets Immediata, checks that the key fields are filled, then calls emettifattura.
' emettifattura inserts the receipt row and reads back its database ID, which becomes the key for
' every linked row: VAT rates, company header, customer, line items, Table01 and, optionally,
' Table03RF. It then logs the operation and commits. These members share objConnection, the
' Immediata flag, the form's controls and the Principale form's fields, and Button4 separately
' removes VAT from a typed gross price.
Imports System.IO
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves one receipt and its linked rows without checks and without asking to print. Any
    ''' runtime error jumps to erroreemettifattura. The inserts run in one transaction, which is
    ''' rolled back when an error occurs.
    ''' </summary>
    Private Function emettifattura() As Boolean
        'emette e registra la fattura senza i controlli e senza chiedere la stampa Immediata
        On Error GoTo erroreemettifattura

        ' Holds each grid row's VAT rate as a fraction, recomputed inside the item loop.
        Dim prezzoP As Double
        Dim ky As MySqlCommand
        Dim ky1, ky3, ky4, ky6 As MySqlDataReader
        Dim mese, giorno, anno As Integer

        Dim i As Integer

        Dim ky7 As MySqlCommand
        Dim ky9 As MySqlDataReader

        Dim ky11 As MySqlCommand

        Dim NnPRtn As String

        ' The l* strings first carry the company header from DatiFatture and are then reused for
        ' customer data from Anagrafica. Whatever the second read does not assign keeps its header
        ' value.
        Dim lte As String = ""
        Dim lvia As String = ""
        Dim lnumero As String
        Dim lnomer As String
        Dim lcognomer As String
        Dim lviar As String
        Dim ln As String
        Dim lce As String
        Dim lca As String
        Dim lpi As String
        Dim lcf As String
        Dim lprov As String

        Dim ky12 As MySqlCommand

        Dim lreg As String

        ' These start empty so that the header insert sends empty strings when DatiFatture does
        ' not hold exactly one row. lnomer, lcognomer and lprov are assigned before use only in
        ' the branch that reads them.
        lnumero = ""
        lviar = ""
        ln = ""
        lce = ""
        lca = ""
        lpi = ""
        lcf = ""
        lreg = ""

        ky7 = New MySqlCommand
        ' objConnection is shared by the form, and BeginTransaction needs an open connection, so
        ' it is opened here only if closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ky7.Connection = objConnection
        ' Closing the connection in erroreemettifattura rolls back what this transaction wrote.
        Dim trans As MySqlTransaction = objConnection.BeginTransaction()

        ' Converts the typed number to Integer; non-numeric text raises an error before anything
        ' is written, and the handler runs.
        Dim nfatt As Integer = TextBox1.Text

        ' Parses the typed date with the current culture; an unparsable date also stops the save
        ' before any insert.
        Dim datafatt As Date = TextBox2.Text()
        giorno = datafatt.Day
        mese = datafatt.Month
        anno = datafatt.Year

        'inizio registrazione dati
        'inserisco i dati della ricevuta fiscale
        Dim sqlSt As String = "INSERT INTO RicevuteFiscali (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA) VALUES (@Numero,@Giorno,@Mese,@Anno,@Pagamento,@ST,@SIN,@SIM,@ARTIVA)"
        ' Numero is bound from the text, not from nfatt. ARTIVA first stores ComboBox6's text and
        ' may be overwritten further down with a Table03RF ID.
        Dim icmdC8 As New MySqlCommand(sqlSt, objConnection)
        icmdC8.Parameters.AddWithValue("@Numero", TextBox1.Text)
        icmdC8.Parameters.AddWithValue("@Giorno", giorno)
        icmdC8.Parameters.AddWithValue("@Mese", mese)
        icmdC8.Parameters.AddWithValue("@Anno", anno)
        icmdC8.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        icmdC8.Parameters.AddWithValue("@ST", TextBox15.Text)
        icmdC8.Parameters.AddWithValue("@SIN", TextBox16.Text)
        icmdC8.Parameters.AddWithValue("@SIM", TextBox17.Text)
        icmdC8.Parameters.AddWithValue("@ARTIVA", ComboBox6.Text)
        Dim idRDR8 As MySqlDataAdapter
        ' An INSERT returns no scalar, so the result is discarded.
        idRDR8 = icmdC8.ExecuteScalar()
        idRDR8 = Nothing

        'recupero ID
        sqlSt = "SELECT ID FROM RicevuteFiscali WHERE Numero=@Numero AND Anno=@Anno"
        ' Finds the new row by Numero and Anno. If nothing matches, Item(0) fails and the handler
        ' runs; if several match, the first row returned is used.
        ky = New MySqlCommand(sqlSt, objConnection)
        ky.Parameters.AddWithValue("@Numero", TextBox1.Text)
        ky.Parameters.AddWithValue("@Anno", anno)
        ky6 = ky.ExecuteReader
        ky6.Read()
        'recupero id fattura
        nfatt = ky6.Item(0)
        ky6.Close()
        'inserisco i dati nelle tabelle collegate
        'dati fattura
        sqlSt = "SELECT count(*) FROM DatiFatture"
        ky = New MySqlCommand(sqlSt, objConnection)
        ky3 = ky.ExecuteReader
        ky3.Read()
        Dim rigadatifat As Object = ky3.Item(0)
        ky3.Close()
        ' Company data is copied only when DatiFatture holds exactly one row; otherwise the header
        ' is saved with empty fields.
        If rigadatifat = 1 Then
            sqlSt = "SELECT * FROM DatiFatture"
            ky12 = New MySqlCommand(sqlSt, objConnection)
            ky4 = ky12.ExecuteReader
            ky4.Read()
            ' Columns are read by position 1 to 10 (0 is skipped), so changing the column order of
            ' DatiFatture changes what lands in each header field.
            lte = ky4.Item(1).ToString()
            lvia = ky4.Item(2).ToString()
            lnumero = ky4.Item(3).ToString()
            lviar = ky4.Item(4).ToString()
            ln = ky4.Item(5).ToString()
            lce = ky4.Item(6).ToString()
            lca = ky4.Item(7).ToString()
            lpi = ky4.Item(8).ToString()
            lcf = ky4.Item(9).ToString()
            lreg = ky4.Item(10).ToString()

            ky4.Close()
        End If

        'inserisco la percentuale IVA
        sqlSt = "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (@IDFattura,@IVA1,@IVA2,@IVA3,@IVA4)"
        Dim icmdr8 As New MySqlCommand(sqlSt, objConnection)
        ' Copies the four VAT rates shown on Principale at issue time, so the receipt keeps the
        ' rates that applied when it was saved.
        icmdr8.Parameters.AddWithValue("@IDFattura", nfatt)
        icmdr8.Parameters.AddWithValue("@IVA1", Principale.IVA1.Text)
        icmdr8.Parameters.AddWithValue("@IVA2", Principale.IVA2.Text)
        icmdr8.Parameters.AddWithValue("@IVA3", Principale.IVA3.Text)
        icmdr8.Parameters.AddWithValue("@IVA4", Principale.IVA4.Text)
        Dim idrs8 As MySqlDataAdapter
        idrs8 = icmdr8.ExecuteScalar()
        idrs8 = Nothing

        'dati intestazione
        sqlSt = "INSERT INTO IntestazioneRicevutaFiscale(Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (@Fattura,@Nome,@Via,@N,@CAP,@Citta,@Stato,@Piva,@CF,@Reg,@Logo)"
        ' Maps by position: DatiFatture column 4 (lviar) goes to CAP, column 5 (ln) to Citta, and
        ' so on through column 10 (lreg) to Logo.
        Dim icmdC4 As New MySqlCommand(sqlSt, objConnection)
        icmdC4.Parameters.AddWithValue("@Fattura", nfatt)
        icmdC4.Parameters.AddWithValue("@Nome", lte)
        icmdC4.Parameters.AddWithValue("@Via", lvia)
        icmdC4.Parameters.AddWithValue("@N", lnumero)
        icmdC4.Parameters.AddWithValue("@CAP", lviar)
        icmdC4.Parameters.AddWithValue("@Citta", ln)
        icmdC4.Parameters.AddWithValue("@Stato", lce)
        icmdC4.Parameters.AddWithValue("@Piva", lca)
        icmdC4.Parameters.AddWithValue("@CF", lpi)
        icmdC4.Parameters.AddWithValue("@Reg", lcf)
        icmdC4.Parameters.AddWithValue("@Logo", lreg)
        Dim idRDR4 As MySqlDataAdapter
        idRDR4 = icmdC4.ExecuteScalar()
        idRDR4 = Nothing

        'inserisco dati cliente
        Dim lc1 As String = ""
        ' With Immediata = 0, the customer ID is the CLIENTE entry at ComboBox1's selected index.
        ' With Immediata = 1 it is 0, and the data typed on the form is normally used.
        If Immediata = 0 Then
            lc1 = CLIENTE(ComboBox1.SelectedIndex)
        Else
            lc1 = 0
        End If

        ' Counting first avoids reading from an empty result when the customer has been deleted;
        ' only an exact match of one row takes the registry branch.
        sqlSt = "SELECT count(*) FROM Anagrafica WHERE ID=@ID"
        ky = New MySqlCommand(sqlSt, objConnection)
        ky.Parameters.AddWithValue("@ID", lc1)
        ky1 = ky.ExecuteReader
        ky1.Read()
        Dim nclienti As Integer = ky1.Item(0)
        ky1.Close()
        If nclienti = 1 Then
            sqlSt = "SELECT * FROM Anagrafica WHERE ID=@ID"
            ky11 = New MySqlCommand(sqlSt, objConnection)
            ky11.Parameters.AddWithValue("@ID", lc1)
            ky9 = ky11.ExecuteReader
            ky9.Read()
            ' Anagrafica columns are read by position, e.g. 1 to RagSociale, 2 Cognome, 3 Nome, 7
            ' Città, 8 Via, 9 N, 10 CAP, 11 Stato, 17 Piva, 4 CF and 31 Provincia.
            lnomer = ky9.Item(1).ToString()
            lcognomer = ky9.Item(2).ToString()
            lte = ky9.Item(3).ToString()
            lvia = ky9.Item(8).ToString()
            lnumero = ky9.Item(9).ToString()
            lviar = ky9.Item(10).ToString()
            ln = ky9.Item(7).ToString()
            lca = ky9.Item(17).ToString()
            lpi = ky9.Item(4).ToString()
            lprov = ky9.Item(31).ToString()
            lce = ky9.Item(11).ToString()

            ky9.Close()

            Dim inta As String = ""
            ' Intestazione is "R" when RadioButton1 is checked; otherwise "CN", except that an
            ' immediate receipt with TextBox20 filled also gets "R".
            If RadioButton1.Checked Then
                inta = "R"
            Else
                inta = "CN"
                If Immediata = 1 And TextBox20.Text <> "" Then inta = "R"
            End If

            sqlSt = "INSERT INTO ClienteRicevutaFiscale (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@Fattura,@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)"

            Dim icmd14 As New MySqlCommand(sqlSt, objConnection)
            icmd14.Parameters.AddWithValue("@Fattura", nfatt)
            icmd14.Parameters.AddWithValue("@RagSociale", lnomer)
            icmd14.Parameters.AddWithValue("@Cognome", lcognomer)
            icmd14.Parameters.AddWithValue("@Nome", lte)
            icmd14.Parameters.AddWithValue("@Via", lvia)
            icmd14.Parameters.AddWithValue("@N", lnumero)
            icmd14.Parameters.AddWithValue("@CAP", lviar)
            icmd14.Parameters.AddWithValue("@Citta", ln)
            icmd14.Parameters.AddWithValue("@Piva", lca)
            icmd14.Parameters.AddWithValue("@CF", lpi)
            icmd14.Parameters.AddWithValue("@Stato", lce)
            icmd14.Parameters.AddWithValue("@Provincia", lprov)
            icmd14.Parameters.AddWithValue("@Intestazione", inta)
            Dim idRDR14 As MySqlDataAdapter
            idRDR14 = icmd14.ExecuteScalar()
            idRDR14 = Nothing

        Else
            ' lc1 is 0 whenever Immediata is 1, so this warning appears only for a picked
            ' customer no longer in the registry. The typed form fields are then saved instead of registry data.
            If lc1 <> 0 Then MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & Chr(13) & "La Ricevuta Fiscale sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)

            Dim inta As String = ""
            ' Unlike the registry branch, only RadioButton1 decides Intestazione here.
            If RadioButton1.Checked Then inta = "R" Else inta = "CN"
            sqlSt = "INSERT INTO ClienteRicevutaFiscale (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (@Fattura,@RagSociale,@Cognome,@Nome,@Via,@N,@CAP,@Citta,@Piva,@CF,@Stato,@Provincia,@Intestazione)"

            Dim icmd14 As New MySqlCommand(sqlSt, objConnection)
            icmd14.Parameters.AddWithValue("@Fattura", nfatt)
            ' The customer is saved exactly as typed on the form, field by field.
            icmd14.Parameters.AddWithValue("@RagSociale", TextBox20.Text)
            icmd14.Parameters.AddWithValue("@Cognome", TextBox19.Text)
            icmd14.Parameters.AddWithValue("@Nome", TextBox21.Text)
            icmd14.Parameters.AddWithValue("@Via", TextBox4.Text)
            icmd14.Parameters.AddWithValue("@N", TextBox5.Text)
            icmd14.Parameters.AddWithValue("@CAP", TextBox7.Text)
            icmd14.Parameters.AddWithValue("@Citta", TextBox3.Text)
            icmd14.Parameters.AddWithValue("@Piva", TextBox8.Text)
            icmd14.Parameters.AddWithValue("@CF", TextBox9.Text)
            icmd14.Parameters.AddWithValue("@Stato", TextBox18.Text)
            icmd14.Parameters.AddWithValue("@Provincia", TextBox22.Text)
            icmd14.Parameters.AddWithValue("@Intestazione", inta)
            Dim idRDR14 As MySqlDataAdapter
            idRDR14 = icmd14.ExecuteScalar()
            idRDR14 = Nothing
        End If

        'inserisco il Contenuto della Ricevuta Fiscale
        Dim nVal As String
        Dim lcodice As String
        Dim codice As String
        Dim prezzostamp As String
        Dim id As String
        Dim prezzo As String
        Dim uni As String
        Dim iddirenza As String

        ' Writes one ContenutoRicevutaFiscale row per grid row, all under the same receipt ID.
        For i = 0 To DataGridView1.RowCount - 1
            ' Columns 3, 0 and 2 go through CStr and may be Nothing; the If(x, "") calls below
            ' turn that into an empty string.
            lcodice = DataGridView1.Rows(i).Cells(3).Value
            codice = CStr(DataGridView1.Rows(i).Cells(0).Value)
            ' ToString on an empty cell in columns 1, 4, 7 or 9 raises an error. That jumps to
            ' the handler, and the rows written so far are rolled back.
            prezzostamp = DataGridView1.Rows(i).Cells(1).Value.ToString().Replace(",", ".")
            id = CStr(DataGridView1.Rows(i).Cells(2).Value)
            prezzo = DataGridView1.Rows(i).Cells(4).Value.ToString().Replace(",", ".")
            iddirenza = DataGridView1.Rows(i).Cells(9).Value.ToString().Replace(",", ".")
            uni = CStr(DataGridView1.Rows(i).Cells(6).Value)
            nVal = DataGridView1.Rows(i).Cells(7).Value.ToString().Replace(",", ".")

            ' Column 6 holds a percentage. For example, 22 gives 0.22, which becomes "0,22" under
            ' a comma culture and then "0.22" after the Replace.
            prezzoP = DataGridView1.Rows(i).Cells(6).Value / (100)
            NnPRtn = prezzoP
            NnPRtn = NnPRtn.Replace(",", ".")
            sqlSt = "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (@Fattura,@Descrizione,@Un,@Quantita,@PrezzoUni,@AliquotaIVA,@Sconto,@CODICE,@Prez3)"

            Dim icmdC5 As New MySqlCommand(sqlSt, objConnection)
            icmdC5.Parameters.AddWithValue("@Fattura", nfatt)
            icmdC5.Parameters.AddWithValue("@Descrizione", If(lcodice, ""))
            icmdC5.Parameters.AddWithValue("@Un", If(codice, ""))
            icmdC5.Parameters.AddWithValue("@Quantita", prezzostamp)
            icmdC5.Parameters.AddWithValue("@PrezzoUni", prezzo)
            icmdC5.Parameters.AddWithValue("@AliquotaIVA", NnPRtn)
            icmdC5.Parameters.AddWithValue("@Sconto", nVal)
            icmdC5.Parameters.AddWithValue("@CODICE", If(id, ""))
            icmdC5.Parameters.AddWithValue("@Prez3", iddirenza)
            Dim idRDR5 As MySqlDataAdapter
            idRDR5 = icmdC5.ExecuteScalar()
            idRDR5 = Nothing
        Next

        ' Table01 and Table03RF are keyed by nfatt, the ID of the receipt just inserted.
        Dim idtmaxDR As Integer = nfatt

        ' Table01 links the receipt ID, stored as text in CampoA7, to the value in TextBox23.
        Dim idQF As String = TextBox23.Text

        sqlSt = "INSERT INTO Table01 (CampoA7,CampoA8) VALUES (@CampoA7,@CampoA8)"

        Dim lcmd141 As New MySqlCommand(sqlSt, objConnection)
        lcmd141.Parameters.AddWithValue("@CampoA7", idtmaxDR.ToString())
        lcmd141.Parameters.AddWithValue("@CampoA8", idQF)
        Dim lrd141 As MySqlDataAdapter
        lrd141 = lcmd141.ExecuteScalar()
        lrd141 = Nothing

        'Articoli
        If ComboBox6.Visible = True Then
            ' Runs only while ComboBox6 is visible. It stores the combo text and the notes in
            ' Table03RF under the receipt ID and then points the receipt at that row.
            Dim fn As String = ""
            Dim lnote As String = ""
            fn = ComboBox6.Text
            ' Typographic apostrophes become plain ones, and the result is written back to the
            ' box, so the form also shows the changed text.
            TextBox13.Text = TextBox13.Text.Replace("’", "'")
            lnote = TextBox13.Text
            sqlSt = "INSERT INTO Table03RF (Codice,CampoA1,Note1) VALUES (@Codice,@CampoA1,@Note1)"
            Dim icmd5 As New MySqlCommand(sqlSt, objConnection)
            icmd5.Parameters.AddWithValue("@Codice", idtmaxDR.ToString())
            icmd5.Parameters.AddWithValue("@CampoA1", fn)
            icmd5.Parameters.AddWithValue("@Note1", lnote)
            Dim idRDR5 As MySqlDataAdapter
            idRDR5 = icmd5.ExecuteScalar()
            idRDR5 = Nothing
            ' Reads back the new row's ID by Codice; if several rows share that Codice, the first
            ' one returned is used.
            sqlSt = "SELECT ID FROM Table03RF WHERE Codice=@Codice"
            Dim idCmd5 As New MySqlCommand(sqlSt, objConnection)
            idCmd5.Parameters.AddWithValue("@Codice", idtmaxDR.ToString())
            Dim idRDR5b As MySqlDataReader
            idRDR5b = idCmd5.ExecuteReader
            idRDR5b.Read()
            Dim IDTable03 = idRDR5b.Item(0)
            idRDR5b.Close()
            ' Replaces the combo text saved in ARTIVA by the first insert with the Table03RF row
            ' ID.
            sqlSt = "UPDATE RicevuteFiscali SET ARTIVA=@ARTIVA WHERE ID=@ID"
            Dim lcmdUA5 As New MySqlCommand(sqlSt, objConnection)
            lcmdUA5.Parameters.AddWithValue("@ARTIVA", IDTable03.ToString())
            lcmdUA5.Parameters.AddWithValue("@ID", idtmaxDR)
            Dim ldrUA5 As MySqlDataAdapter
            ldrUA5 = lcmdUA5.ExecuteScalar()
            ldrUA5 = Nothing
        End If

        'fine registrazione dati

        'inserisco riga in operazioni
        'finisco di costruire il log
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utente As String
        utente = Principale.TextBox6.Text

        sqlSt = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        Dim icmdC14 As New MySqlCommand(sqlSt, objConnection)
        icmdC14.Parameters.AddWithValue("@Data", Principale.DataMySql(Now().Date, "D"))
        ' Ora is the date plus unpadded hour, minute and second. For example, 9:05:03 is written
        ' as "9:5:3".
        icmdC14.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now().Date, "D") & " " & Now().Hour & ":" & Now().Minute & ":" & Now().Second)
        icmdC14.Parameters.AddWithValue("@Testo", "Emessa la Ricevuta Fiscale N°" & TextBox1.Text & " del " & TextBox2.Text)
        icmdC14.Parameters.AddWithValue("@Utente", utente)
        Dim idRDROp As MySqlDataAdapter
        idRDROp = icmdC14.ExecuteScalar()
        idRDROp = Nothing
        ' The log row is inserted before the commit, so it is saved or lost together with the
        ' receipt rows.
        trans.Commit()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Immediata is reset and True returned only on this path; after an error the function
        ' keeps its default False and Immediata keeps its value.
        Immediata = 0
        emettifattura = True
erroreemettifattura:
        ' A normal run also falls through this label with Err.Number = 0, so the block below runs
        ' only after an error.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the application's startup folder, with an
            ' unpadded day/month/year date.
            Dim filePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filePath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Function

    ''' <summary>
    ''' Lets through only digits, Backspace (8) and the comma (44); every other key is swallowed by
    ''' setting Handled.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking this box clears it, only when it shows "0,00".
        If TextBox15.Text = "0,00" Then TextBox15.Text = "" Else Exit Sub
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
    ''' Clicking the box clears it only when it shows the default "0,00".
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then TextBox16.Text = "" Else Exit Sub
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
    ''' Clicking the box clears it only when it shows the default "0,00".
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then TextBox17.Text = "" Else Exit Sub
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Shown is raised once, after the form is first displayed, so controlloDS runs after the
    ''' controls are visible.
    ''' </summary>
    Private Sub zInsRicevutaFiscale_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        controlloDS()
    End Sub

    ''' <summary>
    ''' Immediata is set before the checks, so it stays 1 even when the data is rejected.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Immediata = 1
        ' Requires at least one grid row, a payment choice and either TextBox20 or both TextBox19
        ' and TextBox21.
        If ((DataGridView1.RowCount > 0) And ((Not (TextBox20.Text = "")) Or ((Not (TextBox19.Text = "")) And Not (TextBox21.Text = ""))) And Not (ComboBox4.Text = "")) Then
            ' emettifattura handles its own errors. After a failed save the message, print
            ' request and form reset below are skipped.
            If Not emettifattura() Then Exit Sub
            ' Runs only after a successful save: the message, then the print request, the form
            ' reset, the customer list reload and the next number, in that order.
            MsgBox("Rivevuta Fiscale emessa")
            richiedistampa()
            cancellatutto()
            riempicomboclienti()
            numerofattura()
        Else
            ' Nothing is saved when the required fields are missing.
            MsgBox("Dati insufficienti per emettere la Rivevuta Fiscale!!!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim iva As Integer

        'scorporo iva se presente
        Dim prezzo, prezzoNetto As Double
        Dim xd As String
        ' The gross price is parsed with the current culture; non-numeric text raises an error
        ' here.
        prezzo = TextBox12.Text
        xd = ComboBox3.Text
        ' ComboBox3's text is matched against the four rates on Principale; if none matches, iva
        ' stays 0 and the price is left unchanged.
        Select Case xd

            Case Principale.IVA1.Text
                iva = Principale.IVA1.Text
            Case Principale.IVA2.Text
                iva = Principale.IVA2.Text
            Case Principale.IVA3.Text
                iva = Principale.IVA3.Text
            Case Principale.IVA4.Text
                iva = Principale.IVA4.Text
        End Select

        ' Removes VAT from a gross price. For example, 122 at 22 gives 122 / 1.22 = 100, and 10
        ' gives 8.19672… which is rounded to 8.197.
        prezzoNetto = prezzo / (1 + (iva / 100))
        TextBox12.Text = Math.Round(prezzoNetto, 3, MidpointRounding.AwayFromZero)
        ' Disabled afterwards so VAT cannot be removed twice from the same price.
        Button4.Enabled = False

    End Sub
End Class
