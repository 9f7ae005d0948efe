Imports NUnit.Framework

' Emetti Fattura opened from the customer card (as its FATTURA button opens it), with the card's
' frame ticked and priced and its right lens ticked with no price: the lens line cannot be built, so
' the invoice keeps the frame alone, with the frame's totals counted once.
<TestFixture>
Public Class FatturaDallaScheda

    <Test>
    Public Sub InsFatturaDallaSchedaSenzaPrezzoDellaLente()
        DallaScheda(False)
    End Sub

    <Test>
    Public Sub zInsFatturaDallaSchedaSenzaPrezzoDellaLente()
        DallaScheda(True)
    End Sub

    Private Sub DallaScheda(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            If remota Then PassaAMySql(principale)
            EseguiSu(remota, Fatture.DatiSocietari & Fatture.Tabelle & "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            Dim scheda As Form = Clienti.ApriScheda(principale, remota)
            CType(Casella(scheda, "CheckBox14"), CheckBox).Checked = True ' Montatura
            Casella(scheda, "TextBox77").Text = "1"
            Casella(scheda, "TextBox55").Text = "122"
            Casella(scheda, "ComboBox7").Text = "22"
            CType(Casella(scheda, "CheckBox15"), CheckBox).Checked = True ' Lente DX, no price
            Casella(scheda, "TextBox78").Text = "1"
            Casella(scheda, "TextBox59").Text = ""
            Casella(scheda, "ComboBox8").Text = "22"
            messaggi.Clear()
            ' FATTURA is enabled only with the invoices module, so the invoice is opened as its
            ' handler opens it.
            principale.Controls.Find("FattureINS", True).Single().Text = "SchedaCliente"
            Dim fattura As Form = Apri(If(remota, "z", "") & "InsFattura")
            Assert.AreEqual("Rossi", Casella(fattura, "TextBox19").Text)
            Dim righe As DataGridView = Casella(fattura, "DataGridView1")
            Assert.AreEqual(1, righe.RowCount, "rows")
            StringAssert.StartsWith("Montatura", righe.Rows(0).Cells(3).Value.ToString())
            Assert.AreEqual(122.0, CDbl(CType(Casella(fattura, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value), "total")
            Assert.AreEqual(1, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

End Class
