Imports System.IO
Imports System.Text
Imports NUnit.Framework

' The phone book's print (RubricaTelefonica, STAMPA) on the printer stand-in: CUPS with the cups-pdf
' printer as default (stubs/print/setup, run as root), so the job becomes a PDF in the folder given.
' The form, opened from Anagrafiche > Rubrica Telefonica, opens its print preview; the test presses
' the preview's print, as a user does.
<TestFixture>
Public Class Stampa

    <Test>
    Public Sub RubricaTelefonicaStampaUnPDF()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Tel1,Mail1) VALUES ('','Rossi','Mario','0123456','mario@example.org')")
        Dim pdf As String()
        Try
            Premi(principale, "RubricaTelefonicaToolStripMenuItem")
            Dim rubrica As Form = Modulo("RubricaTelefonica")
            CType(Casella(rubrica, "CheckBox1"), CheckBox).Checked = True ' CLIENTI
            CType(Casella(rubrica, "Button1"), Button).PerformClick()
            pdf = StampaPdf(Sub() CType(Casella(rubrica, "Button7"), Button).PerformClick())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length)
        Assert.AreEqual("%PDF", Encoding.ASCII.GetString(File.ReadAllBytes(pdf(0)), 0, 4))
    End Sub

End Class
