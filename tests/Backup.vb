Imports System.IO
Imports System.Reflection
Imports NUnit.Framework

' The speaker item of the main window, and the copies of the remote database that the MySQL mode makes
' with mysqldump.exe beside the program (its stand-in, stubs/mysqldump, on the MariaDB of the tests).
<TestFixture>
Public Class Backup

    ' The speaker item turned off, then on again: turned on, it plays Sound\Select.wav, and the program
    ' goes on. The sound is played on a thread of its own, where a missing file ends the program; the
    ' test runner lets that pass, so the program's player (My.Computer.Audio) shows what it loaded.
    <Test>
    Public Sub AudioSpentoERiaccesoIlProgrammaContinua()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Dim audio As TextBox = Casella(principale, "TextBoxAudio")
            If audio.Text = "NO" Then Premi(principale, "AToolStripMenuItem2")
            Premi(principale, "AToolStripMenuItem2")
            Assert.AreEqual("NO", audio.Text)
            Premi(principale, "AToolStripMenuItem2")
            Assert.AreEqual("SI", audio.Text)
            Dim computer As Devices.Computer = GetType(Standard.Principale).Assembly.GetType("Standard.My.MyProject").GetProperty("Computer", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
            Dim lettore As Media.SoundPlayer = GetType(Devices.Audio).GetField("m_Player", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(computer.Audio)
            StringAssert.EndsWith("\Sound\Select.wav", lettore.SoundLocation)
            Dim fine As Date = Date.Now.AddSeconds(2)
            Attendi(Function() lettore.IsLoadCompleted OrElse Date.Now > fine)
            Assert.IsTrue(lettore.IsLoadCompleted, "sound loaded")
            Assert.IsFalse(principale.IsDisposed)
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' In the MySQL mode, Opzioni > Database > Esporta writes the dump of the remote database and a copy
    ' of the local one into the folder picked; Exit, confirmed, writes both into AutoBackup.
    <Test>
    Public Sub EsportaEdExitSuMySqlCopianoIlDatabaseRemoto()
        Dim cartella As String = Path.Combine(Application.StartupPath, "EsportazioniRemote")
        Dim copie As String = Path.Combine(Application.StartupPath, "AutoBackup")
        For Each vecchia As String In {cartella, copie, Path.Combine(Application.StartupPath, "Pics")}
            If Directory.Exists(vecchia) Then Directory.Delete(vecchia, True)
        Next
        Directory.CreateDirectory(cartella)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            MySqlEsegui("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Rossi','Maria')")
            messaggi.Clear()
            Premi(principale, "EsportaToolStripMenuItem")
            Dim esporta As Form = Modulo("Backup")
            Attendi(Function() esporta.Visible)
            CType(Casella(esporta, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = cartella
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                           If f.Visible AndAlso f.GetType().Name = "DialogForm" Then RispondiDialogo(f)
                                       Next
                                   End Sub
            timer.Start()
            Try
                CType(Casella(esporta, "Button1"), Button).PerformClick()
            Finally
                timer.Stop()
            End Try
            Assert.AreEqual({"L'esportazione dei dati dal server remoto potrebbe richiedere molto tempo. Proseguire?"}, messaggi.ToArray())
            messaggi.Clear()
            Premi(principale, "ExitToolStripMenuItem")
            Attendi(Function() principale.IsDisposed)
            Assert.AreEqual({"Uscire dal programma?", "L'esportazione dei dati dal server remoto potrebbe richiedere molto tempo. Proseguire?",
                             "L'esportazione continuerà. Non spegneri il PC per qualche minuto."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        For Each copia As String In {Directory.GetFiles(cartella, "Database*.sql").Single(), Directory.GetFiles(copie, "Database_*.sql").Single()}
            StringAssert.IsMatch("(?i)INSERT INTO `Anagrafica` VALUES\s*\(1,'','Rossi','Maria',", File.ReadAllText(copia), copia)
        Next
        Assert.AreEqual("Mario", Sqlite(Path.Combine("EsportazioniRemote", Path.GetFileName(Directory.GetFiles(cartella, "Database*.mdb").Single())), "SELECT Nome FROM Utente"))
        StringAssert.IsMatch("Database_" & Date.Today.Year & Date.Today.Month & "(" & Date.Today.Day & ")?\.mdb$", Directory.GetFiles(copie, "Database_*.mdb").Single())
    End Sub

End Class
