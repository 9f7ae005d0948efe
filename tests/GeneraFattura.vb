Imports System.IO
Imports NUnit.Framework

' Lista DDT > Genera Fattura, and what the document lists and the quote's modify form show after a
' document is loaded again: each job from its menu item on the Access files, and its z twin on
' MariaDB after the switch through ServerRemoto.
<TestFixture>
Public Class GeneraFattura

    ' Lista DDT: DDT 1 of this year (2 Montatura at 50,00 exempt, 1 Astuccio at 5,00 and 3 Panni at
    ' 10,00 at 10%: 138,50 in all) shown twice keeps its four VAT rows; Genera Fattura puts its three
    ' rows in the invoice form, with four VAT rows and the DDT's total.
    <Test>
    Public Sub GeneraFatturaDaUnDDTDiTreRighe()
        DaDDT(False)
    End Sub

    <Test>
    Public Sub zGeneraFatturaDaUnDDTDiTreRighe()
        DaDDT(True)
    End Sub

    Private Sub DaDDT(ByVal remoto As Boolean)
        Lavoro(remoto, "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');" &
                   "INSERT INTO DDT (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,nota01) VALUES (1,10,3," & Now.Year & ",'Contanti','0,00','0,00','0,00','','Riparazione');" &
                   "INSERT INTO IntestazioneDDT (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (1,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');" &
                   "INSERT INTO ClienteDDT (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (1,'Lenti Srl','Bianchi','Mario','','','','Roma','','','','','CN');" &
                   "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) VALUES (1,'Montatura','Pz',2,50,0,0,''),(1,'Astuccio','Pz',1,5,0.1,0,''),(1,'Panni','Pz',3,10,0.1,0,'');",
               "ListaToolStripMenuItem", "VisualDDT",
               Sub(lista, messaggi)
                   Mostra(lista, "Bianchi Mario", 3)
                   CType(Casella(lista, "Button2"), Button).PerformClick()
                   Dim fattura As Form = Modulo(If(remoto, "zInsFattura", "InsFattura"))
                   Assert.AreEqual("Montatura|Astuccio|Panni", String.Join("|", CType(Casella(fattura, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(3).Value)))
                   Assert.AreEqual(4, CType(Casella(fattura, "DataGridView2"), DataGridView).RowCount)
                   Dim totali As DataGridView = Casella(fattura, "DataGridView3")
                   Assert.AreEqual(1, totali.RowCount)
                   Assert.AreEqual(138.5, CDbl(totali.Rows(0).Cells(1).Value))
                   Assert.AreEqual(1, messaggi.Count, String.Join(" / ", messaggi))
                   StringAssert.StartsWith("Dati trasportati da DDT a FATTURA.", messaggi(0))
               End Sub)
    End Sub

    ' Lista Ordinazioni: order 1 of this year to the supplier Lenti Srl (Bianchi Mario) shows the
    ' supplier under Cliente and keeps its four VAT rows when shown again; Lista Fatture shows the
    ' client of invoice 1 under Cliente; on MariaDB, Modifica Preventivo keeps the quote's four VAT
    ' rows when the quote is picked again.
    <Test>
    Public Sub ListeEGriglieIvaDopoUnNuovoCaricamento()
        Liste(False)
    End Sub

    <Test>
    Public Sub zListeEGriglieIvaDopoUnNuovoCaricamento()
        Liste(True)
    End Sub

    Private Sub Liste(ByVal remoto As Boolean)
        Lavoro(remoto, "INSERT INTO Ordinazioni (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Validita,Confermato,Consegnata,GiorniConsegna) VALUES (1,10,3," & Now.Year & ",'Contanti','0,00','0,00','0,00','','60','SI',0,0);" &
                   "INSERT INTO IntestazioneOrdinazione (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (1,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');" &
                   "INSERT INTO IvaOrdinazioni (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (1,0,4,10,22);" &
                   "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (1,'Lenti Srl','Bianchi','Mario','','','','Roma','','','','','CN');" &
                   "INSERT INTO ContenutoOrdinazione (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (1,'Montatura','Pz',2,50,0.1,0,'',50),(1,'Astuccio','Pz',1,5,0.1,0,'',5);" &
                   "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES (1,10,3," & Now.Year & ",'Contanti','0,00','0,00','0,00','',' ',0,'SI');" &
                   "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (1,0,4,10,22);" &
                   "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (1,'','Verdi','Anna','','','','','','','','','CN');" &
                   "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (1,'Montatura','Pz',2,50,0.1,0,'',50);" &
                   "INSERT INTO Preventivi (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA) VALUES (1,10,3," & Now.Year & ",'Contanti','0,00','0,00','0,00','');" &
                   "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (1,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');" &
                   "INSERT INTO IvaPreventivi (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (1,0,4,10,22);" &
                   "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (1,'','Rossi','Anna','','','','','','','','','CN');" &
                   "INSERT INTO ContenutoPreventivo (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (1,'Montatura','Pz',2,50,0.1,0,'',50);",
               "ToolStripMenuItem60", "VisualOrdinazione",
               Sub(lista, messaggi)
                   Mostra(lista, "Bianchi Mario", 2)
                   Premi(Modulo("Principale"), "ToolStripMenuItem15")
                   Dim fatture As DataGridView = Casella(Modulo(If(remoto, "zVisualFattura", "VisualFattura")), "DataGridView4")
                   Assert.AreEqual("|Verdi Anna", fatture.Rows(0).Cells(4).Value & "|" & fatture.Rows(0).Cells(5).Value.ToString().Trim())
                   If remoto Then
                       Premi(Modulo("Principale"), "ToolStripMenuItem43")
                       Dim preventivo As Form = Modulo("zModPreventivo")
                       For Each casella As String In {"ComboBox1", "ComboBox9", "ComboBox7", "ComboBox7"}
                           Scegli(preventivo, casella)
                       Next
                       Assert.AreEqual("Rossi", Casella(preventivo, "TextBox19").Text)
                       Assert.AreEqual(4, CType(Casella(preventivo, "DataGridView2"), DataGridView).RowCount)
                   End If
                   Assert.IsEmpty(messaggi)
               End Sub)
    End Sub

    ' The program logged in, switched to MariaDB where remoto, dati put in the storage in use, then
    ' the form nome (its z twin where remoto) opened from the menu item voce and prova run on it; the
    ' program closed, with nothing written in its Error.log.
    Friend Shared Sub Lavoro(ByVal remoto As Boolean, ByVal dati As String, ByVal voce As String, ByVal nome As String, ByVal prova As Action(Of Form, List(Of String)))
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Try
            If remoto Then PassaAMySql(principale)
            EseguiSu(remoto, dati)
            messaggi.Clear()
            Premi(principale, voce)
            prova(Modulo(If(remoto, "z", "") & nome), messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The list (DataGridView4) shows the one document, number 1 of this year, with destinatario in
    ' its last column, Cliente; a click on it, then another, shows the document with its righe rows
    ' and four VAT rows.
    Friend Shared Sub Mostra(ByVal lista As Form, ByVal destinatario As String, ByVal righe As Integer)
        Dim griglia As DataGridView = Casella(lista, "DataGridView4")
        Assert.AreEqual(1, griglia.RowCount)
        Assert.AreEqual(Now.Year & "|1|" & destinatario, String.Join("|", griglia.Rows(0).Cells(0).Value, griglia.Rows(0).Cells(3).Value, griglia.Rows(0).Cells(griglia.ColumnCount - 1).Value))
        For volta As Integer = 1 To 2
            griglia.CurrentCell = griglia.Rows(0).Cells(0)
            Solleva(griglia, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Next
        Assert.AreEqual(righe, CType(Casella(lista, "DataGridView1"), DataGridView).RowCount)
        Assert.AreEqual(4, CType(Casella(lista, "DataGridView2"), DataGridView).RowCount)
        Assert.AreEqual(1, CType(Casella(lista, "DataGridView3"), DataGridView).RowCount)
    End Sub

    ' The first item of the form's list picked, as the user picks it: Windows raises
    ' SelectedIndexChanged also when the item is the one already selected.
    Private Shared Sub Scegli(ByVal form As Form, ByVal lista As String)
        Dim combo As ComboBox = Casella(form, lista)
        If combo.SelectedIndex <> 0 Then
            combo.SelectedIndex = 0
        Else
            Solleva(combo, "OnSelectedIndexChanged")
        End If
    End Sub

End Class
