Imports NUnit.Framework

' Cancella Ricevuta Fiscale on MariaDB (zDelRicevutaFiscale, after the switch), and where said on the
' Access files (DelRicevutaFiscale), opened from its menu item on receipt 1 of March 2025 of Fatture,
' picked by its year, month and number.
<TestFixture>
Public Class CancellaRicevutaSuMySql

    ' A row of 2 × 10,00 at 22 % with a discount of 0,50: the discount comes off the taxable amount
    ' of the row, as on the Access files, so the row and the receipt total 23,79.
    <Test>
    Public Sub zCancellaRicevutaScontoSottoUnEuro()
        Mostra(Fatture.UnaRicevuta.Replace("1,'Montatura','pz',2,100,0.22,0,'',100", "1,'Montatura','pz',2,10,0.22,0.5,'',10"),
               Sub(form) Assert.AreEqual("23,79|23,79", CType(Casella(form, "DataGridView1"), DataGridView).Rows(0).Cells(8).Value & "|" & CType(Casella(form, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value))
    End Sub

    ' A receipt with no rows is shown with its client and nothing to add up, and no error.
    <Test>
    Public Sub zCancellaRicevutaSenzaRighe()
        Mostra(String.Join(";", Fatture.UnaRicevuta.Split(";"c).Where(Function(istruzione) Not istruzione.StartsWith("INSERT INTO ContenutoRicevutaFiscale"))),
               Sub(form)
                   Assert.AreEqual("Verdi", Casella(form, "TextBox19").Text)
                   Assert.AreEqual(0, CType(Casella(form, "DataGridView1"), DataGridView).RowCount)
               End Sub)
    End Sub

    ' The receipt's client, the second of the list (Verdi), is the one whose ID the form keeps.
    <Test>
    Public Sub DelRicevutaFiscaleTieneLIdDelCliente()
        Mostra(Fatture.UnaRicevuta, Sub(form) Assert.AreEqual(LeggiSu(False, "SELECT ID FROM Anagrafica WHERE Cognome='Verdi'"), Casella(form, "TextBox6").Text), False)
    End Sub

    <Test>
    Public Sub zCancellaRicevutaTieneLIdDelCliente()
        Mostra(Fatture.UnaRicevuta, Sub(form) Assert.AreEqual(LeggiSu(True, "SELECT ID FROM Anagrafica WHERE Cognome='Verdi'"), Casella(form, "TextBox6").Text))
    End Sub

    ' The receipt put on MariaDB (on the Access files where not remoto), the form opened from its menu
    ' item, the receipt picked and seen.
    Private Shared Sub Mostra(ByVal ricevuta As String, ByVal verifica As Action(Of Form), Optional ByVal remoto As Boolean = True)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & ricevuta, "ToolStripMenuItem20", "DelRicevutaFiscale")
            Fatture.ScegliDocumento(form)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            verifica(form)
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

End Class
