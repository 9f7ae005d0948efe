' Records goods discharged from a warehouse against a MySQL database. The article is found by a
' 12-digit UPC or 13-digit EAN barcode, checked by its check digit, or by an internal code, and
' the lookup fills the descriptive fields. Choosing a warehouse computes the stock from Movimenti,
' and Button1 is enabled only when the quantity fits that stock. Button1 writes the discharge,
' refreshes the Table20 stock row when the '2.0' flag is set, mirrors the quantity to a remote
' table when the ROL module is active, logs the operation and clears the form. Shared state is
' objConnection, which each query method opens on demand and closes before returning, plus
' MAGAZZINO, which pairs warehouse IDs with ComboBox1 item positions, and the ModuloROL and
' controlloDUE_ZERO flags set at load.
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices

Public Class zScaricoMerce
    Dim objConnectionLOC As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Main connection used by almost every method here. Its string is concatenated from
    ''' Principale's fields when this form is created, so later edits there reach only a new
    ''' instance. A method must not start queries on it while another still has a reader open.
    ''' </summary>
    Dim objConnection As MySqlConnection = New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Second MySQL connection, used only by sincronizza for the per-network table.
    ''' </summary>
    Dim objConnection3 As MySqlConnection = New MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' Filled by ConnessioneInternet with the flag word and the return value of
    ''' InternetGetConnectedState; movimento reads both together to decide whether to sync.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    ''' <summary>
    ''' Both are captured once at creation: sincronizza builds its table name from IDRete and
    ''' filters on NomeLocale, and movimento skips the sync when IDRete is empty.
    ''' </summary>
    Dim IDRete As String = Principale.TextBoxROL.Text
    Dim NomeLocale As String = Principale.TextBoxLocal.Text
    Public WithEvents TCP00 As New System.Net.WebClient
    ''' <summary>
    ''' EAN-13 length; TextBox1_TextChanged and provabottone compare TextBox1's length with it and
    ''' with 12 for UPC.
    ''' </summary>
    Dim LUNGHEZZA As Integer = 13

    ''' <summary>
    ''' Maps a combo position to a warehouse ID. riempicombomagazzini writes the ID of item t at
    ''' index t in Nome order, and calcolagiacenza reads it through ComboBox1.SelectedIndex, so the
    ''' two must stay aligned.
    ''' </summary>
    Dim MAGAZZINO(50000) As Integer
    Dim chiudi As Integer = 0
    ''' <summary>
    ''' Set by controllo2_0; when it is 1, Button1_Click also updates Table20. ModuloROL below, set
    ''' by ControllaROL, decides whether movimento syncs remotely.
    ''' </summary>
    Dim controlloDUE_ZERO As Integer = 0
    Dim ModuloROL As Integer = 0

    ''' <summary>
    ''' wininet call: returns whether a connection is reported and writes the connection flags into
    ''' Description by reference.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetGetConnectedState")>
    Private Shared Function InternetGetConnectedState(ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Runs before the form is shown; the warehouse list, flags and labels are loaded later in
    ''' zScaricoMerce_Shown.
    ''' </summary>
    Private Sub zScaricoMerce_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        ControllaROL()

        ' Only a Principale user text of exactly "Amministratore" shows TextBox4 and Label4;
        ' ParametriTable20 still sends TextBox4 as @v1 whether or not it is visible.
        If Principale.TextBox1.Text <> "Amministratore" Then
            TextBox4.Visible = False
            Label4.Visible = False
        Else
            TextBox4.Visible = True
            Label4.Visible = True
        End If

        ' Checking RadioButton1 runs RadioButton1_CheckedChanged, which enables barcode entry and
        ' disables the internal-code box.
        RadioButton1.Checked = True

        ' The quantity starts at 0, which the barcode branch of provabottone does not accept as
        ' enough to enable Button1.
        TextBox13.Text = "0"

    End Sub

    ''' <summary>
    ''' Sets ModuloROL to 1 when Table19 holds a ROL row with CampoA2 'B' whose Note2 equals the
    ''' DatiSoftware Sblocco value with "MMS" appended. Under On Error Resume Next, failing steps
    ''' are skipped; if the count cannot be read, row keeps its default 0 and ModuloROL ends as 0.
    ''' </summary>
    Private Sub ControllaROL()

        On Error Resume Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        'Verifica blocco software da remoto
        Dim sql As Object
        Dim row As Integer


        sql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        Dim cmd7 As New MySqlCommand(sql, objConnection)
        Dim Reader7 As MySqlDataReader = cmd7.ExecuteReader
        Reader7.Read()
        Dim sb As String = Reader7(0)
        Reader7.Close()

        sql = "SELECT Count(*) FROM Table19 WHERE (CODICE='ROL' AND CampoA2='B') and Note2=@note2"
        Dim cmd As New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@note2", sb & "MMS")
        Dim Reader2 As MySqlDataReader = cmd.ExecuteReader
        Reader2.Read()
        row = Reader2(0)
        Reader2.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        If row > 0 Then
            ModuloROL = 1
        Else
            ModuloROL = 0
        End If

    End Sub
    ''' <summary>
    ''' Counts the warehouses first so the read loop runs exactly that many times, keeping ComboBox1
    ''' items and MAGAZZINO entries in the same Nome order. With none, the combo is disabled and the
    ''' form closes after a message, because a discharge needs a warehouse.
    ''' </summary>
    Private Sub riempicombomagazzini()
        On Error GoTo ErroreImpiegato

        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Controlla se esistono magazzini saranno elencati in combobox MAGAZZINO
        Dim sql As Object
        Dim row As Integer

        sql = "SELECT count(*) FROM Magazzino"
        Dim cmd4 As New MySqlCommand(sql, objConnection)
        Dim Reader4 As MySqlDataReader = cmd4.ExecuteReader
        Reader4.Read()
        row = Reader4(0)
        Reader4.Close()

        If row > 0 Then    'Trovato almeno UN RECORD

            ComboBox1.Enabled = True
            ComboBox1.Text = ""

            sql = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            Dim cmd3 As New MySqlCommand(sql, objConnection)
            Dim Reader3 As MySqlDataReader = cmd3.ExecuteReader

            ' Item t and MAGAZZINO(t) are written in the same pass; calcolagiacenza relies on this
            ' pairing.
            For t = 0 To row - 1
                Reader3.Read()
                ComboBox1.Items.Add(Reader3(1))
                MAGAZZINO(t) = Reader3(0)
            Next
            Reader3.Close()

        Else
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"
            MsgBox("Prima di poter scaricare la merce" & Chr(13) & "bisogna inserire almeno un magazzino" & Chr(13) & "e quindi procedere al carico merce.", MsgBoxStyle.Information)
            ' Close is requested from within the Shown handler; the lines below still run and
            ' close the connection.
            Me.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

' Error pattern repeated in this form: show the error number and form name, then append
' day/month/year, hour:minute, number, Erl and description as one line to Error.log in the program
' folder.
ErroreImpiegato:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString & Chr(13) & Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString) + "/" + (System.DateTime.Now.Month.ToString) + "/" + (System.DateTime.Now.Year.ToString) & " Ora:" & (System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number & " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + Chr(13) + Chr(10)))))
        Else
        End If

    End Sub

    ''' <summary>
    ''' Lets through only digits and backspace (8), so no decimal separator can be typed; whole
    ''' quantities are the normal input.
    ''' </summary>
    Private Sub TextBox13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox13.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' The order matters. movimento records the discharge first. CALCOLASTATICO then writes
    ''' TextBox14 minus TextBox13 while TextBox14 still holds the stock from before this discharge.
    ''' Only afterwards does calcolagiacenza recompute stock from Movimenti; running it earlier
    ''' would subtract the quantity twice in Table20.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Call movimento()

        If controlloDUE_ZERO = 1 Then
            Call CALCOLASTATICO()
        End If

        Call calcolagiacenza()

        TextBox13.Text = ""

        ' The message is shown after the calls above whatever their own error handlers reported.
        MsgBox("La merce è stata scaricata.")

        ' cancSCAR empties the article fields; emptying TextBox1 runs TextBox1_TextChanged, which
        ' closes the second step and recomputes TextBox14 for any code still present.
        Call cancSCAR()

        TextBox1.Focus()

        ' Run last so Button1 reflects the cleared fields.
        Call provabottone()

    End Sub
    ''' <summary>
    ''' Keeps one Table20 row per article and warehouse in step with the new stock: CampoN1 gets
    ''' TextBox14 minus TextBox13 and CampoN2 the warehouse ID. A row is matched first by barcode in
    ''' CampoA1, then by internal code in CampoA2; with neither, a new row is inserted. All three
    ''' statements take their parameters from ParametriTable20.
    ''' </summary>
    Private Sub CALCOLASTATICO()

        Dim sql As String
        Dim cmd As MySqlCommand
        Dim cmd1 As MySqlCommand
        Dim cmd2 As MySqlCommand
        Dim Reader2 As MySqlDataReader
        Dim Reader3 As MySqlDataReader
        Dim Reader4 As MySqlDataReader

        Dim idMagazzino As Integer
        Dim codbar As Integer

        ' Splits the note text into up to four 250-character pieces for Note1 to Note4. Example:
        ' 600 characters give pieces 0–249, 250–499 and 500–599, then the loop stops. Exactly 250
        ' characters give one piece, empty text gives one empty piece, and beyond 1000 characters
        ' only the first 1000 are kept.
        Dim Note As String() = New String(4) {}
        For n = 0 To 3
            If (TextBox26.Text.Length - (250 * n)) > 250 Then
                Note(n) = TextBox26.Text.Substring((250 * n), 250)
            Else
                Note(n) = TextBox26.Text.Substring((250 * n), (TextBox26.Text.Length - (250 * n)))
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'ora cerco il codice di magazzino
        sql = "SELECT ID FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"
        cmd2 = New MySqlCommand(sql, objConnection)
        cmd2.Parameters.AddWithValue("@codbar", TextBox1.Text)
        cmd2.Parameters.AddWithValue("@codint", TextBox2.Text)
        Reader4 = cmd2.ExecuteReader
        Reader4.Read()
        codbar = Reader4(0)
        Reader4.Close()

        ' The warehouse is found by display name; ComboBox1_KeyPress blocks typing, so the text is
        ' always a listed name. Duplicate names resolve to whichever row comes first.
        sql = "SELECT ID FROM Magazzino WHERE Nome=@nome"
        cmd1 = New MySqlCommand(sql, objConnection)
        cmd1.Parameters.AddWithValue("@nome", ComboBox1.Text)
        Reader3 = cmd1.ExecuteReader
        Reader3.Read()
        idMagazzino = Reader3(0)
        Reader3.Close()

        ' idMagazzino is an Integer read from the database, so concatenating it puts a plain
        ' number into the SQL.
        sql = "SELECT Count(*) FROM Table20 WHERE CampoA1=@codbar AND CampoN2=" & idMagazzino & ""
        cmd = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@codbar", TextBox1.Text)
        Reader2 = cmd.ExecuteReader
        Reader2.Read()
        Dim row As Integer = Reader2(0)
        Reader2.Close()

        ' Update in place for barcode and warehouse; CampoA1 is rewritten with the same barcode,
        ' so the match key is kept.
        If row > 0 Then
            '*************************************************************************************************aggiorno record corrispondente al codbar ed alla locazione********************************
            sql = "UPDATE Table20 SET CODICE=@codice,"
            sql = sql & "CampoA1=@a1,CampoA2=@a2,"
            sql = sql & "CampoA3=@a3,CampoA4=@a4,"
            sql = sql & "CampoA5=@a5,CampoA6=@a6,"
            sql = sql & "CampoA7=@a7,CampoA8=@a8,"
            sql = sql & "CampoA9=@a9,CampoA10=@a10,"
            sql = sql & "CampoA11=@a11,"
            sql = sql & "CampoV1=@v1,CampoV2=@v2,"
            sql = sql & "Note1=@note1,Note2=@note2,Note3=@note3,Note4=@note4,CampoN1=@qta,CampoN2=" & idMagazzino & ""

            sql = sql & " WHERE CampoA1=@a1 AND CampoN2=" & idMagazzino & ""

            cmd = New MySqlCommand(sql, objConnection)
            Call ParametriTable20(cmd, codbar, Note)
            Reader2 = cmd.ExecuteScalar
        Else
            'verifico se esiste CODINT
            sql = "SELECT Count(*) FROM Table20 WHERE CampoA2=@codint AND CampoN2=" & idMagazzino & ""
            Dim cmda As New MySqlCommand(sql, objConnection)
            cmda.Parameters.AddWithValue("@codint", TextBox2.Text)
            Dim Reader As MySqlDataReader = cmda.ExecuteReader
            Reader.Read()
            Dim rowa As Integer = Reader(0)
            Reader.Close()
            If rowa > 0 Then
                '*************************************************************************************************aggiorno record corrispondente al codint ed alla locazione********************************
                sql = "UPDATE Table20 SET CODICE=@codice,"
                sql = sql & "CampoA1=@a1,CampoA2=@a2,"
                sql = sql & "CampoA3=@a3,CampoA4=@a4,"
                sql = sql & "CampoA5=@a5,CampoA6=@a6,"
                sql = sql & "CampoA7=@a7,CampoA8=@a8,"
                sql = sql & "CampoA9=@a9,CampoA10=@a10,"
                sql = sql & "CampoA11=@a11,"
                sql = sql & "CampoV1=@v1,CampoV2=@v2,"
                sql = sql & "Note1=@note1,Note2=@note2,Note3=@note3,Note4=@note4,CampoN1=@qta,CampoN2=" & idMagazzino & ""

                sql = sql & " WHERE CampoA2=@a2 AND CampoN2=" & idMagazzino & ""

                Dim cmdc As New MySqlCommand(sql, objConnection)
                Call ParametriTable20(cmdc, codbar, Note)
                Dim Readerc As MySqlDataReader = cmdc.ExecuteScalar

            Else
                '*************************************************************************************************************'creo record************************************************
                sql = "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoA4,CampoA5,CampoA6,"
                sql = sql + "CampoA7,CampoA8,CampoA9,CampoA10,CampoA11,"
                sql = sql + "CampoV1,CampoV2,"
                sql = sql + "Note1,Note2,Note3,Note4,CampoN1,CampoN2) VALUES ("
                sql = sql & "@codice,@a1,@a2,@a3,@a4,@a5,@a6,"
                sql = sql & "@a7,@a8,@a9,@a10,@a11,"
                sql = sql & "@v1,@v2,"
                sql = sql & "@note1,@note2,@note3,@note4,@qta," & idMagazzino & ""

                sql = sql & ")"

                Dim cmd3 As New MySqlCommand(sql, objConnection)
                Call ParametriTable20(cmd3, codbar, Note)
                Dim Reader5 As MySqlDataReader = cmd3.ExecuteScalar
            End If
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString + Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString) + "/" + (System.DateTime.Now.Month.ToString) + "/" + (System.DateTime.Now.Year.ToString) & " Ora:" & (System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number & " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + Chr(13) + Chr(10)))))
        Else
        End If

    End Sub

    Private Sub ParametriTable20(ByVal cmd As MySqlCommand, ByVal codbar As Integer, ByVal Note As String())
        cmd.Parameters.AddWithValue("@codice", codbar.ToString)
        cmd.Parameters.AddWithValue("@a1", TextBox1.Text)
        cmd.Parameters.AddWithValue("@a2", TextBox2.Text)
        cmd.Parameters.AddWithValue("@a3", TextBox3.Text)
        cmd.Parameters.AddWithValue("@a4", TextBox5.Text)
        cmd.Parameters.AddWithValue("@a5", TextBox6.Text)
        cmd.Parameters.AddWithValue("@a6", TextBox7.Text)
        cmd.Parameters.AddWithValue("@a7", TextBox8.Text)
        cmd.Parameters.AddWithValue("@a8", TextBox10.Text)
        cmd.Parameters.AddWithValue("@a9", TextBox11.Text)
        cmd.Parameters.AddWithValue("@a10", TextBox12.Text)
        cmd.Parameters.AddWithValue("@a11", TextBox15.Text)
        cmd.Parameters.AddWithValue("@v1", TextBox4.Text)
        cmd.Parameters.AddWithValue("@v2", TextBox9.Text)
        ' Note slots that the split loop never reached are Nothing; appending "" sends them as
        ' empty strings.
        cmd.Parameters.AddWithValue("@note1", Note(0) & "")
        cmd.Parameters.AddWithValue("@note2", Note(1) & "")
        cmd.Parameters.AddWithValue("@note3", Note(2) & "")
        cmd.Parameters.AddWithValue("@note4", Note(3) & "")
        ' Stock after the discharge: TextBox14 minus TextBox13, each multiplied by 1 to force
        ' numeric conversion, then formatted with any comma turned into a dot. Example: stock "7"
        ' and quantity "2" give "5"; where the culture writes 7 − 2,5 as 4,5, it is sent as 4.5.
        ' An empty TextBox14 makes the conversion raise an error.
        cmd.Parameters.AddWithValue("@qta", ((TextBox14.Text * 1) - (TextBox13.Text * 1) * 1).ToString.Replace(",", "."))
    End Sub

    ''' <summary>
    ''' Records one discharge. It resolves the article and warehouse IDs, inserts a SCARICO row in
    ''' Movimenti dated from the picker, optionally mirrors the quantity remotely, then logs to
    ''' Operazioni. TextBox13 is switched to a dot decimal for the insert and back to a comma
    ''' afterwards, so sincronizza and CALCOLASTATICO see the comma form.
    ''' </summary>
    Private Sub movimento()
        On Error GoTo ErroreImpiegato
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Changing TextBox13 fires TextBox13_TextChanged1, which re-evaluates Button1 and the
        ' stock warning.
        TextBox13.Text = TextBox13.Text.Replace(",", ".")

        Dim sql As Object
        Dim cmd As MySqlCommand
        Dim cmd2 As MySqlCommand
        Dim cmd5 As MySqlCommand
        Dim Dates As Date
        Dim da10 As MySqlDataAdapter
        Dim Reader2 As MySqlDataReader
        Dim Reader4 As MySqlDataReader
        Dim mag1 As Integer
        Dim idart As Integer

        'ora cerco il codice articolo e il codice magazzino nella secondatabella
        sql = "SELECT ID FROM Merce WHERE CODBAR=@codbar OR (CODINT=@codint AND CODINT<>'')"
        cmd2 = New MySqlCommand(sql, objConnection)
        cmd2.Parameters.AddWithValue("@codbar", TextBox1.Text)
        cmd2.Parameters.AddWithValue("@codint", TextBox2.Text)
        Reader2 = cmd2.ExecuteReader
        Reader2.Read()
        idart = Reader2(0)
        Reader2.Close()


        sql = "SELECT ID FROM Magazzino WHERE Nome=@nome"
        cmd5 = New MySqlCommand(sql, objConnection)
        cmd5.Parameters.AddWithValue("@nome", ComboBox1.Text)
        Reader4 = cmd5.ExecuteReader
        Reader4.Read()
        mag1 = Reader4(0)
        Reader4.Close()

        Dates = Date.Today.Date
        Dates = DateTimePicker1.Value.Date

        ' Magazzino1 and Magazzino2 both get the same warehouse; calcolagiacenza reads SCARICO
        ' rows through Magazzino2, so this row lowers that warehouse's stock.
        sql = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES ('" & idart & "','" & Principale.DataMySql(Dates, "D") & "','SCARICO',@quantita,'" & mag1 & "','" & mag1 & "')"

        cmd = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@quantita", TextBox13.Text.Replace(",", "."))
        da10 = cmd.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        TextBox13.Text = TextBox13.Text.Replace(".", ",")

        ' The remote sync runs only with the module flag on, a reported connection and a non-empty
        ' IDRete.
        If ModuloROL = 1 Then
            Call ConnessioneInternet()

            ' A modem, LAN or proxy flag in the state counts as online.
            If Connessione = True And (StatoInternet And &H7) <> 0 Then
                If IDRete <> "" Then
                    Call sincronizza()
                End If
            Else
                'Nessuna connessione internet
                'Chiudo la finestra

                MsgBox("Nessuna connessione Internet!" + Chr(13) + "La merce sarà caricata solamente in locale.", MsgBoxStyle.Critical)
                ' Close is called in the middle of the method; execution continues to the
                ' operation log below.
                Me.Close()
            End If
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Registro operazione
        Dim sql4 As Object
        Dim cmd6 As MySqlCommand
        Dim da15 As MySqlDataAdapter

        Dim NomeUtenteLog As String = Principale.TextBox6.Text 'Utente Log

        ' Data and Ora come from the current clock, not the picker. Ora joins the DataMySql date
        ' with hour, minute and second, none of them zero-padded.
        sql4 = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Principale.DataMySql(Now.Date, "D") & "','" & Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',@testo,@utente)"

        cmd6 = New MySqlCommand(sql4, objConnection)
        ' The log text carries the quantity with a dot decimal and the picker value formatted by
        ' the current culture.
        cmd6.Parameters.AddWithValue("@testo", "Movimento SCARICO merce: " & TextBox1.Text & "  Q.tà " & TextBox13.Text.Replace(",", ".") & "  Data " & DateTimePicker1.Value & " Magazzino: " & ComboBox1.Text)
        cmd6.Parameters.AddWithValue("@utente", NomeUtenteLog)
        da15 = cmd6.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

ErroreImpiegato:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString & Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString) + "/" + (System.DateTime.Now.Month.ToString) + "/" + (System.DateTime.Now.Year.ToString) & " Ora:" & (System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number & " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + Chr(13) + Chr(10)))))
        Else
        End If

    End Sub

    ''' <summary>
    ''' sState receives the flag word by reference; both results are stored for movimento to test.
    ''' </summary>
    Private Sub ConnessioneInternet()
        Dim sState As Integer
        Connessione = InternetGetConnectedState(sState, 0)
        StatoInternet = sState
    End Sub

    ''' <summary>
    ''' No Handles clause here; the combo's event is wired to ComboBox1_SelectedIndexChanged_1
    ''' instead.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs)
        Call provabottone()
    End Sub

    ''' <summary>
    ''' No Handles clause here; quantity edits are handled by TextBox13_TextChanged1.
    ''' </summary>
    Private Sub TextBox13_TextChanged(sender As Object, e As EventArgs)
        Call provabottone()
    End Sub

    ''' <summary>
    ''' The caption set by TextBox1_TextChanged selects which barcode printing form opens. "No Cod
    ''' Bar" matches neither, and the button is disabled in that state. The code is copied after
    ''' Show into the opened form's TextBox1.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If Button3.Text = "Stampa EAN-13" Then
            zCodBarCreator.MdiParent = Principale
            zCodBarCreator.Show()
            zCodBarCreator.TextBox1.Text = TextBox1.Text
        End If

        If Button3.Text = "Stampa UPC" Then
            zCodBarCreatorUPC.MdiParent = Principale
            zCodBarCreatorUPC.Show()
            zCodBarCreatorUPC.TextBox1.Text = TextBox1.Text
        End If

    End Sub

    ''' <summary>
    ''' Swallows every key, so the warehouse can only be picked from the list; this keeps
    ''' ComboBox1.Text equal to a Magazzino name for the lookups in movimento and CALCOLASTATICO.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A new warehouse choice re-checks Button1 and recomputes the stock for the matching MAGAZZINO
    ''' entry.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged

        Call provabottone()

        Call calcolagiacenza()

    End Sub
    ''' <summary>
    ''' Puts into TextBox14 the stock of the current article in the selected warehouse up to and
    ''' including the picker date. The sum is loads (CARICO, Magazzino2) plus incoming transfers
    ''' (SPOSTAMENTO, Magazzino2), minus discharges (SCARICO, Magazzino2) and outgoing transfers
    ''' (SPOSTAMENTO, Magazzino1). An unknown code shows 0, and no code at all leaves the box blank.
    ''' </summary>
    Private Sub calcolagiacenza()

        On Error GoTo ErroreImpiegato

        TextBox14.Text = ""

        ComboBox1.SelectedIndex = ComboBox1.SelectedIndex

        If TextBox1.Text <> "" Or TextBox2.Text <> "" Then

            Dim sqlTabNum As String
            Dim Readerc5 As MySqlDataReader
            Dim cmdc5 As MySqlCommand

            Dim sql1 As String
            Dim cmd14 As MySqlCommand
            Dim Reader13 As MySqlDataReader

            Dim sql2 As String
            Dim cmd15 As MySqlCommand
            Dim Reader14 As MySqlDataReader

            Dim casappro As Object
            Dim transappro As Object

            Dim ArticoloID As Object
            Dim carico As Double
            Dim scarico As Double
            Dim spostamento As Double
            Dim spostamento2 As Double
            Dim DataRif As Object

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            'Calcolo Giacenza x data
            DataRif = Date.Today
            DataRif = DataRif.Month & "/" & DataRif.Day & "/" & DataRif.Year

            Dim ora = Principale.DataMySql(DateTimePicker1.Value, "D")


            sqlTabNum = "SELECT count(*) FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"

            cmdc5 = New MySqlCommand(sqlTabNum, objConnection)
            cmdc5.Parameters.AddWithValue("@codbar", TextBox1.Text)
            cmdc5.Parameters.AddWithValue("@codint", TextBox2.Text)
            Readerc5 = cmdc5.ExecuteReader
            Readerc5.Read()
            Dim numrow As Integer = Readerc5(0)
            Readerc5.Close()
            ' No matching article: stock shows 0, so provabottone's check fails for any positive
            ' quantity.
            If numrow < 1 Then
                TextBox14.Text = "0"
            Else
                ' The quantity box is enabled only once an article is found.
                TextBox13.Enabled = True
                'recupero id articolo
                sql1 = "SELECT ID FROM Merce WHERE (CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>'')"
                cmd14 = New MySqlCommand(sql1, objConnection)
                cmd14.Parameters.AddWithValue("@codbar", TextBox1.Text)
                cmd14.Parameters.AddWithValue("@codint", TextBox2.Text)
                Reader13 = cmd14.ExecuteReader
                Reader13.Read()
                ArticoloID = Reader13(0)

                Reader13.Close()

                'controllo se presenti carichi
                sql1 = "SELECT count(*) FROM Movimenti WHERE Merce=" & ArticoloID & " and DAta<='" & ora & "' and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                cmd14 = New MySqlCommand(sql1, objConnection)
                Reader13 = cmd14.ExecuteReader
                Reader13.Read()
                numrow = Reader13(0)
                Reader13.Close()

                carico = 0
                If numrow > 0 Then
                    sql1 = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & ArticoloID & " and DAta<='" & ora & "' and Tipologia='CARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                    cmd14 = New MySqlCommand(sql1, objConnection)
                    Reader13 = cmd14.ExecuteReader
                    Reader13.Read()
                    carico = Reader13(0)

                    Reader13.Close()
                End If


                'controllo se presenti scarichi
                sql2 = "SELECT count(*) FROM Movimenti WHERE Merce=" & ArticoloID & " and DAta<='" & ora & "' and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                cmd15 = New MySqlCommand(sql2, objConnection)
                Reader14 = cmd15.ExecuteReader
                Reader14.Read()
                numrow = Reader14(0)
                Reader14.Close()

                'se ci sono scarichi + spostamenti
                scarico = 0
                If numrow > 0 Then
                    sql2 = "SELECT sum(Quantita) FROM Movimenti WHERE Merce=" & ArticoloID & " and DAta<='" & ora & "' and Tipologia='SCARICO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)
                    cmd15 = New MySqlCommand(sql2, objConnection)
                    Reader14 = cmd15.ExecuteReader
                    Reader14.Read()
                    scarico = Reader14(0)

                    Reader14.Close()
                End If


                'controllo se presenti spostamenti(scarichi)
                sql1 = "SELECT count(*) FROM Movimenti WHERE Merce=" & ArticoloID & " and DAta<='" & ora & "' and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)
                cmd14 = New MySqlCommand(sql1, objConnection)
                Reader13 = cmd14.ExecuteReader
                Reader13.Read()
                numrow = Reader13(0)
                Reader13.Close()

                'se ci sono carichi + spostamenti
                spostamento = 0
                If numrow > 0 Then
                    ' Transfer quantities are read row by row and added in code; the count above
                    ' fixes how many rows are read.
                    sql1 = "SELECT Quantita FROM Movimenti WHERE Merce=" & ArticoloID & " and DAta<='" & ora & "' and Tipologia='SPOSTAMENTO' and Magazzino1=" & MAGAZZINO(ComboBox1.SelectedIndex)

                    cmd14 = New MySqlCommand(sql1, objConnection)
                    Reader13 = cmd14.ExecuteReader

                    For b = 0 To numrow - 1
                        Reader13.Read()
                        casappro = Reader13(0)
                        spostamento = spostamento + Reader13(0)
                    Next

                    Reader13.Close()
                End If


                'controllo se presenti spostamenti(carichi)
                sql2 = "SELECT count(*) FROM Movimenti WHERE Merce=" & ArticoloID & " and DAta<='" & ora & "' and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)

                cmd15 = New MySqlCommand(sql2, objConnection)
                Reader14 = cmd15.ExecuteReader

                Reader14.Read()
                numrow = Reader14(0)
                Reader14.Close()

                'se ci sono scarichi + spostamenti
                spostamento2 = 0
                If numrow > 0 Then
                    sql2 = "SELECT Quantita FROM Movimenti WHERE Merce=" & ArticoloID & " and DAta<='" & ora & "' and Tipologia='SPOSTAMENTO' and Magazzino2=" & MAGAZZINO(ComboBox1.SelectedIndex)

                    cmd15 = New MySqlCommand(sql2, objConnection)
                    Reader14 = cmd15.ExecuteReader

                    For t = 0 To numrow - 1
                        Reader14.Read()
                        transappro = Reader14(0)
                        spostamento2 = spostamento2 + Reader14(0)
                    Next
                    Reader14.Close()
                End If

                ' Example: loads 10 and transfers in 3, against discharges 4 and transfers out 2,
                ' give (10 + 3) − (4 + 2) = 7.
                Dim ris As Double = (carico + spostamento2) - (scarico + spostamento)

                TextBox14.Text = ris

            End If

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        End If

        Exit Sub

ErroreImpiegato:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString & Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString) + "/" + (System.DateTime.Now.Month.ToString) + "/" + (System.DateTime.Now.Year.ToString) & " Ora:" & (System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number & " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + Chr(13) + Chr(10)))))
        Else
        End If

    End Sub

    ''' <summary>
    ''' Allows digits, backspace (8) and Enter (13) only. Pasted text bypasses this filter, and a
    ''' non-digit then makes the check-digit functions raise an error, which is caught in
    ''' TextBox1_TextChanged.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 13 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' On each edit, decides whether TextBox1 holds a valid barcode. Twelve characters passing the
    ''' UPC check, or thirteen passing the EAN check, load the article, open the second step and set
    ''' Button3's caption; any other text closes the second step. Each block's inner Else skips the
    ''' disabling when the other format is valid, and stock is recomputed at the end in every case.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

        ' The second step is closed before anything else, so a partial code never leaves Button1
        ' enabled.
        Call disattivasecondostep()

        On Error GoTo ErroreImpiegato

        ' And does not short-circuit, so controllaseUPC runs for every length; it returns 0 unless
        ' the text has 12 characters.
        If TextBox1.Text.Length = 12 And controllaseUPC() = 1 Then
            Call riempicampidamerce()
            Call provabottone()
            Call attivasecondostep()
            Button3.Text = "Stampa UPC"
            Button3.Enabled = True
        Else
            If Not (TextBox1.Text.Length = LUNGHEZZA And controllaseEAN() = 1) Then
                Call provabottone()
                Call disattivasecondostep()
                Button3.Text = "No Cod Bar"
                Button3.Enabled = False
            End If
        End If

        If TextBox1.Text.Length = LUNGHEZZA And controllaseEAN() = 1 Then
            Call riempicampidamerce()
            Call provabottone()
            Call attivasecondostep()
            Button3.Text = "Stampa EAN-13"
            Button3.Enabled = True
        Else
            If Not (TextBox1.Text.Length = 12 And controllaseUPC() = 1) Then
                Call provabottone()
                Call disattivasecondostep()
                Button3.Text = "No Cod Bar"
                Button3.Enabled = False
            End If
        End If

        Call calcolagiacenza()

        Exit Sub

