' Saves the receipt shown on the form back into the database. emettifattura finds the
' RicevuteFiscali row by number and year and rewrites its header fields. It copies the issuer data
' from DatiFatture into IntestazioneRicevutaFiscale, and the recipient from Anagrafica or from the
' form fields into ClienteRicevutaFiscale. It then replaces every ContenutoRicevutaFiscale line
' with the grid rows, upserts Table01, updates Table03RF and logs the change in Operazioni. The
' other handlers filter the amount boxes, clear their "0,00" placeholder and refill the month list
' when a year is chosen. Every step shares objConnection, opening it if it is closed and closing
' it at the end or on error.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Kept between calls and set only when TextBox1 is not empty, so an empty TextBox1 saves the
    ''' last value used, or 0 on the first call.
    ''' </summary>
    Private GIORNO As Integer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Runs each statement in order on the shared connection. Statements that have already run stay
    ''' in the database if a later one fails. FATTURA, the RicevuteFiscali ID found first, is the
    ''' key that ties all the related tables to this receipt.
    ''' </summary>
    Private Sub emettifattura()
        Dim qta As Double
        Dim giorno1 As Integer
        Dim mese As Integer
        Dim anno As Integer
        Dim DESTINATARIO As String = ""
        Dim COGNOME As String = ""
        Dim NOME As String = ""
        Dim INDIRIZZO As String = ""
        Dim NUMERO As String = ""
        Dim LOCALITA As String = ""
        Dim PROVINCIA As String = ""
        Dim CAP As String = ""
        Dim COMUNE As String = ""
        Dim PIVA As String = ""
        Dim CODICEFISCALE As String = ""
        Dim NAZIONE As String = ""
        Dim LOGO As String = ""
        Dim CommandSQL As OleDbCommand
        Dim READERCAMPOB10 As OleDbDataAdapter
        Dim CommandSQL32 As OleDbCommand
        Dim OBJ17 As Object
        Dim v As Integer
        Dim PRE33 As OleDbCommand
        Dim READERCONDENTJNO As OleDbDataAdapter
        Dim if5 As OleDbCommand
        Dim READERCONDENTJUI As OleDbDataAdapter
        Dim IF22 As OleDbDataAdapter
        Dim ADO As OleDbDataAdapter
        Dim IFNO As OleDbCommand
        Dim ALIQUOTAIVA As String
        Dim PREZZO12 As String
        Dim STR9 As String
        Dim STR15 As String
        Dim READERNCONDENTJ As OleDbCommand
        Dim COM As OleDbCommand
        Dim FATTURA As Integer
        Dim STRRIGA As String
        Dim UNITA As String
        Dim ADO3rg As OleDbDataAdapter
        Dim strsql9 As String
        Dim ADOR7 As OleDbDataReader
        Dim DST2 As String
        Dim DST3 As OleDbDataAdapter
        Dim note1 As String
        Dim note2 As String
        Dim COMM1 As OleDbCommand
        ' Any failure jumps to L0, which closes the connection, shows the error and appends it to
        ' Error.log.
        On Error GoTo L0
        COMM1 = New OleDbCommand
        'APERTURA DEL DB
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        'SETTAGGIO DELLA CONNESSIONE
        COMM1.Connection = objConnection
        'VARIABILI RELATIVE ALLA DATA DI SISTEMA
        Dim d1 As DateTime = DateTime.Now
        Dim d As Date
        d = d1.Date
        giorno1 = d.Day
        mese = d.Month
        anno = d.Year
        ' ComboBox7 and ComboBox1 go into the SQL unquoted, so both must hold numbers. If no row
        ' matches, reading FATADO(0) raises and control reaches L0 before anything has been
        ' written.
        strsql9 = "SELECT ID FROM RicevuteFiscali WHERE Numero=" & ComboBox7.Text & " AND Anno=" & ComboBox1.Text & ""
        Dim ADOCOM As OleDbCommand
        ADOCOM = New OleDbCommand(strsql9, objConnection)
        Dim FATADO As OleDbDataReader
        FATADO = ADOCOM.ExecuteReader()
        FATADO.Read()
        FATTURA = FATADO(0)
        FATADO.Close()

        ' Apostrophes are doubled so the payment name fits inside the quoted literal. They are
        ' halved again after the UPDATE so the box shows the original text.
        ComboBox4.Text = ComboBox4.Text.Replace("'", "''")

        If TextBox1.Text <> "" Then GIORNO = TextBox1.Text

        ' Val only reads a dot as the decimal point, so the comma is swapped first. For example
        ' "12,50" becomes "12.50", then 12.5, then " 12.5" from Str, which always writes a dot.
        ' The month comes from ComboBox9 and the day from GIORNO.
        strsql9 = "UPDATE RicevuteFiscali SET Numero=" & ComboBox7.Text & ",Giorno=" & GIORNO & ",Mese=" & ComboBox9.Text & ",Anno=" & ComboBox1.Text & ",Pagamento='" & ComboBox4.Text & "',ST=" & Str(Val(TextBox15.Text.Replace(",", "."))) & ",SIN=" & Str(Val(TextBox16.Text.Replace(",", "."))) & ",SIM=" & Str(Val(TextBox17.Text.Replace(",", "."))) & " WHERE ID=" & FATTURA & ""

        CommandSQL = New OleDbCommand(strsql9, objConnection)
        ' ExecuteScalar only runs the statement here; the value it returns is never read.
        ADO = CommandSQL.ExecuteScalar()

        ComboBox4.Text = ComboBox4.Text.Replace("''", "'")


        ' The company data is loaded only when DatiFatture holds exactly one row. Otherwise the
        ' variables keep their empty initial values, and the header UPDATE below writes empty
        ' strings.
        strsql9 = "SELECT count(*) FROM DatiFatture"
        IFNO = New OleDbCommand(strsql9, objConnection)
        ADOR7 = IFNO.ExecuteReader()
        ADOR7.Read()
        OBJ17 = ADOR7(0)
        ADOR7.Close()
        'DATI AZIENDALI
        If OBJ17 = 1 Then
            strsql9 = "SELECT * FROM DatiFatture"
            COMM1 = New OleDbCommand(strsql9, objConnection)
            ADOR7 = COMM1.ExecuteReader()
            ADOR7.Read()
            'CAMPI DATI AZIENDALI
            NOME = ADOR7(1).ToString
            INDIRIZZO = ADOR7(2).ToString
            NUMERO = ADOR7(3).ToString
            CAP = ADOR7(4).ToString
            LOCALITA = ADOR7(5).ToString
            NAZIONE = ADOR7(6).ToString
            PIVA = ADOR7(7).ToString
            CODICEFISCALE = ADOR7(8).ToString
            PROVINCIA = ADOR7(9).ToString
            LOGO = ADOR7(10).ToString

            ' Doubled for the quoted literals in the IntestazioneRicevutaFiscale UPDATE.
            NOME = NOME.Replace("'", "''")
            INDIRIZZO = INDIRIZZO.Replace("'", "''")
            NUMERO = NUMERO.Replace("'", "''")
            CAP = CAP.Replace("'", "''")
            LOCALITA = LOCALITA.Replace("'", "''")
            NAZIONE = NAZIONE.Replace("'", "''")
            PIVA = PIVA.Replace("'", "''")
            CODICEFISCALE = CODICEFISCALE.Replace("'", "''")
            PROVINCIA = PROVINCIA.Replace("'", "''")
            LOGO = LOGO.Replace("'", "''")

            ADOR7.Close()
        End If
        strsql9 = "UPDATE IntestazioneRicevutaFiscale SET Nome='" & NOME & "',Via='" & INDIRIZZO & "',N='" & NUMERO & "',CAP='" & CAP & "',Citta='" & LOCALITA & "',Stato='" & NAZIONE & "',Piva='" & PIVA & "',CF='" & CODICEFISCALE & "',Reg='" & PROVINCIA & "',Logo='" & LOGO & "' WHERE Fattura=" & FATTURA & ""
        Dim ADO2 As OleDbCommand
        ADO2 = New OleDbCommand(strsql9, objConnection)
        IF22 = ADO2.ExecuteScalar()
        'DATI CLIENTE
        strsql9 = "SELECT count(*) FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        Dim COM2 As OleDbCommand
        COM2 = New OleDbCommand(strsql9, objConnection)
        Dim ADO1 As OleDbDataReader
        ADO1 = COM2.ExecuteReader
        ADO1.Read()
        ' Anagrafica is used only when exactly one row matches and CheckBox2 is checked. In every
        ' other case the user is warned and the recipient fields typed on the form are saved
        ' instead.
        If ADO1(0) = 1 And CheckBox2.Checked = True Then
            strsql9 = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            COM = New OleDbCommand(strsql9, objConnection)
            ADOR7 = COM.ExecuteReader()
            ADOR7.Read()
            'CAMPI DATI CLIENTE 
            DESTINATARIO = ADOR7(1).ToString
            COGNOME = ADOR7(2).ToString
            NOME = ADOR7(3).ToString
            INDIRIZZO = ADOR7(8).ToString
            NUMERO = ADOR7(9).ToString
            CAP = ADOR7(10).ToString
            LOCALITA = ADOR7(7).ToString
            PIVA = ADOR7(17).ToString
            CODICEFISCALE = ADOR7(4).ToString
            COMUNE = ADOR7(31).ToString
            NAZIONE = ADOR7(11).ToString

            DESTINATARIO = DESTINATARIO.Replace("'", "''")
            COGNOME = COGNOME.Replace("'", "''")
            NOME = NOME.Replace("'", "''")
            INDIRIZZO = INDIRIZZO.Replace("'", "''")
            NUMERO = NUMERO.Replace("'", "''")
            CAP = CAP.Replace("'", "''")
            LOCALITA = LOCALITA.Replace("'", "''")
            PIVA = PIVA.Replace("'", "''")
            CODICEFISCALE = CODICEFISCALE.Replace("'", "''")
            COMUNE = COMUNE.Replace("'", "''")
            NAZIONE = NAZIONE.Replace("'", "''")

            ADOR7.Close()
            ' "R" is stored when RadioButton1 is checked and "CN" otherwise; the other branch does
            ' the same.
            Dim intestazione As Object = ""
            If RadioButton1.Checked = True Then
                intestazione = "R"
            Else
                intestazione = "CN"
            End If
            strsql9 = "UPDATE ClienteRicevutaFiscale SET RagSociale='" & DESTINATARIO & "',Cognome='" & COGNOME & "',Nome='" & NOME & "',Via='" & INDIRIZZO & "',N='" & NUMERO & "',CAP='" & CAP & "',Città='" & LOCALITA & "',Piva='" & PIVA & "',CF='" & CODICEFISCALE & "',Stato='" & NAZIONE & "',Provincia='" & COMUNE & "',Intestazione='" & intestazione & "' WHERE Fattura=" & FATTURA & ""
            Dim ADO4444 As OleDbCommand
            ADO4444 = New OleDbCommand(strsql9, objConnection)
            READERCAMPOB10 = ADO4444.ExecuteScalar()
        Else
            MsgBox("La Ricevuta Fiscale sarà emessa con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)

            ' The boxes themselves get doubled apostrophes so their text can go straight into the
            ' UPDATE. The restore below undoes this, but an error before it is reached leaves the
            ' doubled text on screen, because L0 does not restore it.
            ComboBox1.Text = ComboBox1.Text.Replace("'", "''")
            TextBox8.Text = TextBox8.Text.Replace("'", "''")
            TextBox3.Text = TextBox3.Text.Replace("'", "''")
            TextBox4.Text = TextBox4.Text.Replace("'", "''")
            TextBox5.Text = TextBox5.Text.Replace("'", "''")
            TextBox6.Text = TextBox6.Text.Replace("'", "''")
            TextBox7.Text = TextBox7.Text.Replace("'", "''")
            TextBox9.Text = TextBox9.Text.Replace("'", "''")
            TextBox20.Text = TextBox20.Text.Replace("'", "''")
            TextBox19.Text = TextBox19.Text.Replace("'", "''")
            TextBox21.Text = TextBox21.Text.Replace("'", "''")
            TextBox22.Text = TextBox22.Text.Replace("'", "''")
            TextBox18.Text = TextBox18.Text.Replace("'", "''")

            ' TextBox20, TextBox19 and TextBox21 fill RagSociale, Cognome and Nome. TextBox4,
            ' TextBox5, TextBox7 and TextBox3 fill the address, and TextBox8, TextBox9, TextBox22
            ' and TextBox18 fill the tax and place fields.
            DESTINATARIO = TextBox20.Text
            COGNOME = TextBox19.Text
            NOME = TextBox21.Text
            INDIRIZZO = TextBox4.Text
            NUMERO = TextBox5.Text
            CAP = TextBox7.Text
            LOCALITA = TextBox3.Text
            PIVA = TextBox8.Text
            CODICEFISCALE = TextBox9.Text
            COMUNE = TextBox22.Text
            NAZIONE = TextBox18.Text

            Dim intestazione As Object = ""
            If RadioButton1.Checked = True Then
                intestazione = "R"
            Else
                intestazione = "CN"
            End If
            strsql9 = "UPDATE ClienteRicevutaFiscale SET RagSociale='" & DESTINATARIO & "',Cognome='" & COGNOME & "',Nome='" & NOME & "',Via='" & INDIRIZZO & "',N='" & NUMERO & "',CAP='" & CAP & "',Città='" & LOCALITA & "',Piva='" & PIVA & "',CF='" & CODICEFISCALE & "',Stato='" & NAZIONE & "',Provincia='" & COMUNE & "',Intestazione='" & intestazione & "' WHERE Fattura=" & FATTURA & ""
            Dim ADO4444 As OleDbCommand
            ADO4444 = New OleDbCommand(strsql9, objConnection)
            READERCAMPOB10 = ADO4444.ExecuteScalar()

            ' Halves the apostrophes again, so "l''ora" shows as "l'ora" once more.
            ComboBox1.Text = ComboBox1.Text.Replace("''", "'")
            TextBox8.Text = TextBox8.Text.Replace("''", "'")
            TextBox3.Text = TextBox3.Text.Replace("''", "'")
            TextBox4.Text = TextBox4.Text.Replace("''", "'")
            TextBox5.Text = TextBox5.Text.Replace("''", "'")
            TextBox6.Text = TextBox6.Text.Replace("''", "'")
            TextBox7.Text = TextBox7.Text.Replace("''", "'")
            TextBox9.Text = TextBox9.Text.Replace("''", "'")
            TextBox20.Text = TextBox20.Text.Replace("''", "'")
            TextBox19.Text = TextBox19.Text.Replace("''", "'")
            TextBox21.Text = TextBox21.Text.Replace("''", "'")
            TextBox22.Text = TextBox22.Text.Replace("''", "'")
            TextBox18.Text = TextBox18.Text.Replace("''", "'")
        End If
        'CANCELLA TUTTI I CONTENUTI DI UNA PRECEDENTE FATTURA
        strsql9 = "DELETE FROM ContenutoRicevutaFiscale WHERE Fattura=" & FATTURA & ""
        ' Every old line is deleted before the grid is written, so saving the same receipt twice
        ' does not duplicate its lines.
        Dim C As OleDbCommand
        C = New OleDbCommand(strsql9, objConnection)
        DST3 = C.ExecuteScalar()

        ' Each grid row becomes one ContenutoRicevutaFiscale row; an empty grid leaves the receipt
        ' with no lines.
        For v = 0 To DataGridView1.RowCount - 1
            'ASSEGNAZIONE DELLE GRIGLIE

            DST2 = DataGridView1.Rows(v).Cells(3).Value
            note2 = DataGridView1.Rows(v).Cells(0).Value
            UNITA = DataGridView1.Rows(v).Cells(1).Value
            STRRIGA = DataGridView1.Rows(v).Cells(2).Value
            STR9 = DataGridView1.Rows(v).Cells(4).Value
            STR15 = DataGridView1.Rows(v).Cells(9).Value
            PREZZO12 = DataGridView1.Rows(v).Cells(6).Value
            note1 = DataGridView1.Rows(v).Cells(7).Value
            ALIQUOTAIVA = DataGridView1.Rows(v).Cells(2).Value

            ' Cell 6 is divided by 100, converted with the current culture, and sent as text. For
            ' example a cell holding 2200 gives 22 and is sent as "22".
            qta = DataGridView1.Rows(v).Cells(6).Value / 100
            'INSERISCE DATI NELLA TABELLA CONTENUTO
            strsql9 = "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (?,?,?,?,?,?,?,?,?)"
            READERNCONDENTJ = New OleDbCommand(strsql9, objConnection)
            READERNCONDENTJ.Parameters.AddWithValue("?", FATTURA)
            ' An empty cell is sent as an empty string rather than Nothing.
            READERNCONDENTJ.Parameters.AddWithValue("?", If(DST2, ""))
            READERNCONDENTJ.Parameters.AddWithValue("?", If(note2, ""))
            READERNCONDENTJ.Parameters.AddWithValue("?", If(UNITA, ""))
            READERNCONDENTJ.Parameters.AddWithValue("?", If(STR9, ""))
            READERNCONDENTJ.Parameters.AddWithValue("?", CStr(qta))
            READERNCONDENTJ.Parameters.AddWithValue("?", If(note1, ""))
            READERNCONDENTJ.Parameters.AddWithValue("?", If(ALIQUOTAIVA, ""))
            READERNCONDENTJ.Parameters.AddWithValue("?", If(STR15, ""))
            ADO3rg = READERNCONDENTJ.ExecuteScalar()

        Next

        ' Table01 keys its rows on the receipt ID as text in CampoA7. If rows already exist,
        ' CampoA8 is updated in all of them; otherwise one row is inserted with TextBox23's text.
        strsql9 = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & FATTURA & "'"
        if5 = New OleDbCommand(strsql9, objConnection)
        Dim if33 As OleDbDataReader
        if33 = if5.ExecuteReader()
        if33.Read()
        Dim FDT As Integer = if33(0)
        if33.Close()
        If FDT > 0 Then
            Dim campoA8A As String
            'condenti A8 aggiorna
            campoA8A = TextBox23.Text
            campoA8A = campoA8A.Replace("'", "''")

            strsql9 = "UPDATE Table01 SET CampoA8='" & campoA8A & "' WHERE CampoA7='" & FATTURA & "'"
            CommandSQL32 = New OleDbCommand(strsql9, objConnection)
            READERCONDENTJUI = CommandSQL32.ExecuteScalar()
            'condenti A8 aggiorna fino a qui
        Else

            Dim ROT3 As String
            'condenti A8 inserisce
            ROT3 = TextBox23.Text
            ROT3 = ROT3.ToString.Replace("'", "''")
            strsql9 = "INSERT INTO Table01 (CampoA7,CampoA8) VALUES ('" & FATTURA & "','" & ROT3 & "')"

            PRE33 = New OleDbCommand(strsql9, objConnection)
            READERCONDENTJNO = PRE33.ExecuteScalar()
            'condenti A8 inserisce fino a qui
        End If

        '* Aggiorna la condizione Pagamento componente 3 rigo
        If ComboBox6.Visible = True Then
            Dim Modpag As String
            Dim pag3 As String
            Modpag = ""
            pag3 = ""
            'condenti A1 aggiorna
            Modpag = ComboBox6.Text.Replace("'", "''")
            pag3 = TextBox13.Text.Replace("'", "''")

            strsql9 = "UPDATE Table03RF SET CampoA1='" & Modpag & "', Note1='" & pag3 & "' WHERE CODICE='" & FATTURA & "'"
            Dim condentiAO As OleDbCommand
            Dim rignoo As OleDbDataAdapter
            condentiAO = New OleDbCommand(strsql9, objConnection)
            rignoo = condentiAO.ExecuteScalar()

        Else
            Dim Modpag As String
            Dim pr_tr2 As String
            'condenti A1 aggiorna
            Modpag = ""
            pr_tr2 = ""
            strsql9 = "UPDATE Table03RF SET CampoA1='" & Modpag & "', Note1='" & pr_tr2 & "' WHERE CODICE='" & FATTURA & "'"
            Dim CommandSQL567 As OleDbCommand
            Dim ADO567rg As OleDbDataAdapter
            CommandSQL567 = New OleDbCommand(strsql9, objConnection)
            ADO567rg = CommandSQL567.ExecuteScalar()
            'condenti A1 aggiorna fino a qui
        End If

        'AGGIORNA OPERAZIONI
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim NOTA999 As String = Principale.TextBox6.Text
        NOTA999 = NOTA999.Replace("'", "''")
        ' The time is written without zero padding, so 9:05 is stored as "9:5". The user stored
        ' with the entry is the text in Principale.TextBox6, with its apostrophes doubled.
        strsql9 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Modificata la Ricevuta Fiscale N°" & ComboBox7.Text & " del " & ComboBox1.Text & "','" & NOTA999 & "');"
        Dim comande1 As OleDbCommand
        Dim ADO01 As OleDbDataAdapter
        comande1 = New OleDbCommand(strsql9, objConnection)
        ADO01 = comande1.ExecuteScalar()
        'CODICE PER CHIUDERE LA CONNESSIONE
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ADO1.Close()

' L0 is also reached by falling through after a successful run. Err.Number is then 0, so only the
' close runs and nothing is logged.
L0:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            'SCRITTURA DELL'ERRORE SU FILE DI TESTO
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Path As String
            Path = Application.StartupPath & "\Error.log"
            File.AppendAllText(Path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Only digits, backspace (8) and the comma (44) are kept. This filters keystrokes only, so
    ''' text pasted into the box is not checked.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        'VALIDAZIONE DEL TEXT BOX
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Typing is dropped, so the year can only be picked from the list.
    ''' </summary>
    Private Sub ComboBox1_KeyPress1(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        'VALIDAZIONE DEL TEXT BOX
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        'VALIDAZIONE DEL TEXT BOX
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Picking a real year enables and refills the month list and clears and disables the receipt
    ''' number. It then calls cancellafattura, so a month and a number must be chosen again.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged 'ANNO FATTURAZIONE
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Counts the distinct months for the year first, then reads exactly that many rows into
    ''' ComboBox9. The year goes into the SQL unquoted, and no ORDER BY is given, so months appear
    ''' in the order the provider returns them.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo L0
        Dim COMM1 As OleDbCommand
        COMM1 = New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        COMM1.Connection = objConnection
        Dim strsql9 As String
        Dim COM2 As OleDbCommand
        Dim ADO1 As OleDbDataReader
        strsql9 = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=" & ComboBox1.Text & ")"
        COM2 = New OleDbCommand(strsql9, objConnection)
        ADO1 = COM2.ExecuteReader
        ADO1.Read()
        Dim OBJ As Integer
        OBJ = ADO1(0)
        ADO1.Close()
        ComboBox9.Items.Clear()

        ' When the year has no months, the list stays empty, shows a message text in place of a
        ' choice and is disabled.
        If OBJ <> 0 Then
            strsql9 = "SELECT Mese FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=" & ComboBox1.Text & ")"
            Dim COM As OleDbCommand
            COM = New OleDbCommand(strsql9, objConnection)
            Dim adoReader As OleDbDataReader
            adoReader = COM.ExecuteReader()
            Dim i As Integer
            For i = 0 To OBJ - 1
                adoReader.Read()
                ComboBox9.Items.Add(adoReader(0))
            Next
            adoReader.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna Ricevuta Fiscale"
            ComboBox9.Enabled = False
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' On success control also falls through here, and Err.Number is 0, so nothing is logged.
L0:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            'SCRITTURA DELL'ERRORE SU FILE DI TESTO
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Path As String
            Path = Application.StartupPath & "\Error.log"
            File.AppendAllText(Path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder so new digits are not appended to it; TextBox16 and TextBox17
    ''' do the same.
    ''' </summary>
    Private Sub TextBox15_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        Else
        End If
    End Sub
    Private Sub TextBox16_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        Else
        End If
    End Sub
    Private Sub TextBox17_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        Else
        End If
    End Sub


End Class
