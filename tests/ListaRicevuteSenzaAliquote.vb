Imports NUnit.Framework

' Lista Ricevute Fiscali on MariaDB after the switch (zVisualRicevutaFiscale): receipt 1 of March 2025
' clicked in the list and shown. The Access form shows these receipts right, so the case is on the z
' twin only.
<TestFixture>
Public Class ListaRicevuteSenzaAliquote

    ' The receipt has no stored VAT rates (no IvaRicFisc row): it is shown with the default rates, its
    ' row Montatura and its client in the form, and no error.
    <Test>
    Public Sub zVisualRicevutaFiscaleMostraUnaRicevutaSenzaAliquoteSalvate()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Apri(principale, messaggi, Fatture.UnaRicevuta.Replace("INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (1,0,4,10,22);", ""))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual(1, righe.RowCount)
            Assert.AreEqual("Montatura", righe.Rows(0).Cells(3).Value)
            Assert.AreEqual("Verdi", Casella(form, "TextBox19").Text)
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    Private Function Apri(ByVal principale As Form, ByVal messaggi As List(Of String), ByVal ricevuta As String) As Form
        Dim form As Form = Fatture.ApriLavoro(principale, True, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & ricevuta, "ToolStripMenuItem21", "VisualRicevutaFiscale")
        Dim lista As DataGridView = Casella(form, "DataGridView4")
        lista.CurrentCell = lista.Rows(0).Cells(0)
        Fatture.Invoca(lista, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 30, 0))
        Return form
    End Function

End Class
