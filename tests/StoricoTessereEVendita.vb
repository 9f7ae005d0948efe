Imports NUnit.Framework

' The sale history's client box, a fidelity card with an empty point count, and Genera Fattura of
' Vendita without the accounting module.
<TestFixture>
Public Class StoricoTessereEVendita

    ' Storico Lista Vendite: a sale to Rossi, then a sale whose client is no longer in the register.
    ' Picking the second empties the client box, which Genera Ricevuta and Genera Fattura hand on.
    <Test>
    Public Sub StoricoListaVenditeClienteMancanteSvuotaIlCliente()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome) VALUES (1,'','Rossi','Mario')")
            For Each vendita As String In {"1,'Occhiali',1,120,'15',1", "2,'Liquido',1,8,'16',9"}
                Sqlite("Database.mdb", "INSERT INTO StoricoListaVendite (IDLista,Descrizione,Qta,PrezzoUnitario,NumScontrino,IDCliente,IDMerce,CodiceInterno,CH,IVA,DataLista,ModPag,TesseraSanitaria,TipoSpesa,NumeroCassa) VALUES (" &
                       vendita & ",0,'OCC01','S','22',date('now','localtime'),'Contanti','','AD','2')")
            Next
            Premi(principale, "StoricoVenditeToolStripMenuItem")
            Dim storico As Form = Modulo("StoricoListaVendite")
            CType(Casella(storico, "DateTimePicker1"), DateTimePicker).Value = Date.Today.AddDays(-7)
            CType(Casella(storico, "DateTimePicker2"), DateTimePicker).Value = Date.Today
            Clic(storico, "Button4") ' CERCA
            Dim vendite As DataGridView = Casella(storico, "DataGridView0")
            For riga As Integer = 0 To 1
                vendite.CurrentCell = vendite.Rows(riga).Cells(1)
                Solleva(vendite, "OnCellClick", New DataGridViewCellEventArgs(1, riga))
            Next
            Assert.AreEqual("16|", vendite.CurrentRow.Cells(2).Value & "|" & Casella(storico, "TextBox2").Text, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Gestione Tessere: a card whose service points were never set (null) is shown, the empty count
    ' as 0, instead of failing.
    <Test>
    Public Sub TessereFidelityPuntiVuotiMostranoLaTessera()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome) VALUES (1,'','Rossi','Mario');" &
                   "INSERT INTO TessereFidelity (Codice,IDCliente,DataIN,PuntiA1,PuntiA2) VALUES ('F001','1','2024-01-15',120,NULL)")
            Premi(principale, "GestioneCardToolStripMenuItem")
            Dim tessere As Form = Modulo("TessereFidelity")
            CType(Casella(tessere, "ComboBox4"), ComboBox).SelectedIndex = 0
            Assert.AreEqual("Tessera di Rossi Mario|120|0", Casella(tessere, "GroupBox1").Text & "|" & Casella(tessere, "TextBox2").Text & "|" & Casella(tessere, "TextBox3").Text)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Merce > Vendita, one frame sold, then Genera Fattura answered Yes while the accounting module
    ' (the invoicing menu item) is missing: no invoice is made and the sale list stays open.
    <Test>
    Public Sub VenditaSenzaContabilitaTieneLaLista()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');" &
                   "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale) VALUES ('','Rossi','Mario','RSSMRA');INSERT INTO Magazzino (Nome) VALUES ('Negozio');" &
                   "INSERT INTO Merce (CODBAR,CODINT,Campo1,Campo2,Campo7) VALUES ('8000000000019','MON1','Montatura',40,100);" &
                   "INSERT INTO Materiale (Nome,CodInterno,PrezzoV,PrezzoA,Merce,IVAconsigliata) VALUES ('Montatura','MON1',100,40,1,'22');" &
                   "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,'2025-01-10 00:00:00','CARICO',5,1,1);" &
                   "INSERT INTO Pagamento (Nome) VALUES ('Contanti');INSERT INTO Misura (Nome) VALUES ('n°');")
            Premi(principale, "ToolStripMenuItem22")
            Dim form As Form = Modulo("Vendita")
            Attendi(Function() form.Visible)
            CType(Casella(form, "ComboBox3"), ComboBox).SelectedIndex = 0
            Casella(form, "TextBox1").Text = "8000000000019"
            Assert.AreEqual("Montatura|5", Casella(form, "TextBox3").Text & "|" & Casella(form, "TextBox14").Text, String.Join(" / ", messaggi))
            Casella(form, "TextBox13").Text = "1"
            Clic(form, "Button1") ' Vendi
            Casella(form, "TextBox23").Text = "15"
            Casella(form, "TextBox21").Text = "1"
            CType(Casella(principale, "FatturazioneToolStripMenuItem1"), ToolStripMenuItem).Enabled = False
            Clic(form, "Button9") ' Genera Fattura
            Assert.IsFalse(form.IsDisposed, String.Join(" / ", messaggi))
            Assert.AreEqual(1, CType(Casella(form, "DataGridView1"), DataGridView).RowCount)
            StringAssert.Contains("Non si dispone del Modulo Contabilit", messaggi.Last())
        Finally
            Esci(principale)
        End Try
    End Sub

End Class
