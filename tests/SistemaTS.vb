' Drives the Sistema TS screens end to end, one screen per test. A test logs in with Accedi, may
' start the RispondiDialoghi timer to answer the program's dialogs, and works the form's controls.
' Where a button would stop at the internet or demo check, the test uses Esegui to call, by
' reflection, the private methods the button runs past that check. Sendings go to a local Sistema
' TS process that AvviaServizio starts after PreparaServizio has emptied its archive. Tessera is
' state shared between the timer and the tests: RispondiDialoghi resets it, and a test may change
' it before pressing a swipe button. Database.mdb, the service's archive and the exported files
' are checked once Esci has closed the program.
Imports System.IO
Imports System.Reflection
Imports NUnit.Framework

' The Sistema TS screens (Contabilità > Sistema TS), opened from their menu items by the logged-in
' administrator. The sendings go to the Sistema TS stand-in (stubs/SistemaTS) on https://localhost:8730,
' where the program's endpoint settings point. The program's internet check (the maker's site) and
' the demo check stand before each sending: the tests begin behind them, calling what the button
' calls once they pass.
<TestFixture>
Public Class SistemaTS

    ' The owner's Sistema TS data, as Dati Attività STS saves them.
    Private Const Proprietario As String = "INSERT INTO SistemaTSdati (CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode) VALUES ('VRDGPP70C15F205N','01234567890','120','201','654321','UTENTE1','Parola1','1234567890')"

    ''' <summary>
    ''' Fills the eight fields of Dati Attività STS, presses SALVA DATI, ticks an option and presses
    ''' SALVA OPZIONI. It then checks the two confirmations and, after closing, the stored row and
    ''' flags.
    ''' </summary>
    <Test>
    Public Sub DatiAttivitaSTSSalvaCredenzialiEOpzioni()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "DatiPropietarioToolStripMenuItem")
            Dim dati As Form = Modulo("SistemaTSdati")
            ' The values go to TextBox1 through TextBox8 by index, so their order must match the
            ' column order of the SELECT checked at the end.
            Dim valori As String() = {"RSSMRA80A01H501U", "01234567890", "120", "201", "654321", "UTENTE1", "Parola1", "1234567890"}
            For i As Integer = 0 To valori.Length - 1
                Casella(dati, "TextBox" & (i + 1)).Text = valori(i)
            Next
            CType(Casella(dati, "Button1"), Button).PerformClick() ' SALVA DATI
            ' The box is ticked after SALVA DATI and before SALVA OPZIONI, so OptAA is stored as
            ' 1. OptAD also reads 1 at the end, although this test never touches it.
            CType(Casella(dati, "CheckBox12"), CheckBox).Checked = True ' AA (Altre Spese)
            CType(Casella(dati, "Button2"), Button).PerformClick() ' SALVA OPZIONI
            ' Both saves report through message boxes. Waiting for two keeps the order check from
            ' running before the second one arrives.
            Attendi(Function() messaggi.Count >= 2)
            Assert.AreEqual({"Dati salvati.", "Opzioni Salvate."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        ' Read once the program has closed, straight from the file rather than from the form.
        Assert.AreEqual("RSSMRA80A01H501U|01234567890|120|201|654321|UTENTE1|Parola1|1234567890",
                        Sqlite("Database.mdb", "SELECT CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode FROM SistemaTSdati"))
        ' Both option flags are stored as 1.
        Assert.AreEqual("1|1", Sqlite("Database.mdb", "SELECT OptAD,OptAA FROM SistemaTSOpzioni"))
    End Sub

    ''' <summary>
    ''' Builds a receipt of three lines in Inoltro Scontrino STS, edits the second line and deletes
    ''' the third. It then sends the receipt behind the internet check and fetches its PDF receipt.
    ''' Finally it checks the outcome, operation and sale rows, the file the service archived and
    ''' the PDF the program saved.
    ''' </summary>
    <Test>
    Public Sub InoltroScontrinoSTSInviaERiceveLaRicevutaPdf()
        ' The service is started before logging in, so it is already listening when the sending
        ' happens. Kill in Finally ends it even when an assertion fails.
        Dim servizio As Process = AvviaServizio()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        ' This timer types Tessera into the card prompt that ApriInoltro's swipe button raises, so
        ' it has to be running before ApriInoltro is called.
        Dim tessera As Timer = RispondiDialoghi()
        Dim protocollo As String
        Try
            Sqlite("Database.mdb", Proprietario)
            ' Receipt number 15 on register 2, with the default Tessera swiped.
            Dim rapido As Form = ApriInoltro(principale, "15")
            Dim righe As DataGridView = Casella(rapido, "DataGridView2")
            ' Three lines: 1 × 120.50, 3 × 15.00 and 1 × 8.00.
            Riga(rapido, "Occhiali da vista", 1, 120.5D)
            Riga(rapido, "Lenti a contatto", 3, 15D)
            Riga(rapido, "Liquido", 1, 8D)
            ' The second line modified (2 pairs of lenses), the third deleted.
            Seleziona(rapido, righe, 1)
            ' NumericUpDown1 is the quantity box that Riga also fills. Setting it while the second
            ' row is selected and pressing MODIFICA changes that row's quantity from 3 to 2.
            CType(Casella(rapido, "NumericUpDown1"), NumericUpDown).Value = 2
            CType(Casella(rapido, "Button2"), Button).PerformClick() ' MODIFICA
            ' Row index 2 is the Liquido line. After ELIMINA two rows remain, and only those two
            ' reach the saved sale.
            Seleziona(rapido, righe, 2)
            CType(Casella(rapido, "Button3"), Button).PerformClick() ' ELIMINA
            Assert.AreEqual(2, righe.RowCount)
            ' TextBox8 shows the XML built for the receipt, where the number typed in TextBox23
            ' appears as numDocumento.
            StringAssert.Contains("<numDocumento>15</numDocumento>", Casella(rapido, "TextBox8").Text)

            ' INVIA: the internet check refuses here; what the button does behind it.
            CType(Casella(rapido, "Button5"), Button).PerformClick()
            ' Last() is used because earlier steps may have left messages in the list. The list is
            ' cleared right after, so Invia's first message sits at index 0.
            Assert.AreEqual("Impossibile procedere. Nessun Collegamento Internet!", messaggi.Last())
            messaggi.Clear()
            ' Invia does the sending and saving the button would do. The protocol it returns names
            ' both the service's archive folder and the PDF checked below.
            protocollo = Invia(rapido, messaggi)
            StringAssert.StartsWith("ESITO:000 Invio accolto", messaggi(0))
            ' RICHIEDI RICEVUTA PDF, behind the same check.
            Esegui(rapido, "RichiediDPF")
        Finally
            ' The timers and the program are stopped before the service is killed, all in Finally,
            ' so a failed assertion still leaves nothing running.
            tessera.Stop()
            Esci(principale)
            servizio.Kill()
        End Try
        ' One outcome row, holding the description and code 000 that the service returned.
        Assert.AreEqual("Invio Dati Accolto|000", Sqlite("Database.mdb", "SELECT Descrizione,CodiceEsito FROM SistemaTSEsito"))
        ' IDEsito 1 links the operation to that single outcome row. The fiscal code is the default
        ' Tessera that was swiped.
        Assert.AreEqual("I|RSSMRA80A01H501U|Scontrino|1", Sqlite("Database.mdb", "SELECT TipoDiOperazione,CodiceFiscale,TipoDocumento,IDEsito FROM SistemaTSGestione"))
        ' Only two sale rows exist, because the deleted line never reaches StoricoListaVendite.
        ' The second row shows the edited quantity 2 at 15.0 each, and both rows carry receipt 15,
        ' register 2 and type AD as ApriInoltro and Riga set them.
        Assert.AreEqual("Occhiali da vista|1|120.5|AD|15|2" & vbLf & "Lenti a contatto|2|15.0|AD|15|2",
                        Sqlite("Database.mdb", "SELECT trim(Descrizione),Qta,PrezzoUnitario,TipoSpesa,NumScontrino,NumeroCassa FROM StoricoListaVendite ORDER BY ID"))
        ' The stand-in received the file (three expense lines, one for each unit) and made the receipt from it.
        Dim archivio As String = Path.Combine(Application.StartupPath, "SistemaTSServizio", "archivio", protocollo)
        ' invio.txt in the protocol's archive folder records what the service received;
        ' documenti=1 means the receipt went as one document.
        StringAssert.Contains("documenti=1", File.ReadAllText(Path.Combine(archivio, "invio.txt")))
        ' The PDF receipt lands in the SistemaTS folder under the program's folder, named Ric_
        ' followed by the protocol.
        Dim pdf As String = Path.Combine(Application.StartupPath, "SistemaTS", "Ric_" & protocollo & ".pdf")
        ' The file is read as text, so the test relies on the protocol appearing uncompressed in
        ' it.
        StringAssert.Contains("Protocollo: " & protocollo, File.ReadAllText(pdf))
    End Sub

    ' A refund (RIMBORSO) of receipt 15, which stands on fiscal receipt 5, one line of 20.00, saved as
    ' the delegate's export saves it once past the demo check: the refund row names fiscal receipt 5.
    <Test>
    Public Sub InoltroRimborsoDiUnoScontrinoSuRicevutaFiscale()
        ' Only PreparaServizio runs here and no service is started, because this test sends
        ' nothing. PreparaServizio still places SanitelCF.cer in the program's folder.
        PreparaServizio()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim tessera As Timer = RispondiDialoghi()
        Try
            Sqlite("Database.mdb", Proprietario)
            ' The assertion at the end expects IDDocRimborso 5 for the refunded receipt 15, and
            ' only this Table01 row pairs 5 with 15.
            Sqlite("Database.mdb", "INSERT INTO Table01 (CampoA7,CampoA8) VALUES ('5','15')")
            ' Receipt 16 is the refund's own number.
            Dim rapido As Form = ApriInoltro(principale, "16")
            CType(Casella(rapido, "RadioButton4"), RadioButton).Checked = True ' RIMBORSO
            ' TextBox9 and TextBox11 name the refunded receipt's register (2) and number (15).
            ' They come back as NumCassaRimborso and NumDocRimborso.
            Casella(rapido, "TextBox9").Text = "2"
            Casella(rapido, "TextBox11").Text = "15"
            Riga(rapido, "Occhiali da vista", 1, 20D)
            CType(Casella(rapido, "Button10"), Button).PerformClick() ' ESPORTA FILE XML PER DELEGATO
            Assert.AreEqual("Nella Versione DEMO non è consentito Procedere all'esportazione.", messaggi.Last())
            ' SalvaOperazione is given 99 as the outcome ID, as though a sending had produced one.
            ' Only the operation's type and the refund row are checked afterwards.
            Esegui(rapido, "SalvaOperazione", 99)
        Finally
            tessera.Stop()
            Esci(principale)
        End Try
        ' The operation is stored as R while its document type stays Scontrino.
        Assert.AreEqual("R|Scontrino", Sqlite("Database.mdb", "SELECT TipoDiOperazione,TipoDocumento FROM SistemaTSGestione"))
        ' 5 and RicevutaFiscale come from the Table01 lookup; 2 and 15 come from the two boxes.
        Assert.AreEqual("5|RicevutaFiscale|2|15", Sqlite("Database.mdb", "SELECT IDDocRimborso,TipoDocRimborso,NumCassaRimborso,NumDocRimborso FROM SistemaTSRimborso"))
    End Sub

    ''' <summary>
    ''' Sends two receipts from Inoltro Scontrino STS and writes a third, unsent sale straight into
    ''' the database. In Gestione Trasmissione Dati it then checks the list, gives the third sale a
    ''' card and exports it to XLS, fetches the first receipt's PDF and downloads all PDFs. Finally
    ''' it checks the database, the XLS and the PDF files.
    ''' </summary>
    <Test>
    Public Sub GestioneTrasmissioneDatiElencaCorreggeEsportaERitiraIPdf()
        Dim servizio As Process = AvviaServizio()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim dialoghi As Timer = RispondiDialoghi()
        ' Emptied first, so the single XLS and the Esito PDFs found later all come from this run.
        Dim cartella As String = CartellaVuota()
        Dim protocolli As New List(Of String)
        Dim elenco As DataGridView
        Try
            Sqlite("Database.mdb", Proprietario)
            ' Two receipts sent from Inoltro Scontrino STS; a third sale, with no card, never sent.
            Dim rapido As Form = ApriInoltro(principale, "15")
            CType(Casella(rapido, "Button7"), Button).PerformClick() ' Imposta Cassa: 2
            Riga(rapido, "Occhiali da vista", 1, 120.5D)
            ' Invia returns the protocols in sending order, so protocolli(0) belongs to receipt
            ' 15.
            protocolli.Add(Invia(rapido, messaggi))
            ' The card is swiped again for the second receipt, because Invia's Resetstart has
            ' reset the form.
            CType(Casella(rapido, "Button6"), Button).PerformClick()
            ' The second receipt is number 16, typed after the swipe.
            Casella(rapido, "TextBox23").Text = "16"
            Riga(rapido, "Lenti a contatto", 2, 15D)
            protocolli.Add(Invia(rapido, messaggi))
            rapido.Close()
            ' Written with an empty TesseraSanitaria and today's date, so the list shows it with
            ' state Nessuna. IDLista 3 is the row that the final check reads.
            Sqlite("Database.mdb", "INSERT INTO StoricoListaVendite (IDLista,IDMerce,Descrizione,Qta,PrezzoUnitario,CodiceInterno,CH,IVA,DataLista,ModPag,NumScontrino,IDCliente,TesseraSanitaria,TipoSpesa,NumeroCassa) VALUES (3,0,'Montatura',1,80,'00000','S','0',date('now','localtime'),'Contanti','17',0,'','AD','2')")

            Premi(principale, "InvioDatiToolStripMenuItem")
            Dim gestione As Form = Modulo("SistemaTSGestione")
            Attendi(Function() gestione.Visible)
            elenco = Casella(gestione, "DataGridView1")
            Assert.AreEqual(3, elenco.RowCount)
            ' Column 7 holds the sending state: Invio for the two sent receipts and Nessuna for
            ' the third sale.
            Assert.AreEqual({"Invio", "Invio", "Nessuna"}, elenco.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(7).Value).ToArray())

            ' The third sale: its health card given (swiped, then SALVA TESSERA answered Yes), then exported.
            Seleziona(gestione, elenco, 2)
            ' Clicking row 2 loads its receipt number, 17, into TextBox23.
            Assert.AreEqual("17", Casella(gestione, "TextBox23").Text)
            ' A card other than the default is set before the swipe button, so the timer types
            ' this one into the prompt.
            Tessera = "BNCLRA85M41F205C"
            CType(Casella(gestione, "Button6"), Button).PerformClick()
            CType(Casella(gestione, "Button2"), Button).PerformClick()
            ' After saving, column 2 of that row shows the new card.
            Assert.AreEqual("BNCLRA85M41F205C", elenco.Rows(2).Cells(2).Value)
            ' The folder is set on the form's own dialog before the export; the timer then
            ' confirms that dialog.
            CType(Casella(gestione, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = cartella
            CType(Casella(gestione, "Button18"), Button).PerformClick() ' ESPORTA SCONTRINI XLS

            ' The first receipt: its outcome shown, its PDF receipt fetched (behind the internet check).
            Seleziona(gestione, elenco, 0)
            ' TextBox28 shows the selected row's protocol, which must equal the one Invia returned
            ' for it.
            Assert.AreEqual(protocolli(0), Casella(gestione, "TextBox28").Text)
            ' Fetches the first receipt's PDF; that PDF is checked after closing.
            Esegui(gestione, "RichiediDPF")
            ' SCARICA TUTTI I PDF: one for each protocol of the list.
            CType(Casella(gestione, "FolderBrowserDialog2"), FolderBrowserDialog).SelectedPath = cartella
            CType(Casella(gestione, "Button67"), Button).PerformClick()
            ' Two PDFs are ready and none is missing: one per protocol of the two sent receipts,
            ' since the third sale was never sent. On failure the joined messages are shown.
            Assert.AreEqual("Operazione completata! PDF pronti:2 - NON pronti:0", messaggi.Last(), String.Join(" / ", messaggi))
        Finally
            dialoghi.Stop()
            Esci(principale)
            servizio.Kill()
        End Try
        ' The card saved from the form has reached the database row with IDLista 3.
        Assert.AreEqual("BNCLRA85M41F205C", Sqlite("Database.mdb", "SELECT TesseraSanitaria FROM StoricoListaVendite WHERE IDLista=3"))
        Dim xls As String() = Directory.GetFiles(cartella, "FileXLS_*.xls")
        ' Exactly one XLS is expected, because the folder was emptied at the start.
        Assert.AreEqual(1, xls.Length)
        ' The header, then one line for receipt 17 with a leading space: today's date, 80,00 (1 ×
        ' 80 with a comma), device 2 and the new card.
        Assert.AreEqual({"NumeroScontrino" & vbTab & "DataScontrino" & vbTab & "Importo" & vbTab & "Dispositivo" & vbTab & "CodiceFiscale",
                         " 17" & vbTab & Date.Today.ToString("dd/MM/yyyy") & vbTab & "80,00" & vbTab & "2" & vbTab & "BNCLRA85M41F205C"}, File.ReadAllLines(xls(0)))
        ' RichiediDPF saves its PDF in the program's SistemaTS folder, not in the chosen folder.
        StringAssert.Contains("Protocollo: " & protocolli(0), File.ReadAllText(Path.Combine(Application.StartupPath, "SistemaTS", "Ric_" & protocolli(0) & ".pdf")))
        ' SCARICA TUTTI I PDF wrote one Esito_ file per protocol into the chosen folder.
        For Each p As String In protocolli
            StringAssert.Contains("Protocollo: " & p, File.ReadAllText(Path.Combine(cartella, "Esito_" & p & ".pdf")))
        Next
    End Sub

    ''' <summary>
    ''' Loads a receipt XML into Invio da XML, after a file the schema refuses. It sends the valid
    ''' file behind the demo check, then finds the operation under Gestione Operazioni da File XML
    ''' and requests its CSV. Finally it checks the saved operation and the PDF receipt.
    ''' </summary>
    <Test>
    Public Sub InvioDaXMLMostraLoScontrinoInviaEGestisceLOperazione()
        Dim servizio As Process = AvviaServizio()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim dialoghi As Timer = RispondiDialoghi()
        Dim cartella As String = CartellaVuota()
        ' The file another program writes for the delegate: the fiscal codes encrypted with SanitelCF.cer.
        Dim fileXml As String = Path.Combine(cartella, "scontrino21.xml")
        ' A receipt numbered 21 on device 2 with two expense lines, 45.50 and 30.00. Both fiscal
        ' codes are encrypted by Cifra, as the program expects them.
        File.WriteAllText(fileXml, "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf & "<precompilata>" & vbCrLf &
            "<proprietario>" & vbCrLf & "<codiceRegione>120</codiceRegione>" & vbCrLf & "<codiceAsl>201</codiceAsl>" & vbCrLf & "<codiceSSA>654321</codiceSSA>" & vbCrLf &
            "<cfProprietario>" & Cifra("VRDGPP70C15F205N") & "</cfProprietario>" & vbCrLf & "</proprietario>" & vbCrLf &
            "<documentoSpesa>" & vbCrLf & "<idSpesa>" & vbCrLf & "<pIva>01234567890</pIva>" & vbCrLf & "<dataEmissione>2026-03-05</dataEmissione>" & vbCrLf &
            "<numDocumentoFiscale>" & vbCrLf & "<dispositivo>2</dispositivo>" & vbCrLf & "<numDocumento>21</numDocumento>" & vbCrLf & "</numDocumentoFiscale>" & vbCrLf & "</idSpesa>" & vbCrLf &
            "<dataPagamento>2026-03-05</dataPagamento>" & vbCrLf & "<flagOperazione>I</flagOperazione>" & vbCrLf & "<cfCittadino>" & Cifra("RSSMRA80A01H501U") & "</cfCittadino>" & vbCrLf &
            "<voceSpesa>" & vbCrLf & "<tipoSpesa>AD</tipoSpesa>" & vbCrLf & "<importo>45.50</importo>" & vbCrLf & "</voceSpesa>" & vbCrLf &
            "<voceSpesa>" & vbCrLf & "<tipoSpesa>AD</tipoSpesa>" & vbCrLf & "<importo>30.00</importo>" & vbCrLf & "</voceSpesa>" & vbCrLf & "</documentoSpesa>" & vbCrLf & "</precompilata>")
        ' The same file without flagOperazione, which the schema refuses.
        Dim rotto As String = Path.Combine(cartella, "rotto.xml")
        ' ReadAllText after WriteAllText copies the valid file's text exactly, minus the flag.
        File.WriteAllText(rotto, File.ReadAllText(fileXml).Replace("<flagOperazione>I</flagOperazione>", ""))
        Dim protocollo As String
        Try
            Sqlite("Database.mdb", Proprietario)
            ' The shop's company data, which the receipt shows in its header.
            Sqlite("Database.mdb", "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva) VALUES (1,'Ottica Rossi','Via Roma','1','00100','Roma','Italia','01234567890')")
            Premi(principale, "InvioDaXMLToolStripMenuItem")
            Dim xml As Form = Modulo("SistemaTSXML")
            Attendi(Function() xml.Visible)
            Dim sfoglia As OpenFileDialog = Casella(xml, "OpenFileDialog2")
            sfoglia.FileName = rotto
            CType(Casella(xml, "Button19"), Button).PerformClick() ' Sfoglia...: a file the schema refuses
            Assert.AreEqual("File XML non valido!", messaggi.Last())
            ' TextBox45 stays empty after the refused file.
            Assert.AreEqual("", Casella(xml, "TextBox45").Text)
            sfoglia.FileName = fileXml
            CType(Casella(xml, "Button19"), Button).PerformClick()
            ' The total in the preview is 45.50 + 30.00 = 75,50, written with a comma.
            StringAssert.Contains("Totale                            €  75,50", Casella(xml, "TextBox47").Text)
            StringAssert.Contains("Scontrino n° 21", Casella(xml, "TextBox47").Text)
            ' All four boxes are ticked once the valid file has loaded.
            Assert.IsTrue({"CheckBox2", "CheckBox3", "CheckBox8", "CheckBox10"}.All(Function(c) CType(Casella(xml, c), CheckBox).Checked))
            ' INVIA FILE XML: the demo check refuses here; what the button does behind it.
            messaggi.Clear()
            CType(Casella(xml, "Button20"), Button).PerformClick()
            ' After Clear, exactly one message is expected: the demo refusal. The outcome of the
            ' sending that follows becomes message index 1.
            Assert.AreEqual("Nella Versione DEMO non è consentito Procedere all'invio.", messaggi.Single())
            ' RichiediDPFXML gets TextBox45's text and returns the protocol used in the grid and
            ' file checks below.
            protocollo = Esegui(xml, "RichiediDPFXML", Casella(xml, "TextBox45").Text)
            ' Index 1, because the demo refusal sits at index 0.
            StringAssert.StartsWith("ESITO:000 Invio accolto", messaggi(1))

            ' Gestione Operazioni da File XML: CERCA (all years), the operation chosen, its CSV.
            CType(Casella(xml, "TabControl3"), TabControl).SelectedTab = Casella(xml, "TabPage10")
            CType(Casella(xml, "RadioButton19"), RadioButton).Checked = True
            ' CERCA with all years must find the single operation just sent.
            CType(Casella(xml, "Button28"), Button).PerformClick()
            Dim operazioni As DataGridView = Casella(xml, "DataGridView4")
            Assert.AreEqual(1, operazioni.RowCount)
            ' Cells 2, 3 and 5 of the one row hold the protocol, Primo Invio and Invio accolto.
            Assert.AreEqual({protocollo, "Primo Invio", "Invio accolto"}, {operazioni.Rows(0).Cells(2).Value, operazioni.Rows(0).Cells(3).Value, operazioni.Rows(0).Cells(5).Value})
            Seleziona(xml, operazioni, 0)
            ' Clicking the row shows its XML in TextBox49, with document number 21.
            StringAssert.Contains("<numDocumento>21</numDocumento>", Casella(xml, "TextBox49").Text)
            CType(Casella(xml, "Button33"), Button).PerformClick() ' Richiedi CSV
            ' TextBox60 shows the result of the CSV request for the accepted sending.
            Assert.AreEqual("Nessun Errore", Casella(xml, "TextBox60").Text)
        Finally
            dialoghi.Stop()
            Esci(principale)
            servizio.Kill()
        End Try
        ' Joins each operation to its outcome through IDEsito. The attached file is the valid
        ' file's path, not the refused one.
        Assert.AreEqual("I|File XML|" & fileXml, Sqlite("Database.mdb", "SELECT G.TipoDiOperazione,G.TipoDocumento,E.FileAllegato FROM SistemaTSGestione G JOIN SistemaTSEsito E ON E.ID=G.IDEsito"))
        ' The service's receipt for this protocol counts one accepted document.
        StringAssert.Contains("Documenti accolti: 1", File.ReadAllText(Path.Combine(Application.StartupPath, "SistemaTS", "Ric_" & protocollo & ".pdf")))
    End Sub

    ' The folder the tests choose in the program's folder dialogs, made empty.
    Private Function CartellaVuota() As String
        ' Always the same path under the program's folder, shared by the tests that export.
        Dim cartella As String = Path.Combine(Application.StartupPath, "SistemaTSEsportati")
        ' The recursive delete removes whatever an earlier test exported.
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Directory.CreateDirectory(cartella)
        Return cartella
    End Function

    ' A code encrypted as the program encrypts it for the Sistema TS (SanitelCF.cer, RSA PKCS#1 v1.5, base64).
    Private Function Cifra(ByVal testo As String) As String
        ' The public key of the SanitelCF.cer that PreparaServizio copied into the program's
        ' folder.
        Dim chiave As Security.Cryptography.RSACryptoServiceProvider = New Security.Cryptography.X509Certificates.X509Certificate2(Path.Combine(Application.StartupPath, "SanitelCF.cer")).PublicKey.Key
        ' False selects PKCS#1 v1.5 padding, which is random, so the encrypted text differs on
        ' each run and the test never compares it directly.
        Return Convert.ToBase64String(chiave.Encrypt(Text.Encoding.ASCII.GetBytes(testo), False))
    End Function

    ''' <summary>
    ''' Tries to import a malformed RCH journal, then imports a Nettuna 700 CSV and a valid RCH
    ''' Touch Me journal into Invio da Registratore di Cassa. It corrects one receipt's device and
    ''' sends the list behind the demo check. It then fetches and downloads the PDFs and exports the
    ''' list, and finally checks the stored rows, the service archive and the files.
    ''' </summary>
    <Test>
    Public Sub InvioDaRegistratoreDiCassaImportaDueFormatiInviaERitiraIPdf()
        Dim servizio As Process = AvviaServizio()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim dialoghi As Timer = RispondiDialoghi()
        Dim cartella As String = CartellaVuota()
        ' Yesterday's date in dd/MM/yyyy, carried by both imported files.
        Dim ieri As String = Date.Today.AddDays(-1).ToString("dd/MM/yyyy")
        ' The journal of an RCH Touch Me as the register exports it: two receipts with a fiscal
        ' code, one without (left out).
        Dim rch As String = Path.Combine(cartella, "rch.txt")
        ' One RCH receipt: the amount is repeated on the OCCHIALI, SUB-TOTALE, TOTALE lmn and
        ' IMPONIB. lines. A C.F. line appears only when cf is not empty, followed by MATRICOLA 002
        ' and NR. with the number, date and time. scontrino("0016","","8,00") therefore has no
        ' C.F. line.
        Dim scontrino = Function(numero As String, cf As String, totale As String) _
            "                    EURO" & vbCrLf & "OCCHIALI              " & totale & vbCrLf & "SUB-TOTALE            " & totale & vbCrLf & "TOTALE lmn            " & totale & vbCrLf &
            "IMPONIB. 1            " & totale & vbCrLf & "   ** NON FISCALE **    " & vbCrLf & If(cf = "", "", "C.F. " & cf & vbCrLf) & "*** MATRICOLA   002" & vbCrLf & "NR." & numero & "  " & ieri & " 10:30" & vbCrLf
        ' Three receipts: 0015 and 0017 carry codes, 0016 does not, so only two of them are
        ' inserted.
        File.WriteAllText(rch, scontrino("0015", "RSSMRA80A01H501U", "120,50") & scontrino("0016", "", "8,00") & scontrino("0017", "BNCLRA85M41F205C", "30,00"))
        Dim rotto As String = Path.Combine(cartella, "rotto.txt")
        ' Turning SUB-TOTALE into SUBTOTALE is enough for SELEZIONA FILE to refuse the file.
        File.WriteAllText(rotto, File.ReadAllText(rch).Replace("SUB-TOTALE", "SUBTOTALE"))
        ' The CSV of a Nettuna 700: the lines of one receipt.
        Dim nettuna As String = Path.Combine(cartella, "nettuna700.csv")
        ' Two lines of receipt 21 from register 99001234, 45,50 and 4,50, which sum to 50.0. The
        ' database keeps 234 as the device number.
        File.WriteAllText(nettuna, "Matricola;Prezzo;Descrizione;Codice Fiscale;Data;Ora;Num.Scontrino" & vbCrLf &
            "99001234;45,50;LENTI;VRDLGU75B12H501Y;" & ieri & ";10:30:00;21" & vbCrLf & "99001234;4,50;PANNO;VRDLGU75B12H501Y;" & ieri & ";10:30:00;21" & vbCrLf)
        Dim protocolli As String()
        Try
            Sqlite("Database.mdb", Proprietario)
            Premi(principale, "InfioDaRegistratoreDiCassaToolStripMenuItem")
            Dim cassa As Form = Modulo("SistemaTSRegistratoreCassa")
            Attendi(Function() cassa.Visible)
            Dim elenco As DataGridView = Casella(cassa, "DataGridView6")
            Dim sfoglia As OpenFileDialog = Casella(cassa, "OpenFileDialog3")
            ' Chooses the register in ComboBox4 and the file, then presses SELEZIONA FILE. Only
            ' when that fills TextBox50 does it press IMPORTA and wait, with AttendiLavoro and
            ' 600, for BackgroundWorker1, whose result message is read next.
            Dim importa = Sub(registratore As String, file As String)
                              CType(Casella(cassa, "ComboBox4"), ComboBox).SelectedItem = registratore
                              sfoglia.FileName = file
                              CType(Casella(cassa, "Button22"), Button).PerformClick() ' SELEZIONA FILE: the format checked
                              ' An empty TextBox50 means the format was refused. The import is
                              ' skipped, so the refusal stays the last message.
                              If Casella(cassa, "TextBox50").Text = "" Then Exit Sub
                              CType(Casella(cassa, "Button24"), Button).PerformClick() ' IMPORTA I DATI DAL FILE
                              AttendiLavoro(Casella(cassa, "BackgroundWorker1"), 600)
                          End Sub
            ' The malformed file goes first, so its refusal is the last message before any import.
            importa("RCH Touch Me", rotto)
            Assert.AreEqual("File non conforme al formato.", messaggi.Last())
            importa("Nettuna 700", nettuna)
            ' One receipt from two CSV lines that share receipt 21.
            StringAssert.StartsWith("Totale Scontrini Inseriti  : 1", messaggi.Last())
            importa("RCH Touch Me", rch)
            ' Two receipts, because 0016 has no fiscal code.
            StringAssert.StartsWith("Totale Scontrini Inseriti  : 2", messaggi.Last())
            CType(Casella(cassa, "Button25"), Button).PerformClick() ' CERCA / AGGIORNA ELENCO
            ' Two documents are found, although three receipts were imported. The final checks
            ' show the two sent are the RCH ones, while the Nettuna receipt stays unsent.
            Assert.AreEqual("Documenti trovati : 2", messaggi.Last())

            ' The second receipt's device corrected (MODIFICA, answered Yes).
            Seleziona(cassa, elenco, 1)
            ' TextBox66 holds the selected row's device. Answering Yes to MODIFICA stores 3 for
            ' receipt 17.
            Casella(cassa, "TextBox66").Text = "3"
            CType(Casella(cassa, "Button37"), Button).PerformClick()
            ' Column 4 reads 002 for the first row and 3 for the second.
            Assert.AreEqual("002|3", String.Join("|", elenco.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(4).Value)))

            ' INVIA TUTTI: the demo check refuses here; what the button runs behind it (its background work).
            messaggi.Clear()
            CType(Casella(cassa, "Button23"), Button).PerformClick()
            Assert.AreEqual("Nella Versione DEMO non è consentito Procedere all'invio.", messaggi.Last())
            ' The background work is called straight on the test thread, so its final message is
            ' there when the next line reads it.
            Esegui(cassa, "InvioMultiploDaListaCassa")
            StringAssert.Contains("Documenti Trasmessi 2", messaggi.Last())
            CType(Casella(cassa, "Button25"), Button).PerformClick()
            ' After CERCA / AGGIORNA ELENCO, column 6 shows both receipts as Inoltrato.
            Assert.AreEqual({"Inoltrato", "Inoltrato"}, elenco.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(6).Value).ToArray())
            ' Column 8 holds each row's protocol, taken in list order.
            protocolli = elenco.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(8).Value)).ToArray()

            ' RICHIEDI RICEVUTA PDF of the first (behind the internet check), SCARICA TUTTI I PDF, ESPORTA ELENCO XLS.
            Seleziona(cassa, elenco, 0)
            ' Fetches the PDF for the selected first row; the file is checked at the end.
            Esegui(cassa, "RichiediDPFRichiestaRCH")
            CType(Casella(cassa, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = cartella
            CType(Casella(cassa, "Button67"), Button).PerformClick()
            ' One PDF per protocol of the list, two ready and none missing.
            Assert.AreEqual("Operazione completata! PDF pronti:2 - NON pronti:0", messaggi.Last())
            CType(Casella(cassa, "FolderBrowserDialog2"), FolderBrowserDialog).SelectedPath = cartella
            ' ESPORTA ELENCO XLS writes an ElencoXLS_ file into the same folder, checked at the
            ' end.
            CType(Casella(cassa, "Button47"), Button).PerformClick()
        Finally
            dialoghi.Stop()
            Esci(principale)
            servizio.Kill()
        End Try
        ' RCH rows by number: 120,50 is stored as 120.5 and 30,00 as 30.0. Receipt 15 keeps device
        ' 002 as text and 17 has 3 after MODIFICA; both have Inviato 1.
        Assert.AreEqual("RSSMRA80A01H501U|15|002|120.5|1" & vbLf & "BNCLRA85M41F205C|17|3|30.0|1",
                        Sqlite("Database.mdb", "SELECT CodiceFiscale,NumeroDocumento,NumeroDispositivo,TotaleLMN,Inviato FROM StoricoTempRCHTouchMe ORDER BY NumeroDocumento"))
        ' The Nettuna receipt has 45,50 + 4,50 = 50.0 and stays at Inviato 0, since only the
        ' list's two were sent.
        Assert.AreEqual("VRDLGU75B12H501Y|21|234|50.0|0", Sqlite("Database.mdb", "SELECT CodiceFiscale,NumeroDocumento,NumeroDispositivo,TotaleLMN,Inviato FROM StoricoTempNettuna700"))
        ' The stand-in received each receipt as its own file.
        For Each p As String In protocolli
            ' documenti=1 in each protocol's archive shows each receipt was sent as its own file.
            StringAssert.Contains("documenti=1", File.ReadAllText(Path.Combine(Application.StartupPath, "SistemaTSServizio", "archivio", p, "invio.txt")))
            StringAssert.Contains("Protocollo: " & p, File.ReadAllText(Path.Combine(cartella, "Esito_" & p & ".pdf")))
        Next
        StringAssert.Contains("Protocollo: " & protocolli(0), File.ReadAllText(Path.Combine(Application.StartupPath, "SistemaTS", "Ric_" & protocolli(0) & ".pdf")))
        ' The second protocol appears between tabs, as a whole cell of the list export.
        StringAssert.Contains(vbTab & protocolli(1) & vbTab, File.ReadAllText(Directory.GetFiles(cartella, "ElencoXLS_*.xls").Single()))
    End Sub

    ''' <summary>
    ''' Searches the sales history over the last week, edits the TS fields of receipt 15, prints a
    ''' preview to PDF, generates a fiscal receipt and opens the Sistema TS screen. Finally it
    ''' checks that only receipt 15's rows changed.
    ''' </summary>
    <Test>
    Public Sub StoricoListaVenditeCercaCorreggeStampaEGeneraLaRicevuta()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim dialoghi As Timer = RispondiDialoghi()
        Dim ricevuta As Form
        Try
            Sqlite("Database.mdb", Proprietario)
            Sqlite("Database.mdb", "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva) VALUES (1,'Ottica Rossi','Via Roma','1','00100','Roma','Italia','01234567890')")
            ' A Materiale row with the same CodInterno that the sales carry.
            Sqlite("Database.mdb", "INSERT INTO Materiale (Nome,CodInterno,Merce,IVAconsigliata) VALUES ('Occhiali','OCC01',0,'22')")
            ' Three lines: list 1 on receipt 15 with 1 × 120.5 and 2 × 8, and list 2 on receipt
            ' 16. All are dated today, inside the search range.
            For Each vendita As String In {"1,'Occhiali da vista',1,120.5,'15'", "1,'Liquido',2,8,'15'", "2,'Lenti a contatto',3,15,'16'"}
                Sqlite("Database.mdb", "INSERT INTO StoricoListaVendite (IDLista,Descrizione,Qta,PrezzoUnitario,NumScontrino,IDMerce,CodiceInterno,CH,IVA,DataLista,ModPag,IDCliente,TesseraSanitaria,TipoSpesa,NumeroCassa) VALUES (" &
                       vendita & ",0,'OCC01','S','22',date('now','localtime'),'Contanti',0,'','AD','2')")
            Next
            Premi(principale, "StoricoVenditeToolStripMenuItem")
            Dim storico As Form = Modulo("StoricoListaVendite")
            ' The range runs from seven days ago to today.
            CType(Casella(storico, "DateTimePicker1"), DateTimePicker).Value = Date.Today.AddDays(-7)
            CType(Casella(storico, "DateTimePicker2"), DateTimePicker).Value = Date.Today
            CType(Casella(storico, "Button4"), Button).PerformClick() ' CERCA
            Dim vendite As DataGridView = Casella(storico, "DataGridView0")
            ' One row per sale list, with its receipt number in column 2: 15 and 16.
            Assert.AreEqual({"15", "16"}, vendite.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value).ToArray())
            Seleziona(storico, vendite, 0)
            Dim righe As DataGridView = Casella(storico, "DataGridView1")
            ' The two lines of list 1.
            Assert.AreEqual(2, righe.RowCount)
            ' The TS fields: the health card swiped and saved, the cash register, one line's expense type.
            CType(Casella(storico, "Button6"), Button).PerformClick()
            ' Swipes the default Tessera and saves it with Button2.
            CType(Casella(storico, "Button2"), Button).PerformClick()
            Casella(storico, "TextBox21").Text = "3"
            ' Saves register 3 for the selected sale.
            CType(Casella(storico, "Button10"), Button).PerformClick()
            Seleziona(storico, righe, 1)
            Casella(storico, "ComboBox1").Text = "AA"
            ' After selecting the second line, its type is set to AA and saved.
            CType(Casella(storico, "Button3"), Button).PerformClick()
            ' Anteprima di Stampa, printed from the preview.
            Assert.IsTrue(StampaPdf(Sub() CType(Casella(storico, "Button15"), Button).PerformClick()).Any(Function(f) New FileInfo(f).Length > 0))
            ' Genera Ricevuta Fiscale: what the form hands InsRicevutaFiscale.
            CType(Casella(storico, "Button5"), Button).PerformClick()
            ricevuta = Modulo("InsRicevutaFiscale")
            ' InsRicevutaFiscale receives receipt 15 and payment Contanti from the selected sale.
            Assert.AreEqual("15", Casella(ricevuta, "TextBox23").Text)
            Assert.AreEqual("Contanti", Casella(ricevuta, "ComboBox4").Text)
            ' Apri Invio Sistema TS.
            CType(Casella(storico, "Button7"), Button).PerformClick()
            ' Opens Gestione Trasmissione Dati.
            Assert.IsTrue(Modulo("SistemaTSGestione").Visible)
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try
        ' Rows by ID: both lines of list 1 carry the card and register 3, and only the second has
        ' AA. List 2 keeps an empty card, register 2 and AD.
        Assert.AreEqual("RSSMRA80A01H501U|3|AD" & vbLf & "RSSMRA80A01H501U|3|AA" & vbLf & "|2|AD",
                        Sqlite("Database.mdb", "SELECT TesseraSanitaria,NumeroCassa,TipoSpesa FROM StoricoListaVendite ORDER BY ID"))
    End Sub

    ''' <summary>
    ''' The same history screen after PassaAMySql. It inserts two of today's sales on the server,
    ''' filters the search by Lenti, changes the card and receipt number of the one found, and reads
    ''' the row back from the server.
    ''' </summary>
    <Test>
    Public Sub zStoricoListaVenditeCercaECorreggeSuMariaDB()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim dialoghi As Timer = RispondiDialoghi()
        ' The test writes the sales and reads the result through this connection, so it has to
        ' name the database the program uses after PassaAMySql.
        Dim server As String = "Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;"
        Try
            PassaAMySql(principale)
            Using cn As New MySql.Data.MySqlClient.MySqlConnection(server)
                cn.Open()
                ' CURDATE() dates both sales today, inside the search range.
                Call New MySql.Data.MySqlClient.MySqlCommand("INSERT INTO StoricoListaVendite (IDLista,IDMerce,Descrizione,Qta,PrezzoUnitario,CodiceInterno,CH,IVA,DataLista,ModPag,NumScontrino,IDCliente,TesseraSanitaria,TipoSpesa,NumeroCassa) VALUES " &
                    "(7,0,'Occhiali da sole',1,99.9,'OCC02','S','22',CURDATE(),'Bancomat','31',0,'','AD','2'),(8,0,'Lenti',2,40,'LEN01','S','22',CURDATE(),'Contanti','32',0,'','AD','2')", cn).ExecuteNonQuery()
            End Using
            Premi(principale, "StoricoVenditeToolStripMenuItem")
            Dim storico As Form = Modulo("zStoricoListaVendite")
            CType(Casella(storico, "DateTimePicker1"), DateTimePicker).Value = Date.Today.AddDays(-7)
            CType(Casella(storico, "DateTimePicker2"), DateTimePicker).Value = Date.Today
            ' TextBox1 filters by description, so only list 8 matches, not Occhiali da sole.
            Casella(storico, "TextBox1").Text = "Lenti"
            CType(Casella(storico, "Button4"), Button).PerformClick() ' CERCA, the sales with "Lenti"
            Dim vendite As DataGridView = Casella(storico, "DataGridView0")
            Assert.AreEqual(1, vendite.RowCount)
            Seleziona(storico, vendite, 0)
            Assert.AreEqual("Lenti", CType(Casella(storico, "DataGridView1"), DataGridView).Rows(0).Cells(1).Value)
            CType(Casella(storico, "Button6"), Button).PerformClick()
            CType(Casella(storico, "Button2"), Button).PerformClick()
            Casella(storico, "TextBox23").Text = "33"
            CType(Casella(storico, "Button1"), Button).PerformClick()
            ' Button1 saves TextBox23 as the receipt number, and the grid's column 2 shows 33 at
            ' once.
            Assert.AreEqual("33", vendite.Rows(0).Cells(2).Value)
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try
        Using cn As New MySql.Data.MySqlClient.MySqlConnection(server)
            cn.Open()
            ' concat reads the card and the number as one value; the card is the default Tessera
            ' typed by the timer.
            Assert.AreEqual("RSSMRA80A01H501U|33", New MySql.Data.MySqlClient.MySqlCommand("SELECT concat(TesseraSanitaria,'|',NumScontrino) FROM StoricoListaVendite WHERE IDLista=8", cn).ExecuteScalar())
        End Using
    End Sub

    ''' <summary>
    ''' Builds an Excel sheet and checks Utility File: first with no owner data, then creating XLS
    ''' and XML files from the sheet and from the program's receipts and invoices, and printing a
    ''' form. Each output's content and both XML files' schema validity are checked at the end.
    ''' </summary>
    <Test>
    Public Sub UtilityFileCreaIFileDaUnFoglioEDaiDocumentiEStampaUnModulo()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim dialoghi As Timer = RispondiDialoghi()
        Dim cartella As String = CartellaVuota()
        ' One output folder per file created, in the order fatture, scontrini, xml, documenti,
        ' fatturedocumenti, so each check finds exactly one file with Single().
        Dim uscite As String() = {"fatture", "scontrini", "xml", "documenti", "fatturedocumenti"}.Select(Function(c) Directory.CreateDirectory(Path.Combine(cartella, c)).FullName).ToArray()
        ' The sheet another program exports: a header row, two documents, one with no valid fiscal code.
        Dim foglio As String = Path.Combine(cartella, "documenti.xls")
        Dim excel As New Microsoft.Office.Interop.Excel.Application()
        Dim libro As Microsoft.Office.Interop.Excel.Workbook = excel.Workbooks.Add()
        ' A header row and three documents. The last one's CF has only eight characters and is
        ' missing from every output built from the sheet, which hold 21 and 22 only.
        Dim righe As Object()() = {New Object() {"Numero", "Data", "Importo", "Nome", "CF"}, New Object() {21, "05/03/2026", 45.5, "Rossi", "RSSMRA80A01H501U"},
                                   New Object() {22, "06/03/2026", 30, "Bianchi", "BNCLRA85M41F205C"}, New Object() {23, "07/03/2026", 12, "Verdi", "VRDLGU75"}}
        For r As Integer = 0 To righe.Length - 1
            For c As Integer = 0 To 4
                ' Excel cells are numbered from 1, hence the + 1 on both indexes.
                libro.Worksheets(1).Cells(r + 1, c + 1) = righe(r)(c)
            Next
        Next
        libro.SaveAs(foglio)
        ' The workbook is saved before Excel quits; the program reads the file from disk.
        excel.Quit()
        Dim utility As Form
        Try
            ' Without the owner's Sistema TS data the screen opens Dati Attività STS.
            Premi(principale, "UtilityFileToolStripMenuItem")
            ' Without SistemaTSdati the menu opens Dati Attività STS and shows the notice instead
            ' of the utility.
            Attendi(Function() Modulo("SistemaTSdati").Visible)
            Assert.AreEqual({"Prima di poter procedere si devono inserirei propri Dati relativi al Sistema TS."}, messaggi.ToArray())
            ' With the owner data stored, the second try opens the utility.
            Sqlite("Database.mdb", Proprietario)
            Premi(principale, "UtilityFileToolStripMenuItem")
            utility = Modulo("SistemaTSUtility")
            Attendi(Function() utility.Visible)

            ' From the sheet: the columns given, the file chosen with SFOGLIA.
            CType(Casella(utility, "OpenFileDialog1"), OpenFileDialog).FileName = foglio
            CType(Casella(utility, "Button41"), Button).PerformClick()
            Assert.AreEqual(foglio, Casella(utility, "TextBox68").Text)
            ' Columns by letter: CF in E, number in A, date in B, amount in C. Nome in D is not
            ' given, and the XLS shows --- as the name.
            For Each colonna As String() In {New String() {"TextBox70", "E"}, New String() {"TextBox71", "A"}, New String() {"TextBox72", "B"}, New String() {"TextBox73", "C"}}
                Casella(utility, colonna(0)).Text = colonna(1)
            Next
            ' The date format the sheet's text dates already use.
            Assert.AreEqual("GG/MM/AAAA", Casella(utility, "ComboBox1").Text)
            Dim cartelle As FolderBrowserDialog = Casella(utility, "FolderBrowserDialog1")
            cartelle.SelectedPath = uscite(0)
            CType(Casella(utility, "Button42"), Button).PerformClick() ' CREA FILE XLS
            ' CREA FILE XLS (SCONTRINI): the device is needed.
            messaggi.Clear()
            CType(Casella(utility, "Button46"), Button).PerformClick()
            ' With no device, CREA FILE XLS (SCONTRINI) stops at Dati mancanti.
            Assert.AreEqual({"Dati mancanti"}, messaggi.ToArray())
            ' Device 3, which appears in the Dispositivo column of the receipts' XLS.
            Casella(utility, "TextBox69").Text = "3"
            cartelle.SelectedPath = uscite(1)
            CType(Casella(utility, "Button46"), Button).PerformClick()
            ' CREA FILE XML: the demo check refuses here; what the button does behind it.
            messaggi.Clear()
            CType(Casella(utility, "Button43"), Button).PerformClick()
            Assert.AreEqual("Nella Versione DEMO non è consentito Procedere alla creazione di questo file.", messaggi.Single())
            cartelle.SelectedPath = uscite(2)
            ' Writes the sheet's two valid documents as XML into the xml folder.
            Esegui(utility, "CreaFileXML")

            ' From the program's documents of 2026: the receipts with card and register, then the invoices.
            For Each vendita As String In {"1,'Occhiali da vista',1,120.5,'15','RSSMRA80A01H501U','2026-03-05'", "1,'Liquido',2,8,'15','RSSMRA80A01H501U','2026-03-05'",
                                           "2,'Lenti a contatto',3,15,'16','','2026-03-20'", "3,'Montatura',1,80,'17','BNCLRA85M41F205C','2026-04-01'", "4,'Lenti',1,50,'9','BNCLRA85M41F205C','2025-12-30'"}
                ' Five lines: receipt 15 has two (120.5 + 2 × 8 = 136.50), 16 has no card, 17 has
                ' a card, and 9 belongs to the previous year. The search by year returns only 15
                ' and 17.
                Sqlite("Database.mdb", "INSERT INTO StoricoListaVendite (IDLista,Descrizione,Qta,PrezzoUnitario,NumScontrino,TesseraSanitaria,DataLista,IDMerce,CodiceInterno,CH,IVA,ModPag,IDCliente,TipoSpesa,NumeroCassa) VALUES (" &
                       vendita & ",0,'OCC01','S','22','Contanti',0,'AD','2')")
            Next
            ' Invoice 7 of the year being searched.
            Sqlite("Database.mdb", "INSERT INTO Fatture (ID,Numero,Giorno,Mese,Anno) VALUES (1,7,10,3,2026)")
            Sqlite("Database.mdb", "INSERT INTO ClienteFattura (Fattura,Cognome,CF) VALUES (1,'Bianchi','BNCLRA85M41F205C')")
            ' Lines of 2 × 50 and 1 × 10.01, 110.01 in all, at 22% VAT. 110.01 × 1.22 = 134.2122,
            ' matching the 134,21 expected.
            Sqlite("Database.mdb", "INSERT INTO ContenutoFattura (Fattura,Descrizione,Quantità,PrezzoUni,AliquotaIVA,Prez3) VALUES (1,'Occhiali',2,50,0.22,50), (1,'Custodia',1,10.01,0.22,10.01)")
            CType(Casella(utility, "NumericUpDown8"), NumericUpDown).Value = 2026
            CType(Casella(utility, "Button56"), Button).PerformClick() ' CERCA DOCUMENTI
            Dim documenti As DataGridView = Casella(utility, "DataGridView5")
            Assert.AreEqual({"15|05/03/2026|136,50|RSSMRA80A01H501U", "17|01/04/2026|80,00|BNCLRA85M41F205C"},
                            documenti.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray())
            ' TextBox77 shows the count of documents found.
            Assert.AreEqual("2", Casella(utility, "TextBox77").Text)
            messaggi.Clear()
            CType(Casella(utility, "Button57"), Button).PerformClick()
            ' SelectedPath already held a folder, yet the button still asks for one: a folder
            ' counts only once SCEGLI CARTELLA is pressed.
            Assert.AreEqual({"Scegliere la cartella dove salvare il file."}, messaggi.ToArray())
            cartelle.SelectedPath = uscite(3)
            ' Sets the folder for the files that follow.
            CType(Casella(utility, "Button16"), Button).PerformClick() ' SCEGLI CARTELLA
            CType(Casella(utility, "Button57"), Button).PerformClick() ' CREA FILE XLS
            CType(Casella(utility, "RadioButton44"), RadioButton).Checked = True
            ' Switching to invoices empties the grid until CERCA is pressed again.
            Assert.AreEqual(0, documenti.RowCount)
            CType(Casella(utility, "Button56"), Button).PerformClick()
            ' Invoice 7 with its total including VAT, 134,21.
            Assert.AreEqual({"7", "10/03/2026", "134,21", "BNCLRA85M41F205C"}, documenti.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray())
            CType(Casella(utility, "RadioButton47"), RadioButton).Checked = True
            messaggi.Clear()
            CType(Casella(utility, "Button57"), Button).PerformClick() ' CREA FILE XML, behind the demo check
            Assert.AreEqual("Nella Versione DEMO non è consentito Procedere alla creazione di questo file.", messaggi.Single())
            ' Writes the invoices' XML into the documenti folder, as the button does past the demo
            ' check.
            Esegui(utility, "CreaFileDocumenti", True)
            ' The invoices' XLS, in a folder of its own.
            cartelle.SelectedPath = uscite(4)
            CType(Casella(utility, "Button16"), Button).PerformClick()
            CType(Casella(utility, "RadioButton46"), RadioButton).Checked = True
            ' The invoices' XLS goes to the fatturedocumenti folder chosen just before.
            CType(Casella(utility, "Button57"), Button).PerformClick()

            ' STAMPA MODULO 1, printed from its preview.
            Assert.IsTrue(StampaPdf(Sub() CType(Casella(utility, "Button55"), Button).PerformClick()).Any(Function(f) New FileInfo(f).Length > 0))
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try
        Assert.AreEqual({"NumeroDocumento" & vbTab & "DataDocumento" & vbTab & "Importo" & vbTab & "Nominativo" & vbTab & "CodiceFiscale",
                         " 21" & vbTab & "05/03/2026" & vbTab & "45,50" & vbTab & "---" & vbTab & "RSSMRA80A01H501U",
                         " 22" & vbTab & "06/03/2026" & vbTab & "30,00" & vbTab & "---" & vbTab & "BNCLRA85M41F205C"}, File.ReadAllLines(Directory.GetFiles(uscite(0), "FileXLS_*.xls").Single()))
        Assert.AreEqual({"NumeroScontrino" & vbTab & "DataScontrino" & vbTab & "Importo" & vbTab & "Dispositivo" & vbTab & "CodiceFiscale",
                         " 21" & vbTab & "05/03/2026" & vbTab & "45,50" & vbTab & "3" & vbTab & "RSSMRA80A01H501U",
                         " 22" & vbTab & "06/03/2026" & vbTab & "30,00" & vbTab & "3" & vbTab & "BNCLRA85M41F205C"}, File.ReadAllLines(Directory.GetFiles(uscite(1), "FileXLS_*.xls").Single()))
        Dim xml As String = File.ReadAllText(Directory.GetFiles(uscite(2), "FileXML_*.xml").Single())
        StringAssert.Contains("<cfProprietario>VRDGPP70C15F205N</cfProprietario>", xml)
        ' The split count minus one gives the number of documentoSpesa elements: 2, for documents
        ' 21 and 22.
        Assert.AreEqual(2, xml.Split({"<documentoSpesa>"}, StringSplitOptions.None).Length - 1)
        ' Dates are written year first in the XML, and amounts with a dot.
        StringAssert.Contains("<dataEmissione>2026-03-06</dataEmissione>", xml)
        StringAssert.Contains("<cfCittadino>BNCLRA85M41F205C</cfCittadino>", xml)
        StringAssert.Contains("<importo>45.5</importo>", xml)
        Assert.AreEqual({"NumeroScontrino" & vbTab & "DataScontrino" & vbTab & "Importo" & vbTab & "Dispositivo" & vbTab & "CodiceFiscale",
                         " 15" & vbTab & "05/03/2026" & vbTab & "136,50" & vbTab & "2" & vbTab & "RSSMRA80A01H501U",
                         " 17" & vbTab & "01/04/2026" & vbTab & "80,00" & vbTab & "2" & vbTab & "BNCLRA85M41F205C"}, File.ReadAllLines(Directory.GetFiles(uscite(3), "FileXLS_*.xls").Single()))
        xml = File.ReadAllText(Directory.GetFiles(uscite(3), "FileXML_*.xml").Single())
        ' The invoice XML holds device 1, document 7 and amount 134.21, and is complete up to its
        ' closing tag.
        For Each parte As String In {"<dataEmissione>2026-03-10</dataEmissione>", "<dispositivo>1</dispositivo>", "<numDocumento>7</numDocumento>", "<importo>134.21</importo>", "</precompilata>"}
            StringAssert.Contains(parte, xml)
        Next
        Assert.AreEqual({"NumeroDocumento" & vbTab & "DataDocumento" & vbTab & "Importo" & vbTab & "Nominativo" & vbTab & "CodiceFiscale",
                         " 7" & vbTab & "10/03/2026" & vbTab & "134,21" & vbTab & "---" & vbTab & "BNCLRA85M41F205C"}, File.ReadAllLines(Directory.GetFiles(uscite(4), "FileXLS_*.xls").Single()))
        ' Both XML files as schema.xsd accepts them (an invalid one throws).
        Dim regole As New System.Xml.XmlReaderSettings With {.ValidationType = System.Xml.ValidationType.Schema}
        ' Nothing as the namespace takes the target namespace from schema.xsd itself.
        regole.Schemas.Add(Nothing, Path.Combine(Application.StartupPath, "schema.xsd"))
        For Each c As String In {uscite(2), uscite(3)}
            Using lettore As System.Xml.XmlReader = System.Xml.XmlReader.Create(Directory.GetFiles(c, "FileXML_*.xml").Single(), regole)
                ' The empty loop only reads to the end; validation happens inside Read.
                Do While lettore.Read()
                Loop
            End Using
        Next
    End Sub

    ' The Sistema TS stand-in started on https://localhost:8730, its archive empty, as PreparaServizio
    ' leaves it.
    Private Function AvviaServizio() As Process
        ' PreparaServizio has emptied the archive, so only this test's protocols are found there.
        Dim cartella As String = PreparaServizio()
        ' mono runs SistemaTS.exe with the archive folder, port 8730 and the key file.
        ' UseShellExecute must be False for RedirectStandardOutput to work.
        Dim servizio As Process = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}"" 8730 ""{2}""", Path.Combine(Application.StartupPath, "SistemaTS.exe"), Path.Combine(cartella, "archivio"), Path.Combine(cartella, "sistemats.pfx"))) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' ReadLine blocks until the service prints its first line, so the test goes on only once
        ' it is listening.
        servizio.StandardOutput.ReadLine() ' listening
        Return servizio
    End Function

    ' The stand-in's folder, with the key pair that "setup" makes and an empty archive; SanitelCF.cer
    ' is put in the program's folder, as the program downloads it.
    Private Function PreparaServizio() As String
        Dim cartella As String = Path.Combine(Application.StartupPath, "SistemaTSServizio")
        ' setup makes the key pair and SanitelCF.cer in the service folder.
        EseguiStub("SistemaTS", "setup", """" & cartella & """")
        ' Recursive delete, so protocols from an earlier test are gone.
        If Directory.Exists(Path.Combine(cartella, "archivio")) Then Directory.Delete(Path.Combine(cartella, "archivio"), True)
        ' Overwrite is True, so a copy from an earlier test is replaced.
        File.Copy(Path.Combine(cartella, "SanitelCF.cer"), Path.Combine(Application.StartupPath, "SanitelCF.cer"), True)
        Return cartella
    End Function

    ' The health card that the card reader types when the program asks for it.
    Private Tessera As String

    ' A timer that answers the program's own dialogs: the prompt for the health card ("Strisciare la
    ' Tessera Sanitaria:") with Tessera, as the card reader types it, and a folder dialog with OK on
    ' the folder set beforehand.
    Private Function RispondiDialoghi() As Timer
        ' Reset on each call, so a card set by an earlier test does not carry over.
        Tessera = "RSSMRA80A01H501U"
        ' Checks the open forms every 100 ms.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   ' OpenForms is copied first, because answering a dialog closes
                                   ' it and changes the collection while it is being walked.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If Not f.Visible Then Continue For
                                       ' Only a plain Form, built at run time rather than a
                                       ' designed subclass, whose label starts with Strisciare
                                       ' counts as the card prompt.
                                       If f.GetType() Is GetType(Form) AndAlso f.Controls.OfType(Of Label).Any(Function(l) l.Text.StartsWith("Strisciare")) Then
                                           f.Controls.OfType(Of TextBox).Single().Text = Tessera
                                           ' Setting DialogResult on a modal form closes it, as
                                           ' pressing OK would.
                                           f.DialogResult = DialogResult.OK
                                       ElseIf f.GetType().FullName.EndsWith("DialogForm") Then
                                           ' Forms whose type name ends in DialogForm go to
                                           ' RispondiDialogo.
                                           RispondiDialogo(f)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ' Inoltro Scontrino STS opened from its menu item, the health card swiped, the receipt number
    ' given and the cash register 2.
    Private Function ApriInoltro(ByVal principale As Form, ByVal numero As String) As Form
        Premi(principale, "InvioRapidoToolStripMenuItem")
        Dim rapido As Form = Modulo("SistemaTSRapido")
        Attendi(Function() rapido.Visible)
        CType(Casella(rapido, "Button6"), Button).PerformClick() ' INSERISCI TESSERA SANITARIA
        ' The swipe must have put Tessera into TextBox20, which happens only while the
        ' RispondiDialoghi timer runs.
        Assert.AreEqual(Tessera, Casella(rapido, "TextBox20").Text)
        Casella(rapido, "TextBox23").Text = numero
        ' Register 2, which the sale rows store as NumeroCassa.
        Casella(rapido, "TextBox21").Text = "2"
        Return rapido
    End Function

    ' A line of the receipt (type AD, CE marked device) added with AGGIUNGI.
    Private Sub Riga(ByVal rapido As Form, ByVal descrizione As String, ByVal quantita As Integer, ByVal prezzo As Decimal)
        Casella(rapido, "TextBox1").Text = descrizione
        CType(Casella(rapido, "NumericUpDown1"), NumericUpDown).Value = quantita
        CType(Casella(rapido, "NumericUpDown2"), NumericUpDown).Value = prezzo
        ' Chosen by its full item text; the sale rows then store the type as AD.
        CType(Casella(rapido, "ComboBox2"), ComboBox).SelectedItem = "AD - Marchio CE"
        CType(Casella(rapido, "Button1"), Button).PerformClick()
    End Sub

    ' A row of the grid clicked.
    Private Sub Seleziona(ByVal form As Form, ByVal griglia As DataGridView, ByVal riga As Integer)
        ' Column 1 of the row becomes current, as a mouse click would make it.
        griglia.CurrentCell = griglia.Rows(riga).Cells(1)
        ' Calls the form's private handler named after the grid plus _CellClick, with the same
        ' cell. A grid without such a handler makes GetMethod return Nothing and Invoke throw.
        form.GetType().GetMethod(griglia.Name & "_CellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {griglia, New DataGridViewCellEventArgs(1, riga)})
    End Sub

    ' What INVIA does behind the internet and demo checks (SistemaTSRapido.Button5_Click): the
    ' sending, then the sale and the operation saved and the form reset. The protocol received.
    Private Function Invia(ByVal rapido As Form, ByVal messaggi As List(Of String)) As String
        ' InvioDati returns the ID of the outcome row it stored.
        Dim esito As Integer = Esegui(rapido, "InvioDati")
        ' 0 means nothing came back; the messages are shown on failure.
        Assert.AreNotEqual(0, esito, String.Join(" / ", messaggi))
        ' The sale is saved only when GiàEmesso reports False.
        If Not CBool(Esegui(rapido, "GiàEmesso")) Then Esegui(rapido, "SalvaVendita")
        Esegui(rapido, "SalvaOperazione", esito)
        Esegui(rapido, "Resetstart")
        ' The protocol is read from the outcome row with that ID.
        Return Sqlite("Database.mdb", "SELECT Protocollo FROM SistemaTSEsito WHERE ID=" & esito)
    End Function

    ' A method of the form, called as its button's handler calls it.
    Private Function Esegui(ByVal form As Form, ByVal nome As String, ByVal ParamArray argomenti As Object()) As Object
        ' Looks up the method by name among public and non-public instance methods. A name with
        ' overloads would make GetMethod throw AmbiguousMatchException, and the ParamArray is
        ' passed as the argument array.
        Return form.GetType().GetMethod(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(form, argomenti)
    End Function

End Class
