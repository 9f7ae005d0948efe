Imports System.IO
Imports NUnit.Framework

' Two starts of the program on a fresh Database.mdb, as My.MyApplication starts it: the default Principale
' is shown, so its Load (upgrade, demo check, users check, options) and then its Shown run. The maker's
' servers can't be reached here, so the program takes its offline paths.
<TestFixture>
Public Class Avvio

    <Test>
    Public Sub PrimoAvvioChiedeLAmministratoreIlSecondoGiraInDemoEChiedeLAccesso()
        For Each db As String In {"Database", "Upgrade", "FTPADB", "Prontuario"}
            CreaDatabase(db)
        Next
        File.Delete(Path.Combine(Application.StartupPath, "Error.log"))
        Dim messaggi As New List(Of String)
        Dim timer As Timer = RispondiMessaggi(messaggi, DialogResult.No)
        Try
            ' First start: the install date and this machine's code are recorded, and the first user is asked for.
            Dim principale As Form = Avvia()
            Assert.AreEqual({"Per prima cosa inserire i dati dell'Utente Amministratore"}, messaggi.ToArray())
            Assert.AreEqual("1|1", Sqlite("Database.mdb", "SELECT date(s.DataInstall) = date('now', 'localtime'), s.CodiceHD = h.CodiceHD AND s.CodiceHD <> '' FROM DatiSoftware s, DatiHardware h"))
            Dim utente As Form = Modulo("InsUtente")
            Assert.IsTrue(utente.Visible AndAlso utente.MdiParent Is principale, "InsUtente")
            NuovoUtente(utente, "Mario", "prova1", "Amministratore")
            ' With one active user the next start would log him in by itself: the administrator adds a second
            ' one (Account Utente > Nuovo Utente), so the next start asks who logs in.
            Premi(principale, "ToolStripMenuItem49")
            NuovoUtente(Modulo("InsUtente"), "Luca", "luca22", "Dipendente")
            Chiudi(principale)
            Assert.AreEqual(2, messaggi.Count, String.Join(" / ", messaggi))
            StringAssert.StartsWith("Dopo l'ultimo utilizzo del software non hai esportato il database.", messaggi(1))
            Assert.AreEqual("Mario Amministratore SI|Luca Dipendente SI", Sqlite("Database.mdb", "SELECT Nome || ' ' || Ruolo || ' ' || Attivo FROM Utente ORDER BY ID").Replace(vbLf, "|"))

            ' Second start: the program runs in demo and asks to log in.
            messaggi.Clear()
            principale = Avvia()
            Assert.IsEmpty(messaggi)
            Assert.AreEqual("1", Casella(principale, "TextBoxDEMO").Text)
            Dim accesso As Form = Modulo("SelUtente")
            Assert.IsTrue(accesso.Visible AndAlso accesso.MdiParent Is principale, "SelUtente")
            Assert.IsFalse(CType(Casella(principale, "ClientiToolStripMenuItem"), ToolStripMenuItem).Enabled)
            Casella(accesso, "UsernameTextBox").Text = "Mario"
            Casella(accesso, "PasswordTextBox").Text = "prova1"
            CType(Casella(accesso, "OK"), Button).PerformClick()
            Attendi(Function() Not accesso.Visible)
            Assert.AreEqual({"Benvenuto Mario"}, messaggi.ToArray())
            Assert.AreEqual("Amministratore", Casella(principale, "TextBox1").Text)
            Assert.AreEqual("Mario", Casella(principale, "TextBox6").Text)
            Assert.IsTrue(CType(Casella(principale, "ClientiToolStripMenuItem"), ToolStripMenuItem).Enabled)
            Chiudi(principale)
        Finally
            timer.Stop()
            AzzeraModulo("Principale")
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub
End Class
