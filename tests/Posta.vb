Imports System.IO
Imports System.Text
Imports NUnit.Framework

' A mail to a supplier: the mail settings (DatiMail) point the program at the SMTP stand-in on
' 127.0.0.1, then ScriviMail2, opened on the supplier of the order shown in VisualOrdinazione, sends
' the message; the stand-in stores it as a .eml file. The program sends to the default SMTP port,
' so the stand-in listens on port 25.
' The forms are the program's default instances; their Load runs as Show would run it under a
' visible Principale.
<TestFixture>
Public Class Posta

    <Test>
    Public Sub ScriviMail2InviaAlServerDiDatiMail()
        CreaDatabase("Database")
        Sqlite("Database.mdb", "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,Mail1) VALUES ('Lenti Srl','','','ordini@lenti.example')")
        Dim cartella As String = Path.Combine(Application.StartupPath, "Posta")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Dim smtp As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Application.StartupPath, "Smtp.exe") & """ 25 """ & cartella & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        smtp.StandardOutput.ReadLine() ' listening
        Dim messaggi As New List(Of String)
        Dim timer As System.Windows.Forms.Timer = RispondiMessaggi(messaggi, DialogResult.OK)
        Try
            Dim principale As Form = Modulo("Principale")
            Casella(principale, "TextBox5").Text = Application.StartupPath & "\Database.mdb"
            Casella(principale, "TextBox6").Text = "Gestore"

            Dim dati As Form = Apri("DatiMail")
            Assert.AreEqual("out.alice.it", Casella(dati, "TextBox3").Text)
            Casella(dati, "TextBox1").Text = "negozio@ottica.example"
            Casella(dati, "TextBox2").Text = "Ottica Prova"
            Casella(dati, "TextBox3").Text = "127.0.0.1"
            Chiama(dati, "Button1_Click")

            Casella(Modulo("VisualOrdinazione"), "TextBox1").Text = Sqlite("Database.mdb", "SELECT ID FROM Fornitori")
            Dim mail As Form = Apri("ScriviMail2")
            Assert.AreEqual("ordini@lenti.example", Casella(mail, "TextBox4").Text)
            Casella(mail, "TextBox6").Text = "Ordine lenti"
            Casella(mail, "TextBox3").Text = "Confermiamo l'ordine n. 12: 2 lenti, consegna giovedì."
            Chiama(mail, "Button1_Click")
            AttendiLavoro(Casella(mail, "BackgroundWorker1"), 300)
        Finally
            timer.Stop()
            smtp.Kill()
        End Try

        Dim posta As String() = Directory.GetFiles(cartella, "*.eml")
        Assert.AreEqual(1, posta.Length, String.Join(" / ", messaggi))
        Dim testo As String = File.ReadAllText(posta(0))
        StringAssert.Contains("From: negozio@ottica.example", testo)
        StringAssert.Contains("To: ordini@lenti.example", testo)
        StringAssert.Contains("Subject: Ordine lenti", testo)
        Dim corpo As String = testo.Substring(testo.IndexOf(vbCrLf & vbCrLf)).Trim()
        Assert.AreEqual("Confermiamo l'ordine n. 12: 2 lenti, consegna giovedì.", Encoding.UTF8.GetString(Convert.FromBase64String(corpo)))
        Assert.AreEqual("Inviata Mail a ordini@lenti.example", Sqlite("Database.mdb", "SELECT Testo FROM Operazioni ORDER BY ID DESC LIMIT 1"))
    End Sub

End Class
