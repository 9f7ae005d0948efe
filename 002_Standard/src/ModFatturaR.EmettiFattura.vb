' Re-saves an existing invoice record in FattureR (one with an empty Numerazione) from the form's
' fields, and fills the month picker for a chosen year. emettifattura finds the invoice ID from
' the number and year combos. It then rewrites the header row, the issuer block from the
' DatiFatture profile, and the counterparty block from a Fornitori row or the visible text boxes.
' It also replaces every content line with the rows of DataGridView1 and logs the change in
' Operazioni. Every statement runs on the shared objConnection, which each routine opens if closed
' and closes before leaving. Picking a year runs riempimesi, which lists in ComboBox9 the distinct
' months that hold such invoices; the key handlers limit what can be typed into the amount and
' year fields.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GIORNO, MESER and ANNOR are written by emettifattura into the Giorno, Mese and Anno columns
    ''' of FattureR; of the three, only GIORNO is reassigned in this file, from TextBox1.
    ''' </summary>
    Dim GIORNO As Integer
    Dim MESER As Integer
    Dim ANNOR As Integer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Statements run one after another with no transaction, so if a later step fails and jumps to
    ''' errore, the updates and deletes already executed stay in the database.
    ''' </summary>
    Private Sub emettifattura()
        On Error GoTo errore
        'Prima parte, intestazione
        Dim ALIQUOTA As Double
        Dim CMD As OleDbCommand
        Dim CMD1 As OleDbCommand
        Dim FATT2 As OleDbCommand
        Dim CMD2 As OleDbCommand
        Dim REAL2 As OleDbDataReader
        Dim REAL2A As OleDbDataReader
        Dim NB As String = ""
        Dim CO As String = ""
        Dim NO As String = ""
        Dim NI As String = ""
        Dim NVIA As String = ""
        Dim NN As String = ""
        Dim NC As String = ""
        Dim PI As String = ""
        Dim NS As String = ""
        Dim NTS As String = ""
        Dim NR As String = ""
        Dim NP As String = ""
        Dim CF As String = ""
        Dim OPS As String
        Dim REAL0 As OleDbDataReader
        Dim REAL1 As OleDbDataReader
        Dim DAP As OleDbDataAdapter
        Dim GIORNOATTUALES As Integer
        Dim MESEATTUALES As Integer
        Dim ANNOATTUALES As Integer
        Dim F2 As String
        Dim F1 As String
        Dim F2AL As String
        Dim CMD8 As OleDbCommand
        Dim DAP8 As OleDbDataAdapter
        Dim F8 As String
        Dim CMD28 As OleDbCommand
        Dim DAP28 As OleDbDataAdapter
        Dim F28 As String
        Dim F4 As String
        Dim DAP2 As OleDbDataAdapter
        Dim TV As String
        'Seconda parte, corpo, ripetuta
        Dim DESCRIZIONE As String
        Dim UNITAMISURA As String
        Dim QUANTITA As String
        Dim PREZZO As String
        Dim IVA As String
        Dim SCONTO As String
        Dim STR As String
        Dim TIPOVOCE As String
        Dim Registrazio As String
        Dim objRequestommand As OleDbCommand = New OleDbCommand()

        ' Opened only when closed, so the routine works whether or not a caller already left the
        ' connection open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objRequestommand.Connection = objConnection

        Dim CMF As OleDbCommand
        Dim RF As OleDbDataReader
        Dim IDF As Integer
        'gestione contatore fatture
        Dim DAT0 As Date = Date.Now.Date
        GIORNOATTUALES = DAT0.Day
        MESEATTUALES = DAT0.Month
        ANNOATTUALES = DAT0.Year
        ' The invoice is identified by number (ComboBox7) and year (ComboBox1) among rows with an
        ' empty Numerazione; if no row matches, reading RF(0) raises and control jumps to errore
        ' before anything is written.
        F2AL = "SELECT ID FROM FattureR WHERE Numero=? AND Anno=? AND Numerazione=''"
        CMF = New OleDbCommand(F2AL, objConnection)
        CMF.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        CMF.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        RF = CMF.ExecuteReader
        RF.Read()
        IDF = RF(0)
        RF.Close()

        ' An empty TextBox1 leaves GIORNO at its previous value; non-numeric text fails the
        ' implicit conversion and jumps to errore.
        If TextBox1.Text <> "" Then
            GIORNO = TextBox1.Text
        End If


        ' OleDb binds "?" parameters by position, not by name, so the AddWithValue calls below
        ' must follow the order of the columns in the SQL text. ST, SIN and SIM come from CDbl of
        ' TextBox15 to TextBox17, which is parsed using the current culture.
        F4 = "UPDATE FattureR SET Numero=?,NumeroRBis=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=?"
        CMD = New OleDbCommand(F4, objConnection)
        CMD.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        CMD.Parameters.AddWithValue("?", TextBox24.Text)
        CMD.Parameters.AddWithValue("?", GIORNO)
        CMD.Parameters.AddWithValue("?", MESER)
        CMD.Parameters.AddWithValue("?", ANNOR)
        CMD.Parameters.AddWithValue("?", ComboBox4.Text)
        CMD.Parameters.AddWithValue("?", CDbl(TextBox15.Text))
        CMD.Parameters.AddWithValue("?", CDbl(TextBox16.Text))
        CMD.Parameters.AddWithValue("?", CDbl(TextBox17.Text))
        CMD.Parameters.AddWithValue("?", IDF)

        DAP = CMD.ExecuteScalar

        F1 = "SELECT count(*) FROM DatiFatture"
        CMD1 = New OleDbCommand(F1, objConnection)
        REAL0 = CMD1.ExecuteReader
        REAL0.Read()

        Dim numerodati = REAL0(0)
        REAL0.Close()

        ' The issuer fields are loaded only when DatiFatture holds exactly one row; with zero or
        ' several rows NO through NP stay empty strings and the header update below blanks those
        ' columns.
        If numerodati = 1 Then

            'se esiste già il profilo "primissimo inserimento" lo prendo
            F1 = "SELECT * FROM DatiFatture"
            CMD1 = New OleDbCommand(F1, objConnection)
            REAL1 = CMD1.ExecuteReader
            REAL1.Read()
            NO = REAL1(1).ToString
            NI = REAL1(2).ToString
            NVIA = REAL1(3).ToString
            NN = REAL1(4).ToString
            NC = REAL1(5).ToString
            PI = REAL1(6).ToString
            NS = REAL1(7).ToString
            NTS = REAL1(8).ToString
            NR = REAL1(9).ToString
            NP = REAL1(10).ToString
            REAL1.Close()

        End If

        'aggiorno intestazione fattura
        F28 = "UPDATE IntestazioneFatturaR SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=? WHERE Fattura=?"
        CMD28 = New OleDbCommand(F28, objConnection)
        CMD28.Parameters.AddWithValue("?", NO)
        CMD28.Parameters.AddWithValue("?", NI)
        CMD28.Parameters.AddWithValue("?", NVIA)
        CMD28.Parameters.AddWithValue("?", NN)
        CMD28.Parameters.AddWithValue("?", NC)
        CMD28.Parameters.AddWithValue("?", PI)
        CMD28.Parameters.AddWithValue("?", NS)
        CMD28.Parameters.AddWithValue("?", NTS)
        CMD28.Parameters.AddWithValue("?", NR)
        CMD28.Parameters.AddWithValue("?", NP)
        CMD28.Parameters.AddWithValue("?", IDF)
        DAP28 = CMD28.ExecuteScalar

        ' The supplier ID is taken from CLIENTE at ComboBox8's selected index and concatenated
        ' straight into the SQL text. REAL2 stays open until the end of the routine.
        F1 = "SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        CMD2 = New OleDbCommand(F1, objConnection)
        REAL2 = CMD2.ExecuteReader
        REAL2.Read()

        ' The stored supplier data is used only when exactly one Fornitori row matches and
        ' CheckBox2 is ticked; in every other case the Else branch takes the values shown in the
        ' text boxes.
        If REAL2(0) = 1 And CheckBox2.Checked = True Then

            ' Fields are read by column index, so NO, NI, NVIA and the others are overwritten here
            ' with supplier data after the issuer header has already been saved.
            F1 = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
            CMD2 = New OleDbCommand(F1, objConnection)
            REAL2A = CMD2.ExecuteReader
            REAL2A.Read()
            NB = REAL2A(1).ToString
            CO = REAL2A(2).ToString
            NO = REAL2A(3).ToString
            NI = REAL2A(8).ToString
            NVIA = REAL2A(9).ToString
            NN = REAL2A(10).ToString
            NC = REAL2A(7).ToString
            NS = REAL2A(17).ToString
            NTS = REAL2A(4).ToString
            CF = REAL2A(31).ToString
            PI = REAL2A(11).ToString
            REAL2A.Close()

            OPS = ""

            ' Intestazione gets "R" when RadioButton1 is selected and "CN" otherwise.
            If RadioButton1.Checked = True Then
                OPS = "R"
            Else
                OPS = "CN"
            End If

            F1 = "UPDATE ClienteFatturaR SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=?,Intestazione=? WHERE Fattura=?"
            CMD2 = New OleDbCommand(F1, objConnection)
            CMD2.Parameters.AddWithValue("?", NB)
            CMD2.Parameters.AddWithValue("?", CO)
            CMD2.Parameters.AddWithValue("?", NO)
            CMD2.Parameters.AddWithValue("?", NI)
            CMD2.Parameters.AddWithValue("?", NVIA)
            CMD2.Parameters.AddWithValue("?", NN)
            CMD2.Parameters.AddWithValue("?", NC)
            CMD2.Parameters.AddWithValue("?", NS)
            CMD2.Parameters.AddWithValue("?", NTS)
            CMD2.Parameters.AddWithValue("?", PI)
            CMD2.Parameters.AddWithValue("?", CF)
            CMD2.Parameters.AddWithValue("?", OPS)
            CMD2.Parameters.AddWithValue("?", IDF)
            DAP2 = CMD2.ExecuteScalar

        Else 'Se il destinatario non c'è aggiorno il tutto a mano
            ' The user is warned, then the same ClienteFatturaR update runs with the text-box
            ' values, in the same positional order as the branch above.
            MsgBox("La fattura sarà registrata con i dati visualizzati del destinatario.", MsgBoxStyle.Exclamation)

            NB = TextBox20.Text
            CO = TextBox19.Text
            NO = TextBox21.Text
            NI = TextBox4.Text
            NVIA = TextBox5.Text
            NN = TextBox7.Text
            NC = TextBox3.Text
            NS = TextBox8.Text
            NTS = TextBox9.Text
            CF = TextBox22.Text
            PI = TextBox18.Text
            OPS = ""

            If RadioButton1.Checked = True Then
                OPS = "R"
            Else
                OPS = "CN"
            End If

            F1 = "UPDATE ClienteFatturaR SET RagSociale=?,Cognome=?,Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Provincia=?,Intestazione=? WHERE Fattura=?"
            CMD2 = New OleDbCommand(F1, objConnection)
            CMD2.Parameters.AddWithValue("?", NB)
            CMD2.Parameters.AddWithValue("?", CO)
            CMD2.Parameters.AddWithValue("?", NO)
            CMD2.Parameters.AddWithValue("?", NI)
            CMD2.Parameters.AddWithValue("?", NVIA)
            CMD2.Parameters.AddWithValue("?", NN)
            CMD2.Parameters.AddWithValue("?", NC)
            CMD2.Parameters.AddWithValue("?", NS)
            CMD2.Parameters.AddWithValue("?", NTS)
            CMD2.Parameters.AddWithValue("?", PI)
            CMD2.Parameters.AddWithValue("?", CF)
            CMD2.Parameters.AddWithValue("?", OPS)
            CMD2.Parameters.AddWithValue("?", IDF)
            DAP2 = CMD2.ExecuteScalar

        End If

        'Ora cancello il contenuto
        F1 = "DELETE FROM ContenutoFatturaR WHERE Fattura=" & IDF & ""
        CMD8 = New OleDbCommand(F1, objConnection)
        DAP8 = CMD8.ExecuteScalar

        '********************************************************************************************************
        ' EMETTO IL CONTENUTO DELLA FATTURA
        'Continua 3
        For NM = 0 To DataGridView1.RowCount - 1 'primo ciclo for

            DESCRIZIONE = DataGridView1.Rows(NM).Cells(3).Value
            STR = DataGridView1.Rows(NM).Cells(0).Value
            UNITAMISURA = DataGridView1.Rows(NM).Cells(1).Value
            TIPOVOCE = DataGridView1.Rows(NM).Cells(2).Value
            QUANTITA = DataGridView1.Rows(NM).Cells(4).Value
            IVA = DataGridView1.Rows(NM).Cells(9).Value
            PREZZO = DataGridView1.Rows(NM).Cells(6).Value
            SCONTO = DataGridView1.Rows(NM).Cells(7).Value
            TV = DataGridView1.Rows(NM).Cells(2).Value
            ' The value in cell 6 is divided by 100, so 22 becomes 0.22. CStr then formats it with
            ' the current culture's decimal separator before it is stored in AliquotaIVA.
            ALIQUOTA = DataGridView1.Rows(NM).Cells(6).Value / 100
            ' Values are bound by position: Un gets cell 0, Quantità cell 1, PrezzoUni cell 4,
            ' Sconto cell 7, CODICE cell 2 and Prez3 cell 9, matching the order of the
            ' AddWithValue calls.
            F8 = "INSERT INTO ContenutoFatturaR (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (?,?,?,?,?,?,?,?,?)"
            CMD8 = New OleDbCommand(F8, objConnection)
            CMD8.Parameters.AddWithValue("?", IDF)
            ' If(x, "") replaces a Nothing cell value with an empty string.
            CMD8.Parameters.AddWithValue("?", If(DESCRIZIONE, ""))
            CMD8.Parameters.AddWithValue("?", If(STR, ""))
            CMD8.Parameters.AddWithValue("?", If(UNITAMISURA, ""))
            CMD8.Parameters.AddWithValue("?", If(QUANTITA, ""))
            CMD8.Parameters.AddWithValue("?", CStr(ALIQUOTA))
            CMD8.Parameters.AddWithValue("?", If(SCONTO, ""))
            CMD8.Parameters.AddWithValue("?", If(TV, ""))
            CMD8.Parameters.AddWithValue("?", If(IVA, ""))
            DAP8 = CMD8.ExecuteScalar
        Next 'primo ciclo for

        ' The connection is still open at this point on the normal path, so this check only
        ' reopens it if something closed it.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The user written into the log entry is whatever Principale.TextBox6 currently shows.
        Registrazio = Principale.TextBox6.Text

        F2 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        FATT2 = New OleDbCommand(F2, objConnection)
        FATT2.Parameters.AddWithValue("?", CStr(Now.Date))
        ' Hour and minute are concatenated without padding, so 9:05 is stored as "9:5".
        FATT2.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
        FATT2.Parameters.AddWithValue("?", "Modificata la Fattura (R) N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        FATT2.Parameters.AddWithValue("?", Registrazio)

        DAP = FATT2.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        REAL2.Close()

' The normal path has no Exit Sub and also falls through to this label; Err.Number is then zero,
' so only the connection close runs.
errore:
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' A non-zero error shows a message box and appends a line with the date, time, error
        ' number, Erl and description to Error.log in the application's startup folder.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            Dim logFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(logFile, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & System.DateTime.Now.Minute & " - " & "Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err().Description & vbCrLf)
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        ' Only digits, backspace (code 8) and comma (code 44) get through; nothing limits the
        ' number of commas, and text that CDbl cannot read makes emettifattura jump to its error
        ' handler.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If

    End Sub

    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        ' Clicking a field that still shows the "0,00" placeholder clears it so the user can type
        ' straight away.
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub

    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If

    End Sub

    Private Sub TextBox16_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then

            e.Handled = True
        End If

    End Sub

    Private Sub TextBox17_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    Private Sub ComboBox1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Blocking every keystroke means the year can change only by picking from the list, so its
        ' text always comes from the list items.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' The "Selezionare" prompt is skipped. ComboBox9 is enabled before riempimesi runs, which
        ' disables it again when the year has no invoices, so the call order decides its final
        ' state. ComboBox7 is cleared and locked until a month is chosen.
        If ComboBox1.Text <> "Selezionare" Then
            ComboBox9.Enabled = True
            riempimesi()
            ComboBox7.Enabled = False
            ComboBox7.Text = ""
            cancellafattura()
        End If
    End Sub

    Private Sub riempimesi()
        ' Any error jumps to errore, which closes the reader and the connection before logging.
        On Error GoTo errore
        Dim Contat5 As Integer
        Dim objRequestommand As OleDbCommand = New OleDbCommand()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objRequestommand.Connection = objConnection
        Dim sqr As String = Nothing
        ' The distinct months are counted first so that the loop below knows exactly how many rows
        ' to read. CInt of a year that is not numeric raises and jumps to errore.
        sqr = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=? AND Numerazione='')"
        Dim Cmsqr As OleDbCommand = New OleDbCommand(sqr, objConnection)
        Cmsqr.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        Dim Rsqr As OleDbDataReader
        Rsqr = Cmsqr.ExecuteReader
        Rsqr.Read()
        Contat5 = Rsqr(0)
        Rsqr.Close()
        ' Items are cleared in both branches, so months from a previously selected year never
        ' remain in the list.
        ComboBox9.Items.Clear()
        If Contat5 <> 0 Then
            ' With no ORDER BY, the months appear in whatever order the database returns them.
            sqr = "SELECT Mese FROM (SELECT DISTINCT Mese FROM FattureR WHERE Anno=? AND Numerazione='')"
            Cmsqr = New OleDbCommand(sqr, objConnection)
            Cmsqr.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            Rsqr = Cmsqr.ExecuteReader
            For a = 0 To Contat5 - 1
                Rsqr.Read()
                ComboBox9.Items.Add(Rsqr(0))

            Next a
            Rsqr.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' When there are no matching invoices, the combo shows a message and is disabled so no
            ' month can be picked.
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Exit Sub keeps the normal path out of the error block; the block's Rsqr check covers an
        ' error raised before any reader was created.
        Exit Sub
errore:
        If Rsqr IsNot Nothing AndAlso Not Rsqr.IsClosed Then Rsqr.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            Dim logFile As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(logFile, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & System.DateTime.Now.Minute & " - " & "Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err().Description & vbCrLf)
        End If
    End Sub

End Class
