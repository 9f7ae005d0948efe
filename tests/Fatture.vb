Imports System.IO
Imports MySql.Data.MySqlClient
Imports NUnit.Framework

' Invoices, received invoices, receipts and the numbers and dates of documents (Contabilità), each
' job opened from its menu item on the Access files, and its z twin on MariaDB after the switch made
' through ServerRemoto's own code.
<TestFixture>
Public Class Fatture

    Private Const Server As String = "Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;"

    <Test>
    Public Sub InsFatturaElencaDueClientiEPrendeIlSecondo()
        ElencaClienti(False)
    End Sub

    <Test>
    Public Sub zInsFatturaElencaDueClientiEPrendeIlSecondo()
        ElencaClienti(True)
    End Sub

    Private Sub ElencaClienti(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti, "ToolStripMenuItem11", "InsFattura")
            Dim clienti As ComboBox = Casella(form, "ComboBox1")
            Assert.AreEqual({"Rossi Mario", "Verdi Anna"}, clienti.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
            clienti.SelectedIndex = 1
            Assert.AreEqual("Verdi|Anna|VRDNNA", String.Join("|", {"TextBox19", "TextBox21", "TextBox9"}.Select(Function(n) Casella(form, n).Text)))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
    End Sub

    ' Emetti Fattura: a client picked, rows added (Ricava IVA, Calcola %), one modified, the rows of a
    ' first try cleared, the preview looked at, then EMETTI and its two copies printed.
    <Test>
    Public Sub InsFatturaEmetteEStampaUnaFatturaConDueRighe()
        EmettiFattura(False)
    End Sub

    <Test>
    Public Sub zInsFatturaEmetteEStampaUnaFatturaConDueRighe()
        EmettiFattura(True)
    End Sub

    Private Sub EmettiFattura(ByVal remoto As Boolean)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim anteprime As New List(Of String)
        Dim timer As Timer = ChiudiAnteprime(anteprime)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle, "ToolStripMenuItem11", "InsFattura")
            Riga(form, "1", "Prova", "10", "22", "0")
            Clic(form, "Button8") ' CANCELLA TUTTO
            Assert.AreEqual(0, CType(Casella(form, "DataGridView1"), DataGridView).RowCount)
            messaggi.Clear()
            CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = 1
            Riga(form, "2", "Montatura", "122", "22", "0", "Button4") ' Ricava IVA: 122 lordo = 100 netto
            Riga(form, "1", "Lente", "50", "22", "10", "Button9") ' Calcola %: 10% di 50 = 5
            ' The first row modified: three frames instead of two.
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            righe.CurrentCell = righe.Rows(0).Cells(3)
            Invoca(righe, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
            Casella(form, "TextBox10").Text = "3"
            Clic(form, "Button10")
            Assert.AreEqual("300,00|366,00|50,00|54,90", String.Join("|", {righe.Rows(0).Cells(5).Value, righe.Rows(0).Cells(8).Value, righe.Rows(1).Cells(5).Value, righe.Rows(1).Cells(8).Value}))
            CType(Casella(form, "ComboBox4"), ComboBox).SelectedIndex = 0
            Clic(form, "Button7") ' ANTEPRIMA
            pdf = StampaPdf(Sub() Clic(form, "Button6"), 2) ' EMETTI
            Assert.AreEqual({"Fattura emessa", "Si desidera stampare 2 copie della fattura appena emessa?"}, messaggi.Skip(1).ToArray())
            StringAssert.EndsWith("La fattura sarà emessa con i dati visualizzati.", messaggi(0))
            Assert.AreEqual(1, anteprime.Count)
        Finally
            timer.Stop()
            Esci(principale)
        End Try
        NessunErrore()
        Assert.AreEqual("1|Contanti", Leggi(remoto, "SELECT Numero,Pagamento FROM Fatture"))
        Assert.AreEqual("Verdi|Anna", Leggi(remoto, "SELECT Cognome,Nome FROM ClienteFattura"))
        Assert.AreEqual("Montatura|3|100|0.22" & vbLf & "Lente|1|50|0.22", Leggi(remoto, "SELECT Descrizione,Quantità,PrezzoUni,AliquotaIVA FROM ContenutoFattura ORDER BY ID"))
        Assert.AreEqual("1", Leggi(remoto, "SELECT count(*) FROM IvaFatture"))
        Assert.GreaterOrEqual(pdf.Length, 2, "PDF")
    End Sub

    ' Emetti Fattura IMMEDIATA: a row at 4% VAT (on the Access files tagged with the Sistema TS expense
    ' type), the split payment row and a new number (their buttons stay locked in the demo and without
    ' the Plus module, so their handlers are called as the buttons call them), then IMMEDIATA.
    <Test>
    Public Sub InsFatturaImmediataConTipologiaSpesaSplitPaymentENuovoNumero()
        FatturaImmediata(False)
    End Sub

    <Test>
    Public Sub zInsFatturaImmediataConSplitPaymentENuovoNumero()
        FatturaImmediata(True)
    End Sub

    Private Sub FatturaImmediata(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim timer As Timer = RispondiInputBox("7")
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle, "ToolStripMenuItem11", "InsFattura")
            CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = 1
            Riga(form, "1", "Occhiali", "100", "4", "0")
            Chiama(form, "Button12_Click") ' Split payment
            Chiama(form, "Button11_Click") ' Cambia numero
            Assert.AreEqual("7", Casella(form, "TextBox1").Text)
            CType(Casella(form, "ComboBox4"), ComboBox).SelectedIndex = 0
            Clic(form, "Button2") ' IMMEDIATA
            Assert.Contains("Fattura emessa", messaggi)
            If Not remoto Then Assert.AreEqual("Impostare la riga di fattura come (AD) per l'invio al Sistema TS?", messaggi(0))
        Finally
            timer.Stop()
            Esci(principale)
        End Try
        NessunErrore()
        Assert.AreEqual("7", Leggi(remoto, "SELECT Numero FROM Fatture"))
        Assert.AreEqual(If(remoto, "Occhiali", "Occhiali (AD) ") & "|100|4" & vbLf & "IVA a Vs. carico ex art.17-ter,DPR n.633/72|0|0", Leggi(remoto, "SELECT Descrizione,PrezzoUni,CAST(ROUND(AliquotaIVA*100) AS INTEGER) FROM ContenutoFattura ORDER BY ID"))
    End Sub

    ' Modifica Fattura: invoice 1 of March 2025 picked by year, month and number, a row added and the
    ' first row modified, the payment changed, the client taken Da Anagrafica, the preview looked at,
    ' then MODIFICA.
    <Test>
    Public Sub ModFatturaModificaRigheEPagamento()
        ModificaFattura(False)
    End Sub

    <Test>
    Public Sub zModFatturaModificaRigheEPagamento()
        ModificaFattura(True)
    End Sub

    Private Sub ModificaFattura(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim anteprime As New List(Of String)
        Dim timer As Timer = ChiudiAnteprime(anteprime)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle & UnaFattura, "ToolStripMenuItem3", "ModFattura")
            ScegliDocumento(form)
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual(1, righe.RowCount)
            Assert.AreEqual("Verdi", Casella(form, "TextBox19").Text)
            Riga(form, "1", "Astuccio", "10", "22", "0")
            righe.CurrentCell = righe.Rows(0).Cells(3)
            Invoca(righe, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
            Casella(form, "TextBox10").Text = "3"
            Clic(form, "Button2") ' Modifica riga
            Scegli(form, "ComboBox4", "Bonifico")
            CType(Casella(form, "CheckBox2"), CheckBox).Checked = True ' Da Anagrafica
            Clic(form, "Button7") ' ANTEPRIMA
            Clic(form, "Button6") ' MODIFICA
            Assert.AreEqual({"Fattura modificata"}, messaggi.ToArray())
            Assert.AreEqual(1, anteprime.Count)
        Finally
            timer.Stop()
            Esci(principale)
        End Try
        NessunErrore()
        Assert.AreEqual("1|10|3|2025|Bonifico", Leggi(remoto, "SELECT Numero,Giorno,Mese,Anno,Pagamento FROM Fatture"))
        Assert.AreEqual("Montatura|3|100" & vbLf & "Astuccio|1|10", Leggi(remoto, "SELECT Descrizione,Quantità,PrezzoUni FROM ContenutoFattura ORDER BY ID"))
        Assert.AreEqual("Verdi|Anna|VRDNNA", Leggi(remoto, "SELECT Cognome,Nome,CF FROM ClienteFattura"))
    End Sub

    ' Cancella Fattura: invoice 1 of March 2025 picked, its client and rows shown, printed, then ELIMINA,
    ' answered Yes: the invoice is gone from every table its emit writes.
    <Test>
    Public Sub DelFatturaEliminaLaFattura()
        CancellaFattura(False)
    End Sub

    <Test>
    Public Sub zDelFatturaEliminaLaFattura()
        CancellaFattura(True)
    End Sub

    Private Sub CancellaFattura(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim anteprime As New List(Of String)
        Dim timer As Timer = ChiudiAnteprime(anteprime)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle & UnaFattura & "INSERT INTO Table03 (Codice,CampoA1,Note1) VALUES ('1','','');", "ToolStripMenuItem4", "DelFattura")
            ScegliDocumento(form)
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("Montatura|2|100,00|244,00", String.Join("|", {3, 1, 4, 8}.Select(Function(c) righe.Rows(0).Cells(c).Value)))
            Assert.AreEqual("Verdi|Anna", Casella(form, "TextBox19").Text & "|" & Casella(form, "TextBox21").Text)
            Clic(form, "Button7") ' ANTEPRIMA
            Clic(form, "Button6") ' ELIMINA
            Assert.AreEqual({"Eliminare la Fattura N°1 dell'anno 2025 ?"}, messaggi.Take(1).ToArray())
            Assert.AreEqual(1, anteprime.Count)
        Finally
            timer.Stop()
            Esci(principale)
        End Try
        NessunErrore()
        For Each tabella As String In {"Fatture", "ContenutoFattura", "ClienteFattura", "IntestazioneFattura", "IvaFatture", "Table01", "Table03"}
            Assert.AreEqual("0", Leggi(remoto, "SELECT count(*) FROM " & tabella), tabella)
        Next
    End Sub

    ' Cancella Fattura on invoice 1 of March 2025 of the blank series, while series A has its own
    ' invoice 1 of 2025 to another client: the client shown is the invoice's own, and its row with
    ' a discount under one euro is totalled as (2 x 10,00 - 0,50) + 22% VAT, on the screen and on
    ' the print of its preview.
    <Test>
    Public Sub DelFatturaMostraClienteERigheDellaSuaNumerazione()
        CancellaFatturaDellaNumerazione(False)
    End Sub

    <Test>
    Public Sub zDelFatturaMostraClienteERigheDellaSuaNumerazione()
        CancellaFatturaDellaNumerazione(True)
    End Sub

    Private Sub CancellaFatturaDellaNumerazione(ByVal remoto As Boolean)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle &
                "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES (1,5,3,2025,'Contanti','0,00','0,00','0,00','','A',0,'SI'),(1,10,3,2025,'Contanti','0,00','0,00','0,00','',' ',0,'SI');" &
                "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (1,'','Rossi','Mario','','','','','','RSSMRA','','','CN'),(2,'','Verdi','Anna','','','','','','VRDNNA','','','CN');" &
                "INSERT INTO IntestazioneFattura (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (2,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');" &
                "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (1,'Montatura','pz',1,100,0.22,0,'',100),(2,'Lenti','pz',2,10,0.22,0.5,'',10);",
                "ToolStripMenuItem4", "DelFattura")
            ScegliDocumento(form)
            Assert.AreEqual("Verdi|Anna", Casella(form, "TextBox19").Text & "|" & Casella(form, "TextBox21").Text)
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("Lenti|2|10,00|0,50|23,79", String.Join("|", {3, 1, 4, 7, 8}.Select(Function(c) righe.Rows(0).Cells(c).Value)))
            Assert.AreEqual("23,79", CType(Casella(form, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value)
            pdf = StampaPdf(Sub() Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        ' The print: the row, the VAT of 4,29 and the total of 23,79, each with its two decimals.
        Dim testo As String = pdf.Select(Function(f) TestoPdf(f)).FirstOrDefault(Function(t) t.Contains("Lenti"))
        Assert.IsNotNull(testo, "PDF")
        StringAssert.IsMatch("Verdi Anna", testo)
        StringAssert.IsMatch(" 0,50 +19,50\s", testo)
        StringAssert.IsMatch(" 4,29 +23,79\s", testo)
        StringAssert.IsMatch("22% +20,00 +4,29\s", testo)
    End Sub

    ' Cancella Fattura with the Plus module bought (its print wraps long descriptions): the preview of
    ' an invoice whose row has a 71-character description, printed, shows the whole description and
    ' the totals of the page.
    <Test>
    Public Sub DelFatturaPlusStampaTuttaLaDescrizioneLunga()
        StampaDescrizioneLunga(False)
    End Sub

    <Test>
    Public Sub zDelFatturaPlusStampaTuttaLaDescrizioneLunga()
        StampaDescrizioneLunga(True)
    End Sub

    Private Sub StampaDescrizioneLunga(ByVal remoto As Boolean)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Casella(principale, "TextBox7").Text = "SI"
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle & UnaFattura.Replace("'Montatura'", "'Montatura in titanio con aste flessibili e cerniere a molla, nero opaco'"), "ToolStripMenuItem4", "DelFattura")
            StringAssert.EndsWith("Elimina Fattura Plus", form.Text)
            ScegliDocumento(form)
            pdf = StampaPdf(Sub() Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        ' Lines of 35 characters: the 71st, "o", on a third line of its own.
        Dim testo As String = pdf.Select(Function(f) TestoPdf(f)).FirstOrDefault(Function(t) t.Contains("Montatura in titanio con aste"))
        Assert.IsNotNull(testo, "PDF")
        StringAssert.IsMatch("ibili e cerniere a molla, nero opac\s+o ", testo)
        StringAssert.Contains("244,00", testo)
    End Sub

    ' Lista Fatture: the list shows invoice 1 of March 2025 with its client, a click on it shows the invoice,
    ' its preview is printed, and (Access only) Genera Fattura Elettronica writes its e-invoice record.
    <Test>
    Public Sub VisualFatturaElencaMostraStampaEGeneraLaFatturaElettronica()
        ListaFatture(False)
    End Sub

    <Test>
    Public Sub zVisualFatturaElencaMostraStampaEGeneraLaFatturaElettronica()
        ListaFatture(True)
    End Sub

    Private Sub ListaFatture(ByVal remoto As Boolean)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle & UnaFattura, "ToolStripMenuItem15", "VisualFattura")
            Dim lista As DataGridView = Casella(form, "DataGridView4")
            Assert.AreEqual("2025|3|10|1||Verdi Anna", String.Join("|", lista.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) (c.Value & "").Trim())))
            lista.CurrentCell = lista.Rows(0).Cells(0)
            Invoca(lista, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 30, 0))
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("Montatura", righe.Rows(0).Cells(3).Value)
            pdf = StampaPdf(Sub() Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
            If Not remoto Then
                Clic(form, "Button2") ' Genera Fattura Elettronica (on the Access files only)
                Assert.AreEqual({"Salvare il documento Fttura Elettronica N°:1, Anno:2025?", "La Fattura è stata Generata in formato Elettronico."}, messaggi.ToArray())
                Assert.AreEqual("1", Sqlite("Database.mdb", "SELECT count(*) FROM DocFtPAPR12 WHERE Numero=1 AND Anno=2025"))
            End If
            Assert.AreEqual(0, messaggi.Count - If(remoto, 0, 2), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        Assert.GreaterOrEqual(pdf.Length, 1, "PDF")
    End Sub

    ' Lista Fatture: an invoice row of 2 × 100 at 22 % with a discount of 0,50 is shown with its VAT on the
    ' price less the discount, 243,39, as a discount of one or more is.
    <Test>
    Public Sub VisualFatturaMostraUnoScontoSottoUno()
        ListaFattureConSconto(False)
    End Sub

    <Test>
    Public Sub zVisualFatturaMostraUnoScontoSottoUno()
        ListaFattureConSconto(True)
    End Sub

    Private Sub ListaFattureConSconto(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle & UnaFattura.Replace("0.22,0,'',100", "0.22,0.5,'',100"), "ToolStripMenuItem15", "VisualFattura")
            Dim lista As DataGridView = Casella(form, "DataGridView4")
            lista.CurrentCell = lista.Rows(0).Cells(0)
            Invoca(lista, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 30, 0))
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("Montatura|243,39", String.Join("|", {3, 8}.Select(Function(c) righe.Rows(0).Cells(c).Value.ToString())))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
    End Sub

    ' Registra Fattura Ricevuta: the second supplier picked and its data opened (Modifica Dati Fornitore, on
    ' the supplier picked in the register), two rows, the supplier's own number and the payment given, then
    ' EMETTI FATTURA: header, supplier, rows and rates written under register number 1 of the year, and
    ' the next number offered.
    <Test>
    Public Sub InsFatturaRRegistraUnaFatturaConDueRighe()
        RegistraFatturaRicevuta(False)
    End Sub

    <Test>
    Public Sub zInsFatturaRRegistraUnaFatturaConDueRighe()
        RegistraFatturaRicevuta(True)
    End Sub

    Private Sub RegistraFatturaRicevuta(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            If remoto Then PassaAMySql(principale)
            EseguiSu(remoto, DatiSocietari & DueFornitori & Tabelle)
            messaggi.Clear()
            Premi(principale, "AnagraficaFornitoriToolStripMenuItem")
            Dim registro As DataGridView = Casella(Modulo(If(remoto, "zAnagraficaFornitori", "AnagraficaFornitori")), "DataGridView1")
            registro.CurrentCell = registro.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(1).Value = "Montature Spa").Cells(1)
            Premi(principale, "ToolStripMenuItem12")
            Dim form As Form = Modulo(If(remoto, "zInsFatturaR", "InsFatturaR"))
            Attendi(Function() form.Visible)
            Assert.AreEqual("1", Casella(form, "TextBox1").Text)
            Scegli(form, "ComboBox1", "Montature Spa")
            Assert.AreEqual("02222222222", Casella(form, "TextBox8").Text)
            Clic(form, "Button3") ' Modifica Dati Fornitore
            Dim fornitore As Form = Modulo(If(remoto, "zModFornitore", "ModFornitore"))
            Assert.AreEqual("Montature Spa", Casella(fornitore, "TextBox1").Text)
            fornitore.Close()
            Riga(form, "2", "Montatura", "50", "22", "0")
            Riga(form, "1", "Astuccio", "10", "22", "0")
            Casella(form, "TextBox24").Text = "F-88"
            Scegli(form, "ComboBox4", "Bonifico")
            Clic(form, "Button6") ' EMETTI FATTURA
            Assert.Contains("Fattura registrata", messaggi)
            Assert.AreEqual("2", Casella(form, "TextBox1").Text)
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        Dim oggi As Date = Date.Today
        Dim fattura As String = Leggi(remoto, "SELECT ID FROM FattureR")
        Assert.AreEqual("1|F-88|" & oggi.Day & "|" & oggi.Month & "|" & oggi.Year & "|Bonifico|", Leggi(remoto, "SELECT Numero,NumeroRBis,Giorno,Mese,Anno,Pagamento,Numerazione FROM FattureR"))
        Assert.AreEqual(fattura & "|Montature Spa|02222222222", Leggi(remoto, "SELECT Fattura,RagSociale,Piva FROM ClienteFatturaR"))
        Assert.AreEqual(fattura & "|Ottica Prova", Leggi(remoto, "SELECT Fattura,Nome FROM IntestazioneFatturaR"))
        Assert.AreEqual("0|4|10|22", Leggi(remoto, "SELECT IVA1,IVA2,IVA3,IVA4 FROM IvaFattureR WHERE IDFattura=" & fattura))
        Assert.AreEqual("Montatura|pz|2|50|0.22" & vbLf & "Astuccio|pz|1|10|0.22", Leggi(remoto, "SELECT Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA FROM ContenutoFatturaR WHERE Fattura=" & fattura & " ORDER BY ID"))
    End Sub

    ' Registra Fattura Ricevuta: a row of 1 x 12,50 at 22 % with a discount of 0 is completed with its
    ' total 15,25, no error shown.
    <Test>
    Public Sub zInsFatturaRCompletaUnaRigaConPrezzoDecimaleESconto0()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, True, messaggi, DatiSocietari & DueFornitori & Tabelle, "ToolStripMenuItem12", "InsFatturaR")
            Riga(form, "1", "Astuccio", "12,50", "22", "0")
            Assert.AreEqual("15,25", Casella(form, "DataGridView1").Rows(0).Cells(8).Value & "")
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
    End Sub

    ' Modifica Fattura Ricevuta: received invoice 1 of March 2025 picked, a row added, the payment changed,
    ' the other supplier picked and taken Da Anagrafica, the preview looked at, then MODIFICA.
    <Test>
    Public Sub ModFatturaRModificaRigheEPagamento()
        ModificaFatturaRicevuta(False)
    End Sub

    <Test>
    Public Sub zModFatturaRModificaRigheEPagamento()
        ModificaFatturaRicevuta(True)
    End Sub

    Private Sub ModificaFatturaRicevuta(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim anteprime As New List(Of String)
        Dim timer As Timer = ChiudiAnteprime(anteprime)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueFornitori & Tabelle & UnaFatturaRicevuta, "ToolStripMenuItem13", "ModFatturaR")
            ScegliDocumento(form)
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual(1, righe.RowCount)
            Assert.AreEqual("Lenti Srl", Casella(form, "TextBox20").Text)
            Riga(form, "1", "Astuccio", "10", "22", "0")
            Scegli(form, "ComboBox4", "Bonifico")
            Scegli(form, "ComboBox8", "Montature Spa")
            CType(Casella(form, "CheckBox2"), CheckBox).Checked = True ' Da Anagrafica
            Clic(form, "Button7") ' ANTEPRIMA
            Clic(form, "Button6") ' MODIFICA
            Assert.Contains("Fattura modificata", messaggi)
            Assert.AreEqual(1, anteprime.Count)
        Finally
            timer.Stop()
            Esci(principale)
        End Try
        NessunErrore()
        Assert.AreEqual("1|10|3|2025|Bonifico", Leggi(remoto, "SELECT Numero,Giorno,Mese,Anno,Pagamento FROM FattureR"))
        Assert.AreEqual("Lenti|5|40" & vbLf & "Astuccio|1|10", Leggi(remoto, "SELECT Descrizione,Quantità,PrezzoUni FROM ContenutoFatturaR ORDER BY ID"))
        Assert.AreEqual("Montature Spa|02222222222", Leggi(remoto, "SELECT RagSociale,Piva FROM ClienteFatturaR"))
    End Sub

    ' Cancella Fattura Ricevuta: received invoice 1 of March 2025 picked, its supplier and rows shown, then
    ' ELIMINA, answered Yes: the invoice is gone from every table its registration writes.
    <Test>
    Public Sub DelFatturaREliminaLaFattura()
        CancellaFatturaRicevuta(False)
    End Sub

    <Test>
    Public Sub zDelFatturaREliminaLaFattura()
        CancellaFatturaRicevuta(True)
    End Sub

    Private Sub CancellaFatturaRicevuta(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueFornitori & Tabelle & UnaFatturaRicevuta, "ToolStripMenuItem14", "DelFatturaR")
            ScegliDocumento(form)
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("Lenti|5", righe.Rows(0).Cells(3).Value & "|" & righe.Rows(0).Cells(1).Value)
            Assert.AreEqual("Lenti Srl", Casella(form, "TextBox20").Text)
            Clic(form, "Button6") ' ELIMINA
            StringAssert.StartsWith("Eliminare", messaggi(0))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        For Each tabella As String In {"FattureR", "ContenutoFatturaR", "ClienteFatturaR", "IntestazioneFatturaR", "IvaFattureR"}
            Assert.AreEqual("0", Leggi(remoto, "SELECT count(*) FROM " & tabella), tabella)
        Next
    End Sub

    ' Cancella Fattura Ricevuta, its ANTEPRIMA printed: a row of 1 x 12,34 at 22 % prints its taxable, its VAT
    ' (2,71) and the totals with two decimals, in the plain layout and, with the Plus module bought, in the one
    ' that wraps a 71-character description over three lines of 35, down to its last character.
    <Test>
    Public Sub DelFatturaRStampaImportiConDueDecimali()
        StampaFatturaRicevuta(False)
    End Sub

    <Test>
    Public Sub zDelFatturaRStampaImportiConDueDecimali()
        StampaFatturaRicevuta(True)
    End Sub

    Private Sub StampaFatturaRicevuta(ByVal remoto As Boolean)
        Const descrizione As String = "Lenti progressive in policarbonato con trattamento per la luce blu e UV"
        Dim testi As New List(Of String)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim fattura As String = UnaFatturaRicevuta.Replace("(1,'Lenti','pz',5,40,0.22,0,'',40)", "(1,'" & descrizione & "','pz',1,12.34,0.22,0,'',12.34)")
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueFornitori & Tabelle & fattura, "ToolStripMenuItem14", "DelFatturaR")
            For Each plus As String In {"NO", "SI"}
                If plus = "SI" Then
                    form.Close()
                    Casella(principale, "TextBox7").Text = plus
                    Premi(principale, "ToolStripMenuItem14")
                    form = Modulo(If(remoto, "z", "") & "DelFatturaR")
                    Attendi(Function() form.Visible)
                End If
                ScegliDocumento(form)
                Dim pdf As String() = StampaPdf(Sub() Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
                Assert.GreaterOrEqual(pdf.Length, 1, "PDF " & plus)
                testi.Add(TestoPdf(pdf(0)))
            Next
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        For Each testo As String In testi
            StringAssert.DoesNotMatch(",\d{3}", testo)
            StringAssert.IsMatch("(?<![\d,])12,34(?!\d)", testo)
            StringAssert.IsMatch("(?<![\d,])2,71(?!\d)", testo)
        Next
        StringAssert.Contains(descrizione.Replace(" ", ""), Text.RegularExpressions.Regex.Replace(testi(1), "\s", ""))
    End Sub

    ' Lista Fatture Ricevute: the list shows received invoice 1 of March 2025 with its supplier, a click on it
    ' shows the invoice, and its preview is printed.
    <Test>
    Public Sub VisualFatturaRElencaMostraEStampa()
        ListaFattureRicevute(False)
    End Sub

    <Test>
    Public Sub zVisualFatturaRElencaMostraEStampa()
        ListaFattureRicevute(True)
    End Sub

    Private Sub ListaFattureRicevute(ByVal remoto As Boolean)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueFornitori & Tabelle & UnaFatturaRicevuta, "ToolStripMenuItem16", "VisualFatturaR")
            Dim lista As DataGridView = Casella(form, "DataGridView4")
            Assert.AreEqual("2025|3|10|77", String.Join("|", lista.Rows(0).Cells.Cast(Of DataGridViewCell).Take(4).Select(Function(c) c.Value.ToString().Trim())))
            StringAssert.Contains("Lenti Srl", lista.Rows(0).Cells(5).Value.ToString())
            lista.CurrentCell = lista.Rows(0).Cells(0)
            Invoca(lista, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 30, 0))
            Assert.AreEqual("Lenti", CType(Casella(form, "DataGridView1"), DataGridView).Rows(0).Cells(3).Value)
            pdf = StampaPdf(Sub() Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        Assert.GreaterOrEqual(pdf.Length, 1, "PDF")
    End Sub

    ' Emetti Ricevuta Fiscale: a client picked, a row added with Ricava IVA and one tagged with the Sistema TS
    ' expense type, the preview looked at, then EMETTI and its two copies printed.
    <Test>
    Public Sub InsRicevutaFiscaleEmetteEStampa()
        EmettiRicevuta(False)
    End Sub

    <Test>
    Public Sub zInsRicevutaFiscaleEmetteEStampa()
        EmettiRicevuta(True)
    End Sub

    Private Sub EmettiRicevuta(ByVal remoto As Boolean)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim anteprime As New List(Of String)
        Dim timer As Timer = ChiudiAnteprime(anteprime)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle, "ToolStripMenuItem18", "InsRicevutaFiscale")
            CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = 1
            Riga(form, "1", "Montatura", "122", "22", "0", "Button4") ' Ricava IVA: 122 lordo = 100 netto
            Riga(form, "2", "Lenti", "50", "4", "0")
            CType(Casella(form, "ComboBox4"), ComboBox).SelectedIndex = 0
            Clic(form, "Button7") ' ANTEPRIMA
            pdf = StampaPdf(Sub() Clic(form, "Button6"), 2) ' EMETTI
            Assert.Contains("Si desidera stampare 2 copie della Rivevuta Fiscale appena emessa?", messaggi)
            Assert.AreEqual(1, anteprime.Count)
        Finally
            timer.Stop()
            Esci(principale)
        End Try
        NessunErrore()
        Assert.AreEqual("1|Contanti", Leggi(remoto, "SELECT Numero,Pagamento FROM RicevuteFiscali"))
        Assert.AreEqual("Verdi|Anna", Leggi(remoto, "SELECT Cognome,Nome FROM ClienteRicevutaFiscale"))
        Assert.AreEqual("Montatura|1|100" & vbLf & "Lenti|2|50", Leggi(remoto, "SELECT Descrizione,Quantità,PrezzoUni FROM ContenutoRicevutaFiscale ORDER BY ID"))
        Assert.GreaterOrEqual(pdf.Length, 2, "PDF")
    End Sub

    ' Modifica Ricevuta Fiscale: receipt 1 of March 2025 picked, a row added, the payment changed, its client
    ' taken Da Anagrafica, the preview looked at, then MODIFICA.
    <Test>
    Public Sub ModRicevutaFiscaleModificaRigheEPagamento()
        ModificaRicevuta(False)
    End Sub

    <Test>
    Public Sub zModRicevutaFiscaleModificaRigheEPagamento()
        ModificaRicevuta(True)
    End Sub

    Private Sub ModificaRicevuta(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim anteprime As New List(Of String)
        Dim timer As Timer = ChiudiAnteprime(anteprime)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle & UnaRicevuta, "ToolStripMenuItem19", "ModRicevutaFiscale")
            ScegliDocumento(form)
            Assert.AreEqual(1, CType(Casella(form, "DataGridView1"), DataGridView).RowCount)
            Assert.AreEqual("Verdi", Casella(form, "TextBox19").Text)
            Riga(form, "1", "Astuccio", "10", "22", "0")
            Scegli(form, "ComboBox4", "Bonifico")
            CType(Casella(form, "CheckBox2"), CheckBox).Checked = True ' Da Anagrafica
            Clic(form, "Button7") ' ANTEPRIMA
            Clic(form, "Button6") ' MODIFICA
            Assert.AreEqual(1, anteprime.Count)
        Finally
            timer.Stop()
            Esci(principale)
        End Try
        NessunErrore()
        Assert.AreEqual("1|10|3|2025|Bonifico", Leggi(remoto, "SELECT Numero,Giorno,Mese,Anno,Pagamento FROM RicevuteFiscali"))
        Assert.AreEqual("Montatura|2|100" & vbLf & "Astuccio|1|10", Leggi(remoto, "SELECT Descrizione,Quantità,PrezzoUni FROM ContenutoRicevutaFiscale ORDER BY ID"))
        Assert.AreEqual("Verdi|Anna|VRDNNA", Leggi(remoto, "SELECT Cognome,Nome,CF FROM ClienteRicevutaFiscale"))
    End Sub

    ' Cancella Ricevuta Fiscale: receipt 1 of March 2025 picked, its client and rows shown, then ELIMINA,
    ' answered Yes: the receipt is gone from every table its emit writes.
    <Test>
    Public Sub DelRicevutaFiscaleEliminaLaRicevuta()
        CancellaRicevuta(False)
    End Sub

    <Test>
    Public Sub zDelRicevutaFiscaleEliminaLaRicevuta()
        CancellaRicevuta(True)
    End Sub

    Private Sub CancellaRicevuta(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle & UnaRicevuta & "INSERT INTO Table03RF (Codice,CampoA1,Note1) VALUES ('1','','');", "ToolStripMenuItem20", "DelRicevutaFiscale")
            ScegliDocumento(form)
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("Montatura|2", righe.Rows(0).Cells(3).Value & "|" & righe.Rows(0).Cells(1).Value)
            Assert.AreEqual("Verdi", Casella(form, "TextBox19").Text)
            Clic(form, "Button6") ' ELIMINA
            StringAssert.StartsWith("Eliminare", messaggi(0))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        For Each tabella As String In {"RicevuteFiscali", "ContenutoRicevutaFiscale", "ClienteRicevutaFiscale", "IntestazioneRicevutaFiscale", "IvaRicFisc", "Table01", "Table03RF"}
            Assert.AreEqual("0", Leggi(remoto, "SELECT count(*) FROM " & tabella), tabella)
        Next
    End Sub

    ' Cancella Ricevuta Fiscale, its preview printed: a receipt of 1 × 12,34 at 22 % prints the amount due as
    ' 12,34 and every other amount with two decimals, none with a third.
    <Test>
    Public Sub DelRicevutaFiscaleStampaIlTotaleConDueDecimali()
        StampaRicevutaDaCancellare(False)
    End Sub

    <Test>
    Public Sub zDelRicevutaFiscaleStampaIlTotaleConDueDecimali()
        StampaRicevutaDaCancellare(True)
    End Sub

    Private Sub StampaRicevutaDaCancellare(ByVal remoto As Boolean)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle & UnaRicevuta.Replace("1,'Montatura','pz',2,100,0.22,0,'',100", "1,'Montatura','pz',1,12.34,0.22,0,'',12.34"), "ToolStripMenuItem20", "DelRicevutaFiscale")
            ScegliDocumento(form)
            pdf = StampaPdf(Sub() Clic(form, "Button7")) ' ANTEPRIMA RIC. FISC., then its Stampa
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        Assert.AreEqual(1, pdf.Length, "PDF")
        ' The amount due closes the line of the totals.
        Dim testo As String = TestoPdf(pdf(0))
        StringAssert.IsMatch("(?m)0,00 +12,34$", testo)
        StringAssert.DoesNotMatch(",[0-9]{3}\b", testo)
    End Sub

    ' Lista Ricevute Fiscali: the list shows receipt 1 of March 2025 with its client's surname and name, a
    ' click on it shows the receipt, and its preview is printed.
    <Test>
    Public Sub VisualRicevutaFiscaleElencaMostraEStampa()
        ListaRicevute(False)
    End Sub

    <Test>
    Public Sub zVisualRicevutaFiscaleElencaMostraEStampa()
        ListaRicevute(True)
    End Sub

    Private Sub ListaRicevute(ByVal remoto As Boolean)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle & UnaRicevuta, "ToolStripMenuItem21", "VisualRicevutaFiscale")
            Dim lista As DataGridView = Casella(form, "DataGridView4")
            Dim riga As String = String.Join("|", lista.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value & ""))
            StringAssert.StartsWith("2025|3|10|1|", riga)
            StringAssert.Contains("Verdi Anna", riga)
            lista.CurrentCell = lista.Rows(0).Cells(0)
            Invoca(lista, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 30, 0))
            Assert.AreEqual("Montatura", CType(Casella(form, "DataGridView1"), DataGridView).Rows(0).Cells(3).Value)
            pdf = StampaPdf(Sub() Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        Assert.GreaterOrEqual(pdf.Length, 1, "PDF")
    End Sub

    ' Contabilità > Numerazioni/Date: invoice 1 of 10 March 2025 found among the invoices of 2025, its day and
    ' month changed to 12 April, then Modifica, answered Yes.
    <Test>
    Public Sub NumerazioniDateCambiaLaDataDiUnaFattura()
        NumerazioniDate(False)
    End Sub

    <Test>
    Public Sub zNumerazioniDateCambiaLaDataDiUnaFattura()
        NumerazioniDate(True)
    End Sub

    Private Sub NumerazioniDate(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ApriLavoro(principale, remoto, messaggi, DatiSocietari & DueClienti & Tabelle & UnaFattura, "NumerazioniDateToolStripMenuItem", "NumerazioniDateContabilità")
            CType(Casella(form, "RadioButton1"), RadioButton).Checked = True ' Fatture
            CType(Casella(form, "CheckBox1"), CheckBox).Checked = True
            CType(Casella(form, "NumericUpDown1"), NumericUpDown).Value = 2025
            Clic(form, "Button2") ' RICERCA
            Dim lista As DataGridView = Casella(form, "DataGridView4")
            Assert.AreEqual(1, lista.RowCount)
            lista.CurrentCell = lista.Rows(0).Cells(1)
            Invoca(lista, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
            Assert.AreEqual("2025|3|10|1", String.Join("|", {"TextBox1", "TextBox2", "TextBox3", "TextBox4"}.Select(Function(n) Casella(form, n).Text)))
            StringAssert.Contains("Verdi", Casella(form, "TextBox6").Text)
            Casella(form, "TextBox2").Text = "4"
            Casella(form, "TextBox3").Text = "12"
            Clic(form, "Button1") ' Modifica
            Assert.AreEqual(1, messaggi.Count, String.Join(" / ", messaggi))
            StringAssert.StartsWith("Modificare Fatture N°1", messaggi(0))
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        Assert.AreEqual("1|12|4|2025", Leggi(remoto, "SELECT Numero,Giorno,Mese,Anno FROM Fatture"))
    End Sub

    ' Fatture OnLine: a shop of circuit C1 opens Emetti Fattura. The module's licence and the internet check
    ' stay locked here, so the test starts behind them: Principale holds the module's settings and runs
    ' what the menu item runs after the check (the count of shops, the lock, the catch-up of an invoice
    ' made at shop 2), then the invoice emitted IMMEDIATA goes online and the lock is released.
    <Test>
    Public Sub FattureOnLineBloccoSincronizzazioneEInvioDellaFattura()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Using cn As New MySqlConnection("Data Source=127.0.0.1;User=ottica;Password=ottica;")
                cn.Open()
                Call New MySqlCommand("DROP DATABASE IF EXISTS fattureonline", cn).ExecuteNonQuery()
            End Using
            EseguiStub("mariadb", "start")
            Sqlite("Database.mdb", DatiSocietari & DueClienti & Tabelle)
            Dim anno As Integer = Date.Today.Year
            Online("INSERT INTO TABBloccoFatture (Circuito,Blocco,MaxNegozi) VALUES ('C1','0',2);" &
                   "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,Circuito,Operazione,Negozio1,Negozio2,iva1,iva2,iva3,iva4) VALUES (5,1,2," & anno & ",'Contanti','0.00','0.00','0.00','',' ','C1','INS','0','2',0,4,10,22);" &
                   "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione,Circuito) VALUES (1,'','Bianchi','Luca','','','','','','BNCLCU','','','CN','C1');" &
                   "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Circuito,Prez3) VALUES (1,'Occhiali','pz',1,80,0.22,0,'','C1',80);" &
                   "INSERT INTO Table01 (CampoA1,CampoA2,Circuito) VALUES ('1','','C1');")
            For Each valore As String() In {New String() {"TextBoxFOL", "1"}, New String() {"TextBoxDominioFatture", "127.0.0.1"}, New String() {"TextBoxDataBaseFatture", "fattureonline"},
                                            New String() {"TextBoxUserFatture", "ottica"}, New String() {"TextBoxPassFatture", "ottica"}, New String() {"TextBoxCircuitoFatture", "C1"}, New String() {"TextBoxNegozioFatture", "1"}}
                Casella(principale, valore(0)).Text = valore(1)
            Next
            For Each passo As String In {"ControlloNMaxFatture", "BloccaFatture", "AggiornamentoFatture"}
                principale.GetType().GetMethod(passo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(principale, Nothing)
            Next
            Assert.AreEqual({"E' necessario sincronizzare '1' fatture del DataBase." & vbCrLf & "Premere 'OK' ed attendere il termine dell'operazione.", "Sincronizzazione delle fatture terminata."}, messaggi.ToArray())
            Assert.AreEqual("1", Online("SELECT Blocco FROM TABBloccoFatture"))
            Assert.AreEqual("5|Bianchi|Occhiali", Sqlite("Database.mdb", "SELECT Numero,Cognome,Descrizione FROM Fatture JOIN ClienteFattura ON ClienteFattura.Fattura=Fatture.ID JOIN ContenutoFattura ON ContenutoFattura.Fattura=Fatture.ID"))
            Assert.AreEqual(0L, Online("SELECT count(*) FROM Fatture"), "taken by both shops")

            Dim form As Form = Apri("InsFattura")
            Assert.AreEqual("6", Casella(form, "TextBox1").Text)
            CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = 1
            Riga(form, "1", "Montatura", "100", "22", "0")
            CType(Casella(form, "ComboBox4"), ComboBox).SelectedIndex = 0
            Clic(form, "Button2") ' IMMEDIATA
            Assert.IsTrue(form.IsDisposed, "closed after the upload")
        Finally
            Esci(principale)
        End Try
        NessunErrore()
        Assert.AreEqual("0", Online("SELECT Blocco FROM TABBloccoFatture"))
        Assert.AreEqual("6|INS|1|0|Verdi|Montatura", Online("SELECT concat_ws('|',Numero,Operazione,Negozio1,Negozio2,Cognome,Descrizione) FROM Fatture JOIN ClienteFattura ON ClienteFattura.Fattura=Fatture.ID JOIN ContenutoFattura ON ContenutoFattura.Fattura=Fatture.ID"))
    End Sub

    ' The shop's header (the company data) that the invoice forms ask for before they open.
    Friend Const DatiSocietari As String = "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');"

    Friend Const DueClienti As String = "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale) VALUES ('','Rossi','Mario','RSSMRA'),('','Verdi','Anna','VRDNNA');"
    Friend Const Tabelle As String = "INSERT INTO Pagamento (Nome) VALUES ('Contanti'),('Bonifico');INSERT INTO Misura (Nome) VALUES ('pz');"

    ' Invoice 1 of 10 March 2025 to the second client, one row, as Emetti Fattura writes it.
    Friend Const UnaFattura As String = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,IPC,MarchioCE) VALUES (1,10,3,2025,'Contanti','0,00','0,00','0,00','',' ',0,'SI');" &
        "INSERT INTO IntestazioneFattura (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (1,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');" &
        "INSERT INTO IvaFatture (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (1,0,4,10,22);" &
        "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (1,'','Verdi','Anna','','','','','','VRDNNA','','','CN');" &
        "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (1,'Montatura','pz',2,100,0.22,0,'',100);" &
        "INSERT INTO Table01 (CampoA1,CampoA2) VALUES ('1','');"

    Friend Const DueFornitori As String = "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,Piva) VALUES ('Lenti Srl','','','01111111111'),('Montature Spa','','','02222222222');"

    ' Received invoice 1 of 10 March 2025 from the first supplier, one row, as its forms write it.
    Friend Const UnaFatturaRicevuta As String = "INSERT INTO FattureR (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA,Numerazione,NumeroR,NumeroRBis) VALUES (1,10,3,2025,'Contanti','0,00','0,00','0,00','','',1,'77');" &
        "INSERT INTO IntestazioneFatturaR (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (1,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');" &
        "INSERT INTO IvaFattureR (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (1,0,4,10,22);" &
        "INSERT INTO ClienteFatturaR (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (1,'Lenti Srl','','','','','','','01111111111','','','','R');" &
        "INSERT INTO ContenutoFatturaR (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (1,'Lenti','pz',5,40,0.22,0,'',40);"

    ' Receipt 1 of 10 March 2025 to the second client, one row, as Emetti Ricevuta Fiscale writes it.
    Friend Const UnaRicevuta As String = "INSERT INTO RicevuteFiscali (Numero,Giorno,Mese,Anno,Pagamento,ST,SIN,SIM,ARTIVA) VALUES (1,10,3,2025,'Contanti','0,00','0,00','0,00','');" &
        "INSERT INTO IntestazioneRicevutaFiscale (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (1,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');" &
        "INSERT INTO IvaRicFisc (IDFattura,IVA1,IVA2,IVA3,IVA4) VALUES (1,0,4,10,22);" &
        "INSERT INTO ClienteRicevutaFiscale (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (1,'','Verdi','Anna','','','','','','VRDNNA','','','CN');" &
        "INSERT INTO ContenutoRicevutaFiscale (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,CODICE,Prez3) VALUES (1,'Montatura','pz',2,100,0.22,0,'',100);" &
        "INSERT INTO Table01 (CampoA7,CampoA8) VALUES ('1','');"

    ' The data put in the storage of the test (MariaDB, after the switch, when remoto), then the job's
    ' form opened from its menu item (its z twin when remoto), the messages until then forgotten.
    Friend Shared Function ApriLavoro(ByVal principale As Form, ByVal remoto As Boolean, ByVal messaggi As List(Of String), ByVal dati As String, ByVal voce As String, ByVal nome As String) As Form
        If remoto Then PassaAMySql(principale)
        EseguiSu(remoto, dati)
        messaggi.Clear()
        Premi(principale, voce)
        Dim form As Form = Modulo(If(remoto, "z", "") & nome)
        Attendi(Function() form.Visible)
        Return form
    End Function

    ' Document 1 of March 2025 picked by its year, month and number.
    Friend Shared Sub ScegliDocumento(ByVal form As Form)
        Scegli(form, "ComboBox1", "2025")
        Scegli(form, "ComboBox9", "3")
        Scegli(form, "ComboBox7", "1")
    End Sub

    ' The job wrote nothing in the program's Error.log.
    Friend Shared Sub NessunErrore()
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' An item of a list of the form picked by its text.
    Friend Shared Sub Scegli(ByVal form As Form, ByVal lista As String, ByVal voce As String)
        Dim combo As ComboBox = Casella(form, lista)
        combo.SelectedIndex = combo.Items.Cast(Of Object).ToList().FindIndex(Function(o) o.ToString() = voce)
        Assert.GreaterOrEqual(combo.SelectedIndex, 0, lista & ": " & voce)
    End Sub

    ' A button of the form pressed, as its user presses it.
    Friend Shared Sub Clic(ByVal form As Form, ByVal pulsante As String)
        CType(Casella(form, pulsante), Button).PerformClick()
    End Sub

    ' A protected member of a control (OnCellClick ...) called as the screen calls it.
    Friend Shared Sub Invoca(ByVal controllo As Object, ByVal metodo As String, ByVal argomento As Object)
        controllo.GetType().GetMethod(metodo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(controllo, New Object() {argomento})
    End Sub

    ' A document row typed in the row fields (the first unit, quantity, description, price, VAT rate, discount), the
    ' helper button pressed when one is given (Ricava IVA, Calcola %), then Inserisci riga.
    Friend Shared Sub Riga(ByVal form As Form, ByVal quantita As String, ByVal descrizione As String, ByVal prezzo As String, ByVal iva As String, ByVal sconto As String, Optional ByVal aiuto As String = "")
        CType(Casella(form, "ComboBox2"), ComboBox).SelectedIndex = 0
        Casella(form, "TextBox10").Text = quantita
        Casella(form, "TextBox11").Text = descrizione
        Casella(form, "TextBox12").Text = prezzo
        Scegli(form, "ComboBox3", iva)
        Casella(form, "TextBox14").Text = sconto
        If aiuto <> "" Then Clic(form, aiuto)
        Clic(form, "Button5")
    End Sub

    ' A timer that closes each print preview the program shows (its Chiudi button), recording it.
    Private Shared Function ChiudiAnteprime(ByVal anteprime As List(Of String)) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType().Name = "PrintPreviewDialog" AndAlso f.Visible Then
                                           anteprime.Add(f.Text)
                                           f.Controls.OfType(Of ToolStrip)().Single().Items("Chiudi").PerformClick()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ' A timer that answers the input box the program shows (a plain form with a box and OK) with valore.
    Private Shared Function RispondiInputBox(ByVal valore As String) As Timer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType() Is GetType(Form) AndAlso f.Visible AndAlso f.Controls.OfType(Of TextBox).Any() Then
                                           f.Controls.OfType(Of TextBox).First().Text = valore
                                           f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    ' A query's rows as sqlite3 prints them (columns joined by |, rows by a line feed), on the Access
    ' file or, remoto, on MariaDB.
    Friend Shared Function Leggi(ByVal remoto As Boolean, ByVal sql As String) As String
        If Not remoto Then Return Sqlite("Database.mdb", sql)
        Dim righe As New List(Of String)
        Using cn As New MySqlConnection(Server)
            cn.Open()
            Using dr As MySqlDataReader = New MySqlCommand(sql, cn).ExecuteReader()
                While dr.Read()
                    righe.Add(String.Join("|", Enumerable.Range(0, dr.FieldCount).Select(Function(i) Convert.ToString(dr(i), Globalization.CultureInfo.InvariantCulture))))
                End While
            End Using
        End Using
        Return String.Join(vbLf, righe)
    End Function

    ' Statements run on the online invoices of the circuit (fattureonline); the first column of the last one's first row.
    Private Shared Function Online(ByVal sql As String) As Object
        Using cn As New MySqlConnection("Data Source=127.0.0.1;Database=fattureonline;User=ottica;Password=ottica;")
            cn.Open()
            Return New MySqlCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

End Class
