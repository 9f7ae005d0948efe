Imports System.IO
Imports System.Text
Imports System.Threading
Imports NUnit.Framework

' The phone book's print (RubricaTelefonica, STAMPA) on the printer stand-in: CUPS with the cups-pdf
' printer as default (stubs/print/setup, run as root), so the job becomes a PDF in the folder given.
' The form, opened from Anagrafiche > Rubrica Telefonica, opens its print preview; the test presses
' the preview's print, as a user does.
<TestFixture>
Public Class Stampa

    <Test>
    Public Sub RubricaTelefonicaStampaUnPDF()
        Dim cartella As String = Path.Combine(Application.StartupPath, "Stampe")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        EseguiStub("print", "setup", """" & cartella & """")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Tel1,Mail1) VALUES ('','Rossi','Mario','0123456','mario@example.org')")

        Dim anteprime As New List(Of String)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType().Name = "PrintPreviewDialog" AndAlso f.Visible Then
                                           ' The preview's own buttons, as a user presses them: Stampa, then Chiudi.
                                           Dim pulsanti As ToolStripItemCollection = f.Controls.OfType(Of ToolStrip)().Single().Items
                                           anteprime.Add(CallByName(f, "Document", CallType.Get).PrinterSettings.PrinterName)
                                           pulsanti("Stampa").PerformClick()
                                           pulsanti("Chiudi").PerformClick()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            Premi(principale, "RubricaTelefonicaToolStripMenuItem")
            Dim rubrica As Form = Modulo("RubricaTelefonica")
            CType(Casella(rubrica, "CheckBox1"), CheckBox).Checked = True ' CLIENTI
            CType(Casella(rubrica, "Button1"), Button).PerformClick()
            CType(Casella(rubrica, "Button7"), Button).PerformClick()
        Finally
            timer.Stop()
            Esci(principale)
        End Try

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

End Class
