Imports System.Data.OleDb

Public Class Backup
    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the database
    ''' path shown at that moment. Later edits to that field do not affect this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
     "Data Source=" & Principale.TextBox5.Text & ";" & _
    "Persist Security Info=False")

    ''' <summary>
    ''' Quotes one argument using the Windows command-line rules. Backslashes before a quote are
    ''' doubled and the quote is escaped, so a\"b becomes "a\\\"b". Trailing backslashes are doubled
    ''' so they do not escape the closing quote, so C:\dir\ becomes "C:\dir\\".
    ''' </summary>
    Private Function QuoteArgument(ByVal value As String) As String
        value = System.Text.RegularExpressions.Regex.Replace(value, "(\\*)""", "$1$1\""")
        value = System.Text.RegularExpressions.Regex.Replace(value, "(\\+)$", "$1$1")
        Return """" & value & """"
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Any runtime error jumps to ErrorHandler, which shows a message and appends a line to
        ' Error.log in the program folder.
        On Error GoTo ErrorHandler
        FolderBrowserDialog1.ShowDialog()
        Dim strsql As Object
        Dim astrParms() As String
        ' An empty selected path is treated as a cancelled operation.
        If FolderBrowserDialog1.SelectedPath <> "" Then
            ' The value "1" adds the remote MySQL dump before the local copy. Any other value
            ' copies only the local file.
            If Principale.TextBoxiSystem.Text = "1" Then
                If MsgBox("L'esportazione dei dati dal server remoto potrebbe richiedere molto tempo. Proseguire?", MsgBoxStyle.YesNo) = vbYes Then
                    If System.IO.File.Exists(Application.StartupPath & "\mysqldump.exe") Then
                        ' Date parts are not zero-padded. For example, 5 March 2024 at 09:07:03
                        ' gives Database202435973.sql.
                        Dim cmd As String = """" & Application.StartupPath & "\mysqldump.exe"" --user=" & QuoteArgument(Principale.TextBoxiUser.Text) & " --password=" & QuoteArgument(Principale.TextBoxiPassword.Text) & " --host=" & QuoteArgument(Principale.TextBoxiIndirizzo.Text) & " " & QuoteArgument(Principale.TextBoxiDatabase.Text) & " -r """ & FolderBrowserDialog1.SelectedPath & "\Database" & Date.Now.Year.ToString & Date.Now.Month.ToString & Date.Now.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString & ".sql"""

                        ' This waits for mysqldump to exit, so the log entry below is written only
                        ' after the dump has finished.
                        Shell(cmd, vbHide, True)
                        Principale.OneSave = 1
                        Dim sCitation As String
                        Dim dbDoCommand As OleDbCommand
                        Dim adoRs As OleDbDataAdapter
                        If objConnection.State = ConnectionState.Closed Then
                            objConnection.Open()
                        End If
                        Dim sTesto As String = Principale.TextBox6.Text
                        ' Single quotes are doubled so that the user text stays inside its SQL
                        ' string literal.
                        sTesto = sTesto.Replace("'", "''")
                        sCitation = "Effettuato BackUp " & FolderBrowserDialog1.SelectedPath & "\Database" & Date.Now.Year.ToString & Date.Now.Month.ToString & Date.Now.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString & ".sql"
                        ' This gives indices 0 to 10, one for each fragment of the INSERT
                        ' statement.
                        ReDim astrParms(10)
                        astrParms(0) = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('"
                        astrParms(1) = Now.Date
                        astrParms(2) = "','"
                        ' Hour and minute are also unpadded, so 9:05 is stored as "9:5".
                        astrParms(3) = Now.Hour
                        astrParms(4) = ":"
                        astrParms(5) = Now.Minute
                        astrParms(6) = "','"
                        astrParms(7) = sCitation.Replace("'", "''")
                        astrParms(8) = "','"
                        astrParms(9) = sTesto
                        astrParms(10) = "');"
                        strsql = String.Concat(astrParms)
                        dbDoCommand = New OleDbCommand(strsql, objConnection)
                        adoRs = dbDoCommand.ExecuteScalar
                        If objConnection.State = ConnectionState.Open Then
                            objConnection.Close()
                        End If
                    Else
                        MsgBox("Impossibile trovare il file" & vbCrLf & Application.StartupPath & "\mysqldump.exe!!!", MsgBoxStyle.Critical)
                    End If
                    ' The local file copy runs whether or not mysqldump was found.
                    Dim sDB As String
                    ReDim astrParms(7)
                    astrParms(0) = "\Database"
                    astrParms(1) = Date.Now.Year.ToString
                    astrParms(2) = Date.Now.Month.ToString
                    astrParms(3) = Date.Now.Day.ToString
                    astrParms(4) = Date.Now.Hour.ToString
                    astrParms(5) = Date.Now.Minute.ToString
                    astrParms(6) = Date.Now.Second.ToString
                    astrParms(7) = ".mdb"
                    sDB = String.Concat(astrParms)

                    ' The file copied here is the same Jet database the log row is written to.
                    ' Because the copy happens first, the backup never contains its own log entry.
                    If System.IO.File.Exists(Principale.TextBox5.Text) Then
                        ' Copy does not overwrite. If the target name already exists, for example
                        ' on a second backup within the same second, it throws and control goes to
                        ' ErrorHandler.
                        System.IO.File.Copy(Principale.TextBox5.Text, FolderBrowserDialog1.SelectedPath & sDB)

                        Dim sCitation As String = "Effettuato BackUp " & sDB
                        Dim dbDoCommand As OleDbCommand
                        Dim adoRs As OleDbDataAdapter
                        If objConnection.State = ConnectionState.Closed Then
                            objConnection.Open()
                        End If
                        Dim sTesto As String = Principale.TextBox6.Text
                        sTesto = sTesto.Replace("'", "''")
                        ReDim astrParms(10)
                        astrParms(0) = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('"
                        astrParms(1) = Now.Date
                        astrParms(2) = "','"
                        astrParms(3) = Now.Hour
                        astrParms(4) = ":"
                        astrParms(5) = Now.Minute
                        astrParms(6) = "','"
                        astrParms(7) = sCitation
                        astrParms(8) = "','"
                        astrParms(9) = sTesto
                        astrParms(10) = "');"
                        strsql = String.Concat(astrParms)
                        dbDoCommand = New OleDbCommand(strsql, objConnection)
                        adoRs = dbDoCommand.ExecuteScalar
                        If objConnection.State = ConnectionState.Open Then
                            objConnection.Close()
                        End If
                    Else
                        MsgBox("Attenzione il file locale da esportare è stato rimosso!!!", MsgBoxStyle.Critical)
                    End If
                Else
                    MsgBox("Operazione Annullata!" & Chr(13) & "I dati non sono stati esportati.", vbInformation)
                End If
            Else
                Dim sDB As String
                ReDim astrParms(7)
                astrParms(0) = "\Database"
                astrParms(1) = Date.Now.Year.ToString
                astrParms(2) = Date.Now.Month.ToString
                astrParms(3) = Date.Now.Day.ToString
                astrParms(4) = Date.Now.Hour.ToString
                astrParms(5) = Date.Now.Minute.ToString
                astrParms(6) = Date.Now.Second.ToString
                astrParms(7) = ".mdb"
                sDB = String.Concat(astrParms)
                If System.IO.File.Exists(Principale.TextBox5.Text) Then
                    System.IO.File.Copy(Principale.TextBox5.Text, FolderBrowserDialog1.SelectedPath & sDB)

                    Dim sCitation As String = "Effettuato BackUp " & sDB
                    Dim dbDoCommand As OleDbCommand
                    Dim adoRs As OleDbDataAdapter
                    If objConnection.State = ConnectionState.Closed Then
                        objConnection.Open()
                    End If
                    Dim sTesto As String = Principale.TextBox6.Text
                    sTesto = sTesto.Replace("'", "''")
                    ReDim astrParms(10)
                    astrParms(0) = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('"
                    astrParms(1) = Now.Date
                    astrParms(2) = "','"
                    astrParms(3) = Now.Hour
                    astrParms(4) = ":"
                    astrParms(5) = Now.Minute
                    astrParms(6) = "','"
                    astrParms(7) = sCitation
                    astrParms(8) = "','"
                    astrParms(9) = sTesto
                    astrParms(10) = "');"
                    strsql = String.Concat(astrParms)
                    dbDoCommand = New OleDbCommand(strsql, objConnection)
                    adoRs = dbDoCommand.ExecuteScalar
                    If objConnection.State = ConnectionState.Open Then
                        objConnection.Close()
                    End If
                Else
                    MsgBox("Attenzione il file da esportare è stato rimosso!!!", MsgBoxStyle.Critical)
                End If
                ' Success is judged only by whether the target file exists. Only then is OneSave
                ' set, EsportaPics run and the form closed.
                If IO.File.Exists(FolderBrowserDialog1.SelectedPath & sDB) = True Then
                    MsgBox("I Dati sono stati copiati nella directory : " & FolderBrowserDialog1.SelectedPath, MsgBoxStyle.Information)
                    Principale.OneSave = 1
                    Principale.EsportaPics()
                    Me.Close()
                Else
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "I Dati non sono stati copiati.", MsgBoxStyle.Critical)
                End If
            End If
        Else
            MsgBox("Operazione Annullata!" & Chr(13) & "I dati non sono stati copiati.", vbInformation)
        End If
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
ErrorHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub
End Class
