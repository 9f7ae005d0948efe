Imports System.IO
Imports NUnit.Framework

' A row of two pieces typed in the new documents (Emetti Fattura, Emetti Ricevuta Fiscale, Emetti
' DDT) opened from their menu items with the administrator logged in, on the Access files and, for
' the z twins, on MariaDB after the switch through ServerRemoto: its line total.
<TestFixture>
Public Class DocumentiTotaleRiga

    ' 2 pieces at 10,00, VAT 10 and a discount of 0,50: (20,00 - 0,50) × 1,10 = 21,45.
    <Test>
    Public Sub InsFatturaScontoSottoUnEuroSuDuePezzi()
        Riga(False, "ToolStripMenuItem11", "InsFattura", "10,00", "0,50", "21,45")
    End Sub

    <Test>
    Public Sub zInsFatturaScontoSottoUnEuroSuDuePezzi()
        Riga(True, "ToolStripMenuItem11", "InsFattura", "10,00", "0,50", "21,45")
    End Sub

    <Test>
    Public Sub InsRicevutaFiscaleScontoSottoUnEuroSuDuePezzi()
        Riga(False, "ToolStripMenuItem18", "InsRicevutaFiscale", "10,00", "0,50", "21,45")
    End Sub

    <Test>
    Public Sub zInsRicevutaFiscaleScontoSottoUnEuroSuDuePezzi()
        Riga(True, "ToolStripMenuItem18", "InsRicevutaFiscale", "10,00", "0,50", "21,45")
    End Sub

    <Test>
    Public Sub InsDDTScontoSottoUnEuroSuDuePezzi()
        Riga(False, "EmettiToolStripMenuItem", "InsDDT", "10,00", "0,50", "21,45")
    End Sub

    <Test>
    Public Sub zInsDDTScontoSottoUnEuroSuDuePezzi()
        Riga(True, "EmettiToolStripMenuItem", "InsDDT", "10,00", "0,50", "21,45")
    End Sub

    ' 2 pieces at 12,50, VAT 10 and a discount typed as 0: (12,50 + 1,25) × 2 = 27,50.
    <Test>
    Public Sub InsFatturaPrezzoConDecimaliSenzaSconto()
        Riga(False, "ToolStripMenuItem11", "InsFattura", "12,50", "0", "27,50")
    End Sub

    <Test>
    Public Sub zInsFatturaPrezzoConDecimaliSenzaSconto()
        Riga(True, "ToolStripMenuItem11", "InsFattura", "12,50", "0", "27,50")
    End Sub

    <Test>
    Public Sub InsRicevutaFiscalePrezzoConDecimaliSenzaSconto()
        Riga(False, "ToolStripMenuItem18", "InsRicevutaFiscale", "12,50", "0", "27,50")
    End Sub

    <Test>
    Public Sub zInsRicevutaFiscalePrezzoConDecimaliSenzaSconto()
        Riga(True, "ToolStripMenuItem18", "InsRicevutaFiscale", "12,50", "0", "27,50")
    End Sub

    ' 2 pieces at 10,00 and a discount of 15,00, the VAT rate (10) picked last: Inserisci riga is
    ' enabled, and the line total is (20,00 - 15,00) × 1,10 = 5,50.
    <Test>
    Public Sub InsFatturaAliquotaSceltaPerUltima()
        Riga(False, "ToolStripMenuItem11", "InsFattura", "10,00", "15,00", "5,50", True)
    End Sub

    <Test>
    Public Sub zInsFatturaAliquotaSceltaPerUltima()
        Riga(True, "ToolStripMenuItem11", "InsFattura", "10,00", "15,00", "5,50", True)
    End Sub

    <Test>
    Public Sub InsRicevutaFiscaleAliquotaSceltaPerUltima()
        Riga(False, "ToolStripMenuItem18", "InsRicevutaFiscale", "10,00", "15,00", "5,50", True)
    End Sub

    <Test>
    Public Sub zInsRicevutaFiscaleAliquotaSceltaPerUltima()
        Riga(True, "ToolStripMenuItem18", "InsRicevutaFiscale", "10,00", "15,00", "5,50", True)
    End Sub

    ' The form of the menu item voce (its z twin when remota), one row (2 Montatura at prezzo, VAT 10,
    ' discount sconto; the VAT picked after the discount when aliquotaPerUltima) typed in its row boxes
    ' and Inserisci riga pressed: the row's total is totale.
    Private Shared Sub Riga(ByVal remota As Boolean, ByVal voce As String, ByVal nome As String, ByVal prezzo As String, ByVal sconto As String, ByVal totale As String, Optional ByVal aliquotaPerUltima As Boolean = False)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, Dati)
            messaggi.Clear()
            Premi(principale, voce)
            Dim form As Form = Modulo(If(remota, "z", "") & nome)
            Attendi(Function() form.Visible)
            Scegli(form, "ComboBox2", 0)
            Casella(form, "TextBox10").Text = "2"
            Casella(form, "TextBox11").Text = "Montatura"
            Casella(form, "TextBox12").Text = prezzo
            Dim aliquote As ComboBox = Casella(form, "ComboBox3")
            Dim dieci As Integer = aliquote.Items.Cast(Of Object).Select(Function(v) v.ToString()).ToList().IndexOf("10")
            If Not aliquotaPerUltima Then aliquote.SelectedIndex = dieci
            Casella(form, "TextBox14").Text = sconto
            If aliquotaPerUltima Then aliquote.SelectedIndex = dieci
            Clic(form, "Button5")
            Assert.AreEqual(totale, Convert.ToString(CType(Casella(form, "DataGridView1"), DataGridView).Rows(0).Cells(8).Value))
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' A supplier and a client, a unit, a payment and the shop's header of each document.
    Private Const Dati As String = "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome) VALUES ('Lenti Srl','Bianchi','Mario');" &
        "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale) VALUES ('','Verdi','Anna','VRDNNA');" &
        "INSERT INTO Misura (Nome) VALUES ('pz'); INSERT INTO Pagamento (Nome) VALUES ('Contanti');" &
        "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');" &
        "INSERT INTO DatiDDT (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');"

End Class
