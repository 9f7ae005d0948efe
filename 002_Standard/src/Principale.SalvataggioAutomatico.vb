' Backs up the database into an AutoBackup folder under the application's startup directory, and
' opens MDI child forms from menu clicks. All three backup routines need controlli() to return 0,
' copy the local file named in TextBox5, and end with EsportaPics(). When TextBoxiSystem is "1",
' two of them first ask for confirmation and run mysqldump.exe from the startup folder against the
' remote server, with every connection value quoted by QuotaArgomento. Most menu handlers play a
' click sound, require controlli() to return 0, pick a plain or z-prefixed form from a flag text
' box, and reset ReFunControlli to 0.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both fields are untyped and hold Object values.
    ''' </summary>
    ''' <summary>
    ''' Set to 1 after an automatic backup has run.
    ''' </summary>
    ''' <summary>
    ''' Makes at most one backup per month or per day, depending on TextAutoSaveDB. A remote server
    ''' (TextBoxiSystem "1") gets a mysqldump export plus a copy of the local file. Otherwise only
    ''' the local file is copied.
    ''' </summary>
    Private Sub SalvataggioAUTOMATICO()
        ' Any exception, such as a failed copy or a missing mysqldump.exe, is swallowed by the
        ' empty Catch. The ReFunControlli and OneSave assignments at the end are then skipped.
        Try
            ' Only a 0 from controlli() leads to a backup; any other value just shows the
            ' database-problem message.
            If controlli() = 0 Then
                If TextBoxiSystem.Text = "1" Then
                    ' If the user declines, neither the dump nor the copy is made, yet the method
                    ' still resets ReFunControlli and sets OneSave to 1 below.
                    If (MsgBox("L'esportazione dei dati dal server remoto potrebbe richiedere molto tempo. Proseguire?", MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then
                        Dim COMANDO As String = ""
                        Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")

                        'BACKUP - SQL
                        Select Case TextAutoSaveDB.Text
                            ' Monthly names append the month after the four-digit year without
                            ' zero padding, so month 3 adds "3" and month 11 adds "11". The
                            ' existence check makes the dump run only once per such name.
                            Case "Mese"
                                If File.Exists(Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & ".sql") = True Then
                                Else
                                    ' Each connection value passes through QuotaArgomento so
                                    ' spaces or quotes inside it stay one argument. The -r option
                                    ' writes the dump straight to the quoted target path.
                                    COMANDO = """" & Application.StartupPath & "\mysqldump.exe"" --user=" & QuotaArgomento(TextBoxiUser.Text) & " --password=" & QuotaArgomento(TextBoxiPassword.Text) & " --host=" & QuotaArgomento(TextBoxiIndirizzo.Text) & " " & QuotaArgomento(TextBoxiDatabase.Text) & " -r " & """" & Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & ".sql" & """"
                                    ' With Wait set to True and a timeout of -1, this call blocks
                                    ' until mysqldump exits, so the copy below starts only after
                                    ' the dump has finished.
                                    Shell(COMANDO, AppWinStyle.Hide, True, -1)

                                    MsgBox("L'esportazione continuerà. Non spegneri il PC per qualche minuto.")
                                End If

                                'BACKUP - MDB
                                If File.Exists(Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & ".mdb") = True Then
                                Else
                                    If Directory.Exists(Application.StartupPath & "\AutoBackup") = True Then
                                    Else
                                        Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
                                    End If
                                    ' TextBox5 holds the path of the local database file. This
                                    ' copy is made whether or not the dump above ran, as long as
                                    ' no .mdb exists for this period.
                                    Dim path = TextBox5.Text
                                    System.IO.File.Copy(path, Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & ".mdb", True)
                                End If
                            ' Daily names append the day, unpadded, after the month, so month 3
                            ' and day 5 give the suffix "35" after the year.
                            Case "Giorno"
                                'BACKUP - SQL
                                If File.Exists(Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & ".sql") = True Then
                                Else
                                    COMANDO = """" & Application.StartupPath & "\mysqldump.exe"" --user=" & QuotaArgomento(TextBoxiUser.Text) & " --password=" & QuotaArgomento(TextBoxiPassword.Text) & " --host=" & QuotaArgomento(TextBoxiIndirizzo.Text) & " " & QuotaArgomento(TextBoxiDatabase.Text) & " -r " & """" & Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & ".sql" & """"
                                    Shell(COMANDO, AppWinStyle.Hide, True, -1)

                                    MsgBox("L'esportazione continuerà. Non spegneri il PC per qualche minuto.")
                                End If

                                'BACKUP - MDB
                                If File.Exists(Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & ".mdb") = True Then
                                Else
                                    If Directory.Exists(Application.StartupPath & "\AutoBackup") = True Then
                                    Else
                                        Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
                                    End If
                                    Dim path = TextBox5.Text
                                    System.IO.File.Copy(path, Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & ".mdb", True)
                                End If
                        End Select
                        ' Runs whenever the user confirmed, including when TextAutoSaveDB matches
                        ' neither case and no backup was made.
                        EsportaPics()
                    End If
                Else

                    'BACKUP - MDB
                    Select Case TextAutoSaveDB.Text
                        ' Without a remote server only the local file is copied, and no
                        ' confirmation is asked.
                        Case "Mese"
                            If File.Exists(Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & ".mdb") = True Then
                            Else
                                If Directory.Exists(Application.StartupPath & "\AutoBackup") = True Then
                                Else
                                    Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
                                End If
                                Dim path = TextBox5.Text
                                System.IO.File.Copy(path, Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & ".mdb", True)
                            End If
                        Case "Giorno"
                            If File.Exists(Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & ".mdb") = True Then
                            Else
                                If Directory.Exists(Application.StartupPath & "\AutoBackup") = True Then
                                Else
                                    Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
                                End If
                                Dim path = TextBox5.Text
                                System.IO.File.Copy(path, Application.StartupPath & "\AutoBackup\" & "Database_" & Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & ".mdb", True)
                            End If
                    End Select
                    ' Runs after this branch even when the period's file already existed and
                    ' nothing was copied.
                    EsportaPics()
                End If
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If

            ' These assignments are reached only when no exception occurred. OneSave = 1 marks
            ' this pass as done.
            ReFunControlli = 0
            OneSave = 1
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Copies only the local file, with no dump and no confirmation. The millisecond suffix gives
    ''' nearly every call a new file name, instead of one file per period.
    ''' </summary>
    Private Sub SalvataggioAUTOMATICO2()
        Try
            Dim NomeFile As String
            ' Date.Today and Date.Now are read separately. The millisecond value is unpadded, so 7
            ' ms gives "-7" and 250 ms gives "-250".
            NomeFile = "Database_" & CStr(Date.Today.Year) & CStr(Date.Today.Month) & CStr(Date.Today.Day) & "-" & CStr(Date.Now.Millisecond) & ".mdb"

            If controlli() = 0 Then
                'BACKUP - MDB
                If File.Exists(Application.StartupPath & "\AutoBackup\" & NomeFile) = True Then
                Else
                    If Directory.Exists(Application.StartupPath & "\AutoBackup") = True Then
                    Else
                        Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
                    End If
                    ' Overwrite is True, but the existence check above means the target name is
                    ' new.
                    System.IO.File.Copy(TextBox5.Text, Application.StartupPath & "\AutoBackup\" & NomeFile, True)
                End If
                EsportaPics()
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If

            ReFunControlli = 0
            OneSave = 1
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Makes a fresh timestamped backup on each call, dumping the remote database after
    ''' confirmation when TextBoxiSystem is "1". In the local case it tells the user where the copy
    ''' went; NoCod = 1 skips the whole routine.
    ''' </summary>
    Private Sub SalvataggioAUTOMATICO3()

        ' This check sits outside the Try, so an early exit here resets nothing.
        If NoCod = 1 Then Exit Sub
        Try

            Dim NomeFile1, NomeFile2, COMANDO As String
            NomeFile1 = "Database_" & CStr(Date.Today.Year) & CStr(Date.Today.Month) & CStr(Date.Today.Day) & "-" & CStr(Date.Now.Millisecond) & ".mdb"
            ' Date.Now is read again here, so the .sql and .mdb names can carry different
            ' millisecond suffixes.
            NomeFile2 = "Database_" & CStr(Date.Today.Year) & CStr(Date.Today.Month) & CStr(Date.Today.Day) & "-" & CStr(Date.Now.Millisecond) & ".sql"

            If controlli() = 0 Then


                If TextBoxiSystem.Text = "1" Then


                    ' If the user answers No, nothing is exported and OneSave is left unchanged;
                    ' SalvataggioAUTOMATICO sets it in that case.
                    If (MsgBox("L'esportazione dei dati dal server remoto potrebbe richiedere molto tempo. Proseguire?", MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then
                        'BACKUP - SQL
                        Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
                        ' No existence check guards this dump, so every confirmed call runs
                        ' mysqldump.
                        COMANDO = """" & Application.StartupPath & "\mysqldump.exe"" --user=" & QuotaArgomento(TextBoxiUser.Text) & " --password=" & QuotaArgomento(TextBoxiPassword.Text) & " --host=" & QuotaArgomento(TextBoxiIndirizzo.Text) & " " & QuotaArgomento(TextBoxiDatabase.Text) & " -r " & """" & Application.StartupPath & "\AutoBackup\" & NomeFile2 & """"
                        Shell(COMANDO, AppWinStyle.Hide, True, -1)

                        'BACKUP - MDB
                        If File.Exists(Application.StartupPath & "\AutoBackup\" & NomeFile1) = True Then
                        Else
                            If Directory.Exists(Application.StartupPath & "\AutoBackup") = True Then
                            Else
                                Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
                            End If
                            System.IO.File.Copy(TextBox5.Text, Application.StartupPath & "\AutoBackup\" & NomeFile1, True)
                            ' OneSave is set only when the copy actually ran. A skipped or failed
                            ' copy leaves it as it was.
                            OneSave = 1
                        End If

                        EsportaPics()
                    End If


                Else

                    'BACKUP - MDB

                    If File.Exists(Application.StartupPath & "\AutoBackup\" & NomeFile1) = True Then
                    Else
                        If Directory.Exists(Application.StartupPath & "\AutoBackup") = True Then
                        Else
                            Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
                        End If
                        System.IO.File.Copy(TextBox5.Text, Application.StartupPath & "\AutoBackup\" & NomeFile1, True)
                        OneSave = 1
                        ' This notice appears only in the local branch; the remote branch copies
                        ' without one.
                        MsgBox("Una copia del DataBase è stata esportata nella cartella:" & vbNewLine & Application.StartupPath & "\AutoBackup" & vbNewLine & "Nome file: " & NomeFile1 & vbNewLine & vbNewLine & "Per una maggiore sicurezza si consiglia di salvare le esportazioni del DataBase su un SUPPORTO ESTERNO (ex. penna USB)", MsgBoxStyle.Information)
                    End If
                    EsportaPics()
                End If
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If

            ' OneSave is not assigned here, because the copy branches above already set it.
            ReFunControlli = 0
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Wraps a value in double quotes following the Windows command-line rules for backslashes. A
    ''' run of backslashes before a quote is doubled and the quote is escaped. A trailing run is
    ''' doubled so it cannot escape the closing quote, and Nothing is treated as an empty value.
    ''' Example: x\"y becomes "x\\\"y", and ab\ becomes "ab\\".
    ''' </summary>
    Private Function QuotaArgomento(ByVal valore As String) As String
        Dim testo As String = Regex.Replace(If(valore, ""), "(\\*)""", "$1$1\""")
        testo = Regex.Replace(testo, "(\\+)$", "$1$1")
        Return """" & testo & """"
    End Function




    ''' <summary>
    ''' ControlloPermesso runs before the database check. When TextBoxiAnagrafica is "0", the form
    ''' must also pass ControlloIntegrità; a False result exits before ReFunControlli is reset.
    ''' </summary>
    Private Sub ClientiToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientiToolStripMenuItem1.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then
            ' "0" opens AnagraficaClienti; any other value opens zAnagraficaClienti without the
            ' integrity check.
            If TextBoxiAnagrafica.Text = "0" Then
                If ControlloIntegrità("Anagrafica", TextBoxiAnagrafica.Text) = False Then Exit Sub
                ' Setting MdiParent makes the default form instance a child window of this form
                ' before it is shown.
                AnagraficaClienti.MdiParent = Me
                AnagraficaClienti.Show()
            Else
                zAnagraficaClienti.MdiParent = Me
                zAnagraficaClienti.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ' ReFunControlli is reset after the controlli() call whether the check passed or not, as
        ' in the handlers that follow.
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Uses the same TextBoxiAnagrafica flag as the clients menu, but with no permission or
    ''' integrity check.
    ''' </summary>
    Private Sub AnagraficaDipendentiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaDipendentiToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then

            If TextBoxiAnagrafica.Text = "0" Then
                AnagraficaDipendenti.MdiParent = Me
                AnagraficaDipendenti.Show()
            Else
                zAnagraficaDipendenti.MdiParent = Me
                zAnagraficaDipendenti.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' TextBoxiAccount picks the user form: "0" opens InsUtente, and any other value opens
    ''' zInsUtente.
    ''' </summary>
    Private Sub ToolStripMenuItem49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem49.Click
        Audio("Click")
        If controlli() = 0 Then

            If TextBoxiAccount.Text = "0" Then
                InsUtente.MdiParent = Me
                InsUtente.Show()
            Else
                zInsUtente.MdiParent = Me
                zInsUtente.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Same TextBoxiAccount rule, choosing between ModificaUtente and zModificaUtente.
    ''' </summary>
    Private Sub ToolStripMenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem50.Click
        Audio("Click")
        If controlli() = 0 Then

            If TextBoxiAccount.Text = "0" Then
                ModificaUtente.MdiParent = Me
                ModificaUtente.Show()
            Else
                zModificaUtente.MdiParent = Me
                zModificaUtente.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Same TextBoxiAccount rule, choosing between RiattivaUtente and zRiattivaUtente.
    ''' </summary>
    Private Sub ToolStripMenuItem52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem52.Click
        Audio("Click")
        If controlli() = 0 Then

            If TextBoxiAccount.Text = "0" Then
                RiattivaUtente.MdiParent = Me
                RiattivaUtente.Show()
            Else
                zRiattivaUtente.MdiParent = Me
                zRiattivaUtente.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Same TextBoxiAccount rule, choosing between DisattivaUtente and zDisattivaUtente.
    ''' </summary>
    Private Sub ToolStripMenuItem51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem51.Click
        Audio("Click")
        If controlli() = 0 Then

            If TextBoxiAccount.Text = "0" Then
                DisattivaUtente.MdiParent = Me
                DisattivaUtente.Show()
            Else
                zDisattivaUtente.MdiParent = Me
                zDisattivaUtente.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem47.Click
        Audio("Click")
        If controlli() = 0 Then
            ' The integrity check runs before the flag test, so both form variants need it. A
            ' False result exits without resetting ReFunControlli.
            If ControlloIntegrità("MutliAccount", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                SelUtente.MdiParent = Me
                SelUtente.Show()
            Else
                zSelUtente.MdiParent = Me
                zSelUtente.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' The users list follows the TextBoxiAccount "0" rule, with no integrity check.
    ''' </summary>
    Private Sub ElencoUtentiToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElencoUtentiToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then

            If TextBoxiAccount.Text = "0" Then
                ElencoUtenti.MdiParent = Me
                ElencoUtenti.Show()
            Else
                zElencoUtenti.MdiParent = Me
                zElencoUtenti.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem53.Click
        Audio("Click")
        If controlli() = 0 Then
            ' As in the user-selection handler, both archive form variants need the integrity
            ' check to pass.
            If ControlloIntegrità("MutliAccount", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                ArchivioOperazioni.MdiParent = Me
                ArchivioOperazioni.Show()
            Else
                zArchivioOperazioni.MdiParent = Me
                zArchivioOperazioni.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Backup has only one form, opened after controlli() returns 0.
    ''' </summary>
    Private Sub EsportaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EsportaToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            Backup.MdiParent = Me
            Backup.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ImportaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportaToolStripMenuItem.Click
        Audio("Click")
        ' While IMPORT1 is 0, the import form needs controlli() to return 0. Any other value opens
        ' it directly, skipping both that check and the ReFunControlli reset.
        If IMPORT1 = 0 Then
            If controlli() = 0 Then
                ImportDB.MdiParent = Me
                ImportDB.Show()
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If
            ReFunControlli = 0
        Else
            ImportDB.MdiParent = Me
            ImportDB.Show()
        End If
    End Sub

    Private Sub ToolStripMenuItem56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem56.Click
        Audio("Click")
        ' The About window is also opened only after controlli() returns 0.
        If controlli() = 0 Then
            About.MdiParent = Me
            About.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

End Class
