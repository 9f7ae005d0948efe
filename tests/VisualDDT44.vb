Imports NUnit.Framework

' Lista DDT (Contabilità > DDT > Lista), a delivery note picked in the list, on the Access files and,
' z, on MariaDB after the switch.
<TestFixture>
Public Class VisualDDT44

    ' DDT 1 of this year for Bianchi Mario whose lines were all removed, clicked twice in the list:
    ' the form shows it with no rows, its four VAT rows and the total row, and no error message.
    <Test>
    Public Sub ListaDDTSenzaRighe()
        SenzaRighe(False)
    End Sub

    <Test>
    Public Sub zListaDDTSenzaRighe()
        SenzaRighe(True)
    End Sub

    Private Sub SenzaRighe(ByVal remoto As Boolean)
        GeneraFattura.Lavoro(remoto, "INSERT INTO DDT (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,nota01) VALUES (1,10,3," & Now.Year & ",'Contanti','0,00','0,00','0,00','','Riparazione');" &
                             "INSERT INTO IntestazioneDDT (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (1,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');" &
                             "INSERT INTO ClienteDDT (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (1,'Lenti Srl','Bianchi','Mario','','','','Roma','','','','','CN');",
                             "ListaToolStripMenuItem", "VisualDDT",
                             Sub(lista, messaggi)
                                 GeneraFattura.Mostra(lista, "Bianchi Mario", 0)
                                 Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                             End Sub)
    End Sub

End Class
