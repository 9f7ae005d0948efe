Imports System.IO
Imports NUnit.Framework

' The e-invoices (Contabilità > Fatture > Fatture Elettroniche): the v1.1 composer on the Access
' files, its twin on MariaDB, the quick v1.2 invoice, the PA and private v1.2 e-invoices and the
' sending platform. Each starts from an invoice issued as InsFattura issues it (two rows), put in
' with sqlite3 as InsFattura's emit writes it (Fatture, IntestazioneFattura, ClienteFattura,
' ContenutoFattura), for a customer of the Anagrafica, with the shop's own data in DatiFatture.
' The "Fatturazione Plus" module check (Principale.TextBox7 = "SI") stays in force: where a
' function stands behind it, the test sets the flag as the bought module does and begins there.
<TestFixture>
Public Class FatturePA

    <Test>
    Public Sub FatturePAComponeSalvaEGeneraXMLDaUnaFatturaEmessa()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        FatturaEmessa()
        Dim xml As String = Path.Combine(Application.StartupPath, "IT01234567890_00001.xml")
        File.Delete(xml)
        Dim visti As String() = Nothing
        Dim dialoghi As Timer = RispondiDialoghi(Nothing)
        Try
            Dim fpa As Form = ComponiESalva(principale, "FatturePA", AddressOf Sezioni)
            Clicca(fpa, "Button52") ' GENERA FILE <XML>, in the folder the dialog proposes
            ' The seller's header kept (Salva), emptied (Svuota) and brought back (Carica).
            Dim intestazione As Func(Of String) = Function() String.Join("|", {"TextBox13", "TextBox11", "TextBox23", "TextBox26", "ComboBox3", "TextBox37"}.Select(Function(n) Casella(fpa, n).Text))
            Dim salvata As String = intestazione()
            Clicca(fpa, "Button24")
            Clicca(fpa, "Button26")
            Assert.AreEqual("|||||", intestazione())
            Clicca(fpa, "Button25")
            Assert.AreEqual(salvata, intestazione())
            visti = messaggi.ToArray()
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try

        Assert.AreEqual({"Dati Inseriti.", "Dati Inseriti.", "Dati Inseriti.", "Dati Inseriti.", "Dati Inseriti.", "Dati Inseriti.", "Salvare il documento N°:1, Anno:" & Date.Today.Year & "?", "File IT01234567890_00001.xml Generato.", "Dati Salvati.", "Dati Caricati."}, visti)
        Assert.AreEqual("1|Ottica Aurora Srl|SI", Sqlite("Database.mdb", "SELECT ID,DenominazioneCP,PGCP FROM FtPAIntestazioneCP"))
        ' The document, its e-invoice (the composer issues it as invoice 2 of the year) and its file.
        Assert.AreEqual("1|" & Date.Today.Year, Sqlite("Database.mdb", "SELECT Numero,Anno FROM DocFtPA"))
        Assert.AreEqual("2|IT_01234567890_00001.xml|SI", Sqlite("Database.mdb", "SELECT Numero,NomeFile,Generata FROM FattureElettroniche"))
        Assert.AreEqual("Comune di Roma|02438750586", Sqlite("Database.mdb", "SELECT RagSociale,Piva FROM ClienteFattura WHERE Fattura=(SELECT ID FROM Fatture WHERE Numero=2)"))
        Assert.AreEqual("Via Roma|10|00100|Roma|IT", Sqlite("Database.mdb", "SELECT Via,N,CAP,trim(Citta),Stato FROM IntestazioneFattura WHERE Fattura=(SELECT ID FROM Fatture WHERE Numero=2)"))
        Dim documento As New Xml.XmlDocument()
        documento.Load(xml)
        Dim testo As String = documento.OuterXml
        For Each atteso As String In {"<CodiceDestinatario>UFABCD</CodiceDestinatario>", "<Denominazione>Ottica Aurora Srl</Denominazione>", "<Denominazione>Comune di Roma</Denominazione>",
                                      "<Descrizione>Montatura Aurora</Descrizione>", "<Descrizione>Lenti progressive</Descrizione>", "<PrezzoTotale>300.00</PrezzoTotale>",
                                      "<ImponibileImporto>416.00</ImponibileImporto><Imposta>91.52</Imposta>",
                                      "<DatiCassaPrevidenziale><TipoCassa>TC22</TipoCassa><AlCassa>4.00</AlCassa><ImportoContributoCassa>16.00</ImportoContributoCassa><ImponibileCassa>400.00</ImponibileCassa><AliquotaIVA>22.00</AliquotaIVA></DatiCassaPrevidenziale>",
                                      "<AltriDatiGestionali><TipoDato>LOTTO</TipoDato><RiferimentoNumero>7.00</RiferimentoNumero></AltriDatiGestionali>",
                                      "<DatiPagamento><CondizioniPagamento>TP02</CondizioniPagamento><DettaglioPagamento><ModalitaPagamento>MP05</ModalitaPagamento><ImportoPagamento>507.52</ImportoPagamento>"}
            StringAssert.Contains(atteso, testo)
        Next
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The certified mail (PEC): the saved e-invoice, found in the list and marked signed with its
    ' file, goes to the exchange system's address through the SMTP server of the PEC settings
    ' (the stand-in on 127.0.0.1:2526); the mail carries the file and the e-invoice is marked sent.
    <Test>
    Public Sub FatturePAInviaTramitePECLaFatturaFirmata()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        FatturaEmessa()
        Dim firmato As String = FileFirmato()
        Dim cartella As String = Path.Combine(Application.StartupPath, "PostaPEC")
        Dim smtp As Process = AvviaSmtp(cartella)
        Dim dialoghi As Timer = RispondiDialoghi(Function() firmato)
        Try
            Dim fpa As Form = ComponiESalva(principale, "FatturePA")
            ' The list of the e-invoices: CERCA, the row picked, SET FIRMATA with the signed file.
            Clicca(fpa, "Button59")
            Seleziona(fpa, "DataGridView23", 0)
            Clicca(fpa, "Button62")
            Seleziona(fpa, "DataGridView23", 0)
            InviaPEC(fpa, messaggi)
        Finally
            dialoghi.Stop()
            smtp.Kill()
            Esci(principale)
        End Try

        Assert.AreEqual("SI|SI|IT01234567890_00001.xml.p7m", Sqlite("Database.mdb", "SELECT Firmata,Spedita,FileFirmato FROM FattureElettroniche"))
        Assert.AreEqual("ottica.aurora@pec.example|segreta|sdi01@pec.fatturapa.it", Sqlite("Database.mdb", "SELECT Stato1,Stato2,Stato3 FROM TORVALIOOpzioni WHERE Descrizione='CredenzialiPEC'"))
        Dim posta As String() = Directory.GetFiles(cartella, "*.eml")
        Assert.AreEqual(1, posta.Length)
        Dim testo As String = File.ReadAllText(posta(0))
        StringAssert.Contains("From: <ottica.aurora@pec.example>", testo)
        StringAssert.Contains("To: <sdi01@pec.fatturapa.it>", testo)
        StringAssert.Contains("Subject: Fatturazione Elettronica XML", testo)
        StringAssert.Contains("attachment; filename=""IT01234567890_00001.xml.p7m""", testo)
        StringAssert.Contains(Convert.ToBase64String(Text.Encoding.ASCII.GetBytes("<FatturaElettronica/>")), testo)
    End Sub

    ' A conservation package (PdA): made in its tab, the signed e-invoice put into it from the
    ' list (with the copy in the package's folder), then zipped.
    <Test>
    Public Sub FatturePACreaUnPdAConLaFatturaFirmataELoZippa()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        FatturaEmessa()
        Dim firmato As String = FileFirmato()
        Dim archivio As String = Path.Combine(Application.StartupPath, "ArchivioFtPA")
        If Directory.Exists(archivio) Then Directory.Delete(archivio, True)
        Dim dialoghi As Timer = RispondiDialoghi(Function() firmato)
        Dim fpa As Form
        Try
            fpa = ComponiESalva(principale, "FatturePA")
            Clicca(fpa, "Button59") ' CERCA
            Seleziona(fpa, "DataGridView23", 0)
            Clicca(fpa, "Button62") ' SET FIRMATA, with the signed file
            Seleziona(fpa, "DataGridView23", 0)
            Clicca(fpa, "Button88") ' to the packages
            Casella(fpa, "TextBox364").Text = "PdA2026"
            Casella(fpa, "TextBox361").Text = "Fatture PA " & Date.Today.Year
            Clicca(fpa, "Button92") ' new PdA
            Seleziona(fpa, "DataGridView24", 0)
            Clicca(fpa, "Button86") ' the file into the PdA
            messaggi.Clear()
            Clicca(fpa, "Button91") ' zip
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            Assert.IsTrue(CType(Casella(fpa, "CheckBox65"), CheckBox).Checked, "Zippato")
            ' Signed, stamped and archived elsewhere, the PdA's archiving is then undone.
            Sqlite("Database.mdb", "UPDATE PdA SET Firmato='SI',Marcato='SI',Archiviato='SI',NomeArchivio='Disco 1';")
            Seleziona(fpa, "DataGridView24", 0)
            Clicca(fpa, "Button93")
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            Assert.IsFalse(CType(Casella(fpa, "CheckBox68"), CheckBox).Checked, "Archiviato")
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try

        Assert.AreEqual("PdA2026|PdA2026.zip|SI|NO|", Sqlite("Database.mdb", "SELECT IDPdA,Zippato,Marcato,Archiviato,NomeArchivio FROM PdA"))
        Assert.AreEqual("PdA2026|IT01234567890_00001.xml.p7m", Sqlite("Database.mdb", "SELECT IDPdA,FileNome FROM FileGruppo"))
        Using zip As IO.Compression.ZipArchive = IO.Compression.ZipFile.OpenRead(Path.Combine(archivio, "PdA", "PdA2026ZIP", "PdA2026.zip"))
            Assert.AreEqual({"IT01234567890_00001.xml.p7m"}, zip.Entries.Select(Function(v) v.FullName).ToArray())
            Using lettore As New StreamReader(zip.Entries(0).Open())
                Assert.AreEqual("<FatturaElettronica/>", lettore.ReadToEnd())
            End Using
        End Using
    End Sub

    ' Home archiving: SET ARCHIVIATA on the signed e-invoice, archived at home and burnt now,
    ' opens ArchiviazioneDomesticaFtPA, which copies the signed files into the archive's folder
    ' on the support and records the archive's name for the e-invoice.
    <Test>
    Public Sub FatturePAArchiviaInCasaLaFatturaFirmata()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        FatturaEmessa()
        Dim firmato As String = FileFirmato()
        Dim supporto As String = Path.Combine(Application.StartupPath, "CDROM")
        If Directory.Exists(supporto) Then Directory.Delete(supporto, True)
        Directory.CreateDirectory(supporto)
        Dim dialoghi As Timer = RispondiDialoghi(Function() firmato)
        Try
            Dim fpa As Form = ComponiESalva(principale, "FatturePA")
            Clicca(fpa, "Button59") ' CERCA
            Seleziona(fpa, "DataGridView23", 0)
            Clicca(fpa, "Button62") ' SET FIRMATA, with the signed file
            Seleziona(fpa, "DataGridView23", 0)
            Clicca(fpa, "Button66") ' SET ARCHIVIATA: at home, burnt now
            Dim archivio As Form = Modulo("ArchiviazioneDomesticaFtPA")
            Attendi(Function() archivio.Visible)
            Casella(archivio, "TextBox1").Text = "CD2026"
            Casella(archivio, "TextBox2").Text = supporto
            messaggi.Clear()
            Clicca(archivio, "Button2")
            Assert.AreEqual({"Archivio CD2026 creato."}, messaggi.ToArray())
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try

        Assert.AreEqual("SI|CD2026", Sqlite("Database.mdb", "SELECT Archiviata,RifArchivio FROM FattureElettroniche"))
        Assert.AreEqual("<FatturaElettronica/>", File.ReadAllText(Path.Combine(supporto, "CD2026", "IT01234567890_00001.xml.p7m")))
    End Sub

    ' The same e-invoice on MariaDB: after the switch through ServerRemoto, the menu item opens
    ' zFatturePA, which saves the document and its e-invoice in the remote database and writes the
    ' XML with the invoice's data.
    <Test>
    Public Sub zFatturePAComponeSalvaEGeneraXMLSuMariaDB()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim xml As String = Path.Combine(Application.StartupPath, "IT01234567890_00001.xml")
        File.Delete(xml)
        Dim visti As String() = Nothing
        Dim dialoghi As Timer = RispondiDialoghi(Nothing)
        Try
            PassaAMySql(principale)
            FatturaEmessaSuMariaDB()
            messaggi.Clear()
            Clicca(ComponiESalva(principale, "zFatturePA"), "Button52") ' GENERA FILE <XML>
            visti = messaggi.ToArray()
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try

        Assert.AreEqual({"Dati Inseriti.", "Dati Inseriti.", "Dati Inseriti.", "Salvare il documento N°:1, Anno:" & Date.Today.Year & "?", "File IT01234567890_00001.xml Generato."}, visti)
        ' The document and its e-invoice are on MariaDB, none in the Access file.
        Assert.AreEqual("1|" & Date.Today.Year, SuMariaDB("SELECT Numero,Anno FROM DocFtPA"))
        Assert.AreEqual("2|IT_01234567890_00001.xml|SI", SuMariaDB("SELECT Numero,NomeFile,Generata FROM FattureElettroniche"))
        Assert.AreEqual("0", Sqlite("Database.mdb", "SELECT count(*) FROM FattureElettroniche"))
        Assert.AreEqual("Via Roma|10|00100|Roma|IT", SuMariaDB("SELECT Via,N,CAP,trim(Citta),Stato FROM IntestazioneFattura WHERE Fattura=(SELECT ID FROM Fatture WHERE Numero=2)"))
        Dim documento As New Xml.XmlDocument()
        documento.Load(xml)
        For Each atteso As String In {"<IdPaese>IT</IdPaese><IdCodice>01234567890</IdCodice></IdTrasmittente>", "<Denominazione>Comune di Roma</Denominazione>", "<Descrizione>Montatura Aurora</Descrizione>", "<Descrizione>Lenti progressive</Descrizione>", "<ImponibileImporto>400.00</ImponibileImporto>"}
            StringAssert.Contains(atteso, documento.OuterXml)
        Next
    End Sub

    ' The list of zFatturePA on MariaDB: the saved e-invoice found with CERCA, set GENERATA (its
    ' XML written into the folder the dialog proposes) and FIRMATA with the signed file, then
    ' sent by PEC through the SMTP stand-in (127.0.0.1:2526) and marked sent.
    <Test>
    Public Sub zFatturePASegnaEInviaTramitePECLaFatturaFirmataSuMariaDB()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim firmato As String = FileFirmato()
        Dim generato As String = Path.Combine(Application.StartupPath, "IT_01234567890_00001.xml")
        File.Delete(generato)
        Dim cartella As String = Path.Combine(Application.StartupPath, "PostaPEC")
        Dim smtp As Process = AvviaSmtp(cartella)
        Dim dialoghi As Timer = RispondiDialoghi(Function() firmato)
        Try
            PassaAMySql(principale)
            FatturaEmessaSuMariaDB()
            Dim fpa As Form = ComponiESalva(principale, "zFatturePA")
            Clicca(fpa, "Button59") ' CERCA
            Seleziona(fpa, "DataGridView23", 0)
            Clicca(fpa, "Button60") ' SET GENERATA, the XML written now
            Seleziona(fpa, "DataGridView23", 0)
            Clicca(fpa, "Button62") ' SET FIRMATA, with the signed file
            Seleziona(fpa, "DataGridView23", 0)
            InviaPEC(fpa, messaggi)
        Finally
            dialoghi.Stop()
            smtp.Kill()
            Esci(principale)
        End Try

        Assert.AreEqual("SI|SI|SI|IT01234567890_00001.xml.p7m", SuMariaDB("SELECT Generata,Firmata,Spedita,FileFirmato FROM FattureElettroniche"))
        StringAssert.Contains("<Denominazione>Comune di Roma</Denominazione>", File.ReadAllText(generato))
        Dim posta As String() = Directory.GetFiles(cartella, "*.eml")
        Assert.AreEqual(1, posta.Length)
        Dim testo As String = File.ReadAllText(posta(0))
        StringAssert.Contains("To: <sdi01@pec.fatturapa.it>", testo)
        StringAssert.Contains("attachment; filename=""IT01234567890_00001.xml.p7m""", testo)
    End Sub

    ' The quick 1.2 e-invoice (Fatturazione Elett. Rapida v1.2): the customer of the issued
    ' invoice picked from the Anagrafica, its two rows added, the document saved, its XML written
    ' (and archived under FattureElettroniche); the list of the PA documents shows it and loads it
    ' back.
    <Test>
    Public Sub FatturePAFastSalvaEGeneraLXMLv12()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        FatturaEmessa()
        Dim xml As String = Path.Combine(Application.StartupPath, "IT01234567890_00001.xml")
        File.Delete(xml)
        Dim archivio As String = Path.Combine(Application.StartupPath, "FattureElettroniche")
        If Directory.Exists(archivio) Then Directory.Delete(archivio, True)
        Dim dialoghi As Timer = RispondiDialoghi(Nothing)
        Try
            Premi(principale, "FatturazioneElettRapidaV12ToolStripMenuItem")
            Dim fast As Form = Modulo("FatturePAFast")
            Attendi(Function() fast.Visible)
            Assert.IsTrue(CType(Casella(fast, "RadioButton1"), RadioButton).Checked, "PA")
            Dim clienti As ComboBox = Casella(fast, "ComboBox2")
            clienti.SelectedIndex = clienti.FindString("Comune di Roma")
            Assert.AreEqual("Comune di Roma", Casella(fast, "TextBox54").Text)
            For Each riga As String() In {New String() {"Montatura Aurora", "1,00", "100,00"}, New String() {"Lenti progressive", "2,00", "150,00"}}
                Casella(fast, "TextBox156").Text = riga(0)
                Casella(fast, "TextBox157").Text = riga(1)
                Casella(fast, "TextBox158").Text = "PZ"
                CType(Casella(fast, "CheckBox1"), CheckBox).Checked = False
                CType(Casella(fast, "ComboBox4"), ComboBox).SelectedItem = "22"
                Casella(fast, "TextBox5").Text = riga(2)
                Clicca(fast, "Button5") ' Inserisci Riga
            Next
            messaggi.Clear()
            Clicca(fast, "Button51") ' SALVA DOCUMENTO, then the XML, then a new document
            Assert.AreEqual({"Salvare il documento N°:0001, Anno:" & Date.Today.Year & "?", "Documento Salvato.", "Generare il file XML?", "File IT01234567890_00001.xml Generato.", "Passare ad un nuovo documento?"}, messaggi.ToArray())
            Clicca(fast, "Button3") ' the list of the PA documents
            Dim elenco As DataGridView = Casella(fast, "DataGridView4")
            Assert.AreEqual(1, elenco.RowCount)
            Assert.AreEqual("1/PA|Comune di Roma", elenco.Item(4, 0).Value & "|" & elenco.Item(6, 0).Value)
            ' The saved document loaded back from the list (double click, answered Yes).
            elenco.CurrentCell = elenco.Item(1, 0)
            Solleva(elenco, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
            Dim righe As DataGridView = Casella(fast, "DataGridView1")
            Assert.AreEqual("Montatura Aurora|Lenti progressive|Comune di Roma", righe.Item(3, 0).Value & "|" & righe.Item(3, 1).Value & "|" & Casella(fast, "TextBox54").Text)
            ' GENERA FILE XML from the list: the XML written again and archived under its year and month.
            Directory.Delete(archivio, True)
            Seleziona(fast, "DataGridView4", 0)
            Clicca(fast, "Button6")
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try

        Assert.AreEqual("1|PA|IT01234567890_00001.xml", Sqlite("Database.mdb", "SELECT Numero,Numerazione,NomeFile FROM FattureElettronichePA12"))
        Assert.AreEqual("Montatura Aurora|1,00|100,00|Lenti progressive|2,00|300,00", Sqlite("Database.mdb", "SELECT group_concat(Descrizione||'|'||Qta||'|'||PrezzoTotale,'|') FROM FattureElettronichePA12CorpoSalvaDatiBeniServiziDL"))
        Assert.AreEqual("UFABCD|protocollo@pec.comune.roma.it", Sqlite("Database.mdb", "SELECT CodiceDestinatario,PEC FROM FattureElettronichePA12IntestazioneSalvaDT"))
        Dim documento As New Xml.XmlDocument()
        documento.Load(xml)
        For Each atteso As String In {"<FormatoTrasmissione>FPA12</FormatoTrasmissione><CodiceDestinatario>UFABCD</CodiceDestinatario>", "<Denominazione>Comune di Roma</Denominazione>",
                                      "<Descrizione>Montatura Aurora</Descrizione>", "<Descrizione>Lenti progressive</Descrizione>", "<PrezzoTotale>300.00</PrezzoTotale>",
                                      "<ImponibileImporto>400.00</ImponibileImporto><Imposta>88.00</Imposta>"}
            StringAssert.Contains(atteso, documento.OuterXml)
        Next
        Assert.AreEqual(File.ReadAllText(xml), File.ReadAllText(Path.Combine(archivio, Date.Today.Year.ToString(), Date.Today.ToString("MM"), "IT01234567890_00001.xml")))
    End Sub

    ' The 1.2 e-invoices of issued invoices: in Fatture Elettroniche PA v1.2 the invoice issued to the
    ' Comune becomes a PA e-invoice, in Fatture Elettroniche PR v1.2 one issued to a private
    ' customer becomes a private one; the quick composer saves each and writes its XML.
    <Test>
    Public Sub FatturePA12EPR12FannoLeFattureElettronicheDelleFattureEmesse()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        FatturaEmessa()
        Dim oggi As Date = Date.Today
        Sqlite("Database.mdb", "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES (2," & oggi.Day & "," & oggi.Month & "," & oggi.Year & ",'Contanti','0','0','0','',' ',0,'NO');" &
               "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) SELECT max(ID),'','Rossi','Mario','Via Po','3','00198','Roma','','RSSMRA70A01H501U','Italia','RM','CN' FROM Fatture;" &
               "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) SELECT max(ID),'Occhiali da sole','PZ',1,80,0.22,0,'S01',80 FROM Fatture;")
        For Each nome As String In {"IT01234567890_00001.xml", "IT01234567890_00002.xml"}
            File.Delete(Path.Combine(Application.StartupPath, nome))
        Next
        Dim dialoghi As Timer = RispondiDialoghi(Nothing)
        Try
            For Each voce As String() In {New String() {"FattureElettronichePAToolStripMenuItem", "FatturePA12", "1"}, New String() {"FattureElettronichePRToolStripMenuItem", "FatturePR12", "2"}}
                Premi(principale, voce(0))
                Dim elenco As Form = Modulo(voce(1))
                Attendi(Function() elenco.Visible)
                Dim fatture As DataGridView = Casella(elenco, "DataGridView1")
                Assert.AreEqual(2, fatture.RowCount, voce(1))
                fatture.CurrentCell = fatture.Item(1, CInt(voce(2)) - 1)
                Clicca(elenco, "Button1") ' CREA FATTURA ELETTRONICA v1.2
                Clicca(Modulo("FatturePAFast"), "Button51") ' SALVA DOCUMENTO, the XML, a new document
            Next
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try

        Assert.AreEqual("1|Comune di Roma", Sqlite("Database.mdb", "SELECT FattureElettronichePA12.Numero,DenominazioneCC FROM FattureElettronichePA12 INNER JOIN FattureElettronichePA12IntestazioneSalvaCC ON FattureElettronichePA12.ID=IDFattura"))
        Assert.AreEqual("2|Rossi Mario|RSSMRA70A01H501U", Sqlite("Database.mdb", "SELECT FattureElettronichePR12.Numero,DenominazioneCC,CodiceFiscaleCC FROM FattureElettronichePR12 INNER JOIN FattureElettronichePR12IntestazioneSalvaCC ON FattureElettronichePR12.ID=IDFattura"))
        Dim pa As String = File.ReadAllText(Path.Combine(Application.StartupPath, "IT01234567890_00001.xml"))
        Dim pr As String = File.ReadAllText(Path.Combine(Application.StartupPath, "IT01234567890_00002.xml"))
        For Each atteso As String In {"FPA12", "<Denominazione>Comune di Roma</Denominazione>", "<Descrizione>Montatura Aurora</Descrizione>", "<Descrizione>Lenti progressive</Descrizione>", "<ImponibileImporto>400.00</ImponibileImporto>"}
            StringAssert.Contains(atteso, pa)
        Next
        For Each atteso As String In {"FPR12", "<CodiceDestinatario>0000000</CodiceDestinatario>", "<Denominazione>Rossi Mario</Denominazione>", "<Descrizione>Occhiali da sole</Descrizione>", "<ImponibileImporto>80.00</ImponibileImporto>"}
            StringAssert.Contains(atteso, pr)
        Next
    End Sub

    ' Invio, Ricezione e Conservazione: the APL System platform is the provider's host, and its
    ' activation stays as the start-up check leaves it (not active here); the form says so and
    ' lists the e-invoice files of the archive, those that go to the platform.
    <Test>
    Public Sub PiattaformaAPLSystemElencaLeFattureGenerate()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim archivio As String = Path.Combine(Application.StartupPath, "FattureElettroniche")
        If Directory.Exists(archivio) Then Directory.Delete(archivio, True)
        Directory.CreateDirectory(Path.Combine(archivio, "2026", "12"))
        File.WriteAllText(Path.Combine(archivio, "2026", "12", "IT01234567890_00001.xml"), "<FatturaElettronica/>")
        Dim righe As String()
        Try
            Premi(principale, "PiattaformaInvioricezioneAPLSystemToolStripMenuItem")
            Dim piattaforma As Form = Modulo("PiattaformaAPLSystem")
            Attendi(Function() piattaforma.Visible)
            Assert.AreEqual("Servizio non attivo: richiederne l'attivazione al fornitore del software.", Casella(piattaforma, "Label2").Text)
            righe = CType(Casella(piattaforma, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & "|" & r.Cells(1).Value & "|" & r.Cells(2).Value)).ToArray()
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual({"IT01234567890_00001.xml|2026|12"}, righe)
    End Sub

    ' The composer opened from its menu item behind the "Fatturazione Plus" check (the module
    ' bought: Principale.TextBox7 = "SI"), the issued invoice composed (and the sections the test
    ' adds) and saved (SALVA DOCUMENTO).
    Private Function ComponiESalva(ByVal principale As Form, ByVal nome As String, Optional ByVal sezioni As Action(Of Form) = Nothing) As Form
        Casella(principale, "TextBox7").Text = "SI"
        Premi(principale, "VecchieFtPAV11ToolStripMenuItem")
        Dim fpa As Form = Modulo(nome)
        Attendi(Function() fpa.Visible)
        Componi(fpa)
        If sezioni IsNot Nothing Then sezioni(fpa)
        Clicca(fpa, "Button51")
        Return fpa
    End Function

    ' Beside the invoice's data, the optional sections the user ticks: the cassa previdenziale,
    ' whose fields are off until its tick, a line's management data and the payment.
    Private Sub Sezioni(ByVal fpa As Form)
        Assert.IsFalse(CType(Casella(fpa, "Button14"), Button).Enabled, "cassa before its tick")
        CType(Casella(fpa, "CheckBox10"), CheckBox).Checked = True
        Dim cassa As ComboBox = Casella(fpa, "ComboBox16")
        cassa.SelectedIndex = cassa.FindString("TC22")
        Casella(fpa, "TextBox82").Text = "4.00"
        Casella(fpa, "TextBox83").Text = "16.00"
        Casella(fpa, "TextBox81").Text = "400.00"
        Casella(fpa, "TextBox84").Text = "22.00"
        Clicca(fpa, "Button14")
        ' A management datum of the first line, its number given as the user types it.
        CType(Casella(fpa, "CheckBox23"), CheckBox).Checked = True
        Casella(fpa, "ComboBox23").Text = "LOTTO"
        Lascia(fpa, "TextBox169", "7")
        Clicca(fpa, "Button11")
        ' The payment, completo by bank transfer: the method picked gives its code.
        CType(Casella(fpa, "CheckBox27"), CheckBox).Checked = True
        Dim condizioni As ComboBox = Casella(fpa, "ComboBox30")
        condizioni.SelectedIndex = condizioni.FindString("TP02")
        Assert.AreEqual("Pagamento completo", Casella(fpa, "TextBox93").Text)
        Dim modalita As ComboBox = Casella(fpa, "ComboBox31")
        modalita.SelectedIndex = modalita.FindString("MP05")
        Casella(fpa, "TextBox190").Text = "507.52"
        Clicca(fpa, "Button21")
    End Sub

    ' The issued invoice composed as an e-invoice, as a user copies it into FatturePA: document 1
    ' of this year with one invoice, the transmission and seller data, the customer picked from
    ' the Anagrafica, the general data and the two rows with their VAT summary.
    Private Sub Componi(ByVal fpa As Form)
        ' Document 1 of this year, one invoice (Singola Fattura).
        Casella(fpa, "TextBox57").Text = "1"
        Casella(fpa, "TextBox147").Text = Date.Today.Year.ToString()
        ' Transmission: the shop's VAT number, the sending number and the office's code; the
        ' seller (the shop's data, loaded at the start) gets its tax regime and country.
        Casella(fpa, "ComboBox1").Text = "IT"
        Casella(fpa, "TextBox3").Text = "01234567890"
        Casella(fpa, "TextBox4").Text = "00001"
        Casella(fpa, "TextBox6").Text = "UFABCD"
        CType(Casella(fpa, "ComboBox61"), ComboBox).SelectedIndex = 0
        Casella(fpa, "ComboBox3").Text = "IT"
        ' The customer of the issued invoice, picked from the Anagrafica.
        Dim clienti As ComboBox = Casella(fpa, "ComboBox68")
        clienti.SelectedIndex = clienti.FindString("Comune di Roma")
        Casella(fpa, "ComboBox7").Text = "IT"
        Casella(fpa, "ComboBox8").Text = "IT"
        ' General data: an invoice in euro of the issued invoice's date.
        Casella(fpa, "ComboBox11").Text = "TD01"
        Casella(fpa, "ComboBox12").Text = "EUR"
        Casella(fpa, "TextBox74").Text = Date.Today.ToString("yyyy-MM-dd")
        Clicca(fpa, "Button15")
        ' The two rows of the issued invoice, each with its VAT summary.
        For Each riga As String() In {New String() {"Montatura Aurora", "1.00", "100"}, New String() {"Lenti progressive", "2.00", "150"}}
            Casella(fpa, "TextBox156").Text = riga(0)
            Casella(fpa, "TextBox157").Text = riga(1)
            Casella(fpa, "TextBox158").Text = "PZ"
            ' The price, and with it the line's total and its summary's taxable amount.
            Lascia(fpa, "TextBox162", riga(2))
            Casella(fpa, "TextBox166").Text = "22.00"
            Casella(fpa, "TextBox179").Text = "22.00"
            Casella(fpa, "ComboBox29").Text = "I"
            Clicca(fpa, "Button12")
        Next
    End Sub

    ' The signed e-invoice as the signing program leaves it, in a folder of its own.
    Private Function FileFirmato() As String
        Dim firmato As String = Path.Combine(Application.StartupPath, "Firmate", "IT01234567890_00001.xml.p7m")
        Directory.CreateDirectory(Path.GetDirectoryName(firmato))
        File.WriteAllText(firmato, "<FatturaElettronica/>")
        Return firmato
    End Function

    ' The SMTP stand-in on 127.0.0.1:2526, keeping each mail it gets in cartella (emptied first).
    Private Function AvviaSmtp(ByVal cartella As String) As Process
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Dim smtp As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Application.StartupPath, "Smtp.exe") & """ 2526 """ & cartella & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        smtp.StandardOutput.ReadLine() ' listening
        Return smtp
    End Function

    ' The PEC account and server given in the list's tab and saved, then the send of the signed
    ' e-invoice selected (invoice 1 of the document, number 2), confirmed.
    Private Sub InviaPEC(ByVal fpa As Form, ByVal messaggi As List(Of String))
        Casella(fpa, "TextBox342").Text = "ottica.aurora@pec.example"
        Casella(fpa, "TextBox343").Text = "segreta"
        Clicca(fpa, "Button69")
        Casella(fpa, "TextBox347").Text = "127.0.0.1"
        Casella(fpa, "TextBox348").Text = "2526"
        Clicca(fpa, "Button73")
        messaggi.Clear()
        Clicca(fpa, "Button53")
        Assert.AreEqual({"Spedire la Fattura ID:1 N°2 Data:" & Date.Today.ToString("d/M/yyyy") & " All'indirizzo di PEC sdi01@pec.fatturapa.it ?", "PEC Inviata Correttamente."}, messaggi.ToArray())
    End Sub

    ' The shop's data, a customer, and invoice 1 issued to it with two rows, as InsFattura writes them.
    Private Sub FatturaEmessa()
        Dim oggi As Date = Date.Today
        Sqlite("Database.mdb", "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo,Telefono,Provincia,Comune,REAUfficio,REANumero,REAStatoLiquidazione,ProgressivoInvio) VALUES (0,'Ottica Aurora Srl','Via Roma','10','00100','Roma (RM)','Italia','01234567890','01234567890','','','0612345','RM','Roma','','','LS','');" &
               "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale,Piva,ResVia,ResN,ResCap,ResCitta,ResProvincia,ResStato,DomVia,DomN,DomCap,DomCitta,DomProvincia,DomStato,Fax1,Mail1) VALUES ('Comune di Roma','','','','02438750586','Via del Campidoglio','1','00186','Roma','RM','Italia','Via del Campidoglio','1','00186','Roma','RM','Italia','UFABCD','protocollo@pec.comune.roma.it');" &
               "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale,ResVia,ResN,ResCap,ResCitta,ResProvincia,ResStato) VALUES ('','Rossi','Mario','RSSMRA70A01H501U','Via Po','3','00198','Roma','RM','Italia');" &
               "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES (1," & oggi.Day & "," & oggi.Month & "," & oggi.Year & ",'Contanti','0','0','0','',' ',0,'NO');" &
               "INSERT INTO IntestazioneFattura (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF) SELECT max(ID),'Ottica Aurora Srl','Via Roma','10','00100','Roma (RM)','Italia','01234567890','01234567890' FROM Fatture;" &
               "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) SELECT max(ID),'Comune di Roma','','','Via del Campidoglio','1','00186','Roma','02438750586','','Italia','RM','R' FROM Fatture;" &
               "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) SELECT max(ID),'Montatura Aurora','PZ',1,100,0.22,0,'M01',100 FROM Fatture;" &
               "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) SELECT max(ID),'Lenti progressive','PZ',2,150,0.22,0,'L01',150 FROM Fatture;")
    End Sub

    ' The same on MariaDB (the remote database of the MySQL mode), as zInsFattura writes them.
    Private Sub FatturaEmessaSuMariaDB()
        Dim oggi As Date = Date.Today
        Using cn As New MySql.Data.MySqlClient.MySqlConnection("Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;CharSet=utf8mb4;")
            cn.Open()
            For Each sql As String In {"INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo,Telefono,Provincia,Comune,REAUfficio,REANumero,REAStatoLiquidazione,ProgressivoInvio) VALUES (0,'Ottica Aurora Srl','Via Roma','10','00100','Roma (RM)','Italia','01234567890','01234567890','','','0612345','RM','Roma','','','LS','')",
                                       "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale,Piva,ResVia,ResN,ResCap,ResCitta,ResProvincia,ResStato) VALUES ('Comune di Roma','','','','02438750586','Via del Campidoglio','1','00186','Roma','RM','Italia')",
                                       "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES (1," & oggi.Day & "," & oggi.Month & "," & oggi.Year & ",'Contanti','0','0','0','',' ',0,'NO')",
                                       "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) SELECT max(ID),'Comune di Roma','','','Via del Campidoglio','1','00186','Roma','02438750586','','Italia','RM','R' FROM Fatture",
                                       "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) SELECT max(ID),'Montatura Aurora','PZ',1,100,0.22,0,'M01',100 FROM Fatture",
                                       "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) SELECT max(ID),'Lenti progressive','PZ',2,150,0.22,0,'L01',150 FROM Fatture"}
                Call New MySql.Data.MySqlClient.MySqlCommand(sql, cn).ExecuteNonQuery()
            Next
        End Using
    End Sub

    ' The first row of a query on MariaDB, its values joined with "|".
    Private Function SuMariaDB(ByVal sql As String) As String
        Using cn As New MySql.Data.MySqlClient.MySqlConnection("Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;CharSet=utf8mb4;")
            cn.Open()
            Using rd As MySql.Data.MySqlClient.MySqlDataReader = New MySql.Data.MySqlClient.MySqlCommand(sql, cn).ExecuteReader()
                rd.Read()
                Return String.Join("|", Enumerable.Range(0, rd.FieldCount).Select(Function(i) rd(i).ToString()))
            End Using
        End Using
    End Function

    ' The box filled and left for the next one, as its user leaves it.
    Private Sub Lascia(ByVal form As Form, ByVal nome As String, ByVal testo As String)
        Dim box As Control = Casella(form, nome)
        box.Text = testo
        Solleva(box, "OnLeave")
    End Sub

    ' A row of the grid clicked, as its user clicks it.
    Private Sub Seleziona(ByVal form As Form, ByVal nome As String, ByVal riga As Integer)
        Dim griglia As DataGridView = Casella(form, nome)
        griglia.CurrentCell = griglia.Item(1, riga)
        Solleva(griglia, "OnCellClick", New DataGridViewCellEventArgs(1, riga))
    End Sub

End Class
