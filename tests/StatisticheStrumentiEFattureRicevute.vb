Imports NUnit.Framework

' Statistiche Merce, Strumenti di Sistema and Lista Fatture Ricevute, opened from Principale's menu
' as a logged-in user, on the Access files.
<TestFixture>
Public Class StatisticheStrumentiEFattureRicevute

    ' Merce&Magazzini > Statistiche Merce over the last week, loads and unloads ticked: goods of Lenti
    ' Srl loaded (3 at 10,00), goods of a supplier no longer in the list loaded (4 at 20,00), then a
    ' load of goods since deleted. Only Lenti Srl's load is counted, with no error.
    <Test>
    Public Sub StatisticheMerceSenzaLaMerceOIlFornitore()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim fornitori As String()
        Try
            Sqlite("Database.mdb", "INSERT INTO Fornitori (ID,RagioneSociale) VALUES (1,'Lenti Srl'),(2,'Montature Spa');" &
                   "INSERT INTO Merce (ID,CODBAR,Campo1,FornitoreID) VALUES (1,'4006381333931','RB2140',1),(2,'8001234567897','Astuccio',9);" &
                   "INSERT INTO Materiale (Nome,PrezzoV,PrezzoA,Merce) VALUES ('RB2140',30,10,1),('Astuccio',50,20,2);" &
                   "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,date('now'),'CARICO',3,1,1),(2,date('now'),'CARICO',4,1,1),(7,date('now'),'CARICO',1,1,1)")
            Premi(principale, "StatisticheMerceToolStripMenuItem")
            Dim statistiche As Form = Modulo("StatisticheMerce")
            CType(Casella(statistiche, "CheckBox1"), CheckBox).Checked = True
            CType(Casella(statistiche, "CheckBox2"), CheckBox).Checked = True
            CType(Casella(statistiche, "DateTimePicker1"), DateTimePicker).Value = Date.Today.AddDays(-7)
            CType(Casella(statistiche, "Button1"), Button).PerformClick()
            fornitori = CType(Casella(statistiche, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells(1).Value, r.Cells(2).Value)).ToArray()
            Assert.AreEqual("30", Casella(statistiche, "TextBox1").Text)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual({"Lenti Srl|3", "Montature Spa|0"}, fornitori)
    End Sub

    ' Opzioni > Strumenti di Sistema > Riparazione Anagrafica, answered Yes: a client born on 5 March
    ' 1980, with no date of entry, is rewritten with the fallback date and is still born on 5 March.
    <Test>
    Public Sub RiparazioneAnagraficaTieneLaDataDiNascita()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1980-03-05 00:00:00')")
            Premi(principale, "StrumentiToolStripMenuItem")
            Dim strumenti As Form = Modulo("StrumentiMerce")
            Attendi(Function() strumenti.Visible)
            CType(Casella(strumenti, "Button3"), Button).PerformClick()
            Assert.AreEqual("Controllo Anagrafica Terminato." & vbCrLf & "1 valori corretti.", messaggi.Last(), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("1980-03-05", Sqlite("Database.mdb", "SELECT date(DataNascita) FROM Anagrafica"))
    End Sub

    ' Lista Fatture Ricevute with invoice 1 of March 2025 from Lenti Srl and invoice 2, stored without
    ' its supplier row: both are listed, Lenti Srl beside invoice 1, with no error.
    <Test>
    Public Sub VisualFatturaRElencaUnaFatturaSenzaFornitore()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim senzaFornitore As String = "INSERT INTO FattureR (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,NumeroR,NumeroRBis) VALUES (2,12,3,2025,'Contanti','0,00','0,00','0,00','','',2,'78');"
            Dim form As Form = Fatture.ApriLavoro(principale, False, messaggi, Fatture.DatiSocietari & Fatture.DueFornitori & Fatture.Tabelle & Fatture.UnaFatturaRicevuta & senzaFornitore, "ToolStripMenuItem16", "VisualFatturaR")
            Dim lista As DataGridView = Casella(form, "DataGridView4")
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            Assert.AreEqual({"2|", "1|Lenti Srl"}, lista.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(4).Value).Trim() & "|" & Convert.ToString(r.Cells(5).Value).Trim()).ToArray())
        Finally
            Esci(principale)
        End Try
    End Sub

End Class
