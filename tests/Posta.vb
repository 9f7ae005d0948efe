Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Threading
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
        File.Delete(Path.Combine(Application.StartupPath, "Database.mdb"))
        Sqlite(".read '" & Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "002_Standard", "src", "Database.sql")) & "'")
        Sqlite("INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,Mail1) VALUES ('Lenti Srl','','','ordini@lenti.example')")
        Dim cartella As String = Path.Combine(Application.StartupPath, "Posta")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Dim smtp As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Application.StartupPath, "Smtp.exe") & """ 25 """ & cartella & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        smtp.StandardOutput.ReadLine() ' listening
        Dim messaggi As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub() RispondiMessaggi(messaggi)
        timer.Start()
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

            Casella(Modulo("VisualOrdinazione"), "TextBox1").Text = Sqlite("SELECT ID FROM Fornitori")
            Dim mail As Form = Apri("ScriviMail2")
            Assert.AreEqual("ordini@lenti.example", Casella(mail, "TextBox4").Text)
            Casella(mail, "TextBox6").Text = "Ordine lenti"
            Casella(mail, "TextBox3").Text = "Confermiamo l'ordine n. 12: 2 lenti, consegna giovedì."
            Chiama(mail, "Button1_Click")
            Dim invio As ComponentModel.BackgroundWorker = mail.GetType().GetProperty("BackgroundWorker1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(mail)
            For i As Integer = 1 To 300
                Application.DoEvents()
                If Not invio.IsBusy Then Exit For
                Thread.Sleep(50)
            Next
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
        Assert.AreEqual("Inviata Mail a ordini@lenti.example", Sqlite("SELECT Testo FROM Operazioni ORDER BY ID DESC LIMIT 1"))
    End Sub

    Private Shared Function Apri(ByVal nome As String) As Form
        Dim form As Form = Modulo(nome)
        form.MdiParent = Modulo("Principale")
        form.Show()
        GetType(Form).GetMethod("OnLoad", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, New Object() {EventArgs.Empty})
        Return form
    End Function

    Private Shared Function Modulo(ByVal nome As String) As Form
        Dim forms As Object = GetType(Standard.Principale).Assembly.GetType("Standard.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Return forms.GetType().GetProperty(nome).GetValue(forms)
    End Function

    Private Shared Function Casella(ByVal form As Form, ByVal nome As String) As Control
        Return form.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(form)
    End Function

    Private Shared Sub Chiama(ByVal form As Form, ByVal nome As String)
        form.GetType().GetMethod(nome, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ' A message box is recorded and closed with OK.
    Private Shared Sub RispondiMessaggi(ByVal messaggi As List(Of String))
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                messaggi.Add(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f))
                f.DialogResult = DialogResult.OK
            End If
        Next
    End Sub

    Private Shared Function Sqlite(ByVal comando As String) As String
        Dim info As New ProcessStartInfo("sqlite3", """" & Path.Combine(Application.StartupPath, "Database.mdb") & """ """ & comando & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Encoding.UTF8}
        Using p As Process = Process.Start(info)
            Sqlite = p.StandardOutput.ReadToEnd().Trim()
            p.WaitForExit()
            Assert.AreEqual(0, p.ExitCode, comando)
        End Using
    End Function

End Class
