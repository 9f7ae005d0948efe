Imports NUnit.Framework

' Modifica Ricevuta Fiscale, receipt 1 of March 2025 picked and saved with MODIFICA, on the Access files.
<TestFixture>
Public Class ModificaRicevutaSpesa

    ' A row added, the payment changed to Bonifico and a surcharge of 2,50 typed with its decimal comma:
    ' MODIFICA saves the receipt, with no error.
    <Test>
    Public Sub SpesaConVirgolaSalvata()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, False, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & Fatture.UnaRicevuta, "ToolStripMenuItem19", "ModRicevutaFiscale")
            Fatture.ScegliDocumento(form)
            Fatture.Riga(form, "1", "Astuccio", "10", "22", "0")
            Fatture.Scegli(form, "ComboBox4", "Bonifico")
            Casella(form, "TextBox15").Text = "2,50"
            Fatture.Clic(form, "Button6") ' MODIFICA
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
        Assert.AreEqual("Bonifico", Fatture.Leggi(False, "SELECT Pagamento FROM RicevuteFiscali"))
    End Sub

End Class
