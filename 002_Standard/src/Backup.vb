' Backs up the application's data to a folder the user picks, then records each backup as a row in
' the Operazioni table of the local Access database. One click handler does all of it. It reads
' connection settings and the current user from text boxes on the Principale form. In remote mode
' it first runs mysqldump against a MySQL server, then copies the local .mdb file, and it inserts
' a log row after each step that ran. The form-level connection is opened and closed around each
' insert, and any runtime error jumps to a handler that reports it and appends it to Error.log.
Imports System.Data.OleDb

Public Class Backup
    ''' <summary>
    ''' Built when the form is created, so it points at the Access file path held in
    ''' Principale.TextBox5 at that moment; later edits of that box do not change this connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Principale.TextBox5.Text + ";Persist Security Info=False")

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Every failure below, such as a failed copy or insert, jumps to Err_ and ends the click
        ' without reaching the later messages.
        On Error GoTo Err_
        FolderBrowserDialog1.ShowDialog()
        ' An empty path means the dialog was cancelled or closed without a choice.
        If FolderBrowserDialog1.SelectedPath <> "" Then
            ' "1" selects remote mode, which runs the MySQL dump and then the local .mdb copy; any
            ' other value copies the .mdb only.
            If Principale.TextBoxiSystem.Text = "1" Then
                If MsgBox("L'esportazione dei dati dal server remoto potrebbe richiedere molto tempo. Proseguire?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    If System.IO.File.Exists(Application.StartupPath & "\mysqldump.exe") Then
                        ' The target name is Database plus year, month, day, hour, minute and
                        ' second joined without zero padding, so hour 9, minute 5, second 7 end
                        ' the name in "957". Each path part is wrapped in quotes so folders with
                        ' spaces survive the shell.
                        Dim command As String = """" & Application.StartupPath & "\mysqldump.exe"" --user=""" & Principale.TextBoxiUser.Text & """ --password=""" & Principale.TextBoxiPassword.Text & """ --host=""" & Principale.TextBoxiIndirizzo.Text & """ """ & Principale.TextBoxiDatabase.Text & """ -r """ & FolderBrowserDialog1.SelectedPath & "\Database" & Date.Now.Year.ToString & Date.Now.Month.ToString & Date.Now.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString & ".sql"""
                        ' Waiting for the process to exit stops the log entry and OneSave from
                        ' being set before the dump finishes; vbHide keeps the console window out
                        ' of view.
                        Shell(command, vbHide, True)
                        Principale.OneSave = 1

                        Dim MessaggioDump As String
                        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                        Dim Utente As String
                        Utente = Principale.TextBox6.Text
                        MessaggioDump = "Effettuato BackUp " & FolderBrowserDialog1.SelectedPath & "\Database" & Date.Now.Year.ToString & Date.Now.Month.ToString & Date.Now.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString & ".sql"

                        Dim sqlstring As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
                        Dim objDataAdapter As OleDbDataAdapter
                        Dim objCommand As OleDbCommand
                        objCommand = New OleDbCommand(sqlstring, objConnection)
                        ' OLE DB binds ? placeholders by position, not by name, so these four
                        ' calls must stay in the column order Data, Ora, Testo, Utente.
                        objCommand.Parameters.AddWithValue("?", CStr(Now.Date))
                        ' Hour and minute are not padded, so 9 and 5 are stored as "9:5".
                        objCommand.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
                        objCommand.Parameters.AddWithValue("?", MessaggioDump)
                        objCommand.Parameters.AddWithValue("?", Utente)
                        objDataAdapter = objCommand.ExecuteScalar()
                        If objConnection.State = ConnectionState.Open Then objConnection.Close()
                    Else
                        MsgBox("Impossibile trovare il file" & vbNewLine & Application.StartupPath & "\mysqldump.exe!!!", MsgBoxStyle.Critical)
                    End If

                    Dim NomeDB As String
                    Dim Messaggio As String
                    NomeDB = "\Database" & Date.Now.Year.ToString & Date.Now.Month.ToString & Date.Now.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString & ".mdb"
                    If System.IO.File.Exists(Principale.TextBox5.Text) Then
                        ' The copy runs before the log insert, so the backed-up file does not
                        ' contain the row recording this backup; File.Copy throws if a file with
                        ' that name already exists, which sends control to Err_.
                        System.IO.File.Copy(Principale.TextBox5.Text, FolderBrowserDialog1.SelectedPath & NomeDB)
                        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                        Dim Utente As String
                        Utente = Principale.TextBox6.Text
                        Messaggio = "Effettuato BackUp " & NomeDB
                        Dim sqlstring As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
                        Dim objDataAdapter As OleDbDataAdapter
                        Dim objCommand As OleDbCommand
                        objCommand = New OleDbCommand(sqlstring, objConnection)
                        objCommand.Parameters.AddWithValue("?", CStr(Now.Date))
                        objCommand.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
                        objCommand.Parameters.AddWithValue("?", Messaggio)
                        objCommand.Parameters.AddWithValue("?", Utente)
                        objDataAdapter = objCommand.ExecuteScalar()
                        If objConnection.State = ConnectionState.Open Then objConnection.Close()
                    Else
                        MsgBox("Attenzione il file locale da esportare è stato rimosso!!!", MsgBoxStyle.Critical)
                    End If

                Else
                    MsgBox("Operazione Annullata!" & Chr(13) & "I dati non sono stati esportati.", MsgBoxStyle.Information)
                End If
            Else
                Dim NomeDB As String
                Dim Messaggio As String
                NomeDB = "\Database" & Date.Now.Year.ToString & Date.Now.Month.ToString & Date.Now.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString & ".mdb"
                If System.IO.File.Exists(Principale.TextBox5.Text) Then
                    System.IO.File.Copy(Principale.TextBox5.Text, FolderBrowserDialog1.SelectedPath & NomeDB)
                    If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                    Dim Utente As String
                    Utente = Principale.TextBox6.Text
                    Messaggio = "Effettuato BackUp " & NomeDB
                    Dim sqlstring As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
                    Dim objDataAdapter As OleDbDataAdapter
                    Dim objCommand As OleDbCommand
                    objCommand = New OleDbCommand(sqlstring, objConnection)
                    objCommand.Parameters.AddWithValue("?", CStr(Now.Date))
                    objCommand.Parameters.AddWithValue("?", Now.Hour & ":" & Now.Minute)
                    objCommand.Parameters.AddWithValue("?", Messaggio)
                    objCommand.Parameters.AddWithValue("?", Utente)
                    objDataAdapter = objCommand.ExecuteScalar()
                    If objConnection.State = ConnectionState.Open Then objConnection.Close()

                Else
                    MsgBox("Attenzione il file da esportare è stato rimosso!!!", MsgBoxStyle.Critical)
                End If

                ' Success is judged by the copy being present in the target folder; only this
                ' local-only path reports success, sets OneSave, exports pictures and closes the
                ' form.
                If System.IO.File.Exists(FolderBrowserDialog1.SelectedPath & NomeDB) Then
                    MsgBox("I Dati sono stati copiati nella directory : " & FolderBrowserDialog1.SelectedPath, MsgBoxStyle.Information)
                    Principale.OneSave = 1
                    Principale.EsportaPics()
                    Me.Close()
                Else
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "I Dati non sono stati copiati.", MsgBoxStyle.Critical)
                End If
            End If

        Else
            MsgBox("Operazione Annullata!" & Chr(13) & "I dati non sono stati copiati.", MsgBoxStyle.Information)
        End If
Exit_:
        Exit Sub

Err_:

        ' Shows the error number, then appends one line to Error.log beside the executable holding
        ' day/month/year, hour:minute, number, Erl, form name and description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Log As String
            Log = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(Log, Now.Day & "/" & Now.Month & "/" & Now.Year() & " Ora:" & Now.Hour & ":" & Now.Minute _
                              & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Resume Exit_
        End If
    End Sub


End Class
