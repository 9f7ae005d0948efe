Imports NUnit.Framework

' Cancella Ricevuta Fiscale on MariaDB (zDelRicevutaFiscale, after the switch) opened from its menu
' item on receipt 1 of March 2025 of Fatture, picked by its year, month and number.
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

    ' The receipt put on MariaDB, the form opened from its menu item, the receipt picked and seen.
    Private Shared Sub Mostra(ByVal ricevuta As String, ByVal verifica As Action(Of Form))
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, True, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & ricevuta, "ToolStripMenuItem20", "DelRicevutaFiscale")
            Fatture.ScegliDocumento(form)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            verifica(form)
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

End Class
