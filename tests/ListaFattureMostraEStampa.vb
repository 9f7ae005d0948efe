Imports NUnit.Framework

' Lista Fatture on MariaDB after the switch (zVisualFattura): invoice 1 of March 2025 of the blank
' series clicked in the list, then shown or printed from its preview. The Access form already shows
' and prints these invoices right, so each case is on the z twin only.
<TestFixture>
Public Class ListaFattureMostraEStampa

    ' The invoice has no stored VAT rates (no IvaFatture row): it is shown with the default rates,
    ' its row Montatura in the grid, and no error.
    <Test>
    Public Sub zVisualFatturaMostraUnaFatturaSenzaAliquoteSalvate()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Apri(principale, messaggi, Fatture.UnaFattura.Replace("INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (1,0,4,10,22);", ""))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual(1, righe.RowCount)
            Assert.AreEqual("Montatura", righe.Rows(0).Cells(3).Value)
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    ' The print of an invoice of 2025 of the blank series numbers it 1/2025, with no separator after
    ' the year: in the plain layout and in the Plus module's (which wraps long descriptions).
    <Test>
    Public Sub zVisualFatturaStampaIlNumeroSenzaNumerazione()
        NumeroSenzaNumerazione(False)
    End Sub

    <Test>
    Public Sub zVisualFatturaPlusStampaIlNumeroSenzaNumerazione()
        NumeroSenzaNumerazione(True)
    End Sub

    Private Sub NumeroSenzaNumerazione(ByVal plus As Boolean)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            If plus Then Casella(principale, "TextBox7").Text = "SI"
            Dim form As Form = Apri(principale, messaggi, Fatture.UnaFattura)
            pdf = StampaPdf(Sub() Fatture.Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
        Dim testo As String = TestoPdf(pdf(0))
        StringAssert.IsMatch("\s1/2025\s", testo)
        StringAssert.DoesNotContain("1/2025/", testo)
    End Sub

    ' An invoice with no rows, its preview printed: one page, not pages without end (the count is
    ' stopped at five).
    <Test>
    Public Sub zVisualFatturaStampaUnaPaginaDiUnaFatturaSenzaRighe()
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Apri(principale, messaggi, Fatture.UnaFattura.Replace("INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (1,'Montatura','pz',2,100,0.22,0,'',100);", ""))
            Dim pagine As Integer = 0
            AddHandler CType(Casella(form, "PrintDocument2"), System.Drawing.Printing.PrintDocument).PrintPage,
                Sub(s, e)
                    pagine = pagine + 1
                    If pagine >= 5 Then e.HasMorePages = False
                End Sub
            pdf = StampaPdf(Sub() Fatture.Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, TestoPdf(pdf(0)).Split(ControlChars.FormFeed).Length - 1, "pages")
    End Sub

    Friend Shared Function Apri(ByVal principale As Form, ByVal messaggi As List(Of String), ByVal fattura As String, Optional ByVal remota As Boolean = True) As Form
        Dim form As Form = Fatture.ApriLavoro(principale, remota, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & fattura, "ToolStripMenuItem15", "VisualFattura")
        Dim lista As DataGridView = Casella(form, "DataGridView4")
        lista.CurrentCell = lista.Rows(0).Cells(0)
        Fatture.Invoca(lista, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 30, 0))
        Return form
    End Function

End Class
