Imports NUnit.Framework

' Lista Ricevute Fiscali (VisualRicevutaFiscale, and zVisualRicevutaFiscale on MariaDB after the switch): the
' receipt clicked in the list and printed.
<TestFixture>
Public Class ListaRicevuteStampa

    ' With the Plus module bought, a receipt of 11 rows whose descriptions are 35 characters long, each on
    ' one line: its preview, printed, is one page of one, with every row and the total.
    <Test>
    Public Sub ListaRicevutePlusStampaSuUnaPaginaLeDescrizioniDi35Caratteri()
        StampaDescrizioniDi35Caratteri(False)
    End Sub

    <Test>
    Public Sub zListaRicevutePlusStampaSuUnaPaginaLeDescrizioniDi35Caratteri()
        StampaDescrizioniDi35Caratteri(True)
    End Sub

    Private Sub StampaDescrizioniDi35Caratteri(ByVal remoto As Boolean)
        Const descrizione As String = "Montatura in titanio nero opaco 52."
        Dim righe As String = String.Join(",", Enumerable.Repeat("(1,'" & descrizione & "','pz',1,10,0.22,0,'',10)", 11))
        Dim ricevuta As String = Fatture.UnaRicevuta.Replace("(1,'Montatura','pz',2,100,0.22,0,'',100)", righe)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Casella(principale, "TextBox7").Text = "SI"
            Dim form As Form = Apri(principale, remoto, messaggi, ricevuta)
            Assert.AreEqual(11, CType(Casella(form, "DataGridView1"), DataGridView).RowCount)
            pdf = StampaPdf(Sub() Fatture.Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
        Assert.AreEqual(1, pdf.Length, "PDF")
        Dim testo As String = TestoPdf(pdf(0))
        StringAssert.Contains("1/1", testo)
        Assert.AreEqual(1, testo.TrimEnd(ControlChars.FormFeed).Split(ControlChars.FormFeed).Length, "pages")
        Assert.AreEqual(11, Text.RegularExpressions.Regex.Matches(testo, Text.RegularExpressions.Regex.Escape(descrizione)).Count)
        StringAssert.Contains("134,20", testo)
    End Sub

    ' The list opened from its menu item and the receipt clicked in it.
    Private Shared Function Apri(ByVal principale As Form, ByVal remoto As Boolean, ByVal messaggi As List(Of String), ByVal ricevuta As String) As Form
        Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & ricevuta, "ToolStripMenuItem21", "VisualRicevutaFiscale")
        Dim lista As DataGridView = Casella(form, "DataGridView4")
        lista.CurrentCell = lista.Rows(0).Cells(0)
        Fatture.Invoca(lista, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 30, 0))
        Return form
    End Function

End Class
