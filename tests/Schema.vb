' Runs the start-up upgrade Principale.AggiornaDB on SQLite database files that CreaDatabase makes
' fresh, then checks the schema and rows it leaves behind. Each test makes the Database and
' Upgrade files, starts the RispondiMessaggi timer so any message box is answered No, points
' TextBox5 of the Principale form from Modulo at Database.mdb, calls AggiornaDB and stops the
' timer before asserting. The first test runs the upgrade twice and compares the column listings.
' The other two first give the file an older shape or older rows, then check which rows the
' upgrade keeps or changes.
Imports System.IO
Imports NUnit.Framework

' The start-up upgrade (Principale.AggiornaDB, as Principale_Load runs it) on the database files made
' from the schemas beside the sources, in the test output folder (the program's StartupPath there).
<TestFixture>
Public Class Schema

    ' The tables of Database.mdb: those shipped in Database.sql and those the upgrade creates (not those that
    ' other forms create when they open, nor the names the code misspells).
    Private Const Tabelle As String =
        "ARTIVA AggiornamentiV Allarme Anagrafica AnagraficaDip BAdvisor CaricoPerRemoto Chicago3iTemp ClienteDDT ClienteFattura ClienteFatturaR " &
        "ClienteOrdinazione ClientePreventivo ClienteRicevutaFiscale Comuni ContattiFornitori ContenutoDDT ContenutoFattura ContenutoFatturaR " &
        "ContenutoOrdinazione ContenutoPreventivo ContenutoRicevutaFiscale ContenutoVolantini ContiPD DBVolantini DDT DateListini DatiDDT " &
        "DatiFatture DatiHardware DatiMail DatiOrdinazione DatiPreventivi DatiSoftware DettaglioLenteDX DettaglioLenteSX DettaglioMontatura " &
        "Dipendenti DitronMI320EJTemp DitronNessoTemp DitronProgressTemp DitronQuadraTemp DitronRS40EJTemp DocFtPA DurataLAC Fatture " &
        "FattureElettroniche FattureElettronicheCorpoSalvaAllegati FattureElettronicheCorpoSalvaDatiBeniServiziCA " &
        "FattureElettronicheCorpoSalvaDatiBeniServiziDG FattureElettronicheCorpoSalvaDatiBeniServiziDL " &
        "FattureElettronicheCorpoSalvaDatiBeniServiziSM FattureElettronicheCorpoSalvaDatiDDTDDT FattureElettronicheCorpoSalvaDatiDDTDT " &
        "FattureElettronicheCorpoSalvaDatiDDTFP FattureElettronicheCorpoSalvaDatiGeneraliCP FattureElettronicheCorpoSalvaDatiGeneraliDG " &
        "FattureElettronicheCorpoSalvaDatiGeneraliSM FattureElettronicheCorpoSalvaDatiPagamento FattureElettronicheCorpoSalvaDatiRiferimentoDCE " &
        "FattureElettronicheCorpoSalvaDatiRiferimentoDCO FattureElettronicheCorpoSalvaDatiRiferimentoDFC " &
        "FattureElettronicheCorpoSalvaDatiRiferimentoDR FattureElettronicheCorpoSalvaDatiRiferimentoDSAL " &
        "FattureElettronicheCorpoSalvaDatiRiferimentoDV FattureElettronicheCorpoSalvaDatiRiferimentoOA FattureElettronicheIntestazioneSalvaCC " &
        "FattureElettronicheIntestazioneSalvaCP FattureElettronicheIntestazioneSalvaDT FattureElettronicheIntestazioneSalvaRF " &
        "FattureElettronicheIntestazioneSalvaTI FattureElettronichePA12 FattureElettronichePA12CorpoSalvaDatiBeniServiziDL " &
        "FattureElettronichePA12IntestazioneSalvaDT FattureElettronichePR12 FattureElettronichePR12CorpoSalvaDatiBeniServiziDL " &
        "FattureElettronichePR12IntestazioneSalvaDT FattureR FileGruppo FirmaFacile Fornitori FtPAIntestazioneCP GiftCard ImmaginiCliente " &
        "IntestazioneDDT IntestazioneFattura IntestazioneFatturaR IntestazioneOrdinazione IntestazionePreventivi IntestazioneRicevutaFiscale " &
        "IvaFatture IvaFattureR IvaOrdinazioni IvaPreventivi IvaRicFisc KUBEFTemp LentiOcchialiDX LentiOcchialiSX LentineScheda ListiniSconto " &
        "ListiniV MCTOverGlobeTemp MCTOverTouchTemp MIAMIecr3iTemp Magazzino Manuale Materiale Merce MerceOrdinata MercePrenotata MicrelecM110Temp " &
        "MicrelecMi310Temp Misura Montature Movimenti Nettuna3000Temp Nettuna300Temp Nettuna600Temp Nettuna7000Temp Nettuna7000pTemp Nettuna700Temp " &
        "NettunaJetTemp Novità OC_Allegati OC_Anamnesi OC_Campo_Visivo OC_Cover_Test OC_Cover_Test2 OC_Curva_tonometrica OC_Esame_Obiettivo " &
        "OC_Gonioscopia OC_Lang_II OC_Motilità_Oculo_Estrinseca OC_Note_Ortottica OC_OCT OC_Opzioni OC_Ortottica OC_Pachimetria OC_Patologie " &
        "OC_PreCompilati OC_Prescrizione OC_Punto_Prossimo_Convergenza OC_Refrazione OC_Test_Hess_Lancaster OC_Test_Ishihara OC_Timbro OC_Topografia " &
        "Occhiali OfferteVolantini Operazioni OpzioniCassa OpzioniIva Ordinazioni Pagamento PartitaDoppia PdA PermessoListini Preventivi PrimaVolta " &
        "Privacy ProvaLAC1 ProvaLAC2 ProvaLAC3 ProvaLAC4 ProvaLAC5 ProvaLAC6 RCHGlobeTemp RCHTILLTemp RagContiPD Rappresentanti ReteOnLine " &
        "RicevuteFiscali SMTP Scadenzario Scheda21Punti SetPointFidelity SistemaTSCassa SistemaTSEsito SistemaTSGestione SistemaTSOpzioni " &
        "SistemaTSPagamentoAnticipato SistemaTSRimborso SistemaTSXMLEsportato SistemaTSdati SottoRagContiPD StatCli Statistica StoricoListaVendite " &
        "StoricoListaVenditeVariazione StoricoTempChicago3i StoricoTempCorisTechzero5 StoricoTempDitronMI320EJ StoricoTempDitronNesso " &
        "StoricoTempDitronProgress StoricoTempDitronQuadra StoricoTempDitronRS40EJ StoricoTempHondaRCH StoricoTempKUBEF StoricoTempMCTOverGlobe " &
        "StoricoTempMCTOverTouch StoricoTempMIAMIecr3i StoricoTempMicrelecM110 StoricoTempMicrelecMi310 StoricoTempNettuna250 StoricoTempNettuna300 " &
        "StoricoTempNettuna3000 StoricoTempNettuna600 StoricoTempNettuna700 StoricoTempNettuna7000 StoricoTempNettuna7000p StoricoTempNettunaJet " &
        "StoricoTempPazzaglia StoricoTempRCHGlobe StoricoTempRCHTILL StoricoTempScontriniXLS StoricoTempSystemConnectionEleganceP8v " &
        "StoricoTempWINCORNIXDORFLINK StoricoTempXMLMultiplo SystemConnectionEleganceP8vTemp TABAGG TABNumeroAssistenza TABNumeroV TORVALIOOpzioni " &
        "TabCodaCaricoCodBar TabCodaStampaCodBar TabFix2 TabPrivacy Table01 Table02 Table03 Table03RF Table04 Table07 Table08 Table09 Table19 " &
        "Table20 TessereFidelity TipologieMerce Utente Utente2 VerificaControlloElenchi VerificaInventarioBase VerificaInventarioControllo " &
        "VerificaInventarioElenchi Visite VolantiniTot XMLMultiploTemp iPdA"

    ''' <summary>
    ''' Runs the upgrade twice on fresh files. It must raise no message box, write no Error.log and
    ''' leave every name of Tabelle present. Both runs must produce the same column listing, which
    ''' holds only when the second run adds, drops and moves nothing.
    ''' </summary>
    <Test>
    Public Sub AggiornaDBCreaLeTabelleEUnSecondoGiroNonCambiaNulla()
        ' Both files are made again at the start of each test, so no test sees what another test's
        ' upgrade left behind.
        For Each db As String In {"Database", "Upgrade"}
            CreaDatabase(db)
        Next
        ' Any Error.log from an earlier run is removed first, so the File.Exists check below
        ' reflects only this run. File.Delete does not throw when the file is absent.
        File.Delete(Path.Combine(Application.StartupPath, "Error.log"))
        Dim messaggi As New List(Of String)
        ' The timer keeps answering until Stop. messaggi collects the boxes it answers, and it
        ' must stay empty for the test to pass.
        Dim timer As Timer = RispondiMessaggi(messaggi, DialogResult.No)

        ' Gives one line per column, written as table.column and ordered by table name and then by
        ' column position (cid). The text changes whenever a table or column is added, dropped or
        ' moved, so two listings can be compared as plain strings.
        Dim colonne As String = "SELECT m.name || '.' || p.name FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table' ORDER BY m.name, p.cid"
        Dim primo, secondo As String
        ' The default instance, which the forms that the upgrade opens (FatturePA12) read the path from.
        Using form As Standard.Principale = Modulo("Principale")
            ' The path is set on the form before AggiornaDB is called; the upgrade works on the
            ' database this box names.
            Casella(form, "TextBox5").Text = Application.StartupPath & "\Database.mdb"
            form.AggiornaDB()
            primo = Sqlite("Database.mdb", colonne)
            ' The second run works on the file that the first run has already upgraded.
            form.AggiornaDB()
            secondo = Sqlite("Database.mdb", colonne)
        End Using
        timer.Stop()

        Assert.IsEmpty(messaggi, "message boxes")
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        ' The table name is the text before the first dot of each line: Materiale.MerceDistinct
        ' gives Materiale. The set ignores case, so a table the upgrade spells with other capitals
        ' still counts as present.
        Dim presenti As New HashSet(Of String)(primo.Split(ControlChars.Lf).Select(Function(riga) riga.Split("."c)(0)), StringComparer.OrdinalIgnoreCase)
        ' Lists the names in Tabelle that the file lacks, so a failure shows exactly which tables
        ' are missing.
        Assert.IsEmpty(Tabelle.Split(" "c).Where(Function(t) Not presenti.Contains(t)), "missing tables")
        Assert.AreEqual(primo, secondo)
    End Sub

    ' A Database.mdb from before MerceDistinct, with each Merce twice in Materiale: the upgrade keeps
    ' the newest row of each.
    <Test>
    Public Sub AggiornaDBTieneUnaSolaRigaDiMaterialePerMerce()
        For Each db As String In {"Database", "Upgrade"}
            CreaDatabase(db)
        Next
        ' Gives the file its older shape: MerceDistinct is dropped and each Merce is entered
        ' twice, IDs 1 and 2 for Merce 5 and IDs 3 and 4 for Merce 7.
        Sqlite("Database.mdb", "ALTER TABLE Materiale DROP COLUMN MerceDistinct; INSERT INTO Materiale (ID,Nome,Merce) VALUES (1,'A',5),(2,'A',5),(3,'B',7),(4,'B',7)")
        Dim timer As Timer = RispondiMessaggi(New List(Of String), DialogResult.No)
        Using form As Standard.Principale = Modulo("Principale")
            Casella(form, "TextBox5").Text = Application.StartupPath & "\Database.mdb"
            form.AggiornaDB()
        End Using
        timer.Stop()
        ' The newest row is the one with the higher ID. Of 1 and 2 only 2 stays, and of 3 and 4
        ' only 4, which gives 2|5 and then 4|7.
        Assert.AreEqual("2|5" & vbLf & "4|7", Sqlite("Database.mdb", "SELECT ID,Merce FROM Materiale ORDER BY ID"))
    End Sub

    ' An open Sistema TS operation with no sale of its code and day, then one with a sale: the repair of the
    ' upgrade leaves the first open and gives the second its sale's document.
    <Test>
    Public Sub AggiornaDBAssegnaLeOperazioniApertePureDopoUnaSenzaVendita()
        For Each db As String In {"Database", "Upgrade"}
            CreaDatabase(db)
        Next
        Dim timer As Timer = RispondiMessaggi(New List(Of String), DialogResult.No)
        Using form As Standard.Principale = Modulo("Principale")
            Casella(form, "TextBox5").Text = Application.StartupPath & "\Database.mdb"
            ' The first run brings the file to its current shape. The rows below are added after
            ' it, so only the second run meets them.
            form.AggiornaDB()
            ' Adds two open operations with IDDocumento 0. The first one's fiscal code has no sale
            ' at all. The second matches sale list 7 by TesseraSanitaria and by day, although its
            ' time differs from the sale's midnight.
            Sqlite("Database.mdb", "DROP TABLE TabFix2; INSERT INTO SistemaTSGestione (TipoDiOperazione,DataOperazione,CodiceFiscale,IDDocumento) VALUES " &
                   "('I','2026-03-02 10:30:00','VRDLGU70A01H501X',0),('I','2026-03-03 11:00:00','RSSMRA80A01H501U',0); " &
                   "INSERT INTO StoricoListaVendite (IDLista,DataLista,TesseraSanitaria) VALUES (7,'2026-03-03 00:00:00','RSSMRA80A01H501U')")
            form.AggiornaDB()
        End Using
        timer.Stop()
        ' Rows are ordered by ID. The first stays 0 because no sale matches it. The second gets 7,
        ' its sale's IDLista, even though an unmatched operation comes before it.
        Assert.AreEqual("0" & vbLf & "7", Sqlite("Database.mdb", "SELECT IDDocumento FROM SistemaTSGestione ORDER BY ID"))
    End Sub

End Class