ErroreImpiegato:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString & Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString) + "/" + (System.DateTime.Now.Month.ToString) + "/" + (System.DateTime.Now.Year.ToString) & " Ora:" & (System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number & " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + Chr(13) + Chr(10)))))
        Else
        End If

    End Sub

    ''' <summary>
    ''' Returns 1 when TextBox1 holds 13 digits whose last is the EAN-13 check digit, otherwise 0.
    ''' Positions 1, 3, …, 11 weigh 1 and positions 2, 4, …, 12 weigh 3; the check digit is the
    ''' smallest i from 0 that makes the sum a multiple of 10. Example: for 123456789012, 26 + 3×22
    ''' = 92, so i = 8 and 1234567890128 passes.
    ''' </summary>
    Public Function controllaseEAN()

        Dim cifraControllo As Integer
        Dim resto As Integer

        ' Used 1-based; index 0 stays 0.
        Dim simbolo(13) As Integer
        If TextBox1.Text.Length = 13 Then
            For i = 1 To 13
                ' Int of a non-digit character raises an error, which is handled by the caller's
                ' error handler.
                simbolo(i) = Int(TextBox1.Text.Chars(i - 1).ToString)
            Next

            Dim somma1 As Integer
            Dim somma2 As Integer
            Dim somma3 As Integer
            somma1 = simbolo(1) + simbolo(3) + simbolo(5) + simbolo(7) + simbolo(9) + simbolo(11)
            somma2 = simbolo(2) + simbolo(4) + simbolo(6) + simbolo(8) + simbolo(10) + simbolo(12)
            somma3 = somma2 * 3 + somma1
            ' The loop always stops by i = 9, because one of any ten consecutive sums is a
            ' multiple of 10.
            For i = 0 To 10
                Math.DivRem(somma3 + i, 10, resto)
                If resto = 0 Then
                    cifraControllo = i
                    Exit For
                End If
            Next
            If cifraControllo = simbolo(13) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Same scheme for 12-digit UPC with the weights swapped: positions 1, 3, …, 11 weigh 3,
    ''' positions 2, …, 10 weigh 1, and position 12 is the check digit. Example: for 12345678901,
    ''' 3×26 + 20 = 98, so i = 2 and 123456789012 passes.
    ''' </summary>
    Public Function controllaseUPC()

        Dim cifraControllo As Integer
        Dim resto As Integer

        Dim simbolo(12) As Integer
        If TextBox1.Text.Length = 12 Then
            For i = 1 To 12
                simbolo(i) = Int(TextBox1.Text.Chars(i - 1).ToString)
            Next

            Dim somma1 As Integer
            Dim somma2 As Integer
            Dim somma3 As Integer
            somma1 = simbolo(1) + simbolo(3) + simbolo(5) + simbolo(7) + simbolo(9) + simbolo(11)
            somma2 = simbolo(2) + simbolo(4) + simbolo(6) + simbolo(8) + simbolo(10)
            somma3 = somma1 * 3 + somma2
            For i = 0 To 10
                Math.DivRem(somma3 + i, 10, resto)
                If resto = 0 Then
                    cifraControllo = i
                    Exit For
                End If
            Next
            If cifraControllo = simbolo(12) Then
                Return 1
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Loads the article matching the active code box. The other code box gets column 1 or 2,
    ''' TextBox3–12 get columns 3–12, columns 13–16 are joined into TextBox26 (the reverse of
    ''' CALCOLASTATICO's note split), and column 17 goes to TextBox15. With no match, the fields
    ''' keep their current text.
    ''' </summary>
    Private Sub riempicampidamerce()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As String
        Dim cmd As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim row As Integer

        Dim ayp As String
        Dim codice As String

        If RadioButton1.Checked = True Then
            ayp = "CODBAR=@codice"
            codice = TextBox1.Text
        Else
            ayp = "CODINT=@codice"
            codice = TextBox2.Text
        End If

        sql = "SELECT count(*) FROM Merce WHERE " + ayp

        cmd = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@codice", codice)
        Reader = cmd.ExecuteReader

        Reader.Read()
        row = Reader(0)
        Reader.Close()

        If row > 0 Then
            sql = "SELECT * FROM Merce WHERE " + ayp

            Dim cmd2 As New MySqlCommand(sql, objConnection)
            cmd2.Parameters.AddWithValue("@codice", codice)
            Dim Reader2 As MySqlDataReader = cmd2.ExecuteReader
            Reader2.Read()


            ' Writing the other code box fires its TextChanged handler while Reader2 is still
            ' open; in barcode mode that is TextBox2_TextChanged, which then does nothing.
            If RadioButton2.Checked = True Then
                TextBox1.Text = Reader2(1).ToString

            Else
                TextBox2.Text = Reader2(2).ToString

            End If

            TextBox3.Text = Reader2(3).ToString
            TextBox4.Text = Reader2(4).ToString
            TextBox5.Text = Reader2(5).ToString
            TextBox6.Text = Reader2(6).ToString
            TextBox7.Text = Reader2(7).ToString
            TextBox8.Text = Reader2(8).ToString
            TextBox9.Text = Reader2(9).ToString
            TextBox10.Text = Reader2(10).ToString
            TextBox11.Text = Reader2(11).ToString
            TextBox12.Text = Reader2(12).ToString

            TextBox26.Text = Reader2(13).ToString + Reader2(14).ToString + Reader2(15).ToString + Reader2(16).ToString
            TextBox15.Text = Reader2(17).ToString

            Reader2.Close()


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString & Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString) + "/" + (System.DateTime.Now.Month.ToString) + "/" + (System.DateTime.Now.Year.ToString) & " Ora:" & (System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number & " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + Chr(13) + Chr(10)))))
        Else
        End If

    End Sub

    ''' <summary>
    ''' Selecting index 0 raises ComboBox1_SelectedIndexChanged_1 when the selection actually
    ''' changes, so the first warehouse's stock is computed. With an empty combo, the assignment
    ''' raises an error.
    ''' </summary>
    Private Sub attivasecondostep()
        DateTimePicker1.Enabled = True
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Button1 is switched off directly here; only provabottone switches it back on.
    ''' </summary>
    Private Sub disattivasecondostep()
        DateTimePicker1.Enabled = False
        Button1.Enabled = False
    End Sub

    ''' <summary>
    ''' Enables Button1 in two cases, with blank boxes counted as 0, and both need an enabled combo.
    ''' The first is a 12- or 13-character barcode with a chosen warehouse and a quantity above 0
    ''' and not above the stock. The second is a non-empty internal code with a quantity not above
    ''' the stock. Example: quantity 3 with stock 5 enables it; 6 does not. Int drops any fraction
    ''' before comparing.
    ''' </summary>
    Private Sub provabottone()

        Dim R1 As Object = TextBox13.Text
        Dim R2 As Object = TextBox14.Text

        If TextBox13.Text = "" Then
            R1 = "0"
        End If

        If TextBox14.Text = "" Then
            R2 = "0"
        End If

        If (Int(R1) > 0 And Int(R1) <= Int(R2) And
            ComboBox1.Enabled = True And
           ComboBox1.Text <> "" And
            (TextBox1.Text.Length = LUNGHEZZA Or TextBox1.Text.Length = 12)) Or
           ((TextBox2.Text <> "") And ComboBox1.Enabled = True And Int(R1) <= Int(R2)) Then

            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If

        ' Hides the date notice; DateTimePicker1_ValueChanged shows it again when it moves the
        ' date.
        Label16.Visible = False

    End Sub

    ''' <summary>
    ''' Shows Label15 when the quantity exceeds the stock, counting blanks as 0 as provabottone
    ''' does; for example, 6 against 5 shows it.
    ''' </summary>
    Private Sub TextBox13_TextChanged1(sender As Object, e As EventArgs) Handles TextBox13.TextChanged
        Call provabottone()

        Dim R1 As Object = TextBox13.Text
        Dim R2 As Object = TextBox14.Text

        If TextBox13.Text = "" Then
            R1 = "0"
        End If

        If TextBox14.Text = "" Then
            R2 = "0"
        End If

        If Int(R1) > Int(R2) Then
            Label15.Visible = True
        Else
            Label15.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rejects a date that falls on or before an existing discharge or transfer of this article, in
    ''' any warehouse. The picker then moves to the latest such movement dated before the chosen
    ''' date, or to today when there is none, and Label16 names the date used. Assigning Value
    ''' raises this event again whenever the value changes.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        'controllo data limite nella datetimepicker

        On Error GoTo ErroreImpiegato

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql As String
        Dim cmd As MySqlCommand
        Dim Reader2 As MySqlDataReader
        Dim DataRif As Object = Date.Today
        DataRif = DataRif.Month & "/" & DataRif.Day & "/" & DataRif.Year

        Dim ora = Principale.DataMySql(DateTimePicker1.Value, "D")

        Dim numrow As Integer, sql1 As String
        Dim cmd10 As MySqlCommand
        Dim Reader6 As MySqlDataReader
        Dim da4 As Object
        Dim da5 As MySqlCommand
        Dim da6 As Object
        Dim da7 As MySqlCommand
        Dim Reader4 As MySqlDataReader
        Dim Reader5 As MySqlDataReader

        'controllo se esiste gia il codice a barre o l'interno
        sql = "SELECT count(*) FROM Merce WHERE ((CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>''))"

        cmd = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@codbar", TextBox1.Text)
        cmd.Parameters.AddWithValue("@codint", TextBox2.Text)
        Reader2 = cmd.ExecuteReader
        Reader2.Read()
        numrow = Reader2(0)
        Reader2.Close()


        If numrow > 0 Then
            'prendo articolo
            sql1 = "SELECT ID FROM Merce WHERE ((CODBAR=@codbar AND CODBAR<>'') OR (CODINT=@codint AND CODINT<>''))"
            cmd10 = New MySqlCommand(sql1, objConnection)
            cmd10.Parameters.AddWithValue("@codbar", TextBox1.Text)
            cmd10.Parameters.AddWithValue("@codint", TextBox2.Text)
            Reader6 = cmd10.ExecuteReader
            Reader6.Read()
            da4 = Reader6(0)
            Reader6.Close()

            'controllo se ci sono movimenti di carico o spostamento a magazzino
            sql1 = "SELECT count(*) FROM Movimenti WHERE (Merce=" & da4 & ") and (Data>='" & ora & "') and (Tipologia='SCARICO' or Tipologia='SPOSTAMENTO')"
            da5 = New MySqlCommand(sql1, objConnection)
            Reader4 = da5.ExecuteReader
            Reader4.Read()
            numrow = Reader4(0)
            Reader4.Close()

            If numrow > 0 Then
                'prendo l'utlima data dello scarico e rimetto quella
                sql1 = "SELECT count(*) FROM Movimenti WHERE (Merce=" & da4 & ") and (Data<'" & ora & "') and (Tipologia='SCARICO' or Tipologia='SPOSTAMENTO')"

                da7 = New MySqlCommand(sql1, objConnection)
                Reader5 = da7.ExecuteReader
                Reader5.Read()
                da6 = Reader5(0)
                Reader5.Close()

                If da6 > 0 Then
                    'ho acora altri scarichi precedenti in data precedente a quella di scarico
                    'allora prendo la data di scarico piu vicina
                    sql1 = "SELECT Data FROM Movimenti WHERE (Merce=" & da4 & ") and Data<'" & ora & "' and (Tipologia='SCARICO' or Tipologia='SPOSTAMENTO') ORDER BY Data DESC"

                    ' ORDER BY Data DESC followed by a single Read yields the latest earlier date.
                    da5 = New MySqlCommand(sql1, objConnection)
                    Reader4 = da5.ExecuteReader
                    Reader4.Read()
                    da4 = Reader4(0)
                    Reader4.Close()


                    DateTimePicker1.Value = da4


                    Label16.Text = "Ultima data valevole " & da4

                    Label16.Visible = True
                Else
                    DateTimePicker1.Value = Date.Today.Date
                    Label16.Text = "Ultima data valevole " & Date.Today.Date
                    Label16.Visible = True
                End If
            Else
                Label16.Visible = False
            End If

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

ErroreImpiegato:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString & Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString) + "/" + (System.DateTime.Now.Month.ToString) + "/" + (System.DateTime.Now.Year.ToString) & " Ora:" & (System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number & " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + Chr(13) + Chr(10)))))
        Else
        End If

    End Sub

    ''' <summary>
    ''' Enter with a non-empty internal code loads the article; the second step opens only when that
    ''' load also filled TextBox1 with a barcode.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        If Asc(e.KeyChar) = 13 And TextBox2.Text <> "" Then
            Call riempicampidamerce2()
            If TextBox1.Text <> "" Then
                Call provabottone()
                Call attivasecondostep()
            End If
        End If
    End Sub

    ''' <summary>
    ''' In internal-code mode, any edit clears the barcode from the previous lookup and closes the
    ''' second step, so stale data cannot be discharged. Clearing TextBox1 also runs
    ''' TextBox1_TextChanged.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        If RadioButton1.Checked = True Then

        Else
            TextBox1.Text = ""
            Call disattivasecondostep()
        End If

    End Sub

    ''' <summary>
    ''' Switches to internal-code entry; RadioButton1_CheckedChanged below does the reverse.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            TextBox2.Enabled = True
            TextBox1.Enabled = False
            TextBox2.Focus()
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            TextBox1.Enabled = True
            TextBox2.Enabled = False
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as riempicampidamerce, but the other code box is written only after the reader
    ''' and the connection are closed. Setting TextBox1 runs TextBox1_TextChanged, which queries
    ''' objConnection itself and needs no reader left open on it. With no match, val1 and val2 stay
    ''' empty, so the other box is cleared.
    ''' </summary>
    Private Sub riempicampidamerce2()

        Dim val1 As String = ""
        Dim val2 As String = ""

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As String
        Dim cmd As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim row As Integer

        Dim ayp As String
        Dim codice As String

        If RadioButton1.Checked = True Then
            ayp = "CODBAR=@codice"
            codice = TextBox1.Text
        Else
            ayp = "CODINT=@codice"
            codice = TextBox2.Text
        End If

        sql = "SELECT count(*) FROM Merce WHERE " + ayp

        cmd = New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@codice", codice)
        Reader = cmd.ExecuteReader

        Reader.Read()
        row = Reader(0)
        Reader.Close()

        If row > 0 Then
            sql = "SELECT * FROM Merce WHERE " + ayp

            Dim cmd2 As New MySqlCommand(sql, objConnection)
            cmd2.Parameters.AddWithValue("@codice", codice)
            Dim Reader2 As MySqlDataReader = cmd2.ExecuteReader
            Reader2.Read()

            TextBox3.Text = Reader2(3).ToString
            TextBox4.Text = Reader2(4).ToString
            TextBox5.Text = Reader2(5).ToString
            TextBox6.Text = Reader2(6).ToString
            TextBox7.Text = Reader2(7).ToString
            TextBox8.Text = Reader2(8).ToString
            TextBox9.Text = Reader2(9).ToString
            TextBox10.Text = Reader2(10).ToString
            TextBox11.Text = Reader2(11).ToString
            TextBox12.Text = Reader2(12).ToString

            TextBox26.Text = Reader2(13).ToString + Reader2(14).ToString + Reader2(15).ToString + Reader2(16).ToString
            TextBox15.Text = Reader2(17).ToString

            If RadioButton2.Checked = True Then
                val1 = Reader2(1).ToString
            Else
                val2 = Reader2(2).ToString
            End If

            Reader2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If RadioButton2.Checked = True Then
            TextBox1.Text = val1
        Else
            TextBox2.Text = val2
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " + Me.Name.ToString & Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", (System.DateTime.Now.Day.ToString) + "/" + (System.DateTime.Now.Month.ToString) + "/" + (System.DateTime.Now.Year.ToString) & " Ora:" & (System.DateTime.Now.Hour & ":" & (System.DateTime.Now.Minute & " - Error Number: " & (Err.Number & " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + Chr(13) + Chr(10)))))
        Else
        End If
    End Sub

    ''' <summary>
    ''' The warehouse list must exist before any stock lookup, and controllo2_0 sets the flag
    ''' Button1_Click reads. riempicombomagazzini may close the form when no warehouse exists; the
    ''' calls after it still run.
    ''' </summary>
    Private Sub zScaricoMerce_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call riempicombomagazzini()
        Call controllo2_0()

        'Carica solo se NON MENU TECNICO- Serve per visualizzare i dati merce solo al menu tecnico
        If Not Principale.Text.Contains("Ottica") Then
            Call AssegnaDatiMerce()
        End If

    End Sub

#Region "Assegna dati merce"

    ''' <summary>
    ''' Names Label5, 6, 7, 10, 11 and 12 from columns 2–7 of Table04 row 1, trimmed of spaces. A
    ''' blank column or a missing row gives "Dato 01" to "Dato 06". TextBox12_TextChanged later
    ''' overwrites Label5, 6 and 10.
    ''' </summary>
    Private Sub AssegnaDatiMerce()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As Object
        Dim cmd As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim row As Integer

        sql = "SELECT count(*) FROM Table04 WHERE ID=" & 1 & ""

        cmd = New MySqlCommand(sql, objConnection)
        Reader = cmd.ExecuteReader

        Reader.Read()
        row = Reader(0)
        Reader.Close()

        If row > 0 Then
            'trovato almeno un record
            sql = "SELECT * FROM Table04 WHERE ID=" & 1 & ""

            Dim cmd2 As New MySqlCommand(sql, objConnection)
            Dim Reader2 As MySqlDataReader = cmd2.ExecuteReader

            Reader2.Read()
            Label5.Text = Reader2(2).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label5.Text = "" Then
                Label5.Text = "Dato 01"
            End If
            Label6.Text = Reader2(3).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label6.Text = "" Then
                Label6.Text = "Dato 02"
            End If
            Label7.Text = Reader2(4).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label7.Text = "" Then
                Label7.Text = "Dato 03"
            End If
            Label10.Text = Reader2(5).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label10.Text = "" Then
                Label10.Text = "Dato 04"
            End If
            Label11.Text = Reader2(6).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label11.Text = "" Then
                Label11.Text = "Dato 05"
            End If
            Label12.Text = Reader2(7).ToString.TrimStart(" "c).TrimEnd(" "c)
            If Label12.Text = "" Then
                Label12.Text = "Dato 06"
            End If
            Reader2.Close()
        Else
            'prima volta carico dati
            Label5.Text = "Dato 01"
            Label6.Text = "Dato 02"
            Label7.Text = "Dato 03"
            Label10.Text = "Dato 04"
            Label11.Text = "Dato 05"
            Label12.Text = "Dato 06"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

#End Region

#Region "Controllo 2.0"

    ''' <summary>
    ''' Sets controlloDUE_ZERO to 1 only when exactly one Table19 row has CODICE '2.0'; zero rows or
    ''' two such rows both give 0.
    ''' </summary>
    Private Sub controllo2_0()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql As Object
        Dim cmd As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim row As Object

        sql = "SELECT count(*) FROM Table19 WHERE CODICE='2.0'"

        cmd = New MySqlCommand(sql, objConnection)
        Reader = cmd.ExecuteReader

        Reader.Read()
        row = Reader(0)
        Reader.Close()

        If row = 1 Then
            controlloDUE_ZERO = 1
        Else
            controlloDUE_ZERO = 0
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

#End Region

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Call canc()
    End Sub

    ''' <summary>
    ''' Full reset used by Button2: empties the article fields and stock and sets the quantity to 0.
    ''' Unchecking and rechecking RadioButton1 forces its CheckedChanged to run, so barcode entry is
    ''' re-enabled and focused even if it was already selected.
    ''' </summary>
    Private Sub canc()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = "0"
        TextBox14.Text = ""
        TextBox26.Text = ""

        RadioButton1.Checked = False
        RadioButton1.Checked = True

    End Sub

    ''' <summary>
    ''' Reset after a discharge. Unlike canc, it does not blank TextBox14 directly; calcolagiacenza
    ''' rewrites that box when the change to TextBox1 fires TextBox1_TextChanged.
    ''' </summary>
    Private Sub cancSCAR()

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = "0"
        TextBox26.Text = ""

        RadioButton1.Checked = False
        RadioButton1.Checked = True

    End Sub

    ''' <summary>
    ''' Relabels three fields by article category. The defaults are set on every change, then exact
    ''' matches of "LAC", "LENTE" or "SOLUZIONE" override them; any other value keeps the defaults,
    ''' replacing names AssegnaDatiMerce gave these labels.
    ''' </summary>
    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged

        Label5.Text = "Calibro"
        Label10.Text = "Ponte"
        Label6.Text = "Asta"

        Select Case TextBox12.Text
            Case "LAC"
                Label5.Text = "Materiale"
                Label6.Text = "R.Base"
                Label10.Text = "Diametro"
            Case "LENTE"
                Label5.Text = "Trattamento"
                Label6.Text = "Cilindro"
                Label10.Text = "Diametri"
            Case "SOLUZIONE"
                Label5.Text = "-"
                Label6.Text = "-"
                Label10.Text = "-"
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Mirrors the discharge into the remote table named TAB plus IDRete on objConnection3, keyed
    ''' by barcode and NomeLocale. An existing row has the quantity subtracted from its Qt, e.g. 10
    ''' − 3 = 7; otherwise a new row stores the entered quantity with the description. Data is
    ''' written as year-month-day without zero padding.
    ''' </summary>
    Private Sub sincronizza()

        If objConnection3.State = ConnectionState.Closed Then
            objConnection3.Open()
        End If

        Dim sql As Object
        Dim cmd As MySqlCommand
        Dim Reader As MySqlDataReader
        Dim row As Integer

        sql = "SELECT count(*) FROM `TAB" + IDRete + "` WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale"

        cmd = New MySqlCommand(sql, objConnection3)
        cmd.Parameters.AddWithValue("@codbar", TextBox1.Text)
        cmd.Parameters.AddWithValue("@nomelocale", NomeLocale)
        Reader = cmd.ExecuteReader

        Reader.Read()
        row = Reader(0)
        Reader.Close()

        If row > 0 Then
            'Trovato l'articolo, prendo la quantità precedente
            Dim Qtaa As Double
            Dim Qt As Double
            Dim Reader2 As MySqlDataReader

            sql = "SELECT Qt FROM `TAB" + IDRete + "` WHERE `CodBar`=@codbar AND `NomeLocale`=@nomelocale"
            Dim cmd7 As New MySqlCommand(sql, objConnection3)
            cmd7.Parameters.AddWithValue("@codbar", TextBox1.Text)
            cmd7.Parameters.AddWithValue("@nomelocale", NomeLocale)
            Reader2 = cmd7.ExecuteReader
            Reader2.Read()
            Qtaa = Reader2(0)
            Reader2.Close()

            ' TextBox13 is back in comma form here because movimento restored it, and multiplying
            ' by 1 converts it using the current culture.
            Qt = Qtaa - (TextBox13.Text * 1)

            Dim cmd3 As MySqlCommand
            Dim da14 As MySqlDataAdapter

            sql = "UPDATE `TAB" + IDRete + "` SET `Qt`=@qt, " & "Data='" & System.DateTime.Today.Year.ToString & "-" & System.DateTime.Today.Month.ToString & "-" & System.DateTime.Today.Day.ToString & "' WHERE `CodBar`=@codbar AND `NomeLocale`= @nomelocale"
            cmd3 = New MySqlCommand(sql, objConnection3)
            cmd3.Parameters.AddWithValue("@qt", Qt.ToString.Replace(",", ".") & " ")
            cmd3.Parameters.AddWithValue("@codbar", TextBox1.Text)
            cmd3.Parameters.AddWithValue("@nomelocale", NomeLocale)
            da14 = cmd3.ExecuteScalar


        Else
            'non esiste
            Dim cmd4 As MySqlCommand
            Dim da11 As MySqlDataAdapter

            sql = "INSERT INTO `TAB" & IDRete + "` (`ID`, `Qt`, `CodBar`, `Descr`, `NomeLocale`, `Data`) VALUES "
            sql = sql + "(NULL,@qt,@codbar,@descr,@nomelocale,'" & System.DateTime.Today.Year.ToString & "-" & System.DateTime.Today.Month.ToString & "-" & System.DateTime.Today.Day.ToString & "');"

            cmd4 = New MySqlCommand(sql, objConnection3)
            cmd4.Parameters.AddWithValue("@qt", (TextBox13.Text * 1).ToString.Replace(",", "."))
            cmd4.Parameters.AddWithValue("@codbar", TextBox1.Text)
            cmd4.Parameters.AddWithValue("@descr", TextBox3.Text)
            cmd4.Parameters.AddWithValue("@nomelocale", NomeLocale)
            da11 = cmd4.ExecuteScalar


        End If

        If objConnection3.State = ConnectionState.Open Then
            objConnection3.Close()
        End If

    End Sub

End Class
