Imports NUnit.Framework

' Lista Fatture Ricevute on MariaDB after the switch (zVisualFatturaR): the received invoices listed
' by year, one of them stored without its supplier row.
<TestFixture>
Public Class FattureRicevuteSenzaFornitore

    ' Invoice 1 of 2025 has its supplier, invoice 1 of 2024 has none: the list of 2024 shows it with no
    ' error, and the list of 2025 picked again shows its invoice and Lenti Srl.
    <Test>
    Public Sub zVisualFatturaRElencaUnAnnoDopoUnaFatturaSenzaFornitore()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim senzaFornitore As String = "INSERT INTO FattureR (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,NumeroR,NumeroRBis) VALUES (1,5,2,2024,'Contanti','0,00','0,00','0,00','','',1,'78');"
            Dim form As Form = Fatture.ApriLavoro(principale, True, messaggi, Fatture.DatiSocietari & Fatture.DueFornitori & Fatture.Tabelle & Fatture.UnaFatturaRicevuta & senzaFornitore, "ToolStripMenuItem16", "VisualFatturaR")
            Dim lista As DataGridView = Casella(form, "DataGridView4")
            Assert.AreEqual(1, lista.RowCount)
            Fatture.Scegli(form, "ComboBox10", "2024")
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            Fatture.Scegli(form, "ComboBox10", "2025")
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            Assert.AreEqual(1, lista.RowCount)
            Assert.AreEqual("2025|3|10|77", String.Join("|", lista.Rows(0).Cells.Cast(Of DataGridViewCell).Take(4).Select(Function(c) c.Value.ToString().Trim())))
            StringAssert.Contains("Lenti Srl", lista.Rows(0).Cells(5).Value.ToString())
        Finally
            Esci(principale)
        End Try
    End Sub

End Class
