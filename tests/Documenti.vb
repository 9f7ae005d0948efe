Imports System.IO
Imports System.Text
Imports System.Threading
Imports NUnit.Framework

' The delivery notes (Contabilità > DDT), quotes and orders (Ordinazioni&Preventivi), each job started
' from its menu item with the administrator logged in, worked through the form's own controls, on the
' Access files and, for the z twins, on MariaDB after the switch through ServerRemoto.
<TestFixture>
Public Class Documenti

    <Test>
    Public Sub EmettiDDTScriveIlDocumentoEStampaDueCopie()
        EmettiDDT(False)
    End Sub

    <Test>
    Public Sub zEmettiDDTScriveIlDocumentoSuMariaDB()
        EmettiDDT(True)
    End Sub

    Private Shared Sub EmettiDDT(ByVal remota As Boolean)
        Dim cartella As String = Stampante()
        Prova(remota, Sub(principale, messaggi)
                          Dim ddt As Form = Documento(principale, "DDT", remota)
                          Assert.AreEqual({"DDT emesso", "Si desidera stampare 2 copie del DDT appena emesso?"}, messaggi.ToArray())
                          Assert.AreEqual("2", Casella(ddt, "TextBox1").Text)
                      End Sub)
        Assert.AreEqual("1|" & Now.Year & "|Contanti|Riparazione", Leggi(remota, "SELECT Numero,Anno,Pagamento,nota01 FROM DDT"))
        Assert.AreEqual("Lenti Srl|Bianchi|Mario|Roma", Leggi(remota, "SELECT RagSociale,Cognome,Nome,Città FROM ClienteDDT"))
        Assert.AreEqual("Montatura|2|50|0" & vbLf & "Astuccio|1|5|0", Leggi(remota, "SELECT Descrizione,Quantità,PrezzoUni,CAST(ROUND(AliquotaIVA*100) AS INTEGER) FROM ContenutoDDT ORDER BY ID"))
        Assert.GreaterOrEqual(Pdf(cartella, 2).Length, 2)
    End Sub

    <Test>
    Public Sub ModificaDDTRiscriveRigheEDatiDelTrasporto()
        ModificaDDT(False)
    End Sub

    <Test>
    Public Sub zModificaDDTRiscriveRigheEDatiDelTrasporto()
        ModificaDDT(True)
    End Sub

    Private Shared Sub ModificaDDT(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emesso(principale, messaggi, "DDT", remota)
                          Dim ddt As Form = Rivedi(principale, "ModificaToolStripMenuItem", If(remota, "zModDDT", "ModDDT"), "Lenti Srl (Bianchi Mario)", "CheckBox2")
                          Scheda(principale, ddt, remota, "AnagraficaFornitoriToolStripMenuItem", "AnagraficaFornitori", "ModFornitore", "Verdi")
                          Casella(ddt, "TextBox23").Text = "Sostituzione"
                          Clic(ddt, "Button6")
                          Assert.AreEqual({"DDT modificato"}, messaggi.ToArray())
                      End Sub, DialogResult.No)
        Assert.AreEqual("Verdi|Luigi|Milano", Leggi(remota, "SELECT Cognome,Nome,Città FROM ClienteDDT"))
        Assert.AreEqual("Montatura|2" & vbLf & "Astuccio|1" & vbLf & "Lenti|3", Leggi(remota, "SELECT Descrizione,Quantità FROM ContenutoDDT ORDER BY ID"))
        Assert.AreEqual("Sostituzione", Leggi(remota, "SELECT CampoA2 FROM Table02"))
    End Sub

    <Test>
    Public Sub CancellaDDTLoTogliePerNumeroEAnno()
        CancellaDDT(False)
    End Sub

    <Test>
    Public Sub zCancellaDDTLoTogliePerNumeroEAnno()
        CancellaDDT(True)
    End Sub

    Private Shared Sub CancellaDDT(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emesso(principale, messaggi, "DDT", remota)
                          Elimina(principale, "CancellaToolStripMenuItem", If(remota, "zDelDDT", "DelDDT"), "Lenti Srl (Bianchi Mario)")
                          Assert.AreEqual({"Eliminare il DDT N°1 dell'anno " & Now.Year & " ?", "DDT eliminato"}, messaggi.ToArray())
                      End Sub)
        Vuote(remota, "DDT", "ContenutoDDT", "ClienteDDT", "IntestazioneDDT", "Table02")
    End Sub

    <Test>
    Public Sub CancellaDDTMostraLeRigheConIvaEScontoEIlTotale()
        CancellaDDTRighe(False)
    End Sub

    <Test>
    Public Sub zCancellaDDTMostraLeRigheConIvaEScontoEIlTotale()
        CancellaDDTRighe(True)
    End Sub

    ' The note emitted with rows that carry a rate and a discount (stored as a fraction and an
    ' amount): 2 Montatura at 50,00 and 10%, then 1 Astuccio exempt, then 2 Lenti at 10,00 and 10%
    ' less 0,50. Only the year and the month picked: Cancella DDT selects the month's first note and
    ' shows each row at its own rate and discount, and their sum as Tot.DDT.
    Private Shared Sub CancellaDDTRighe(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emesso(principale, messaggi, "DDT", remota)
                          Leggi(remota, "UPDATE ContenutoDDT SET AliquotaIVA=0.1 WHERE Descrizione='Montatura';" &
                                "INSERT INTO ContenutoDDT (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE) SELECT Fattura,'Lenti',Un,2,10,0.1,0.5,CODICE FROM ContenutoDDT WHERE Descrizione='Astuccio';")
                          Premi(principale, "CancellaToolStripMenuItem")
                          Dim ddt As Form = Modulo(If(remota, "zDelDDT", "DelDDT"))
                          Scegli(ddt, "ComboBox1", 0)
                          Scegli(ddt, "ComboBox9", 0)
                          Assert.AreEqual("1", CType(Casella(ddt, "ComboBox7"), ComboBox).Text)
                          Dim righe As DataGridView = Casella(ddt, "DataGridView1")
                          Assert.AreEqual({110.0, 5.0, 21.45}, righe.Rows.Cast(Of DataGridViewRow).Select(Function(r) CDbl(r.Cells(8).Value)).ToArray())
                          Assert.AreEqual(136.45, CDbl(CType(Casella(ddt, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value), 0.001)
                          Assert.IsEmpty(messaggi)
                      End Sub, DialogResult.No)
    End Sub

    <Test>
    Public Sub ListaDDTMostraIlDocumentoEGeneraLaFattura()
        ListaDDT(False)
    End Sub

    <Test>
    Public Sub zListaDDTMostraIlDocumentoEGeneraLaFattura()
        ListaDDT(True)
    End Sub

    ' Genera Fattura copies the note into the invoice form.
    Private Shared Sub ListaDDT(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emesso(principale, messaggi, "DDT", remota)
                          Premi(principale, "ListaToolStripMenuItem")
                          Dim lista As Form = Modulo(If(remota, "zVisualDDT", "VisualDDT"))
                          Elenco(lista, "Bianchi Mario")
                          Clic(lista, "Button2")
                          Dim fattura As Form = Modulo(If(remota, "zInsFattura", "InsFattura"))
                          Assert.IsTrue(fattura.Visible)
                          Assert.AreEqual("Bianchi", Casella(fattura, "TextBox19").Text)
                          Dim righe As DataGridView = Casella(fattura, "DataGridView1")
                          Assert.AreEqual("Montatura|Astuccio", String.Join("|", righe.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(3).Value)))
                          StringAssert.StartsWith("Dati trasportati da DDT a FATTURA.", messaggi.Last())
                      End Sub, DialogResult.No)
    End Sub

    <Test>
    Public Sub NuovoPreventivoScriveIlDocumentoEStampaDueCopie()
        NuovoPreventivo(False)
    End Sub

    <Test>
    Public Sub zNuovoPreventivoScriveIlDocumentoSuMariaDB()
        NuovoPreventivo(True)
    End Sub

    Private Shared Sub NuovoPreventivo(ByVal remota As Boolean)
        Dim cartella As String = Stampante()
        Prova(remota, Sub(principale, messaggi)
                          Dim preventivo As Form = Documento(principale, "Preventivo", remota)
                          Assert.AreEqual({"Preventivo emesso", "Si desidera stampare 2 copie del preventivo appena emesso?"}, messaggi.ToArray())
                          Assert.AreEqual("2", Casella(preventivo, "TextBox1").Text)
                      End Sub)
        Assert.AreEqual("1|" & Now.Year, Leggi(remota, "SELECT Numero,Anno FROM Preventivi"))
        Assert.AreEqual("Rossi|Anna", Leggi(remota, "SELECT Cognome,Nome FROM ClientePreventivo"))
        Assert.AreEqual("Montatura|2|50|22" & vbLf & "Astuccio|1|5|4", Leggi(remota, "SELECT Descrizione,Quantità,PrezzoUni,CAST(ROUND(AliquotaIVA*100) AS INTEGER) FROM ContenutoPreventivo ORDER BY ID"))
        Assert.GreaterOrEqual(Pdf(cartella, 2).Length, 2)
    End Sub

    ' IMMEDIATA emits the quote to the client typed in the boxes, not picked from the list.
    <Test>
    Public Sub NuovoPreventivoImmediatoAlClienteScrittoAMano()
        Prova(False, Sub(principale, messaggi)
                         Premi(principale, "ToolStripMenuItem42")
                         Dim preventivo As Form = Modulo("InsPreventivo")
                         Casella(preventivo, "TextBox19").Text = "Gialli"
                         Casella(preventivo, "TextBox21").Text = "Marco"
                         Scegli(preventivo, "ComboBox4", 0)
                         Riga(preventivo, "1", "Occhiali", "80,00", "22")
                         Clic(preventivo, "Button2")
                         ' A client typed by hand was never in the register: no notice of its removal, only the usual messages.
                         Assert.AreEqual({"Preventivo emesso", "Si desidera stampare 2 copie del preventivo appena emesso?"}, messaggi.ToArray())
                     End Sub)
        Assert.AreEqual("Gialli|Marco", Leggi(False, "SELECT Cognome,Nome FROM ClientePreventivo"))
        Assert.AreEqual("Occhiali|1", Leggi(False, "SELECT Descrizione,Quantità FROM ContenutoPreventivo"))
    End Sub

    <Test>
    Public Sub RevisionaPreventivoRiscriveClienteERighe()
        RevisionaPreventivo(False)
    End Sub

    <Test>
    Public Sub zRevisionaPreventivoRiscriveClienteERighe()
        RevisionaPreventivo(True)
    End Sub

    Private Shared Sub RevisionaPreventivo(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emesso(principale, messaggi, "Preventivo", remota)
                          Dim preventivo As Form = Rivedi(principale, "ToolStripMenuItem43", If(remota, "zModPreventivo", "ModPreventivo"), "Rossi Anna", "CheckBox4")
                          Scheda(principale, preventivo, remota, "ClientiToolStripMenuItem1", "AnagraficaClienti", "ModCliente", "Neri")
                          Clic(preventivo, "Button6")
                          Assert.AreEqual({"Preventivo modificato"}, messaggi.ToArray())
                      End Sub, DialogResult.No)
        Assert.AreEqual("Neri|Paolo", Leggi(remota, "SELECT Cognome,Nome FROM ClientePreventivo"))
        Assert.AreEqual("Montatura|2" & vbLf & "Astuccio|1" & vbLf & "Lenti|3", Leggi(remota, "SELECT Descrizione,Quantità FROM ContenutoPreventivo ORDER BY ID"))
    End Sub

    <Test>
    Public Sub CancellaPreventivoLoTogliePerNumeroEAnno()
        CancellaPreventivo(False)
    End Sub

    <Test>
    Public Sub zCancellaPreventivoLoTogliePerNumeroEAnno()
        CancellaPreventivo(True)
    End Sub

    Private Shared Sub CancellaPreventivo(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emesso(principale, messaggi, "Preventivo", remota)
                          Elimina(principale, "ToolStripMenuItem44", If(remota, "zDelPreventivo", "DelPreventivo"), "Rossi Anna")
                          Assert.AreEqual({"Eliminare il preventivo N°1 dell'anno " & Now.Year & " ?", "Preventivo eliminato"}, messaggi.ToArray())
                      End Sub)
        Vuote(remota, "Preventivi", "ContenutoPreventivo", "ClientePreventivo", "IntestazionePreventivi", "IvaPreventivi", "Table01")
    End Sub

    ' A quote of 2 Montatura at 10,00 and 22% less a discount of 0,50, opened in the form that
    ' deletes it: the line and the total due come to (20 - 0,50) + 22% = 23,79, and its ANTEPRIMA,
    ' printed, shows them with the VAT of 4,29, every amount with two decimals.
    <Test>
    Public Sub CancellaPreventivoMostraEStampaLoSconto()
        StampaPreventivo(False)
    End Sub

    <Test>
    Public Sub zCancellaPreventivoMostraEStampaLoSconto()
        StampaPreventivo(True)
    End Sub

    Private Shared Sub StampaPreventivo(ByVal remota As Boolean)
        Dim pdf As String() = {}
        Prova(remota, Sub(principale, messaggi)
                          Premi(principale, "ToolStripMenuItem42")
                          Dim nuovo As Form = Modulo(If(remota, "zInsPreventivo", "InsPreventivo"))
                          Scegli(nuovo, "ComboBox1", 1)
                          Scegli(nuovo, "ComboBox4", 0)
                          Scegli(nuovo, "ComboBox2", 0)
                          Casella(nuovo, "TextBox10").Text = "2"
                          Casella(nuovo, "TextBox11").Text = "Montatura"
                          Casella(nuovo, "TextBox12").Text = "10,00"
                          Dim aliquote As ComboBox = Casella(nuovo, "ComboBox3")
                          aliquote.SelectedIndex = aliquote.Items.Cast(Of Object).Select(Function(v) v.ToString()).ToList().IndexOf("22")
                          Casella(nuovo, "TextBox14").Text = "0,50"
                          Clic(nuovo, "Button5")
                          Casella(nuovo, "TextBox23").Text = "60"
                          Clic(nuovo, "Button6")
                          Premi(principale, "ToolStripMenuItem44")
                          Dim documento As Form = Carica(If(remota, "zDelPreventivo", "DelPreventivo"))
                          Assert.AreEqual("23,79", CType(Casella(documento, "DataGridView1"), DataGridView).Rows(0).Cells(8).Value)
                          Assert.AreEqual("23,79", CType(Casella(documento, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value)
                          pdf = StampaPdf(Sub() Clic(documento, "Button7")) ' ANTEPRIMA, then its Stampa
                      End Sub, DialogResult.No)
        ' The printer is the machine's: another program's job may land beside this one.
        Dim testo As String = pdf.Select(Function(f) TestoPdf(f)).FirstOrDefault(Function(t) t.Contains("Montatura") AndAlso t.Contains("0,50"))
        Assert.IsNotNull(testo, "PDF")
        StringAssert.Contains("23,79", testo)
        StringAssert.Contains("4,29", testo)
        StringAssert.DoesNotMatch(",\d\d\d", testo)
    End Sub

    ' On MariaDB, a quote kept with no VAT rates of its own (no IvaPreventivi row) still loads in
    ' the form that deletes it, and is deleted.
    <Test>
    Public Sub zCancellaPreventivoSenzaAliquoteProprie()
        Prova(True, Sub(principale, messaggi)
                        Emesso(principale, messaggi, "Preventivo", True)
                        Leggi(True, "DELETE FROM IvaPreventivi")
                        Elimina(principale, "ToolStripMenuItem44", "zDelPreventivo", "Rossi Anna")
                        Assert.AreEqual({"Eliminare il preventivo N°1 dell'anno " & Now.Year & " ?", "Preventivo eliminato"}, messaggi.ToArray())
                    End Sub)
        Vuote(True, "Preventivi", "ContenutoPreventivo", "ClientePreventivo")
    End Sub

    <Test>
    Public Sub ListaPreventiviMostraIlDocumento()
        ListaPreventivi(False)
    End Sub

    <Test>
    Public Sub zListaPreventiviMostraIlDocumento()
        ListaPreventivi(True)
    End Sub

    Private Shared Sub ListaPreventivi(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emesso(principale, messaggi, "Preventivo", remota)
                          Premi(principale, "ToolStripMenuItem45")
                          Elenco(Modulo(If(remota, "zVisualPreventivo", "VisualPreventivo")), "Rossi Anna")
                          Assert.IsEmpty(messaggi)
                      End Sub, DialogResult.No)
    End Sub

    <Test>
    Public Sub NuovaOrdinazioneScriveIlDocumentoELaMerceOrdinata()
        NuovaOrdinazione(False)
    End Sub

    <Test>
    Public Sub zNuovaOrdinazioneScriveIlDocumentoELaMerceOrdinata()
        NuovaOrdinazione(True)
    End Sub

    Private Shared Sub NuovaOrdinazione(ByVal remota As Boolean)
        Dim cartella As String = Stampante()
        Prova(remota, Sub(principale, messaggi)
                          Dim ordine As Form = Documento(principale, "Ordinazione", remota)
                          Assert.AreEqual({"Ordinazione salvata", "Si desidera stampare 2 copie dell'ordinazione appena emessa?"}, messaggi.ToArray())
                          Assert.AreEqual("2", Casella(ordine, "TextBox1").Text)
                      End Sub)
        Assert.AreEqual("1|" & Now.Year & "|60|SI", Leggi(remota, "SELECT Numero,Anno,Validita,Confermato FROM Ordinazioni"))
        Assert.AreEqual("Lenti Srl|Bianchi|Mario", Leggi(remota, "SELECT RagSociale,Cognome,Nome FROM ClienteOrdinazione"))
        Assert.AreEqual("Montatura|2" & vbLf & "Astuccio|1", Leggi(remota, "SELECT Descrizione,Quantità FROM ContenutoOrdinazione ORDER BY ID"))
        Assert.AreEqual("Montatura|2|NO" & vbLf & "Astuccio|1|NO", Leggi(remota, "SELECT Descrizione,Qta,Consegnata FROM MerceOrdinata ORDER BY ID"))
        Assert.GreaterOrEqual(Pdf(cartella, 2).Length, 2)
    End Sub

    <Test>
    Public Sub RevisionaOrdinazioneRiscriveFornitoreRigheEMerceOrdinata()
        RevisionaOrdinazione(False)
    End Sub

    <Test>
    Public Sub zRevisionaOrdinazioneRiscriveFornitoreRigheEMerceOrdinata()
        RevisionaOrdinazione(True)
    End Sub

    Private Shared Sub RevisionaOrdinazione(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emesso(principale, messaggi, "Ordinazione", remota)
                          Dim ordine As Form = Rivedi(principale, "ToolStripMenuItem58", If(remota, "zRevOrdinazione", "RevOrdinazione"), "Lenti Srl (Bianchi Mario)", "CheckBox5")
                          Assert.IsTrue(CType(Casella(ordine, "CheckBox4"), CheckBox).Checked)
                          Clic(ordine, "Button6")
                          Assert.AreEqual({"Ordinazione modificata"}, messaggi.ToArray())
                      End Sub, DialogResult.No)
        Assert.AreEqual("Verdi|Luigi", Leggi(remota, "SELECT Cognome,Nome FROM ClienteOrdinazione"))
        Assert.AreEqual("Montatura|2" & vbLf & "Astuccio|1" & vbLf & "Lenti|3", Leggi(remota, "SELECT Descrizione,Quantità FROM ContenutoOrdinazione ORDER BY ID"))
        Assert.AreEqual("Montatura|2" & vbLf & "Astuccio|1" & vbLf & "Lenti|3", Leggi(remota, "SELECT Descrizione,Qta FROM MerceOrdinata ORDER BY ID"))
    End Sub

    <Test>
    Public Sub CancellaOrdinazioneLaTogliePerNumeroEAnno()
        CancellaOrdinazione(False)
    End Sub

    <Test>
    Public Sub zCancellaOrdinazioneLaTogliePerNumeroEAnno()
        CancellaOrdinazione(True)
    End Sub

    Private Shared Sub CancellaOrdinazione(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emesso(principale, messaggi, "Ordinazione", remota)
                          Elimina(principale, "ToolStripMenuItem59", If(remota, "zDelOrdinazione", "DelOrdinazione"), "Lenti Srl (Bianchi Mario)")
                          Assert.AreEqual({"Eliminare l'ordinazione N°1 dell'anno " & Now.Year & " ?", "Ordinazione eliminata"}, messaggi.ToArray())
                      End Sub)
        Vuote(remota, "Ordinazioni", "ContenutoOrdinazione", "ClienteOrdinazione", "IntestazioneOrdinazione", "IvaOrdinazioni", "MerceOrdinata", "Table01")
    End Sub

    <Test>
    Public Sub CancellaOrdinazioneStampaICentesimiETogliUnaRigaDalTotale()
        CancellaOrdinazioneStampa(False)
    End Sub

    <Test>
    Public Sub zCancellaOrdinazioneStampaICentesimiETogliUnaRigaDalTotale()
        CancellaOrdinazioneStampa(True)
    End Sub

    ' An order to supplier Bianchi of 1 Lenti at 12,35 and 22% and 1 Astuccio at 5,00 and 4%, opened
    ' in Cancella ordinazione: its preview, printed, shows each amount with two decimals (taxable
    ' 12,35 and 17,35, VAT 2,72 and 2,92); the Astuccio row taken off with the right button (the
    ' question answered Yes) takes its 5,20 off the order's total, 20,27, and nothing off its
    ' discounts.
    Private Shared Sub CancellaOrdinazioneStampa(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Premi(principale, "NuovaOrdinazioneToolStripMenuItem")
                          Dim nuova As Form = Modulo(If(remota, "zInsOrdinazione", "InsOrdinazione"))
                          Scegli(nuova, "ComboBox1", 1)
                          Scegli(nuova, "ComboBox4", 0)
                          Riga(nuova, "1", "Lenti", "12,35", "22")
                          Riga(nuova, "1", "Astuccio", "5,00", "4")
                          Clic(nuova, "Button6")
                          Premi(principale, "ToolStripMenuItem59")
                          Dim ordine As Form = Carica(If(remota, "zDelOrdinazione", "DelOrdinazione"))
                          Dim testo As String = StampaPdf(Sub() Clic(ordine, "Button7")).Select(AddressOf TestoPdf).Single(Function(t) t.Contains("12,35"))
                          For Each importo As String In {"12,35", "17,35", "2,72", "2,92"}
                              StringAssert.IsMatch("(^|\s)" & importo & "(\s|$)", testo, importo)
                          Next
                          Dim righe As DataGridView = Casella(ordine, "DataGridView1")
                          Dim totali As DataGridView = Casella(ordine, "DataGridView3")
                          Assert.AreEqual(20.27, CDbl(totali.Rows(0).Cells(1).Value), 0.001)
                          TogliRiga(righe, 1, messaggi)
                          Assert.AreEqual(1, righe.RowCount)
                          Assert.AreEqual(15.07, CDbl(totali.Rows(0).Cells(1).Value), 0.001)
                          Assert.AreEqual(0, CDbl(totali.Rows(0).Cells(0).Value), 0.001)
                      End Sub)
    End Sub

    ' The row riga of the order's grid taken off as its user takes it off: picked, pressed with the
    ' right button, and the question that begins "Eliminare la riga selezionata?" (it ends with the
    ' row's code, so the answers of Accedi would take it for a notice) answered Yes here meanwhile.
    Friend Shared Sub TogliRiga(ByVal griglia As DataGridView, ByVal riga As Integer, ByVal messaggi As List(Of String))
        Dim risposte As Windows.Forms.Timer = GetType(Programma).GetField("Risponditore", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim timer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                           Dim domanda As String = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
                                           messaggi.Add(domanda)
                                           f.DialogResult = If(domanda.StartsWith("Eliminare la riga selezionata?"), DialogResult.Yes, DialogResult.OK)
                                       End If
                                   Next
                               End Sub
        risposte.Stop()
        timer.Start()
        Try
            griglia.CurrentCell = griglia.Rows(riga).Cells(0)
            Solleva(griglia, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0))
        Finally
            timer.Stop()
            risposte.Start()
        End Try
    End Sub

    <Test>
    Public Sub ListaOrdinazioniMostraLOrdineELoInviaPerMail()
        ListaOrdinazioni(False)
    End Sub

    <Test>
    Public Sub zListaOrdinazioniMostraLOrdineELoInviaPerMail()
        ListaOrdinazioni(True)
    End Sub

    ' The order mailed to its supplier from the list (Button19, ScriviMail2), its rows in the body,
    ' reaches the SMTP stand-in on port 25, which the mail settings (SMTP, DatiMail) point at.
    Private Shared Sub ListaOrdinazioni(ByVal remota As Boolean)
        Dim posta As String = Path.Combine(Application.StartupPath, "Posta")
        If Directory.Exists(posta) Then Directory.Delete(posta, True)
        Dim smtp As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Application.StartupPath, "Smtp.exe") & """ 25 """ & posta & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        smtp.StandardOutput.ReadLine() ' listening
        Try
            Prova(remota, Sub(principale, messaggi)
                              Leggi(remota, "INSERT INTO SMTP (ID,SMTP) VALUES (0,'127.0.0.1'); INSERT INTO DatiMail (ID,Mail,Mittente) VALUES (0,'negozio@ottica.example','Ottica Prova');")
                              Emesso(principale, messaggi, "Ordinazione", remota)
                              Premi(principale, "ToolStripMenuItem60")
                              Dim lista As Form = Modulo(If(remota, "zVisualOrdinazione", "VisualOrdinazione"))
                              Elenco(lista, "Bianchi Mario")
                              Assert.IsTrue(CType(Casella(lista, "CheckBox4"), CheckBox).Checked)
                              Scegli(lista, "ComboBox11", CType(Casella(lista, "ComboBox11"), ComboBox).Items.IndexOf("Lenti Srl"))
                              Clic(lista, "Button19")
                              Dim mail As Form = Modulo(If(remota, "zScriviMail2", "ScriviMail2"))
                              Assert.AreEqual("ordini@lenti.example", Casella(mail, "TextBox4").Text)
                              StringAssert.Contains("Montatura", Casella(mail, "TextBox3").Text)
                              Casella(mail, "TextBox6").Text = "Ordine 1"
                              Clic(mail, "Button1")
                              AttendiLavoro(Casella(mail, "BackgroundWorker1"), 300)
                              ' The mail is logged under the user who sent it.
                              Assert.AreEqual(Casella(principale, "TextBox6").Text, Leggi(remota, "SELECT Utente FROM Operazioni WHERE Testo='Inviata Mail a ordini@lenti.example'"))
                          End Sub, DialogResult.No)
        Finally
            smtp.Kill()
        End Try
        Dim eml As String() = Directory.GetFiles(posta, "*.eml")
        Assert.AreEqual(1, eml.Length)
        StringAssert.Contains("To: ordini@lenti.example", File.ReadAllText(eml(0)))
        StringAssert.Contains("Subject: Ordine 1", File.ReadAllText(eml(0)))
    End Sub

    <Test>
    Public Sub ListaOrdinazioniMostraUnOrdineSenzaRighe()
        Prova(False, Sub(principale, messaggi)
                         Sqlite("Database.mdb", "INSERT INTO Ordinazioni (Numero,Giorno,Mese,Anno,Pagamento,Validita,Confermato,Consegnata,GiorniConsegna) VALUES (1,1,1," & Now.Year & ",'Contanti','60','NO',0,0);" &
                                "INSERT INTO ClienteOrdinazione (Fattura,RagSociale,Cognome,Nome,Intestazione) VALUES (1,'Lenti Srl','Bianchi','Mario','CN');")
                         Premi(principale, "ToolStripMenuItem60")
                         Dim lista As Form = Modulo("VisualOrdinazione")
                         Clicca(Casella(lista, "DataGridView4"), 0)
                         Assert.AreEqual("Bianchi", Casella(lista, "TextBox19").Text)
                         Assert.AreEqual(0, CType(Casella(lista, "DataGridView1"), DataGridView).RowCount)
                         Assert.IsEmpty(messaggi)
                     End Sub)
    End Sub

    <Test>
    Public Sub MerceOrdinataElencaLaMerceDellOrdineESegnaLaConsegna()
        MerceOrdinata(False)
    End Sub

    <Test>
    Public Sub zMerceOrdinataElencaLaMerceDellOrdineESegnaLaConsegna()
        MerceOrdinata(True)
    End Sub

    Private Shared Sub MerceOrdinata(ByVal remota As Boolean)
        Prova(remota, Sub(principale, messaggi)
                          Emesso(principale, messaggi, "Ordinazione", remota)
                          Premi(principale, "MerceOrdinataToolStripMenuItem")
                          Dim merce As Form = Modulo(If(remota, "zMerceOrdinata", "MerceOrdinata"))
                          Dim griglia As DataGridView = Casella(merce, "DataGridView1")
                          Dim righe As Func(Of String) = Function() String.Join(vbLf, griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))))
                          Dim ordine As String = "1/" & Now.Year & "|Lenti Srl|"
                          Dim giorni As String = "|" & Now.ToString("dd/MM/yyyy") & "|" & Now.ToString("dd/MM/yyyy") & "|"
                          Assert.AreEqual(ordine & "Montatura|2" & giorni & "NO" & vbLf & ordine & "Astuccio|1" & giorni & "NO", righe())
                          griglia.CurrentCell = griglia.Rows(1).Cells(0)
                          Clic(merce, "Button1")
                          Assert.AreEqual(ordine & "Montatura|2" & giorni & "NO" & vbLf & ordine & "Astuccio|1" & giorni & "SI", righe())
                          Assert.IsEmpty(messaggi)
                      End Sub, DialogResult.No)
        Assert.AreEqual("Montatura|NO" & vbLf & "Astuccio|SI", Leggi(remota, "SELECT Descrizione,Consegnata FROM MerceOrdinata ORDER BY ID"))
    End Sub

    ' The program started on the storage (Inizia) with its questions answered domanda, lavoro
    ' done on it, the program closed; no error is logged meanwhile.
    Friend Shared Sub Prova(ByVal remota As Boolean, ByVal lavoro As Action(Of Form, List(Of String)), Optional ByVal domanda As DialogResult = DialogResult.Yes)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Inizia(messaggi, remota, domanda)
        Try
            lavoro(principale, messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' A document of the kind tipo (DDT, Preventivo, Ordinazione) emitted from its menu item, as
    ' Emetti emits it: a DDT to supplier Bianchi for a repair, a quote to client Rossi and an
    ' order to supplier Bianchi, each valid 60 days, the order confirmed.
    Private Shared Function Documento(ByVal principale As Form, ByVal tipo As String, ByVal remota As Boolean) As Form
        Select Case tipo
            Case "DDT"
                Return Emetti(principale, "EmettiToolStripMenuItem", If(remota, "zInsDDT", "InsDDT"))
            Case "Preventivo"
                Return Emetti(principale, "ToolStripMenuItem42", If(remota, "zInsPreventivo", "InsPreventivo"), "Rossi", "60")
            Case Else
                Return Emetti(principale, "NuovaOrdinazioneToolStripMenuItem", If(remota, "zInsOrdinazione", "InsOrdinazione"), nota:="60", confermata:=True)
        End Select
    End Function

    ' The document of Documento emitted, and the messages it showed dropped.
    Friend Shared Sub Emesso(ByVal principale As Form, ByVal messaggi As List(Of String), ByVal tipo As String, ByVal remota As Boolean)
        Documento(principale, tipo, remota)
        messaggi.Clear()
    End Sub

    ' The revision form of the menu item voce on the document just emitted (its client preselected
    ' in the list as cliente, its surname shown, its two rows), with the first name of the list
    ' picked instead, taken Da Anagrafica (the check box anagrafica), and one more row (3 Lenti at
    ' 20,00 and 22%), not yet saved.
    Friend Shared Function Rivedi(ByVal principale As Form, ByVal voce As String, ByVal nome As String, ByVal cliente As String, ByVal anagrafica As String) As Form
        Premi(principale, voce)
        Dim documento As Form = Carica(nome)
        Assert.AreEqual(cliente, CType(Casella(documento, "ComboBox8"), ComboBox).Text)
        StringAssert.Contains(Casella(documento, "TextBox19").Text, cliente)
        Assert.AreEqual(2, CType(Casella(documento, "DataGridView1"), DataGridView).RowCount)
        Scegli(documento, "ComboBox8", 0)
        CType(Casella(documento, anagrafica), CheckBox).Checked = True
        Riga(documento, "3", "Lenti", "20,00", "22")
        Return documento
    End Function

    ' Modifica Dati Cliente/Fornitore (Button3) of documento opens the card of the storage in use
    ' (scheda, or its z twin) on the row with surname cognome chosen in the register (elenco) that
    ' the menu item voce opens; the card is closed again.
    Private Shared Sub Scheda(ByVal principale As Form, ByVal documento As Form, ByVal remota As Boolean, ByVal voce As String, ByVal elenco As String, ByVal scheda As String, ByVal cognome As String)
        Dim z As String = If(remota, "z", "")
        Premi(principale, voce)
        Dim registro As DataGridView = Casella(Modulo(z & elenco), "DataGridView1")
        registro.CurrentCell = registro.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells.Cast(Of DataGridViewCell).Any(Function(c) c.Value IsNot Nothing AndAlso c.Value.ToString() = cognome)).Cells(1)
        Clic(documento, "Button3")
        Dim carta As Form = Modulo(z & scheda)
        Assert.IsTrue(carta.Visible, z & scheda)
        Assert.AreEqual(cognome, Casella(carta, "TextBox2").Text)
        carta.Close()
    End Sub

    ' The document just emitted (its client selected in the hidden list as cliente, its surname and
    ' register ID 1 shown) deleted through the form of the menu item voce, the question answered Yes.
    Private Shared Sub Elimina(ByVal principale As Form, ByVal voce As String, ByVal nome As String, ByVal cliente As String)
        Premi(principale, voce)
        Dim documento As Form = Carica(nome)
        Assert.AreEqual(cliente, CType(Casella(documento, "ComboBox8"), ComboBox).SelectedItem)
        StringAssert.Contains(Casella(documento, "TextBox19").Text, cliente)
        Assert.AreEqual("1", Casella(documento, "TextBox6").Text)
        Clic(documento, "Button6")
    End Sub

    ' The program started and logged in (Accedi), switched to MariaDB where remota, with the data of
    ' Anagrafiche on the storage in use; the messages shown so far are dropped.
    Private Shared Function Inizia(ByVal messaggi As List(Of String), ByVal remota As Boolean, ByVal domanda As DialogResult) As Form
        Dim principale As Form = Accedi(messaggi, domanda)
        If remota Then PassaAMySql(principale)
        Anagrafiche(remota)
        messaggi.Clear()
        Return principale
    End Function

    ' The form opened by the menu item just pressed, with the first document of the shop's first
    ' year and month picked in its lists (anno, mese, numero), as the user picks them.
    Friend Shared Function Carica(ByVal nome As String) As Form
        Dim documento As Form = Modulo(nome)
        Scegli(documento, "ComboBox1", 0)
        Scegli(documento, "ComboBox9", 0)
        Scegli(documento, "ComboBox7", 0)
        Return documento
    End Function

    ' A document emitted through the Ins form that the menu item voce opens: the second name of its
    ' list (whose surname is cognome), the first payment, two rows (2 Montatura at 50,00 and 22%,
    ' 1 Astuccio at 5,00 and 4%, where the form shows the VAT), the note (a DDT's reason, the validity in days of a quote
    ' or an order), an order confirmed where confermata, then EMETTI (Button6). The form is returned.
    Private Shared Function Emetti(ByVal principale As Form, ByVal voce As String, ByVal nome As String, Optional ByVal cognome As String = "Bianchi", Optional ByVal nota As String = "Riparazione", Optional ByVal confermata As Boolean = False) As Form
        Premi(principale, voce)
        Dim documento As Form = Modulo(nome)
        Scegli(documento, "ComboBox1", 1)
        Assert.AreEqual(cognome, Casella(documento, "TextBox19").Text)
        Scegli(documento, "ComboBox4", 0)
        Riga(documento, "2", "Montatura", "50,00", "22")
        Riga(documento, "1", "Astuccio", "5,00", "4")
        Casella(documento, "TextBox23").Text = nota
        If confermata Then CType(Casella(documento, "CheckBox4"), CheckBox).Checked = True
        Clic(documento, "Button6")
        Return documento
    End Function

    ' Each table named holds no rows: the document is gone from every table its emit writes.
    Private Shared Sub Vuote(ByVal remota As Boolean, ByVal ParamArray tabelle As String())
        For Each tabella As String In tabelle
            Assert.AreEqual("0", Leggi(remota, "SELECT count(*) FROM " & tabella), tabella)
        Next
    End Sub

    ' The rows that sql gives on the Access file, or on the remote database where remota, as
    ' sqlite3 prints them (fields joined by |, rows by line feeds).
    Private Shared Function Leggi(ByVal remota As Boolean, ByVal sql As String) As String
        Return If(remota, MySqlLeggi(sql), Sqlite("Database.mdb", sql))
    End Function

    ' Two suppliers, two clients, a unit, a payment and the shop's header of each document, on the
    ' Access file or on the remote database.
    Private Shared Sub Anagrafiche(ByVal remota As Boolean)
        Dim sql As String = "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,ResCitta,Mail1) VALUES ('Lenti Srl','Bianchi','Mario','Roma','ordini@lenti.example'),('','Verdi','Luigi','Milano','');" &
               "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Rossi','Anna'),('','Neri','Paolo');" &
               "INSERT INTO Misura (Nome) VALUES ('Pz'); INSERT INTO Pagamento (Nome) VALUES ('Contanti');" &
               String.Concat({"DatiDDT", "DatiPreventivi", "DatiOrdinazione", "DatiFatture"}.Select(Function(t) "INSERT INTO " & t & " (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');"))
        Leggi(remota, sql)
    End Sub

    ' The list form (DataGridView4) shows the one document, number 1 of this year made out to
    ' destinatario (its last column, Cliente); a click on it loads it: its surname and its two rows.
    Private Shared Sub Elenco(ByVal lista As Form, ByVal destinatario As String)
        Dim griglia As DataGridView = Casella(lista, "DataGridView4")
        Assert.AreEqual(1, griglia.RowCount)
        Assert.AreEqual(Now.Year & "|1|" & destinatario, String.Join("|", griglia.Rows(0).Cells(0).Value, griglia.Rows(0).Cells(3).Value, griglia.Rows(0).Cells(griglia.ColumnCount - 1).Value))
        Clicca(griglia, 0)
        Assert.AreEqual(destinatario.Split(" "c)(0), Casella(lista, "TextBox19").Text)
        Assert.AreEqual(2, CType(Casella(lista, "DataGridView1"), DataGridView).RowCount)
    End Sub

    ' A row of the grid clicked with the left button, as the user clicks it.
    Private Shared Sub Clicca(ByVal griglia As DataGridView, ByVal riga As Integer)
        griglia.CurrentCell = griglia.Rows(riga).Cells(0)
        Solleva(griglia, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
    End Sub

    ' The cups-pdf printer set up to write its PDFs in a fresh folder, which is returned, once the
    ' jobs still queued (the copies an earlier test printed) have gone out (a minute at most).
    Private Shared Function Stampante() As String
        CodaVuota()
        Dim cartella As String = Path.Combine(Application.StartupPath, "Stampe")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        EseguiStub("print", "setup", """" & cartella & """")
        Return cartella
    End Function

    ' The PDFs in the printer's folder, once there are quanti of them (a minute at most). The
    ' printer is the machine's: a job of another program may land there too.
    Private Shared Function Pdf(ByVal cartella As String, ByVal quanti As Integer) As String()
        Dim file As String() = {}
        For i As Integer = 1 To 300
            file = Directory.GetFiles(cartella, "*.pdf", SearchOption.AllDirectories)
            If file.Length >= quanti Then Exit For
            Thread.Sleep(200)
        Next
        Thread.Sleep(500)
        Return file
    End Function

End Class
