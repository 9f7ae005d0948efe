Imports NUnit.Framework

' Emetti Ricevuta Fiscale on MariaDB (zInsRicevutaFiscale, after the switch) opened from its menu
' item, with a client picked from its list.
<TestFixture>
Public Class EmettiRicevutaSuMySql

    ' The receipt to a client of the list is issued without the warning that the client was removed
    ' from the registry (the print question answered No).
    <Test>
    Public Sub zRicevutaAUnClienteDellElencoSenzaAvvisoDiClienteRimosso()
        Dim messaggi As List(Of String) = Emetti(Nothing)
        Assert.Contains("Rivevuta Fiscale emessa", messaggi)
        Assert.IsFalse(messaggi.Any(Function(m) m.StartsWith("I Dati del Cliente sono stati rimossi")), String.Join(" / ", messaggi))
        Fatture.NessunErrore()
        Assert.AreEqual("Verdi|Anna", Fatture.Leggi(True, "SELECT Cognome,Nome FROM ClienteRicevutaFiscale"))
    End Sub

    ' A save that stops on a row with its quantity gone is not said to be issued, and closing the
    ' connection takes back the receipt's rows already written.
    <Test>
    Public Sub zRicevutaNonSalvataNonLasciaRighe()
        Dim messaggi As List(Of String) = Emetti(Sub(form) CType(Casella(form, "DataGridView1"), DataGridView).Rows(0).Cells(1).Value = Nothing)
        Assert.IsFalse(messaggi.Contains("Rivevuta Fiscale emessa"), String.Join(" / ", messaggi))
        Assert.AreEqual("0|0", Fatture.Leggi(True, "SELECT (SELECT count(*) FROM RicevuteFiscali),(SELECT count(*) FROM ClienteRicevutaFiscale)"))
    End Sub

    ' One row of 100 at 22 % to the client of the list, paid in cash, then EMETTI RICEVUTA; prima, if
    ' given, changes the form before the click.
    Private Shared Function Emetti(ByVal prima As Action(Of Form)) As List(Of String)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi, DialogResult.No)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, True, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle, "ToolStripMenuItem18", "InsRicevutaFiscale")
            CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = 1
            Fatture.Riga(form, "1", "Montatura", "100", "22", "0")
            CType(Casella(form, "ComboBox4"), ComboBox).SelectedIndex = 0
            If prima IsNot Nothing Then prima(form)
            Fatture.Clic(form, "Button6") ' EMETTI RICEVUTA
        Finally
            Esci(principale)
        End Try
        Return messaggi
    End Function

End Class
