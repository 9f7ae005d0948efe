Imports NUnit.Framework

' Lista DDT (Contabilità > DDT > Lista), a delivery note picked in the list, on the Access files and,
' z, on MariaDB after the switch.
<TestFixture>
Public Class ListaDDTRigheEStampa

    ' DDT 1 of this year for Bianchi Mario whose lines were all removed, clicked twice in the list:
    ' the form shows it with no rows, its four VAT rows and the total row, and no error message;
    ' Genera Fattura then opens the invoice form for Bianchi, with no rows.
    <Test>
    Public Sub ListaDDTSenzaRighe()
        SenzaRighe(False)
    End Sub

    <Test>
    Public Sub zListaDDTSenzaRighe()
        SenzaRighe(True)
    End Sub

    Private Sub SenzaRighe(ByVal remoto As Boolean)
        GeneraFattura.Lavoro(remoto, Ddt, "ListaToolStripMenuItem", "VisualDDT",
                             Sub(lista, messaggi)
                                 GeneraFattura.Mostra(lista, "Bianchi Mario", 0)
                                 Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                                 Clic(lista, "Button2")
                                 Dim fattura As Form = Modulo(If(remoto, "zInsFattura", "InsFattura"))
                                 Assert.AreEqual("Bianchi|0", Casella(fattura, "TextBox19").Text & "|" & CType(Casella(fattura, "DataGridView1"), DataGridView).RowCount)
                                 Assert.AreEqual(1, messaggi.Count, String.Join(" / ", messaggi))
                             End Sub)
    End Sub

    ' MariaDB: DDT 1 (3 lines) printed from Lista DDT before the shop's own data (DatiDDT) is
    ' entered, which the print reports as an error; with the data entered, the next print has the
    ' shop's name and no new error.
    <Test>
    Public Sub zListaDDTStampaDopoUnErrore()
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Try
            EseguiSu(True, Ddt & "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES (1,'Montatura','Pz',2,50,0,0,''),(1,'Astuccio','Pz',1,5,0.1,0,''),(1,'Panni','Pz',3,10,0.1,0,'');")
            Premi(principale, "ListaToolStripMenuItem")
            Dim lista As Form = Modulo("zVisualDDT")
            GeneraFattura.Mostra(lista, "Bianchi Mario", 3)
            StampaPdf(Sub() Clic(lista, "Button7"))
            Dim errori As Integer = messaggi.Count
            Assert.AreNotEqual(0, errori)
            EseguiSu(True, "INSERT INTO DatiDDT (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','')")
            Dim pdf As String() = StampaPdf(Sub() Clic(lista, "Button7"))
            Assert.AreEqual(errori, messaggi.Count, String.Join(" / ", messaggi))
            StringAssert.Contains("Ottica Prova", TestoPdf(pdf(0)))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' DDT 1 of this year to the supplier Lenti Srl (Bianchi Mario), with no lines, and the shop's
    ' invoice data.
    Private Shared ReadOnly Ddt As String = "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');" &
        "INSERT INTO DDT (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,nota01) VALUES (1,10,3," & Now.Year & ",'Contanti','0,00','0,00','0,00','','Riparazione');" &
        "INSERT INTO IntestazioneDDT (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (1,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');" &
        "INSERT INTO ClienteDDT (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (1,'Lenti Srl','Bianchi','Mario','','','','Roma','','','','','CN');"

End Class
