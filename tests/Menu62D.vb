Imports NUnit.Framework

' Emetti Ricevuta Fiscale on MariaDB (zInsRicevutaFiscale, after the switch) opened from its menu
' item, with a client picked from its list.
<TestFixture>
Public Class Menu62D

    ' The receipt to a client of the list is issued without the warning that the client was removed
    ' from the registry (the print question answered No).
    <Test>
    Public Sub zRicevutaAUnClienteDellElencoSenzaAvvisoDiClienteRimosso()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi, DialogResult.No)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, True, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle, "ToolStripMenuItem18", "InsRicevutaFiscale")
            CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = 1
            Fatture.Riga(form, "1", "Montatura", "100", "22", "0")
            CType(Casella(form, "ComboBox4"), ComboBox).SelectedIndex = 0
            Fatture.Clic(form, "Button6") ' EMETTI RICEVUTA
            Assert.Contains("Rivevuta Fiscale emessa", messaggi)
            Assert.IsFalse(messaggi.Any(Function(m) m.StartsWith("I Dati del Cliente sono stati rimossi")), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
        Assert.AreEqual("Verdi|Anna", Fatture.Leggi(True, "SELECT Cognome,Nome FROM ClienteRicevutaFiscale"))
    End Sub

End Class
