' Saves the edits made to an existing RicevuteFiscali record through the shared objConnection, and
' filters input in the amount boxes and the year selector. emettifattura looks up the record's ID
' from the number and year combos, then rewrites, in order: the header row, the issuer copy from
' DatiFatture, and the customer copy from Anagrafica or from the on-screen fields. It then
' replaces the line items from DataGridView1, upserts the Table01 note, updates Table03RF and
' appends an Operazioni entry. Every write after the lookup is keyed by that ID. The OleDb
' parameters are positional ? placeholders, so the order of the AddWithValue calls, not their
' names, decides which column receives which value.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub emettifattura()

        ' Primary key of the RicevuteFiscali row being edited; every later statement uses it as
        ' the Fattura, CODICE or CampoA7 link.
        Dim IDTESTATA As Integer
        ' Holds the grid's column-6 value divided by 100 for the line item being written.
        Dim DifferenzaPercentuale As Double
        Dim sql, ragsociale, cognome, nome, via, numero, provincia As String
        Dim cap, città, stato, piva, cf, paese As String
        Dim comando, comandosql0, comandosql, comandosql_1, comandosql1, comandosql11, comandosql12, comandosql2, comandosql2_1, comandosql3, comandosql3_1, comandosql4, comandosql4_1, comandosql5, comandosql5_1, comandosql6 As OleDbCommand
        Dim additional, descriz, NomeLogoSocieta As String
        Dim reader, readerIDRIC As OleDbDataReader
        Dim DataAdapter, DataAdapter_1, DataAdapter2, DataAdapter2_1, DataAdapter3, DataAdapter3_1, DataAdapter4, DataAdapter4_1, DataAdapter5, DataAdapter5_1, DataAdapter6 As OleDbDataAdapter
        Dim giornocorrente, mese, anno As Integer
        Dim risultato, risultato3 As OleDbDataReader
        Dim datadocument As Date
        Dim contafatture As Object
        Dim count As Integer
        Dim readerconta, readerconta2 As OleDbDataReader
        Dim Comandoconta, Comandoconta2 As OleDbCommand

        ' All address fields start as empty strings, so any source that supplies no row leaves
        ' blanks in the copies written below.
        ragsociale = ""
        cognome = ""
        nome = ""
        via = ""

        numero = ""
        cap = ""
        città = ""
        stato = ""

        piva = ""
        cf = ""
        provincia = ""
        NomeLogoSocieta = ""
        paese = ""


        comando = New OleDbCommand()
        Try
        ' objConnection is shared at form level, so it is opened only when currently closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando.Connection = objConnection

        datadocument = DateTime.Now.Date
        giornocorrente = datadocument.Day
        mese = datadocument.Month
        anno = datadocument.Year

        'prendo l'id della ricevuta fiscale
        sql = "SELECT ID FROM RicevuteFiscali WHERE Numero=? AND Anno=?"
        ' The record is found by the text of ComboBox7 (number) and ComboBox1 (year).
        comandosql0 = New OleDbCommand(sql, objConnection)
        comandosql0.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        comandosql0.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        readerIDRIC = comandosql0.ExecuteReader
        ' If no record matches, Read returns False and reading column 0 throws; control then
        ' passes through the Finally block, which closes the readers and the connection.
        readerIDRIC.Read()
        IDTESTATA = readerIDRIC(0)
        readerIDRIC.Close()
        ' GIORNO is declared elsewhere; an empty TextBox1 leaves its previous value in place for
        ' the update below.
        If TextBox1.Text <> "" Then
            GIORNO = TextBox1.Text
        End If
        'aggiorno i dati nella tabella delle ricevute fiscali intestazione
        sql = "UPDATE RicevuteFiscali SET Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=?"
        comandosql1 = New OleDbCommand(sql, objConnection)
        comandosql1.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        comandosql1.Parameters.AddWithValue("@Giorno", GIORNO)
        comandosql1.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        comandosql1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        comandosql1.Parameters.AddWithValue("@Pagamento", ComboBox4.Text)
        comandosql1.Parameters.AddWithValue("@ST", TextBox15.Text)
        comandosql1.Parameters.AddWithValue("@SIN", TextBox16.Text)
        comandosql1.Parameters.AddWithValue("@SIM", TextBox17.Text)
        comandosql1.Parameters.AddWithValue("@ID", IDTESTATA)
        ' ExecuteScalar only runs the UPDATE here; a non-query returns no row, so the assigned
        ' value carries no data.
        DataAdapter = comandosql1.ExecuteScalar()

        'prendo i dati dell'intestatario
        sql = "SELECT count(*) FROM DatiFatture"
        Comandoconta = New OleDbCommand(sql, objConnection)
        readerconta = Comandoconta.ExecuteReader
        readerconta.Read()
        ' contafatture is an Object, so the comparison below is late-bound against the numeric
        ' count.
        contafatture = readerconta(0)
        readerconta.Close()
        ' Issuer data is copied only when DatiFatture holds exactly one row. With zero or several
        ' rows, the IntestazioneRicevutaFiscale update below writes the empty strings set at the
        ' top.
        If contafatture = 1 Then
            sql = "SELECT * FROM DatiFatture"

            comandosql = New OleDbCommand(sql, objConnection)
            reader = comandosql.ExecuteReader
            reader.Read()
            ' Columns are read by position from 1 to 10, so column 0 is skipped; reordering the
            ' DatiFatture table would shift every field.
            nome = reader(1).ToString
            via = reader(2).ToString
            numero = reader(3).ToString
            cap = reader(4).ToString
            città = reader(5).ToString
            stato = reader(6).ToString
            piva = reader(7).ToString
            cf = reader(8).ToString
            provincia = reader(9).ToString
            NomeLogoSocieta = reader(10).ToString

            reader.Close()
        End If

        ' Refreshes the issuer copy attached to this record, so the record reflects the current
        ' DatiFatture data rather than the data it was first saved with.
        sql = "UPDATE IntestazioneRicevutaFiscale SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=? WHERE Fattura=?"
        comandosql6 = New OleDbCommand(sql, objConnection)
        comandosql6.Parameters.AddWithValue("@Nome", nome)
        comandosql6.Parameters.AddWithValue("@Via", via)
        comandosql6.Parameters.AddWithValue("@N", numero)
        comandosql6.Parameters.AddWithValue("@CAP", cap)
        comandosql6.Parameters.AddWithValue("@Citta", città)
        comandosql6.Parameters.AddWithValue("@Stato", stato)
        comandosql6.Parameters.AddWithValue("@Piva", piva)
        comandosql6.Parameters.AddWithValue("@CF", cf)
        comandosql6.Parameters.AddWithValue("@Reg", provincia)
        comandosql6.Parameters.AddWithValue("@Logo", NomeLogoSocieta)
        comandosql6.Parameters.AddWithValue("@Fattura", IDTESTATA)
        DataAdapter6 = comandosql6.ExecuteScalar()

        'inserisco il cliente
        sql = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""

        comandosql_1 = New OleDbCommand(sql, objConnection)
        ' This reader stays open until after the log insert further down and is closed again in
        ' Finally.
        risultato = comandosql_1.ExecuteReader
        risultato.Read()


        ' And (not AndAlso) evaluates both sides. The registry data is used only when exactly one
        ' Anagrafica row matches and CheckBox2 is ticked; otherwise the on-screen fields are
        ' saved.
        If risultato(0) = 1 And CheckBox2.Checked = True Then

            sql = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            comandosql11 = New OleDbCommand(sql, objConnection)
            risultato3 = comandosql11.ExecuteReader
            risultato3.Read()

            ' Anagrafica columns are read by position; the surname is in column 2, the name in
            ' column 3, and column 31 goes to the Provincia field.
            ragsociale = risultato3(1).ToString
            cognome = risultato3(2).ToString
            nome = risultato3(3).ToString
            ' Indices are not sequential: city is column 7, street 8, house number 9, CAP 10,
            ' state 11, tax code 4 and VAT number 17.
            via = risultato3(8).ToString
            numero = risultato3(9).ToString
            cap = risultato3(10).ToString
            città = risultato3(7).ToString
            piva = risultato3(17).ToString
            cf = risultato3(4).ToString
            paese = risultato3(31).ToString
            stato = risultato3(11).ToString

            risultato3.Close()
            Dim intestazione As Object = ""
            ' The Intestazione code is "R" when RadioButton1 is checked and "CN" otherwise; the
            ' same rule is repeated in the else branch.
            If RadioButton1.Checked Then
                intestazione = "R"
            Else
                intestazione = "CN"
            End If


            sql = "UPDATE ClienteRicevutaFiscale SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=?,Intestazione=? WHERE Fattura=?"

            comandosql2 = New OleDbCommand(sql, objConnection)
            comandosql2.Parameters.AddWithValue("@RagSociale", ragsociale)
            comandosql2.Parameters.AddWithValue("@Cognome", cognome)
            comandosql2.Parameters.AddWithValue("@Nome", nome)
            comandosql2.Parameters.AddWithValue("@Via", via)
            comandosql2.Parameters.AddWithValue("@N", numero)
            comandosql2.Parameters.AddWithValue("@CAP", cap)
            comandosql2.Parameters.AddWithValue("@Citta", città)
            comandosql2.Parameters.AddWithValue("@Piva", piva)
            comandosql2.Parameters.AddWithValue("@CF", cf)
            comandosql2.Parameters.AddWithValue("@Stato", stato)
            comandosql2.Parameters.AddWithValue("@Provincia", paese)
            comandosql2.Parameters.AddWithValue("@Intestazione", intestazione)
            comandosql2.Parameters.AddWithValue("@Fattura", IDTESTATA)
            DataAdapter2 = comandosql2.ExecuteScalar()

        Else
            'inserisco la modifica del cliente
            MsgBox("La Ricevuta Fiscale sarà emessa con i dati visualizzati del destinatario.", vbExclamation)

            ' Each field maps to a fixed text box, e.g. TextBox22 feeds the Provincia column
            ' through paese.
            ragsociale = TextBox20.Text
            cognome = TextBox19.Text
            nome = TextBox21.Text
            via = TextBox4.Text
            numero = TextBox5.Text
            cap = TextBox7.Text
            città = TextBox3.Text
            piva = TextBox8.Text
            cf = TextBox9.Text
            paese = TextBox22.Text
            stato = TextBox18.Text

            Dim intestazione As Object = ""
            If RadioButton1.Checked Then
                intestazione = "R"
            Else
                intestazione = "CN"
            End If


            sql = "UPDATE ClienteRicevutaFiscale SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=?,Intestazione=? WHERE Fattura=?"

            comandosql12 = New OleDbCommand(sql, objConnection)
            comandosql12.Parameters.AddWithValue("@RagSociale", ragsociale)
            comandosql12.Parameters.AddWithValue("@Cognome", cognome)
            comandosql12.Parameters.AddWithValue("@Nome", nome)
            comandosql12.Parameters.AddWithValue("@Via", via)
            comandosql12.Parameters.AddWithValue("@N", numero)
            comandosql12.Parameters.AddWithValue("@CAP", cap)
            comandosql12.Parameters.AddWithValue("@Citta", città)
            comandosql12.Parameters.AddWithValue("@Piva", piva)
            comandosql12.Parameters.AddWithValue("@CF", cf)
            comandosql12.Parameters.AddWithValue("@Stato", stato)
            comandosql12.Parameters.AddWithValue("@Provincia", paese)
            comandosql12.Parameters.AddWithValue("@Intestazione", intestazione)
            comandosql12.Parameters.AddWithValue("@Fattura", IDTESTATA)
            DataAdapter_1 = comandosql12.ExecuteScalar()

        End If
        'inserisco il cliente

        'inserisco il contenuto della ricevuta fiscale
        'prima cancello eventualmente il contenuto già inserito
        sql = "DELETE FROM ContenutoRicevutaFiscale WHERE Fattura=" & IDTESTATA & ""
        comandosql4 = New OleDbCommand(sql, objConnection)
        DataAdapter4 = comandosql4.ExecuteScalar()

        Dim iii As Integer = 0
        ' RowCount includes every grid row, and each one produces one INSERT.
        For iii = 0 To DataGridView1.RowCount - 1
            Dim desc1, Unita, prezzouni, sconto, prezzotot, imp As String
            Dim secondo As String

            additional = DataGridView1.Rows(iii).Cells(3).Value
            descriz = Me.DataGridView1.Rows(iii).Cells(0).Value
            Unita = Me.DataGridView1.Rows(iii).Cells(1).Value
            prezzouni = Me.DataGridView1.Rows(iii).Cells(2).Value
            sconto = Me.DataGridView1.Rows(iii).Cells(4).Value
            prezzotot = Me.DataGridView1.Rows(iii).Cells(9).Value
            imp = Me.DataGridView1.Rows(iii).Cells(6).Value
            secondo = Me.DataGridView1.Rows(iii).Cells(7).Value
            desc1 = Me.DataGridView1.Rows(iii).Cells(2).Value

            ' Null cell values are turned into String.Empty before use, so empty cells are stored
            ' as empty text instead of failing.
            additional = If(additional, String.Empty).Replace("'", "'")

            ' Example: a cell value of 22 gives 0.22. CStr below formats it with the current
            ' culture, so an Italian locale stores "0,22".
            DifferenzaPercentuale = Me.DataGridView1.Rows(iii).Cells(6).Value / 100
            descriz = If(descriz, String.Empty).Replace("'", "'")

            ' The positional binding stores cell 3 as Descrizione, cell 0 as Un, cell 1 as
            ' Quantità, cell 4 as PrezzoUni, the /100 value as AliquotaIVA, cell 7 as Sconto, cell
            ' 2 as CODICE and cell 9 as Prez3.
            sql = "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (?,?,?,?,?,?,?,?,?)"
            comandosql4_1 = New OleDbCommand(sql, objConnection)
            comandosql4_1.Parameters.AddWithValue("@Fattura", IDTESTATA)
            comandosql4_1.Parameters.AddWithValue("@Descrizione", If(additional, String.Empty))
            comandosql4_1.Parameters.AddWithValue("@Un", If(descriz, String.Empty))
            comandosql4_1.Parameters.AddWithValue("@Quantita", If(Unita, String.Empty))
            comandosql4_1.Parameters.AddWithValue("@PrezzoUni", If(sconto, String.Empty))
            comandosql4_1.Parameters.AddWithValue("@AliquotaIVA", CStr(DifferenzaPercentuale))
            comandosql4_1.Parameters.AddWithValue("@Sconto", If(secondo, String.Empty))
            comandosql4_1.Parameters.AddWithValue("@CODICE", If(desc1, String.Empty))
            comandosql4_1.Parameters.AddWithValue("@Prez3", If(prezzotot, String.Empty))
            DataAdapter4_1 = comandosql4_1.ExecuteScalar()
        Next
        'inserisco il contenuto della ricevuta fiscale

        sql = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7=?"
        Comandoconta2 = New OleDbCommand(sql, objConnection)
        Comandoconta2.Parameters.AddWithValue("@CampoA7", IDTESTATA.ToString())
        readerconta2 = Comandoconta2.ExecuteReader
        readerconta2.Read()
        count = readerconta2(0)
        readerconta2.Close()
        ' With more than one matching row, the UPDATE overwrites all of them with TextBox23's
        ' text.
        If count > 0 Then
            Dim Note1 As String
            Note1 = TextBox23.Text
            sql = "UPDATE Table01 SET CampoA8=? WHERE CampoA7=?"
            comandosql5_1 = New OleDbCommand(sql, objConnection)
            comandosql5_1.Parameters.AddWithValue("@CampoA8", Note1)
            comandosql5_1.Parameters.AddWithValue("@CampoA7", IDTESTATA.ToString())
            DataAdapter5_1 = comandosql5_1.ExecuteScalar()
        Else
            Dim Note1 As String
            Note1 = TextBox23.Text
            Note1 = Note1.ToString
            sql = "INSERT INTO Table01 (CampoA7,CampoA8) VALUES (?,?)"
            comandosql2_1 = New OleDbCommand(sql, objConnection)
            comandosql2_1.Parameters.AddWithValue("@CampoA7", IDTESTATA.ToString())
            comandosql2_1.Parameters.AddWithValue("@CampoA8", Note1)
            DataAdapter2_1 = comandosql2_1.ExecuteScalar()
        End If

        ' When ComboBox6 is shown, its text and TextBox13 are saved on the Table03RF row for this
        ' record. When it is hidden, both fields are cleared to empty strings, so a hidden payment
        ' selector always wipes any earlier value.
        If ComboBox6.Visible = True Then
            'aggiorno il valore dell'incasso sulla testata
            Dim CampoA1, Note1 As String
            CampoA1 = ""
            Note1 = ""
            CampoA1 = ComboBox6.Text
            Note1 = TextBox13.Text
            sql = "UPDATE Table03RF SET CampoA1=?, Note1=? WHERE CODICE=?"
            comandosql3_1 = New OleDbCommand(sql, objConnection)
            comandosql3_1.Parameters.AddWithValue("@CampoA1", CampoA1)
            comandosql3_1.Parameters.AddWithValue("@Note1", Note1)
            comandosql3_1.Parameters.AddWithValue("@CODICE", IDTESTATA.ToString())
            DataAdapter3_1 = comandosql3_1.ExecuteScalar()
        Else
            Dim CampoA3, Note3 As String
            CampoA3 = ""
            Note3 = ""
            sql = "UPDATE Table03RF SET CampoA1=?, Note1=? WHERE CODICE=?"
            comandosql3 = New OleDbCommand(sql, objConnection)
            comandosql3.Parameters.AddWithValue("@CampoA1", CampoA3)
            comandosql3.Parameters.AddWithValue("@Note1", Note3)
            comandosql3.Parameters.AddWithValue("@CODICE", IDTESTATA.ToString())
            DataAdapter3 = comandosql3.ExecuteScalar()
        End If

        ' The connection is reopened if it was closed, so the log insert has an open connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim note_fatture As String
        ' The user name recorded in the log is read from the main form's TextBox6.
        note_fatture = Principale.TextBox6.Text
        sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        comandosql5 = New OleDbCommand(sql, objConnection)
        comandosql5.Parameters.AddWithValue("@Data", CStr(Now.Date()))
        ' Hour and minute are joined without zero padding, so 9:05 is stored as "9:5".
        comandosql5.Parameters.AddWithValue("@Ora", Now.Hour() & ":" & Now.Minute())
        ' The log text names the record by its number and year, e.g. "Modificata la Ricevuta
        ' Fiscale N°12 del 2023".
        comandosql5.Parameters.AddWithValue("@Testo", "Modificata la Ricevuta Fiscale N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        comandosql5.Parameters.AddWithValue("@Utente", note_fatture)
        DataAdapter5 = comandosql5.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        risultato.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Finally
            ' Finally runs on success and on an exception. ChiudiReader skips readers that are
            ' Nothing or already closed, so every reader can be passed regardless of how far the
            ' method got.
            ChiudiReader(readerIDRIC)
            ChiudiReader(readerconta)
            ChiudiReader(reader)
            ChiudiReader(risultato3)
            ChiudiReader(risultato)
            ChiudiReader(readerconta2)
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try

        ' If the Err object holds an error number, the user is told and one line is appended to
        ' Error.log in the application folder. The date in that line is built as day/month/year
        ' with unpadded parts.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filelog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filelog, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        End If


    End Sub


    ''' <summary>
    ''' Only digits, backspace (8) and comma (44) are accepted; any other key is swallowed, so the
    ''' box takes decimal amounts with a comma separator.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8) And (Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Closes a reader only when it exists and is still open, so callers can pass readers in any
    ''' state.
    ''' </summary>
    Private Sub ChiudiReader(ByVal r As OleDbDataReader)
        If r IsNot Nothing AndAlso Not r.IsClosed Then
            r.Close()
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click so the user can type straight away; any other content
    ''' is left untouched.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8) And (Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder only; typed amounts are kept.
    ''' </summary>
    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter. This declaration has no Handles clause, so it does
    ''' not subscribe itself to TextBox17.KeyPress.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8) And (Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder clearing for TextBox17; like the KeyPress handler above, it carries no
    ''' Handles clause.
    ''' </summary>
    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Marking every key as handled blocks typing, so the year can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Any year other than the "Selezionare" prompt enables the month combo and refills it through
    ''' riempimesi. It also disables and empties the number combo and calls cancellafattura, so a
    ''' number is never kept across a year change.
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

End Class
