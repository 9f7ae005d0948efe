Imports System.IO
Imports NUnit.Framework

' Jobs of the MySQL mode that took their data from the other storage: the mail settings of
' Opzioni e-mail read by the z mail forms, and the cash book's row of today (Prima Nota Libera).
<TestFixture>
Public Class MailEPrimaNotaSuMySql

    ' Opzioni > e-mail saved in the MySQL mode, then Anagrafiche > Invio e-mail (zScriviMailM) sends
    ' to the client on MariaDB through the SMTP server and from the sender saved there.
    <Test>
    Public Sub OpzioniEmailSuMySqlServonoAlleMailDelServer()
        Dim cartella As String = Path.Combine(Application.StartupPath, "PostaMySql")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim smtp As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Application.StartupPath, "Smtp.exe") & """ 25 """ & cartella & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            smtp.StandardOutput.ReadLine() ' listening
            PassaAMySql(principale)
            MySqlEsegui("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Mail1) VALUES ('','Rossi','Mario','mario@example.org')")
            Premi(principale, "ToolStripMenuItem25")
            Dim dati As Form = Modulo("DatiMail")
            Casella(dati, "TextBox1").Text = "negozio@ottica.example"
            Casella(dati, "TextBox2").Text = "Ottica Prova"
            Casella(dati, "TextBox3").Text = "127.0.0.1"
            Clic(dati, "Button1")
            Premi(principale, "InviaEmailToolStripMenuItem")
            Dim mail As Form = Modulo("zScriviMailM")
            CType(Casella(mail, "CheckBox2"), CheckBox).Checked = True
            Casella(mail, "TextBox6").Text = "Saldi"
            Casella(mail, "TextBox3").Text = "Sconti su tutte le montature."
            Clic(mail, "Button1")
            AttendiLavoro(Casella(mail, "BackgroundWorker1"), 600)
        Finally
            Esci(principale)
            smtp.Kill()
        End Try
        Dim testo As String = File.ReadAllText(Directory.GetFiles(cartella, "*.eml").Single())
        StringAssert.Contains("From: negozio@ottica.example", testo)
        StringAssert.Contains("To: mario@example.org", testo)
        StringAssert.Contains("Subject: Saldi", testo)
    End Sub

    ' Contabilità > Prima Nota Libera on MariaDB: a row of today entered as the form offers it is
    ' saved with no question about the date.
    <Test>
    Public Sub zPrimaNotaRigaDiOggiSenzaMessaggioDiData()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            messaggi.Clear()
            Premi(principale, "ToolStripMenuItem35")
            Dim form As Form = Modulo("zPrimaNota")
            Attendi(Function() form.Visible)
            Casella(form, "TextBox3").Text = "Vendita occhiali"
            Casella(form, "TextBox5").Text = "122,00"
            Clic(form, "Button1") ' Inserisci
            Assert.AreEqual({"Riga inserita."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Vendita occhiali|" & Date.Today.ToString("yyyy-MM-dd"), MySqlLeggi("SELECT Note1,DATE_FORMAT(Data01,'%Y-%m-%d') FROM Table07"))
    End Sub

End Class
