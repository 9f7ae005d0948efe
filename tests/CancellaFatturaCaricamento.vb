Imports NUnit.Framework

' Cancella Fattura (Contabilità), opened from its menu item on the Access files and, for the z twin,
' on MariaDB after the switch made through ServerRemoto's own code.
<TestFixture>
Public Class CancellaFatturaCaricamento

    ' Invoice 1 of March 2025 kept the exemption code picked in Emetti Fattura before a taxed rate was
    ' chosen, so it has no exemption note: picked, it shows its client and row, with no error.
    <Test>
    Public Sub DelFatturaMostraLaFatturaConCodiceEsenzioneSenzaNota()
        CodiceEsenzioneSenzaNota(False)
    End Sub

    <Test>
    Public Sub zDelFatturaMostraLaFatturaConCodiceEsenzioneSenzaNota()
        CodiceEsenzioneSenzaNota(True)
    End Sub

    Private Sub CodiceEsenzioneSenzaNota(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & Fatture.UnaFattura.Replace("'0,00','',' '", "'0,00','Art. 10',' '"), "ToolStripMenuItem4", "DelFattura")
            Fatture.ScegliDocumento(form)
            Assert.AreEqual("Verdi|Anna", Casella(form, "TextBox19").Text & "|" & Casella(form, "TextBox21").Text)
            Assert.AreEqual("Montatura", CType(Casella(form, "DataGridView1"), DataGridView).Rows(0).Cells(3).Value)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    ' With the Plus module, ANTEPRIMA pressed and printed before an invoice is picked: the print
    ' reports its error, and the invoice picked afterwards still loads.
    <Test>
    Public Sub zDelFatturaPlusStampaSenzaFatturaPoiLaFatturaSiCarica()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Casella(principale, "TextBox7").Text = "SI"
            Dim form As Form = Fatture.ApriLavoro(principale, True, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & Fatture.UnaFattura, "ToolStripMenuItem4", "DelFattura")
            StampaPdf(Sub() Fatture.Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
            StringAssert.StartsWith("Unexpected error", String.Join(" / ", messaggi))
            messaggi.Clear()
            Fatture.ScegliDocumento(form)
            Assert.AreEqual("Verdi", Casella(form, "TextBox19").Text)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

End Class
