Imports NUnit.Framework

' The shop's envelopes, fidelity cards and goods history, worked from Principale's
' menu, logged in, on the Access files and, z, on MariaDB after the switch.
<TestFixture>
Public Class BusteTessereEStorico

    ' A new envelope from the client's card (BUSTA LAVORO): 120 for the frame, the left lens's box left
    ' empty, a deposit of 50: the save schedules the collection reminder (120 is above 50). Then in
    ' Situazione Buste chosen, its deposit box emptied and modified: the deposit counts as none, so its
    ' reminder stays open with the new deposit, and the change is logged.
    <Test>
    Public Sub StampabustaPrezzoVuotoFissaIlPromemoriaEAccontoVuotoLoAggiorna()
        PrezzoVuoto(False)
    End Sub

    <Test>
    Public Sub zStampabustaPrezzoVuotoFissaIlPromemoriaEAccontoVuotoLoAggiorna()
        PrezzoVuoto(True)
    End Sub

    Private Sub PrezzoVuoto(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remoto)
        Try
            EseguiSu(remoto, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01')")
            Busta(principale, remoto)
            Assert.AreEqual("1", LeggiSu(remoto, "SELECT count(*) FROM Table08,Scadenzario WHERE CODICE='buste' AND Buste=Table08.ID AND Campo2='Acconto'"))
            Premi(principale, "SituazioneBusteToolStripMenuItem")
            Dim buste As Form = Modulo(If(remoto, "z", "") & "Stampabusta")
            Attendi(Function() buste.Visible)
            Clienti.Clicca(buste, Casella(buste, "DataGridView1"), 0)
            Casella(buste, "TextBox11").Text = ""
            Clic(buste, "Button3")
            Assert.AreEqual({"Busta Salvata.", "Busta Modificata."}, messaggi.Where(Function(m) m.StartsWith("Busta")).ToArray(), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("N|Busta in lavorazione (Acconto:€)", LeggiSu(remoto, "SELECT Fatto,Nota1 FROM Scadenzario"))
        Assert.AreEqual("1", LeggiSu(remoto, "SELECT count(*) FROM Operazioni WHERE Testo LIKE 'Modificata Busta%'"))
    End Sub

    ' An envelope saved for a client who is then deleted, and one for a second client: Situazione Buste
    ' lists "Sconosciuto" for the first and still the second client's name (MariaDB only: there a
    ' reader left open blocks the connection).
    <Test>
    Public Sub zStampabustaClienteMancanteNonNascondeGliAltri()
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Dim nomi As String()
        Try
            MySqlEsegui("INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome,DataNascita) VALUES (1,'','Rossi','Maria','1970-05-01')")
            Busta(principale, True)
            MySqlEsegui("DELETE FROM Anagrafica WHERE ID=1;INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome,DataNascita) VALUES (2,'','Verdi','Anna','1980-01-01')")
            Busta(principale, True)
            Premi(principale, "SituazioneBusteToolStripMenuItem")
            Dim buste As Form = Modulo("zStampabusta")
            Attendi(Function() buste.Visible)
            nomi = CType(Casella(buste, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(5).Value)).ToArray()
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual({"Sconosciuto", "Verdi Anna"}, nomi)
    End Sub

    ' The card of the register's first client, its BUSTA LAVORO: 120 for the frame, the left lens's box
    ' emptied, a deposit of 50, compiled today, saved; the forms closed.
    Private Shared Sub Busta(ByVal principale As Form, ByVal remoto As Boolean)
        Dim scheda As Form = Clienti.ApriScheda(principale, remoto)
        Clic(scheda, "Button37")
        Dim buste As Form = Modulo(If(remoto, "z", "") & "Stampabusta")
        Attendi(Function() buste.Visible)
        Casella(buste, "TextBox6").Text = "120,00"
        Casella(buste, "TextBox8").Text = ""
        Casella(buste, "TextBox11").Text = "50,00"
        CType(Casella(buste, "CheckBox7"), CheckBox).Checked = True
        Clic(buste, "Button4")
        buste.Close()
        scheda.Close()
        Modulo(If(remoto, "z", "") & "AnagraficaClienti").Close()
    End Sub

    ' Gestione Tessere: SPECIAL points asked on a GOLD card, which the form refuses: no points change
    ' and no operation is written to the log.
    <Test>
    Public Sub TessereFidelityCriteriRifiutatiNonScrivonoIlRegistro()
        CriteriRifiutati(False)
    End Sub

    <Test>
    Public Sub zTessereFidelityCriteriRifiutatiNonScrivonoIlRegistro()
        CriteriRifiutati(True)
    End Sub

    Private Sub CriteriRifiutati(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remoto)
        Try
            EseguiSu(remoto, "INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome) VALUES (1,'','Rossi','Mario');" &
                     "INSERT INTO TessereFidelity (Codice,IDCliente,DataIN,PuntiA1) VALUES ('F001','1','2024-01-15',120)")
            Premi(principale, "GestioneCardToolStripMenuItem")
            Dim tessere As Form = Modulo(If(remoto, "z", "") & "TessereFidelity")
            CType(Casella(tessere, "ComboBox4"), ComboBox).SelectedIndex = 0
            CType(Casella(tessere, "ComboBox1"), ComboBox).SelectedItem = "SPECIAL"
            CType(Casella(tessere, "ComboBox2"), ComboBox).SelectedItem = "GOLD"
            CType(Casella(tessere, "ComboBox3"), ComboBox).SelectedItem = "AUMENTA"
            Clic(tessere, "Button1")
            Assert.AreEqual({"Errore nella selezione dei criteri."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("0", LeggiSu(remoto, "SELECT count(*) FROM Operazioni WHERE Testo LIKE '%Tessera%'"))
    End Sub

    ' Storico Merce: an item loaded into the second warehouse, that warehouse (the highest ID) then
    ' deleted: the search lists the load "nel magazzino NON PIÙ PRESENTE." instead of failing.
    <Test>
    Public Sub StoricoMerceMagazzinoEliminato()
        MagazzinoEliminato(False)
    End Sub

    <Test>
    Public Sub zStoricoMerceMagazzinoEliminato()
        MagazzinoEliminato(True)
    End Sub

    Private Sub MagazzinoEliminato(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remoto)
        Dim righe As String()
        Try
            EseguiSu(remoto, "INSERT INTO Magazzino (ID,Nome) VALUES (1,'Centrale'),(2,'Vetrina');" &
                     "INSERT INTO Merce (ID,CODBAR,CODINT,Campo1,Campo2,Campo7) VALUES (1,'4006381333931','RB1','RB2140',60,130);" &
                     "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,'2026-01-10','CARICO',5,2,2);" &
                     "DELETE FROM Magazzino WHERE ID=2")
            Premi(principale, "StoricoMerceToolStripMenuItem")
            Dim storico As Form = Modulo(If(remoto, "z", "") & "StoricoMerce")
            Casella(storico, "TextBox1").Text = "4006381333931"
            Clic(storico, "Button1")
            righe = CType(Casella(storico, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value.ToString().Replace(".0 ", " ")).ToArray()
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual({"Effettuato CARICO di n°5 ''RB2140'' nel magazzino NON PIÙ PRESENTE."}, righe)
    End Sub

End Class
