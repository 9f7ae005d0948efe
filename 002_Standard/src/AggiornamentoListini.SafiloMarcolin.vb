' Handles the price-list tabs of the form. For each list, a button fills the login fields of the
' tab's embedded web page and saves the typed username and password in a DateListini row. Browse
' buttons put a chosen file path into a text box, and Open buttons launch that file. An import
' button checks its path and then runs a fixed sequence: a parser empties a local table over
' objConnectionLOC and refills it from a fixed-width text file, then Sostituisci and AggiornaData
' run with the same list name. Entering a tab starts its background worker only while its browser
' is still uninitialized, and each database method opens its shared connection only if it is
' closed.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class AggiornamentoListini
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The web form fields are written only when the page has fully loaded. The save to
        ' DateListini below runs either way.
        If WebBrowser1.ReadyState = WebBrowserReadyState.Complete Then
            ' An empty box leaves the web field untouched, but the database still receives the
            ' empty string.
            If TextBox3.Text <> "" Then WebBrowser1.Document.DomDocument.Forms("Logon").item("logonId").Value = TextBox3.Text
            If TextBox4.Text <> "" Then WebBrowser1.Document.DomDocument.Forms("Logon").item("logonPassword").Value = TextBox4.Text
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Counting first decides between updating the existing row and inserting a new one. This
        ' way a second click does not add another row for the same list.
        Dim SQL = "SELECT Count(*) FROM DateListini WHERE Listino='LuxOttica'"
        Dim objCmd As New OleDbCommand(SQL, objConnection)
        Dim objRead As OleDbDataReader = objCmd.ExecuteReader()
        objRead.Read()
        ' Count(*) without GROUP BY always returns exactly one row, so Read and index 0 are valid
        ' even when no row matches.
        Dim array As Integer = objRead(0)
        ' The reader is closed before the next command reuses the same connection.
        objRead.Close()
        If array > 0 Then
            ' OleDb binds ? placeholders by position, not by name, so the username value must be
            ' added before the password value.
            SQL = "UPDATE DateListini SET UsernameListino=?,PasswordListino=? WHERE Listino='LuxOttica'"
            Dim objComm As New OleDbCommand(SQL, objConnection)
            objComm.Parameters.AddWithValue("?", TextBox3.Text)
            objComm.Parameters.AddWithValue("?", TextBox4.Text)
            Dim objApp As OleDbDataAdapter = objComm.ExecuteScalar()
        Else
            ' A new row gets the Data value '00000000', the same sentinel that CaricaDatiMarchon
            ' shows as (Mai).
            SQL = "INSERT INTO DateListini (Data,Listino,UserNameListino,PasswordListino) VALUES ('00000000','LuxOttica',?,?)"
            Dim objComm As New OleDbCommand(SQL, objConnection)
            objComm.Parameters.AddWithValue("?", TextBox3.Text)
            objComm.Parameters.AddWithValue("?", TextBox4.Text)
            Dim objApp As OleDbDataAdapter = objComm.ExecuteScalar()
        End If
        ' Closing here pairs with the open-if-closed check above, so the shared connection is left
        ' closed for the next handler.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Every Browse button reuses the single OpenFileDialog1 and only swaps its filter before
        ' showing it.
        OpenFileDialog1.Filter = "Dat|*.dat|All files (*.*)|*.*"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            TextBox5.Text = OpenFileDialog1.FileName
        Else
            TextBox5.Text = ""
            MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' And does not short-circuit, so File.Exists also runs on an empty path. It returns False
        ' there, so the outcome is the same as the empty check alone.
        If ((TextBox1.Text <> "" And File.Exists(TextBox1.Text) = True)) Then
            ' With Process.Start(String, String) the second value is the argument string. The word
            ' open is therefore passed on the command line, not used as a shell verb.
            Process.Start(TextBox1.Text, "open")
        Else
            MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Same steps as Button2_Click, but for WebBrowser2. Here TextBox7 is the username and
        ' TextBox6 the password, and the fields are looked up in the first form of the page rather
        ' than a named one.
        If WebBrowser2.ReadyState = WebBrowserReadyState.Complete Then
            If TextBox7.Text <> "" Then WebBrowser2.Document.DomDocument.Forms(0).item("username").Value = TextBox7.Text
            If TextBox6.Text <> "" Then WebBrowser2.Document.DomDocument.Forms(0).item("password").Value = TextBox6.Text
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL = "SELECT Count(*) FROM DateListini WHERE Listino='Safilo'"
        Dim objCmd As New OleDbCommand(SQL, objConnection)
        Dim objRead As OleDbDataReader = objCmd.ExecuteReader()
        objRead.Read()
        Dim array As Integer = objRead(0)
        objRead.Close()
        If array > 0 Then
            SQL = "UPDATE DateListini SET UsernameListino=?,PasswordListino=? WHERE Listino='Safilo'"
            Dim objComm As New OleDbCommand(SQL, objConnection)
            objComm.Parameters.AddWithValue("?", TextBox7.Text)
            objComm.Parameters.AddWithValue("?", TextBox6.Text)
            Dim objApp As OleDbDataAdapter = objComm.ExecuteScalar()
        Else
            SQL = "INSERT INTO DateListini (Data,Listino,UserNameListino,PasswordListino) VALUES ('00000000','Safilo',?,?)"
            Dim objComm As New OleDbCommand(SQL, objConnection)
            objComm.Parameters.AddWithValue("?", TextBox7.Text)
            objComm.Parameters.AddWithValue("?", TextBox6.Text)
            Dim objApp As OleDbDataAdapter = objComm.ExecuteScalar()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        OpenFileDialog1.Filter = "Zip|*.zip|All files (*.*)|*.*"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            TextBox10.Text = OpenFileDialog1.FileName
        Else
            ' Cancelling clears the path, so Button8 then reports that no file is selected instead
            ' of opening a stale one.
            TextBox10.Text = ""
            MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If ((TextBox10.Text <> "" And File.Exists(TextBox10.Text) = True)) Then
            Process.Start(TextBox10.Text, "open")
        Else
            MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' TextBox9 is the path that Button7 later imports.
        OpenFileDialog1.Filter = "SAF|*.saf|All files (*.*)|*.*"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            TextBox9.Text = OpenFileDialog1.FileName
        Else
            TextBox9.Text = ""
            MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If ((TextBox9.Text <> "" And File.Exists(TextBox9.Text) = True)) Then
            ' The import starts only for an existing file. ImportaFileSafilo reads the path from
            ' TextBox9 again rather than taking it as a parameter.
            ImportaFileSafilo()
        Else
            MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Runs on the UI thread, so the form does not respond between the two messages. Sostituisci
    ''' and AggiornaData run only after safilo returns, and an exception from any step skips the
    ''' rest and the final message.
    ''' </summary>
    Private Sub ImportaFileSafilo()
        MsgBox("Aggiornamento Avviato! (l'operazione potrebbe richiedere qualche minuto)" & vbCrLf & "Attendere il messaggio di Fine Aggiornamento.", MsgBoxStyle.Information)
        safilo(TextBox9.Text)
        Sostituisci("Safilo")
        AggiornaData("Safilo")
        MsgBox("Listini Safilo Aggiornati!", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Parses a fixed-width text file, one record per line, into the local table, replacing its
    ''' earlier contents.
    ''' </summary>
    Private Sub safilo(ByVal PercorsoFile As String)
        If objConnectionLOC.State = ConnectionState.Closed Then objConnectionLOC.Open()
        ' The old rows are deleted before the file is opened, so after a run the table holds only
        ' rows from this file.
        Dim SQL = "DELETE * FROM Safilo"
        Dim objCmd As New OleDbCommand(SQL, objConnectionLOC)
        Dim objnonquery As OleDbDataAdapter = objCmd.ExecuteScalar()
        oRead = File.OpenText(PercorsoFile)
        Try
        ' The first line is read and discarded, so parsing starts from the second line.
        oRead.ReadLine()
        While oRead.Peek <> -1
            stringa = oRead.ReadLine()
            ' A line shorter than 10 characters ends the whole import, and any lines after it are
            ' ignored. Lines of 10 to 99 characters are only skipped.
            If stringa.Length < 10 Then Exit While
            ' 100 is the minimum length because the last field read, Tipologia, is the single
            ' character at index 99.
            If stringa.Length < 100 Then Continue While
            ' Offsets are zero-based. The colour is indices 52 to 66 with trailing spaces cut and
            ' brackets added, so RED padded to 15 characters becomes (RED).
            Colore = "(" & stringa.Substring(52, 15).TrimEnd(" ") & ")"
            ' CODBAR is indices 19 to 30. CODEST starts at the same index but is 16 long with
            ' trailing apostrophes trimmed, so the two fields overlap.
            CODBAR = stringa.Substring(19, 12)
            Linea = stringa.Substring(77, 6)
            Modello = stringa.Substring(32, 20).TrimEnd(" ")
            CODEST = stringa.Substring(19, 16).TrimEnd("'")
            Tipologia = stringa.Substring(99, 1)
            Calibro = stringa.Substring(67, 2)
            Ponte = stringa.Substring(69, 2)
            asta = stringa.Substring(71, 3)
            ' Prices are kept as text with a comma separator: six integer characters, then two
            ' decimals. For example, 000012 and 50 give 000012,50.
            PrezzoA = stringa.Substring(83, 6) & "," & stringa.Substring(89, 2)
            PrezzoV = stringa.Substring(91, 6) & "," & stringa.Substring(97, 2)
            ' Only lines whose 12-character code is numeric are inserted; all other lines are read
            ' and dropped.
            If IsNumeric(CODBAR) = True Then
                ' Fornitore is fixed in the SQL, and the other eleven values are bound in the
                ' order of the column list.
                SQL = "INSERT INTO Safilo (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES (?,?,?,?,?,?,?,?,?,?,?,'Safilo')"
                Dim objComm As New OleDbCommand(SQL, objConnectionLOC)
                ' The array order must match the INSERT column order, because OleDb parameters are
                ' positional.
                For Each valore As String In New String() {CODBAR, Linea, Modello, Calibro, Ponte, asta, Colore, Tipologia, CODEST, PrezzoA, PrezzoV}
                    objComm.Parameters.AddWithValue("?", valore)
                Next
                ' Each line gets its own command and INSERT with no transaction around the loop.
                ' An exception partway through leaves the rows already inserted in the table.
                Dim objApp As OleDbDataAdapter = objComm.ExecuteScalar()
            End If
        End While
        Finally
        ' Finally closes the file and the local connection even when a substring or insert throws.
        ' The exception then propagates, since ImportaFileSafilo has no Catch.
        oRead.Close()
        If objConnectionLOC.State = ConnectionState.Open Then objConnectionLOC.Close()
        End Try
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' TextBox15 is the path that Button10 opens.
        OpenFileDialog1.Filter = "Zip|*.zip|All files (*.*)|*.*"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            TextBox15.Text = OpenFileDialog1.FileName
        Else
            TextBox15.Text = ""
            MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' TextBox11 is the text file that Button13 imports through ImportaFileMarcolin.
        OpenFileDialog1.Filter = "TXT|*.txt|All files (*.*)|*.*"
        Dim result As DialogResult = OpenFileDialog1.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            TextBox11.Text = OpenFileDialog1.FileName
        Else
            TextBox11.Text = ""
            MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If ((TextBox15.Text <> "" And File.Exists(TextBox15.Text) = True)) Then
            Process.Start(TextBox15.Text, "open")
        Else
            MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If ((TextBox11.Text <> "" And File.Exists(TextBox11.Text) = True)) Then
            ImportaFileMarcolin()
        Else
            MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as ImportaFileSafilo: parse, then Sostituisci, then AggiornaData, all with the
    ''' same list name.
    ''' </summary>
    Private Sub ImportaFileMarcolin()
        MsgBox("Aggiornamento Avviato! (l'operazione potrebbe richiedere qualche minuto)" & vbCrLf & "Attendere il messaggio di Fine Aggiornamento.", MsgBoxStyle.Information)
        Marcolin(TextBox11.Text)
        Sostituisci("Marcolin")
        AggiornaData("Marcolin")
        MsgBox("Listini Marcolin Aggiornati!", MsgBoxStyle.Information)
    End Sub

    '_____________________________________________________________________________________________________________________________________________________________________________________________________________________________________________
    Private Sub Marcolin(ByVal PercorsoFile As String)
        ' Unlike safilo, no line is skipped before the loop, so the file's first line is parsed
        ' like any other.
        If objConnectionLOC.State = ConnectionState.Closed Then objConnectionLOC.Open()
        Dim SQL = "DELETE * FROM Marcolin"
        Dim objCmd As New OleDbCommand(SQL, objConnectionLOC)
        Dim objnonquery As OleDbDataAdapter = objCmd.ExecuteScalar()
        oRead = File.OpenText(PercorsoFile)
        Try
        While oRead.Peek <> -1
            stringa = oRead.ReadLine()
            If stringa.Length < 10 Then Exit While
            ' 99 characters are enough here because the last field read is the two decimals at
            ' indices 97 and 98.
            If stringa.Length < 99 Then Continue While
            ' CODBAR is 13 characters here (indices 19 to 31), against 12 in safilo.
            CODBAR = stringa.Substring(19, 13)
            Modello = stringa.Substring(46, 5)
            ' The colour keeps its padding and gets no brackets, unlike in safilo.
            Colore = stringa.Substring(52, 15)
            Calibro = stringa.Substring(67, 2)
            Ponte = stringa.Substring(69, 2)
            asta = stringa.Substring(71, 3)
            ' The two-letter code at indices 77 and 78 is replaced by a full line name. A code not
            ' listed in the Select Case stays as its two letters.
            Linea = stringa.Substring(77, 2)
            Select Case Linea
                Case "MA"
                    Linea = "MARCOLIN"
                Case "RC"
                    Linea = "ROBERTO CAVALLI EYEWEAR"
                Case "DQ"
                    Linea = "DSQUARED2 EYEWEAR"
                Case "TB"
                    Linea = "TIMBERLAND"
                Case "RE"
                    Linea = "REPLAY EYES"
                Case "FR"
                    Linea = "FERRARI EYEWEAR"
                Case "MB"
                    Linea = "MONT BLANK EYEWEAR"
                Case "JC"
                    Linea = "JUST CAVALLI EYEWEAR"
                Case "HO"
                    Linea = "HOGAN EYEWEAR"
                Case "WE"
                    Linea = "WEB EYEWEAR"
                Case "TO"
                    Linea = "TOD'S EYEWEAR"
                Case "FT"
                    Linea = "TOM FORD EYEWEAR"
                Case "MX"
                    Linea = "MISS SIXTY GLASSES"
            End Select
            ' CODEST is the first 19 characters, so it ends just before CODBAR and the two do not
            ' overlap.
            CODEST = stringa.Substring(0, 19)
            ' Tipologia comes from index 74 here, not from index 99 as in safilo.
            Tipologia = stringa.Substring(74, 1)
            PrezzoA = stringa.Substring(83, 6) & "," & stringa.Substring(89, 2)
            PrezzoV = stringa.Substring(91, 6) & "," & stringa.Substring(97, 2)
            ' Only rows whose 13-character code is numeric are inserted.
            If IsNumeric(CODBAR) = True Then
                SQL = "INSERT INTO Marcolin (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES (?,?,?,?,?,?,?,?,?,?,?,'Marcolin')"
                Dim objComm As New OleDbCommand(SQL, objConnectionLOC)
                For Each valore As String In New String() {CODBAR, Linea, Modello, Calibro, Ponte, asta, Colore, Tipologia, CODEST, PrezzoA, PrezzoV}
                    objComm.Parameters.AddWithValue("?", valore)
                Next
                Dim objApp As OleDbDataAdapter = objComm.ExecuteScalar()
            End If
        End While
        Finally
        oRead.Close()
        If objConnectionLOC.State = ConnectionState.Open Then objConnectionLOC.Close()
        End Try
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        If WebBrowser3.ReadyState = WebBrowserReadyState.Complete Then
            ' Uses the form named mioform on WebBrowser3, with TextBox13 as login and TextBox12 as
            ' password. The save below follows the same count-then-update-or-insert pattern.
            If TextBox13.Text <> "" Then WebBrowser3.Document.DomDocument.Forms("mioform").item("login").Value = TextBox13.Text
            If TextBox12.Text <> "" Then WebBrowser3.Document.DomDocument.Forms("mioform").item("passwd").Value = TextBox12.Text
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL = "SELECT Count(*) FROM DateListini WHERE Listino='Marcolin'"
        Dim objCmd As New OleDbCommand(SQL, objConnection)
        Dim objRead As OleDbDataReader = objCmd.ExecuteReader()
        objRead.Read()
        Dim array As Integer = objRead(0)
        objRead.Close()
        If array > 0 Then
            SQL = "UPDATE DateListini SET UsernameListino=?,PasswordListino=? WHERE Listino='Marcolin'"
            Dim objComm As New OleDbCommand(SQL, objConnection)
            objComm.Parameters.AddWithValue("?", TextBox13.Text)
            objComm.Parameters.AddWithValue("?", TextBox12.Text)
            Dim objApp As OleDbDataAdapter = objComm.ExecuteScalar()
        Else
            SQL = "INSERT INTO DateListini (Data,Listino,UserNameListino,PasswordListino) VALUES ('00000000','Marcolin',?,?)"
            Dim objComm As New OleDbCommand(SQL, objConnection)
            objComm.Parameters.AddWithValue("?", TextBox13.Text)
            objComm.Parameters.AddWithValue("?", TextBox12.Text)
            Dim objApp As OleDbDataAdapter = objComm.ExecuteScalar()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub TabPage3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage3.Click

    End Sub

    Private Sub TabPage3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage3.Enter
        ' Script errors from the loaded page are suppressed so no error dialog interrupts the
        ' user.
        WebBrowser2.ScriptErrorsSuppressed = True
        ' The worker is started only while the browser is still Uninitialized and the worker is
        ' idle. Re-entering the tab therefore does not start it again once the browser has left
        ' that state.
        If WebBrowser2.ReadyState = WebBrowserReadyState.Uninitialized Then
            If BackgroundWorker2.IsBusy = False Then
                BackgroundWorker2.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub TabPage2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage2.Click

    End Sub

    Private Sub TabPage2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage2.Enter
        ' Same pattern for WebBrowser3 and BackgroundWorker3.
        WebBrowser3.ScriptErrorsSuppressed = True
        If WebBrowser3.ReadyState = WebBrowserReadyState.Uninitialized Then
            If BackgroundWorker3.IsBusy = False Then
                BackgroundWorker3.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub TabPage4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage4.Click

    End Sub

    Private Sub TabPage4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage4.Enter
        ' Same pattern for WebBrowser4 and BackgroundWorker4.
        WebBrowser4.ScriptErrorsSuppressed = True
        If WebBrowser4.ReadyState = WebBrowserReadyState.Uninitialized Then
            If BackgroundWorker4.IsBusy = False Then
                BackgroundWorker4.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This reads the DateListini row for 'Marchon', which AggiornaData writes, and shows its Data
    ''' value in Label5.
    ''' </summary>
    Private Sub CaricaDatiMarchon()
        ' The connection is opened outside the Try, so a failure to open is not turned into (Mai).
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Try
            Dim SQL = "SELECT * FROM DateListini WHERE Listino='Marchon'"
            Dim objCmd As New OleDbCommand(SQL, objConnection)
            Dim objRead As OleDbDataReader = objCmd.ExecuteReader()
            ' If no matching row exists, Read returns False and reading objRead(2) throws. The
            ' Catch then shows (Mai).
            objRead.Read()
            ' Index 2 is taken as the Data value, so this depends on the column order that SELECT
            ' * returns from DateListini.
            Dim data As String = objRead(2)
            objRead.Close()
            If data = "00000000" Then
                Label5.Text = "(Mai)"
            Else
                ' The eight-character value is split 4-2-2 with slashes, so 12345678 becomes
                ' (1234/56/78).
                Label5.Text = "(" & data.Substring(0, 4) & "/" & data.Substring(4, 2) & "/" & data.Substring(6, 2) & ")"
            End If
        Catch ex As Exception
            ' Any failure, including a missing row or a value shorter than eight characters, shows
            ' (Mai) instead of an error.
            Label5.Text = "(Mai)"
        End Try
        ' This close runs after the Try block, so the connection is closed whether or not the read
        ' succeeded.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
