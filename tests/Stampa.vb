Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports NUnit.Framework

' The phone book's print (RubricaTelefonica, STAMPA) on the printer stand-in: CUPS with the cups-pdf
' printer as default (stubs/print/setup, run as root), so the job becomes a PDF in the folder given.
' The form opens its print preview; the test presses the preview's print, as a user does. (Mono's
' preview button does not print, so the test prints the previewed document, as the button does on
' Windows.)
<TestFixture>
Public Class Stampa

    <Test>
    Public Sub RubricaTelefonicaStampaUnPDF()
        Dim radice As String = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", ".."))
        Dim cartella As String = Path.Combine(Application.StartupPath, "Stampe")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Using setup As Process = Process.Start(New ProcessStartInfo(Path.Combine(radice, "stubs", "print", "setup"), """" & cartella & """") With {.UseShellExecute = False})
            setup.WaitForExit()
            Assert.AreEqual(0, setup.ExitCode, "stubs/print/setup")
        End Using
        File.Delete(Path.Combine(Application.StartupPath, "Database.mdb"))
        Sqlite(".read '" & Path.Combine(radice, "002_Standard", "src", "Database.sql") & "'")
        Sqlite("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Tel1,Mail1) VALUES ('','Rossi','Mario','0123456','mario@example.org')")
        Dim principale As Form = Modulo("Principale")
        Casella(principale, "TextBox5").Text = Application.StartupPath & "\Database.mdb"

        Dim anteprime As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If TypeOf f Is PrintPreviewDialog AndAlso f.Visible Then
                                           Dim anteprima As PrintPreviewDialog = f
                                           anteprime.Add(anteprima.Document.PrinterSettings.PrinterName)
                                           anteprima.Document.Print()
                                           anteprima.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Dim rubrica As Form = Modulo("RubricaTelefonica")
        rubrica.MdiParent = principale
        rubrica.Show()
        CType(Casella(rubrica, "CheckBox1"), CheckBox).Checked = True ' CLIENTI
        Chiama(rubrica, "Button1_Click")
        Chiama(rubrica, "Button7_Click")
        timer.Stop()
        rubrica.Close()

        Assert.AreEqual({"PDF"}, anteprime.ToArray())
        Dim pdf As String() = {}
        For i As Integer = 1 To 300
            pdf = Directory.GetFiles(cartella, "*.pdf", SearchOption.AllDirectories)
            If pdf.Length > 0 Then Exit For
            Thread.Sleep(200)
        Next
        Assert.AreEqual(1, pdf.Length, "PDF in " & cartella)
        Thread.Sleep(500)
        Assert.AreEqual("%PDF", Encoding.ASCII.GetString(File.ReadAllBytes(pdf(0)), 0, 4))
    End Sub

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
