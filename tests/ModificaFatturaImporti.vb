Imports NUnit.Framework

' Modifica Fattura (Contabilità): the rows of invoice 1 of March 2025 added and changed with a price
' with decimals and a discount below one, the add-row button with a discount up to the row's total,
' and the amounts of the printed invoice, on the Access files and, for the z twin, on MariaDB after
' the switch made through ServerRemoto's own code.
<TestFixture>
Public Class ModificaFatturaImporti

    <Test>
    Public Sub ModFatturaRigheConPrezzoDecimaleEScontoSottoUno()
        RigheConDecimali(False)
    End Sub

    <Test>
    Public Sub zModFatturaRigheConPrezzoDecimaleEScontoSottoUno()
        RigheConDecimali(True)
    End Sub

    ' A row at 10,50 with no discount typed as 0, and a row of 2 at 10 with a discount of 0,5, added
    ' (Inserisci riga), then changed (Modifica riga): each total is the price with VAT times the
    ' quantity less the discount, the VAT charged on the discounted price, as the lists show it.
    Private Sub RigheConDecimali(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & Fatture.UnaFattura, "ToolStripMenuItem3", "ModFattura")
            Fatture.ScegliDocumento(form)
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Fatture.Riga(form, "1", "Astuccio", "10,50", "22", "0")
            Fatture.Riga(form, "2", "Lenti", "10", "22", "0,5")
            Assert.AreEqual(3, righe.RowCount)
            Assert.AreEqual(12.81, CDbl(righe.Rows(1).Cells(8).Value), 0.001)
            Assert.AreEqual(23.79, CDbl(righe.Rows(2).Cells(8).Value), 0.001)
            For Each modifica As String() In {New String() {"1", "3", "0"}, New String() {"2", "4", "0,5"}}
                Dim r As Integer = CInt(modifica(0))
                righe.CurrentCell = righe.Rows(r).Cells(3)
                Fatture.Invoca(righe, "OnCellClick", New DataGridViewCellEventArgs(3, r))
                Casella(form, "TextBox10").Text = modifica(1)
                Casella(form, "TextBox14").Text = modifica(2)
                Clic(form, "Button2") ' Modifica riga
            Next
            Assert.AreEqual(38.43, CDbl(righe.Rows(1).Cells(8).Value), 0.001)
            Assert.AreEqual(48.19, CDbl(righe.Rows(2).Cells(8).Value), 0.001)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    <Test>
    Public Sub ModFatturaInserisceUnaRigaConScontoFinoAlSuoTotale()
        ScontoFinoAlTotale(False)
    End Sub

    <Test>
    Public Sub zModFatturaInserisceUnaRigaConScontoFinoAlSuoTotale()
        ScontoFinoAlTotale(True)
    End Sub

    ' Quantity 2 at 10 with a discount of 15 typed before the VAT rate is picked: the discount is
    ' within the row's 20, so Inserisci riga stays enabled and adds the row.
    Private Sub ScontoFinoAlTotale(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & Fatture.UnaFattura, "ToolStripMenuItem3", "ModFattura")
            Fatture.ScegliDocumento(form)
            Scegli(form, "ComboBox2", 0)
            Casella(form, "TextBox10").Text = "2"
            Casella(form, "TextBox11").Text = "Lenti"
            Casella(form, "TextBox12").Text = "10"
            Casella(form, "TextBox14").Text = "15"
            Fatture.Scegli(form, "ComboBox3", "22")
            Clic(form, "Button5") ' Inserisci riga
            Assert.AreEqual(2, CType(Casella(form, "DataGridView1"), DataGridView).RowCount)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    <Test>
    Public Sub ModFatturaStampaImportiConDueDecimali()
        StampaFattura(False)
    End Sub

    <Test>
    Public Sub zModFatturaStampaImportiConDueDecimali()
        StampaFattura(True)
    End Sub

    ' The invoice with one row of 12,34 at 22 %, its preview printed (ANTEPRIMA, then its Stampa):
    ' the row, its rate's taxable amount and tax, and the totals print with two decimals.
    Private Sub StampaFattura(ByVal remoto As Boolean)
        Dim testo As String
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim fattura As String = Fatture.UnaFattura.Replace("(1,'Montatura','pz',2,100,0.22,0,'',100)", "(1,'Montatura','pz',1,12.34,0.22,0,'',12.34)")
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & fattura, "ToolStripMenuItem3", "ModFattura")
            Fatture.ScegliDocumento(form)
            Dim pdf As String() = StampaPdf(Sub() Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
            Assert.GreaterOrEqual(pdf.Length, 1, "PDF")
            testo = TestoPdf(pdf(0))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
        StringAssert.DoesNotMatch(",\d{3}", testo)
        StringAssert.IsMatch("(?<![\d,])12,34(?!\d)", testo)
        StringAssert.IsMatch("(?<![\d,])2,71(?!\d)", testo)
        StringAssert.IsMatch("(?<![\d,])15,05(?!\d)", testo)
    End Sub

End Class
