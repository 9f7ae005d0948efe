' Lets the user pick a saved order by year, then month, then number, and rewrites that order's
' stored data from the form. Picking a year fills the month list, picking a month fills the number
' list, and picking a number loads the order through caricadatifattura. emettifattura then finds
' the order's ID from its number and year and updates Ordinazioni. Under that ID as Fattura it
' rewrites IntestazioneOrdinazione, ClienteOrdinazione and ContenutoOrdinazione, and it adds a
' line to Operazioni. Every database method opens and closes the form's shared objConnection
' itself. Each one routes errors through an On Error handler that shows a message and appends to
' Error.log.
Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms


Partial Public Class VisualOrdinazione
    Inherits System.Windows.Forms.Form


#Region "EMMISSIONE FATTURA"

    ''' <summary>
    ''' Saves the order on screen over its stored copy. The connection is opened at the start
    ''' without a state check, so it must be closed on entry; an already open connection raises an
    ''' error that jumps to Err_Form. Later steps depend on structCodFat, so a failure in the ID
    ''' lookup skips every write after it.
    ''' </summary>
    Private Sub emettifattura()
        'GESTIONE DEGLI ERRORI
        On Error GoTo Err_Form

        Dim sqlupdateOrdine As String
        Dim comandoupdateOrdine As OleDbCommand
        Dim adpupdateOrdine As OleDbDataAdapter
        ' Holds the ID of the Ordinazioni row being edited. Every later update, delete and insert
        ' uses it as the Fattura key.
        Dim structCodFat As Integer

        Dim comando2 As OleDbCommand = New OleDbCommand()
        'APERTURA CONNESSIONE
        objConnection.Open()
        comando2.Connection = objConnection

        'REPERIMENTO DATI

        'Dati della fattura attuale

        Dim ragiornoord As Integer
        Dim ramesord As Integer
        Dim raannoord As Integer
        Dim data As Date
        Dim sqlnumord As String
        Dim comandonumordine As OleDbCommand
        Dim readnumord As OleDbDataReader
        data = CStr(Date.Now.Date)
        ragiornoord = data.Day
        ramesord = data.Month
        raannoord = data.Year


        ' The order is found by number (ComboBox7) and year (ComboBox1). Text that CInt can't
        ' convert, such as "Selezionare", raises a conversion error. If no row matches, Read
        ' returns False and reading column 0 fails; both cases go to Err_Form.
        sqlnumord = "SELECT ID FROM Ordinazioni WHERE Numero=" & CInt(ComboBox7.Text) & " AND Anno=" & CInt(ComboBox1.Text) & ""
        comandonumordine = New OleDbCommand(sqlnumord, objConnection)
        readnumord = comandonumordine.ExecuteReader()
        readnumord.Read()

        structCodFat = CInt(readnumord(0))
        readnumord.Close()


        ' OleDb binds "?" placeholders by position, not by name, so the AddWithValue calls below
        ' must follow the SET list order exactly, with the ID last for the WHERE.
        sqlupdateOrdine = "UPDATE Ordinazioni SET Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=?"
        comandoupdateOrdine = New OleDbCommand(sqlupdateOrdine, objConnection)
        comandoupdateOrdine.Parameters.AddWithValue("?", ComboBox7.Text)
        ' The day comes from GIORNO, the month from ComboBox9 and the year from ComboBox1, all in
        ' that positional order.
        comandoupdateOrdine.Parameters.AddWithValue("?", GIORNO)
        comandoupdateOrdine.Parameters.AddWithValue("?", ComboBox9.Text)
        comandoupdateOrdine.Parameters.AddWithValue("?", ComboBox1.Text)
        comandoupdateOrdine.Parameters.AddWithValue("?", ComboBox4.Text)
        comandoupdateOrdine.Parameters.AddWithValue("?", TextBox15.Text)
        comandoupdateOrdine.Parameters.AddWithValue("?", TextBox16.Text)
        comandoupdateOrdine.Parameters.AddWithValue("?", TextBox17.Text)
        comandoupdateOrdine.Parameters.AddWithValue("?", structCodFat)
        adpupdateOrdine = comandoupdateOrdine.ExecuteScalar()


        'Dati dell'Intestazione
        Dim sql3 As String
        Dim comando4 As OleDbCommand
        Dim reader As OleDbDataReader
        ' Only the first row of DatiOrdinazione is read. Columns 1 to 10 are taken by position and
        ' column 0 is skipped, so the table's column order must not change.
        sql3 = "SELECT * FROM DatiOrdinazione"
        comando4 = New OleDbCommand(sql3, objConnection)
        reader = comando4.ExecuteReader()
        reader.Read()

        Dim rinome As String
        Dim riviae As String
        Dim rinciv As String
        Dim ricap As String
        Dim ricitta As String
        Dim ristato As String
        Dim ripiva As String
        Dim ricfis As String
        Dim riprovincia As String
        Dim rilogo As String


        rinome = reader(1).ToString
        riviae = reader(2).ToString
        rinciv = reader(3).ToString
        ricap = reader(4).ToString
        ricitta = reader(5).ToString
        ristato = reader(6).ToString
        ripiva = reader(7).ToString
        ricfis = reader(8).ToString
        riprovincia = reader(9).ToString
        rilogo = reader(10).ToString


        reader.Close()


        'aggiorno i dati dell'intestazione

        Dim sqlupdatetes As String
        Dim comandoupdatetes As OleDbCommand
        Dim adpupdatetes As OleDbDataAdapter

        ' Copies the current header data into the order's own header row, so the order keeps the
        ' values it had when it was saved. Reg receives the value read from column 9.
        sqlupdatetes = "UPDATE IntestazioneOrdinazione SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=? WHERE Fattura=?"
        comandoupdatetes = New OleDbCommand(sqlupdatetes, objConnection)
        comandoupdatetes.Parameters.AddWithValue("?", rinome)
        comandoupdatetes.Parameters.AddWithValue("?", riviae)
        comandoupdatetes.Parameters.AddWithValue("?", rinciv)
        comandoupdatetes.Parameters.AddWithValue("?", ricap)
        comandoupdatetes.Parameters.AddWithValue("?", ricitta)
        comandoupdatetes.Parameters.AddWithValue("?", ristato)
        comandoupdatetes.Parameters.AddWithValue("?", ripiva)
        comandoupdatetes.Parameters.AddWithValue("?", ricfis)
        comandoupdatetes.Parameters.AddWithValue("?", riprovincia)
        comandoupdatetes.Parameters.AddWithValue("?", rilogo)
        comandoupdatetes.Parameters.AddWithValue("?", structCodFat)
        adpupdatetes = comandoupdatetes.ExecuteScalar()

        'Dati del Cliente

        'aggiorna cliente 

        'AGGIORNAMENTO DATABASE CLIENTI

        Dim verificaesistcliente As String
        Dim comandoesistcliente As OleDbCommand
        Dim readesistcliente As OleDbDataReader
        ' Counts the Fornitori rows whose ID is the value CLIENTE gives for ComboBox11's selected
        ' index. The ID is concatenated into the SQL text rather than bound as a parameter.
        verificaesistcliente = "SELECT count(*) FROM Fornitori WHERE ID=" & CLIENTE(ComboBox11.SelectedIndex) & ""
        comandoesistcliente = New OleDbCommand(verificaesistcliente, objConnection)
        readesistcliente = comandoesistcliente.ExecuteReader()
        readesistcliente.Read()

        ' Only a count of exactly 1 takes the branch that copies the client from the database. A
        ' count of 0, or any other count, shows the warning and uses the values typed in the form
        ' instead.
        If readesistcliente(0) = 1 Then

            Dim sqlestrainfocliente As String
            Dim comandoestrainfocliente As OleDbCommand
            Dim readerestrainfocliente As OleDbDataReader
            ' Fields are read by column position. Prov comes from column 31 and Stato from column
            ' 11, so these indexes are tied to the Fornitori column layout.
            sqlestrainfocliente = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox11.SelectedIndex) & ""
            comandoestrainfocliente = New OleDbCommand(sqlestrainfocliente, objConnection)
            readerestrainfocliente = comandoestrainfocliente.ExecuteReader()
            readerestrainfocliente.Read()


            Dim clnome As String
            Dim clin As String
            Dim clprot As String
            Dim clcit As String
            Dim clcap As String
            Dim clpiva As String
            Dim clcf As String
            Dim clpro As Object
            Dim clstato As String

            clnome = readerestrainfocliente(1).ToString
            clin = readerestrainfocliente(2).ToString
            clprot = readerestrainfocliente(3).ToString
            clcap = readerestrainfocliente(4).ToString
            clcit = readerestrainfocliente(5).ToString
            clpiva = readerestrainfocliente(6).ToString
            clcf = readerestrainfocliente(7).ToString
            clpro = readerestrainfocliente(31).ToString
            clstato = readerestrainfocliente(11).ToString
            readerestrainfocliente.Close()

            Dim intestazione As Object
            intestazione = ""

            ' The Intestazione code is "R" when RadioButton1 is checked and "CN" otherwise. Both
            ' branches below compute it the same way.
            If RadioButton1.Checked = True Then
                intestazione = "R"
            Else
                intestazione = "CN"
            End If



            'aggiorna cliente in base fattura 
            Dim sqlagclientebfat As String
            Dim comandoagclientebfat As OleDbCommand
            Dim adpagclientebfat As OleDbDataAdapter

            ' Stato is bound before Prov, matching the order of clstato and clpro in the calls
            ' below.
            sqlagclientebfat = "UPDATE ClienteOrdinazione SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=?  WHERE Fattura=?"
            comandoagclientebfat = New OleDbCommand(sqlagclientebfat, objConnection)
            comandoagclientebfat.Parameters.AddWithValue("?", clnome)
            comandoagclientebfat.Parameters.AddWithValue("?", clin)
            comandoagclientebfat.Parameters.AddWithValue("?", clprot)
            comandoagclientebfat.Parameters.AddWithValue("?", clcap)
            comandoagclientebfat.Parameters.AddWithValue("?", clcit)
            comandoagclientebfat.Parameters.AddWithValue("?", clpiva)
            comandoagclientebfat.Parameters.AddWithValue("?", clcf)
            comandoagclientebfat.Parameters.AddWithValue("?", clstato)
            comandoagclientebfat.Parameters.AddWithValue("?", clpro)
            comandoagclientebfat.Parameters.AddWithValue("?", intestazione)
            comandoagclientebfat.Parameters.AddWithValue("?", structCodFat)
            adpagclientebfat = comandoagclientebfat.ExecuteScalar()
        Else

            'gestione cliente

            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & Chr(13) & "L'ordinazione sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)

            Dim intestazione As Object
            intestazione = ""

            If RadioButton1.Checked = True Then
                intestazione = "R"
            Else
                intestazione = "CN"
            End If

            'aggiorna cliente in base fattura 
            Dim sqlagclientebfat2 As String
            Dim comandoagclientebfat2 As OleDbCommand
            Dim adpagclientebfat2 As OleDbDataAdapter

            ' Same statement as the other branch, but every value comes from the form's controls,
            ' added in the SET order with the order ID last.
            sqlagclientebfat2 = "UPDATE ClienteOrdinazione SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=? WHERE Fattura=?"
            comandoagclientebfat2 = New OleDbCommand(sqlagclientebfat2, objConnection)
            comandoagclientebfat2.Parameters.AddWithValue("?", ComboBox1.Text)
            comandoagclientebfat2.Parameters.AddWithValue("?", TextBox8.Text)
            comandoagclientebfat2.Parameters.AddWithValue("?", TextBox3.Text)
            comandoagclientebfat2.Parameters.AddWithValue("?", TextBox4.Text)
            comandoagclientebfat2.Parameters.AddWithValue("?", TextBox5.Text)
            comandoagclientebfat2.Parameters.AddWithValue("?", TextBox7.Text)
            comandoagclientebfat2.Parameters.AddWithValue("?", TextBox9.Text)
            comandoagclientebfat2.Parameters.AddWithValue("?", TextBox18.Text)
            comandoagclientebfat2.Parameters.AddWithValue("?", TextBox22.Text)
            comandoagclientebfat2.Parameters.AddWithValue("?", intestazione)
            comandoagclientebfat2.Parameters.AddWithValue("?", structCodFat)
            adpagclientebfat2 = comandoagclientebfat2.ExecuteScalar()

        End If

        'cancellazione vecchio contenuto dal dataBase
        Dim sqlcancellavecontenuto As String
        Dim comandocancellavecontenuto As OleDbCommand
        Dim adpcancellavecontenuto As OleDbDataAdapter
        ' Every existing content row of this order is deleted before the grid rows are inserted
        ' again. This makes the save a full replace: reversing the order, or skipping the delete,
        ' would leave the old lines alongside the new ones.
        sqlcancellavecontenuto = "DELETE FROM ContenutoOrdinazione WHERE Fattura=" & structCodFat & ""
        comandocancellavecontenuto = New OleDbCommand(sqlcancellavecontenuto, objConnection)
        adpcancellavecontenuto = comandocancellavecontenuto.ExecuteScalar()


        'Dati del contenuto fatture
        Dim Riga As Integer
        Dim sqlupdate As String
        Dim comandoupdate As OleDbCommand
        Dim adpupdate As OleDbDataAdapter
        Dim ridescriz As String
        Dim rigruppo As String
        Dim risottogruppo As String
        Dim ri_un As String
        Dim rq As String
        Dim riiva As String
        Dim risconto As String
        Dim iva As Double
        ' Each grid row becomes one ContenutoOrdinazione row. Cells are read by index: cell 3 goes
        ' to Descrizione, cell 0 to Un, cell 1 to Quantità, cell 4 to PrezzoUni, cell 6 sets the
        ' VAT rate and cell 7 goes to Sconto.
        For Riga = 0 To DataGridView1.RowCount - 1

            ridescriz = CStr(DataGridView1.Rows(Riga).Cells(3).Value)
            rigruppo = CStr(DataGridView1.Rows(Riga).Cells(0).Value)
            risottogruppo = CStr(DataGridView1.Rows(Riga).Cells(1).Value)
            ri_un = CStr(DataGridView1.Rows(Riga).Cells(2).Value)
            rq = CStr(DataGridView1.Rows(Riga).Cells(4).Value)
            riiva = CStr(DataGridView1.Rows(Riga).Cells(6).Value)
            risconto = CStr(DataGridView1.Rows(Riga).Cells(7).Value)

            ' Maps the VAT text to a fraction: "4" gives 0.04, "10" gives 0.1, "20" gives 0.2 and
            ' "Esente" gives 0. iva is declared outside the loop and is never reset. Any other
            ' text therefore keeps the previous row's rate, or 0 on the first row.
            If riiva = "4" Then
                iva = 0.04
            End If

            If riiva = "10" Then
                iva = 0.1
            End If
            If riiva = "20" Then
                iva = 0.2
            End If
            If riiva = "Esente" Then
                iva = 0.0
            End If

            sqlupdate = "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (?,?,?,?,?,?,?)"
            comandoupdate = New OleDbCommand(sqlupdate, objConnection)
            comandoupdate.Parameters.AddWithValue("?", structCodFat)
            ' CStr of an empty cell returns Nothing, so If() substitutes an empty string before
            ' the value is bound.
            comandoupdate.Parameters.AddWithValue("?", If(ridescriz, ""))
            comandoupdate.Parameters.AddWithValue("?", If(rigruppo, ""))
            comandoupdate.Parameters.AddWithValue("?", If(risottogruppo, ""))
            comandoupdate.Parameters.AddWithValue("?", If(rq, ""))
            ' The rate is stored as text formatted with the current culture. Under an Italian
            ' locale, for example, 0.1 becomes "0,1".
            comandoupdate.Parameters.AddWithValue("?", CStr(iva))
            comandoupdate.Parameters.AddWithValue("?", If(risconto, ""))
            adpupdate = comandoupdate.ExecuteScalar()
        Next


        ' Reopens the connection if it has been closed, so the log insert below always runs on an
        ' open connection.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sqlins As String
        Dim comandins As OleDbCommand
        Dim adpdateins As OleDbDataAdapter
        Dim operaz As String
        'OPERAZIONE DI REGISTRAZIONE
        operaz = My.Forms.Principale.TextBox6.Text
        sqlins = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        comandins = New OleDbCommand(sqlins, objConnection)
        comandins.Parameters.AddWithValue("?", CStr(Now.Date))
        ' Hour and minute are not zero padded, so 9:05 is stored as "9:5".
        comandins.Parameters.AddWithValue("?", CStr(Now.Hour) & ":" & CStr(Now.Minute))
        ' The log text names the order by its number (ComboBox7) and year (ComboBox1).
        comandins.Parameters.AddWithValue("?", "Modificata l'ordinazione N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        comandins.Parameters.AddWithValue("?", operaz)
        adpdateins = comandins.ExecuteScalar()

        'Chiusura
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        readesistcliente.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()



' Err_Form is also reached on normal completion, when Err.Number is 0. Error 91 is ignored
' silently. Any other error shows a message and appends a line to Error.log in the startup folder.
' The connection is closed first, so the next call can open it again.
Err_Form:
        'FORM DI ERRORE GENERICO
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number = 0 Then
            'Nessun Errore
        ElseIf Err.Number = 91 Then

        Else
            Dim sPath As String = Application.StartupPath & "\Error.log"
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(sPath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour.ToString() & ":" & Date.Now.Minute.ToString() & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Accepts only a digit, backspace (code 8) or comma (code 44). Setting Handled to True drops
    ''' every other key, including the dot and the minus sign, so the field takes comma decimals
    ''' only.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        ' Verify that the pressed key isn't CTRL or any non-numeric digit
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            ' If it is, cancel the KeyPress event
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Clears the "0,00" placeholder on click, so the user types a new value instead of editing the
    ''' zero. Any other text is left as it is.
    ''' </summary>
    Private Sub TextBox15_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        ' Verify that the pressed key isn't CTRL or any non-numeric digit
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            ' If it is, cancel the KeyPress event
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
    ''' Same key filter as TextBox15: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        ' Verify that the pressed key isn't CTRL or any non-numeric digit
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            ' If it is, cancel the KeyPress event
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

#End Region
#Region "PARTE SELEZIONE NUMERO ANNO MESE ORDINAZIONE"

    ''' <summary>
    ''' Any year other than the "Selezionare" prompt restarts the selection chain. The month list is
    ''' refilled, the number list is disabled and emptied, and cancellafattura is called after that.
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
    ''' Fills ComboBox9 with the distinct months that have orders in the year chosen in ComboBox1.
    ''' The connection is opened only if it is closed. Error 91 is ignored silently, and any other
    ''' error is shown and appended to Error.log.
    ''' </summary>
    Private Sub riempimesi()
        'GESTIONE DEGLI ERRORI
        On Error GoTo Err_Form
        Dim comando2 As OleDbCommand = New OleDbCommand()

        'APERTURA CONNESSIONE
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'CONNESSIONE DEL COMANDO ALLA CONNESSIONE AL DATABASE
        comando2.Connection = objConnection

        'IMPOSTAZIONE DELLA CORRETTA QUERY
        Dim sql As String
        ' Counts the distinct months first, so the loop below knows how many rows to read.
        sql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=" & CInt(ComboBox1.Text) & ")"
        Dim comand As OleDbCommand
        Dim rea As OleDbDataReader
        Dim num As Integer

        comand = New OleDbCommand(sql, objConnection)
        rea = comand.ExecuteReader()
        rea.Read()

        num = CInt(rea(0))
        rea.Close()

        ComboBox9.Items.Clear()

        ' For an Integer, Nothing equals 0, so this tests whether at least one month was found.
        ' With no months the list is disabled and shows "Nessuna ordinazione".
        If num <> Nothing Then
            sql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Ordinazioni WHERE Anno=" & CInt(ComboBox1.Text) & ")"

            'ESECUZIONE DELLA QUERY
            Dim comando As OleDbCommand
            Dim reader As OleDbDataReader
            comando = New OleDbCommand(sql, objConnection)

            'LETTURA DEI DATI E NUMERO RECORD
            reader = comando.ExecuteReader()

            ' Reads exactly num rows, the count taken from the query above.
            For i As Integer = 0 To num - 1
                reader.Read()
                ComboBox9.Items.Add(reader(0))
            Next
            reader.Close()
            ' Shows the "Selezionare" prompt, which ComboBox9_SelectedIndexChanged checks before
            ' it acts.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna ordinazione"
            ComboBox9.Enabled = False
        End If

        'CHIUSURA DELLA CONNESSIONE
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        'GESTIONE DELL'ERRORE
Err_Form:
        'FORM DI ERRORE GENERICO
        If Err.Number = 0 Then
            'Nessun Errore
        ElseIf Err.Number = 91 Then

        Else
            Dim sPath As String = Application.StartupPath & "\Error.log"
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(sPath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour.ToString() & ":" & Date.Now.Minute.ToString() & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Fills ComboBox7 with the order numbers for the year in ComboBox1 and the month in ComboBox9.
    ''' It uses the same count-then-read pattern and the same error handling as riempimesi.
    ''' </summary>
    Private Sub riempinumeri()
        'GESTIONE DEGLI ERRORI
        On Error GoTo Err_Form
        Dim comando2 As OleDbCommand = New OleDbCommand()

        'APERTURA CONNESSIONE
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'CONNESSIONE DEL COMANDO ALLA CONNESSIONE AL DATABASE
        comando2.Connection = objConnection

        'IMPOSTAZIONE DELLA CORRETTA QUERY
        Dim sql As String
        ' Both combo texts go through CInt. The month must therefore be numeric, and the prompt
        ' text raises a conversion error that is handled at Err_Form.
        sql = "SELECT count(*) FROM Ordinazioni WHERE Anno=" & CInt(ComboBox1.Text) & " AND Mese=" & CInt(ComboBox9.Text) & ""
        Dim comand As OleDbCommand
        Dim rea As OleDbDataReader
        Dim num As Integer

        comand = New OleDbCommand(sql, objConnection)
        rea = comand.ExecuteReader()
        rea.Read()

        num = CInt(rea(0))
        rea.Close()

        ComboBox7.Items.Clear()

        ' Nothing equals 0 for an Integer, so this runs only when at least one order exists for
        ' that year and month.
        If num <> Nothing Then
            sql = "SELECT Numero FROM Ordinazioni WHERE Anno=" & CInt(ComboBox1.Text) & " AND Mese=" & CInt(ComboBox9.Text) & ""

            'ESECUZIONE DELLA QUERY
            Dim comando As OleDbCommand
            Dim reader As OleDbDataReader
            comando = New OleDbCommand(sql, objConnection)

            'LETTURA DEI DATI E NUMERO RECORD
            reader = comando.ExecuteReader()

            ' Reads exactly as many numbers as were counted.
            For i As Integer = 0 To num - 1
                reader.Read()
                ComboBox7.Items.Add(reader(0))
            Next
            reader.Close()
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna ordinazione"
            ComboBox7.Enabled = False
        End If

        'CHIUSURA DELLA CONNESSIONE
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        'GESTIONE DELL'ERRORE
Err_Form:
        'FORM DI ERRORE GENERICO
        If Err.Number = 0 Then
            'Nessun Errore
        ElseIf Err.Number = 91 Then

        Else
            Dim sPath As String = Application.StartupPath & "\Error.log"
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(sPath, Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour.ToString() & ":" & Date.Now.Minute.ToString() & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl.ToString & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' A month other than the prompt enables the number list, refills it, and then calls
    ''' cancellafattura.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' An empty number text, set while the chain is reset, loads nothing. Any other text loads that
    ''' order.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        If ComboBox7.Text <> "" Then
            caricadatifattura()
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected order through riempifattura, then stores the row count and the number of
    ''' pages and enables Button6.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows. The 0.01 keeps an exact multiple from adding a page: 20 rows gives
        ' Int(1.99) = 1, 21 rows gives Int(2.04) = 2, and 0 rows gives Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True

    End Sub
#End Region
End Class
