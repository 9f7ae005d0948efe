Imports NUnit.Framework

' Emetti Fattura on MariaDB opened from the customer card (as its FATTURA button opens it), with the
' card's right contact lens ticked, named and priced at 22%.
<TestFixture>
Public Class FatturaDallaSchedaLenteAContatto

    ' The invoice line takes the lens names typed on the card, and its amount goes to the 22% row
    ' of the totals by rate.
    <Test>
    Public Sub zInsFatturaDallaSchedaLenteAContatto()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim scheda As Form = Nothing
        Try
            PassaAMySql(principale)
            EseguiSu(True, Fatture.DatiSocietari & Fatture.Tabelle & "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            scheda = Clienti.ApriScheda(principale, True)
            CType(Casella(scheda, "CheckBox17"), CheckBox).Checked = True ' LAC DX
            Casella(scheda, "TextBox81").Text = "1"
            Casella(scheda, "TextBox65").Text = "122"
            Casella(scheda, "ComboBox10").Text = "22"
            Casella(scheda, "TextBox72").Text = "Acuvue"
            Casella(scheda, "TextBox71").Text = "Oasys"
            messaggi.Clear()
            ' FATTURA is enabled only with the invoices module, so the invoice is opened as its
            ' handler opens it.
            principale.Controls.Find("FattureINS", True).Single().Text = "SchedaCliente"
            Dim fattura As Form = Apri("zInsFattura")
            Dim righe As DataGridView = Casella(fattura, "DataGridView1")
            Assert.AreEqual(1, righe.RowCount, String.Join(" / ", messaggi))
            Assert.AreEqual("Lente a Contatto Acuvue - Oasys", righe.Rows(0).Cells(3).Value.ToString())
            Dim aliquote As DataGridView = Casella(fattura, "DataGridView2")
            Assert.AreEqual(100.0, CDbl(aliquote.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(1).Value.ToString() = "22%").Cells(0).Value), "22%")
        Finally
            ' The card's contact lenses were not saved: closed anyway (Yes), before the program.
            If scheda IsNot Nothing Then scheda.Close()
            Esci(principale)
        End Try
    End Sub

End Class
