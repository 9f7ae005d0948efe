' Handles the main form's lifecycle: a welcome sound on first entry, checks on closing, and
' helpers that record update text in the local database, test connectivity and fetch sound or
' config files. On closing, unless quick exit is set, it may offer a backup when no export was
' done, calls SbloccaFattureOnline when TextBoxFOL is nonzero, and closes the shared connection.
' Form-level flags such as PrimoFocus, OneSave and InternetCheck carry state between these
' handlers.
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Private Sub Principale_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' PrimoFocus is set only when the sound plays, so while audio is off it stays 0 and a
        ' later Enter with audio on still plays it.
        If PrimoFocus = 0 And TextBoxAudio.Text = "SI" Then
            My.Computer.Audio.Play(Application.StartupPath & "\Sound\Welcome.wav", AudioPlayMode.Background)
            PrimoFocus = 1
        End If

    End Sub
    Private Sub Principale_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' With UscitaRapida = 1, only Presentazione is closed; the backup prompt,
        ' SbloccaFattureOnline and closing objConnection are all skipped.
        If UscitaRapida = 1 Then : Presentazione.Close()
        Else

            If ChiusuraForzata <> 1 Then
                ' OneSave = 0 is read as "no export made", matching the message; answering No
                ' closes without a backup.
                If OneSave = 0 Then
                    Dim MsgBoxResult As MsgBoxResult
                    MsgBoxResult = MsgBox("Dopo l'ultimo utilizzo del software non hai esportato il database." & vbNewLine & vbNewLine & _
                                           "Per evitare le accidentali perdite di dati dovute a guasti del PC, TORVALIO ti consiglia di esportare il database" & vbNewLine & _
                                           "su un SUPPORTO ESTERNO (ex. penna USB), prima di chiudere il programma." & vbNewLine & vbNewLine & _
                                           "Vuoi che venga salvata una copia dei dati nella cartella: " + vbNewLine + Application.StartupPath + "\AutoBackup" + vbNewLine + "adesso?", MsgBoxStyle.YesNo)

                    If MsgBoxResult = MsgBoxResult.Yes Then
                        SalvataggioAUTOMATICO3()
                    End If
                End If
            End If
            ' The text is compared with the number 0, so it is converted implicitly.
            If TextBoxFOL.Text <> 0 Then
                SbloccaFattureOnline()
            End If
            If objConnection.State = ConnectionState.Open Then : objConnection.Close() : End If
        End If
    End Sub
    Private Sub ImpostaAggiornamento(Ver As Integer, TXT As String)
        Dim cmd As OleDb.OleDbCommand
        Dim rs As OleDb.OleDbDataReader
        Dim Ris As Object

        ' Uses its own connection to the Jet file named in TextBox5, not objConnection; Finally
        ' closes and disposes it even if the insert throws.
        Dim objConnectionX As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try
        If objConnectionX.State = ConnectionState.Closed Then
            objConnectionX.Open()
        End If

        ' Ver is concatenated as an integer, while the text goes through the ? placeholder. OleDb
        ' binds by position, not by the name @Testo. A Nothing TXT is stored as an empty string.
        ' Fatto starts at 0.
        Dim sql As String = "INSERT INTO PrimaVolta (ver,Testo,Fatto) VALUES (" & Ver & ",?,0)"
        cmd = New OleDb.OleDbCommand(sql, objConnectionX)
        cmd.Parameters.AddWithValue("@Testo", If(TXT, String.Empty))
        Ris = cmd.ExecuteNonQuery()

        Finally
        If objConnectionX.State = ConnectionState.Open Then
            objConnectionX.Close()
        End If
        objConnectionX.Dispose()
        End Try

    End Sub
    Private Sub ProvaInternet()

        ' VB's And does not short-circuit, so ConnectionOnDB runs even when ConnectionOn fails.
        ' The icon, InternetCheck and TextBoxInternetCheck are set together.
        If ConnectionOn() = True And ConnectionOnDB() = True Then
            InternetCheck = 1
            AToolStripMenuItem.Image = ArcImg.PictureBox14.Image
            TextBoxInternetCheck.Text = "1"
        Else
            InternetCheck = 0
            AToolStripMenuItem.Image = ArcImg.PictureBox15.Image
            TextBoxInternetCheck.Text = "0"

        End If

    End Sub
    Private Sub downloadAudio()


        If Not System.IO.Directory.Exists(Application.StartupPath & "\Sound\") Then
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\Sound\")
        End If

        ' The download runs only when the file is missing, so an existing Welcome.wav is never
        ' replaced.
        If Not System.IO.File.Exists(Application.StartupPath & "\Sound\Welcome.wav") Then
            Dim remoteFile As String = "http://www.torvalio.example/public/Software/TORVALIONegozio/Sound/Welcome.wav"
            TCP00A.DownloadFile(remoteFile, Application.StartupPath & "\Sound\Welcome.wav")
            TCP00A.Dispose()
        End If

    End Sub
    Private Sub downloadConfig()



        If Not System.IO.File.Exists(Application.StartupPath & "\CyraTro.exe.config") Then
            System.IO.File.Delete(Application.StartupPath & "\CyraTro.exe.config")

        End If

        ' This download runs on every call, whatever the existence check found, and overwrites the
        ' local config file.
        Dim remoteFile As String = "http://www.torvalio.example/public/Software/CyraTro/CyraTro.exe.config.zip"
        TCP00A.Dispose()
        TCP00A.DownloadFile(remoteFile, Application.StartupPath & "\CyraTro.exe.config")
        TCP00A.Dispose()

    End Sub

End Class
