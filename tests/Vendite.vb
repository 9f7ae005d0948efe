Imports System.IO
Imports MySql.Data.MySqlClient
Imports NUnit.Framework

' Sales and accounting: the point of sale and the sales situation (Merce), gift cards, the cash book,
' double entry, the protocol register (Contabilità), the company data and the print options (Opzioni),
' each job opened from its menu item; the z twins on MariaDB after the switch made through
' ServerRemoto's own code.
<TestFixture>
Public Class Vendite

    Private Const Server As String = "Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;"

    ' Merce > Vendita: for the second client a frame found by its barcode (two sold) and a lens picked
    ' from the internal codes (one sold), the receipt number and till given, then Genera Fattura,
    ' answered Yes: the invoice opens with the two rows, and EMETTI prints it.
    <Test>
    Public Sub VenditaVendeDueMerciEGeneraLaFatturaStampata()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim pdf As String() = {}
        Try
            Sqlite("Database.mdb", DatiSocietari & DueClienti & DueMerci)
            Premi(principale, "ToolStripMenuItem22")
            Dim form As Form = Modulo("Vendita")
            Attendi(Function() form.Visible)
            CType(Casella(form, "ComboBox3"), ComboBox).SelectedIndex = 1
            Casella(form, "TextBox1").Text = "8000000000019"
            Assert.AreEqual("Montatura|5|Stampa EAN-13", String.Join("|", {"TextBox3", "TextBox14", "Button3"}.Select(Function(n) Casella(form, n).Text)))
            Casella(form, "TextBox13").Text = "2"
            Clic(form, "Button1") ' Vendi
            CType(Casella(form, "ComboBox5"), ComboBox).SelectedItem = "LEN1"
            Casella(form, "TextBox13").Text = "1"
            Clic(form, "Button1")
            Assert.AreEqual(2, CType(Casella(form, "DataGridView1"), DataGridView).RowCount)
            Casella(form, "TextBox23").Text = "15"
            Casella(form, "TextBox21").Text = "1"
            Clic(form, "Button9") ' Genera Fattura
            Assert.IsTrue(form.IsDisposed, "closed once the invoice is made")
            Dim fattura As Form = Modulo("InsFattura")
            Assert.AreEqual(2, CType(Casella(fattura, "DataGridView1"), DataGridView).RowCount)
            pdf = StampaPdf(Sub() Clic(fattura, "Button6"), 2) ' EMETTI
            Assert.AreEqual({"Generare una Fattura da questa lista di vendita?", "Fattura emessa", "Si desidera stampare 2 copie della fattura appena emessa?"}, messaggi.Where(Function(m) Not m.StartsWith("La fattura")).ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual("1|2.0" & vbLf & "2|1.0", Sqlite("Database.mdb", "SELECT Merce,Quantita FROM Movimenti WHERE Tipologia='SCARICO' ORDER BY ID"))
        Assert.AreEqual("Montatura|2|100.0|Verdi Anna|Contanti|S" & vbLf & "Lente|1|50.0|Verdi Anna|Contanti|S", Sqlite("Database.mdb", "SELECT Descrizione,Qta,Prezzo,NomeCli,PAG,CH FROM StatCli ORDER BY ID"))
        Assert.AreEqual("Montatura|2|15|2|1" & vbLf & "Lente|1|15|2|1", Sqlite("Database.mdb", "SELECT Descrizione,Qta,NumScontrino,IDCliente,NumeroCassa FROM StoricoListaVendite ORDER BY ID"))
        Assert.AreEqual("Montatura|2|81.97" & vbLf & "Lente|1|40.98", Sqlite("Database.mdb", "SELECT Descrizione,Quantità,PrezzoUni FROM ContenutoFattura ORDER BY ID")) ' net of the 22% VAT
        Assert.AreEqual(2, pdf.Length)
    End Sub

    ' Vendita Rapida: the frame's barcode scanned sells one at once; then, quick sale off, the first
    ' client picked and Genera Ricevuta Fiscale: the receipt, emitted IMMEDIATA, holds the row.
    <Test>
    Public Sub VenditaRapidaEGeneraLaRicevutaFiscale()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", DatiSocietari & DueClienti & DueMerci)
            Premi(principale, "ToolStripMenuItem22")
            Dim form As Form = Modulo("Vendita")
            Attendi(Function() form.Visible)
            CType(Casella(form, "CheckBox2"), CheckBox).Checked = True
            Casella(form, "TextBox1").Text = "8000000000019"
            Assert.AreEqual("1|4", CType(Casella(form, "DataGridView1"), DataGridView).Rows(0).Cells(2).Value & "|" & Casella(form, "TextBox14").Text)
            CType(Casella(form, "CheckBox2"), CheckBox).Checked = False
            CType(Casella(form, "ComboBox3"), ComboBox).SelectedIndex = 0
            Casella(form, "TextBox23").Text = "16"
            Clic(form, "Button5") ' Genera Ricevuta Fiscale
            Clic(Modulo("InsRicevutaFiscale"), "Button2") ' IMMEDIATA
            Assert.Contains("Rivevuta Fiscale emessa", messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual("|1|100.0|Contanti", Sqlite("Database.mdb", "SELECT NomeCli,Qta,Prezzo,PAG FROM StatCli"))
        Assert.AreEqual("Montatura|1|16|1", Sqlite("Database.mdb", "SELECT Descrizione,Qta,NumScontrino,IDCliente FROM StoricoListaVendite"))
        Assert.AreEqual("Rossi|Montatura|1", Sqlite("Database.mdb", "SELECT Cognome,Descrizione,Quantità FROM ClienteRicevutaFiscale JOIN ContenutoRicevutaFiscale ON ContenutoRicevutaFiscale.Fattura=ClienteRicevutaFiscale.Fattura"))
    End Sub

    ' Vendita: the frame, unloaded on 10 February, 10 March and 10 April, found by its barcode, then
    ' 1 April picked as the sale's date: the date goes back once, to 10 March, the last unload before it.
    <Test>
    Public Sub VenditaDataPrimaDiUnoScaricoTornaAllUltimoScaricoPrecedente()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", DatiSocietari & DueClienti & DueMerci & "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES " &
                   "(1,'2025-02-10 00:00:00','SCARICO',1,1,1),(1,'2025-03-10 00:00:00','SCARICO',1,1,1),(1,'2025-04-10 00:00:00','SCARICO',1,1,1);")
            Premi(principale, "ToolStripMenuItem22")
            Dim form As Form = Modulo("Vendita")
            Attendi(Function() form.Visible)
            Casella(form, "TextBox1").Text = "8000000000019"
            Dim data As DateTimePicker = Casella(form, "DateTimePicker1")
            data.Value = New Date(2025, 4, 1)
            Assert.AreEqual(New Date(2025, 3, 10), data.Value.Date, String.Join(" / ", messaggi))
            StringAssert.StartsWith("Ultima data valevole 10/03/2025", Casella(form, "Label16").Text)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Situazioni Vendite: today's sales of the shop searched (two, with their totals by payment), the
    ' first picked and changed (one frame instead of two, paid by card) with MODIFICA: the sale, the
    ' stock and the client's fidelity points follow.
    <Test>
    Public Sub SituazioneVenditeCercaEModificaUnaVendita()
        SituazioneVendite(False)
    End Sub

    <Test>
    Public Sub zSituazioneVenditeCercaEModificaUnaVendita()
        SituazioneVendite(True)
    End Sub

    Private Sub SituazioneVendite(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            If remoto Then PassaAMySql(principale) : messaggi.Clear()
            Scrivi(remoto, DueClienti & DueMerci & DueVendite.Replace("@oggi", Date.Today.ToString("yyyy-MM-dd")))
            Premi(principale, "ToolStripMenuItem23")
            Dim form As Form = Modulo(If(remoto, "zSituazioneVendite", "SituazioneVendite"))
            Attendi(Function() form.Visible)
            Clic(form, "Button4") ' CERCA
            Dim vendite As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual(2, vendite.RowCount)
            Assert.AreEqual("250|200|0|50", String.Join("|", {"TextBox1", "TextBox2", "TextBox3", "TextBox4"}.Select(Function(n) Casella(form, n).Text)))
            vendite.CurrentCell = vendite.Rows(0).Cells(2)
            Solleva(vendite, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Assert.AreEqual("2|100", Casella(form, "TextBox21").Text & "|" & Casella(form, "TextBox20").Text)
            Casella(form, "TextBox21").Text = "1"
            CType(Casella(form, "RadioButton5"), RadioButton).Checked = True
            Clic(form, "Button14") ' MODIFICA
            Assert.AreEqual("150|0|0|150", String.Join("|", {"TextBox1", "TextBox2", "TextBox3", "TextBox4"}.Select(Function(n) Casella(form, n).Text)))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual("1|Carta" & vbLf & "1|Carta", Leggi(remoto, "SELECT Qta,PAG FROM StatCli ORDER BY ID"))
        Assert.AreEqual("CARICO|1", Leggi(remoto, "SELECT Tipologia,Quantita FROM Movimenti WHERE ID>2").Replace(".0", ""))
        Assert.AreEqual("10|1|100|2", Leggi(remoto, "SELECT PuntiA1,PuntiA2,PuntiA3,PuntiA10 FROM TessereFidelity"))
    End Sub

    ' Ordinazioni > Gift Card: a card of 50 euro emitted to the second client with an expiry date, then
    ' used by the first client; a second use is refused.
    <Test>
    Public Sub GiftCardEmessaEUtilizzata()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", DueClienti)
            ' The item's module check (ControlloIntegrità "Merce") refuses while the maker's supervisor
            ' record marks the goods module blocked, as it does here: the form opens as the item opens it.
            Dim form As Form = Apri("GiftCard")
            Attendi(Function() form.Visible)
            Casella(form, "TextBox1").Text = "GC0001"
            CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = 1
            Casella(form, "TextBox2").Text = "50"
            CType(Casella(form, "CheckBox1"), CheckBox).Checked = True
            CType(Casella(form, "DateTimePicker1"), DateTimePicker).Value = New Date(2099, 12, 31)
            Clic(form, "Button1") ' Emetti
            Dim carte As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("GC0001|Verdi Anna|50,00|31/12/2099", String.Join("|", {1, 2, 3, 5}.Select(Function(c) carte.Rows(0).Cells(c).Value)))
            CType(Casella(form, "ComboBox2"), ComboBox).SelectedIndex = 0
            carte.CurrentCell = carte.Rows(0).Cells(1)
            Clic(form, "Button2") ' Utilizza
            Clic(form, "Button2")
            Assert.AreEqual({"Gift Card emessa", "Gift Card utilizzata", "La Gift Card è già stata utilizzata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual("GC0001|2|50.0|1|2099-12-31 00:00:00|1|1|Rossi Mario", Sqlite("Database.mdb", "SELECT CODBAR,RiferimentoAnagrafica,Importo,ScadenzaSN,DataScadenza,Utilizzata,UtilizzataDA,NomeUtilizzatore FROM GiftCard"))
    End Sub

    ' Prima Nota Libera: an income of 122 and an expense of 50 entered, the expense picked and changed
    ' to 60, the month's rows searched and printed.
    <Test>
    Public Sub PrimaNotaInserisceModificaCercaEStampa()
        PrimaNota(False)
    End Sub

    <Test>
    Public Sub zPrimaNotaInserisceModificaCercaEStampa()
        PrimaNota(True)
    End Sub

    Private Sub PrimaNota(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim pdf As String() = {}
        Try
            If remoto Then PassaAMySql(principale) : messaggi.Clear()
            Premi(principale, "ToolStripMenuItem35")
            Dim form As Form = Modulo(If(remoto, "zPrimaNota", "PrimaNota"))
            Attendi(Function() form.Visible)
            For Each riga As String() In {New String() {"Vendita occhiali", "0", "122,00"}, New String() {"Affitto", "1", "50,00"}}
                If remoto Then Casella(form, "TextBox2").Text = Date.Today.ToShortDateString
                Casella(form, "TextBox3").Text = riga(0)
                CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = CInt(riga(1))
                Casella(form, "TextBox5").Text = riga(2)
                Clic(form, "Button1") ' Inserisci
            Next
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            righe.CurrentCell = righe.Rows(1).Cells(2)
            Solleva(righe, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Assert.AreEqual("Affitto", Casella(form, "TextBox3").Text)
            Casella(form, "TextBox5").Text = "60,00"
            Clic(form, "Button2") ' Modifica
            Clic(form, "Button4") ' Cerca
            Assert.AreEqual("Vendita occhiali|122,00|Affitto|60,00", String.Join("|", {righe(2, 0).Value, righe(4, 0).Value, righe(2, 1).Value, righe(4, 1).Value}))
            Assert.AreEqual(62.0, CDbl(Casella(form, "TextBox1").Text))
            pdf = StampaPdf(Sub() Clic(form, "Button7")) ' Stampa
            Assert.AreEqual({"Riga inserita.", "Riga inserita.", "Riga modificata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual("Vendita occhiali|Entrata|122" & vbLf & "Affitto|Uscita|60", Leggi(remoto, "SELECT Note1,CampoA2,CampoV1 FROM Table07 ORDER BY ID").Replace(",00", "").Replace(".0", ""))
        Assert.AreEqual(1, pdf.Length)
    End Sub

    ' Prima Nota > Partita Doppia: opened on an invoice (its line and client account posted at the
    ' opening) and two movements entered by hand; a grouping and a sub-grouping added, two accounts
    ' added (the second in both, as the lists keep the first one's grouping) and the second's IBAN
    ' changed; a hand-made movement changed and another deleted, while the invoice's is refused; the
    ' invoices' VAT summed.
    <Test>
    Public Sub PartitaDoppiaContiRaggruppamentiEMovimenti()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Pagamento (Nome) VALUES ('Contanti'),('Bonifico');" & UnaFattura &
                   "INSERT INTO PartitaDoppia (IDContoPD,Descrizione,Movimento,Modalita,Imponibile,IVA,DataReg,Provenienza,IDProvenienza,Nota) VALUES " &
                   "(1,'Affitto','Dare','Contanti',500,22,'2025-03-01 00:00:00','Extra',0,'Marzo'),(1,'Spese','Dare','Contanti',20,22,'2025-03-02 00:00:00','Extra',0,'');")
            Premi(principale, "ToolStripMenuItem36")
            Dim form As Form = Modulo("PartitaDoppia")
            Attendi(Function() form.Visible)
            Dim movimenti As DataGridView = Casella(form, "DataGridView5")
            Assert.AreEqual("Affitto|Spese|Montatura", String.Join("|", movimenti.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(3).Value)))
            Assert.AreEqual("44", Casella(form, "TextBox37").Text) ' the invoice's VAT: 22% of 200
            Dim schede As TabControl = Casella(form, "TabControl1")
            schede.SelectedIndex = 2 ' Raggruppamenti
            Casella(form, "TextBox11").Text = "Clienti"
            Clic(form, "Button5") ' Inserisci raggruppamento
            Casella(form, "TextBox16").Text = "Milano"
            Clic(form, "Button8") ' Inserisci sotto raggruppamento
            schede.SelectedIndex = 1 ' Conti
            For Each conto As String() In {New String() {"Cassa negozio", "", "Cassa", "ComboBox6"}, New String() {"Banca Intesa", "IT00A0000000000000000000001", "Banca", "ComboBox7"}}
                Casella(form, "TextBox5").Text = conto(0)
                Casella(form, "TextBox8").Text = conto(1)
                CType(Casella(form, "ComboBox1"), ComboBox).SelectedItem = conto(2)
                CType(Casella(form, conto(3)), ComboBox).SelectedIndex = 1
                Clic(form, "Button2") ' Inserisci conto
            Next
            Dim conti As DataGridView = Casella(form, "DataGridView1")
            conti.CurrentCell = conti.Rows(2).Cells(1)
            Invoca(conti, "OnCellClick", New DataGridViewCellEventArgs(1, 2))
            Clic(form, "Button1") ' Modifica il conto scelto
            Casella(form, "TextBox8").Text = "IT00A0000000000000000000002"
            Clic(form, "Button3") ' Modifica conto
            schede.SelectedIndex = 0 ' Movimenti
            For Each riga As Integer In {0, 2, 1}
                movimenti.CurrentCell = movimenti.Rows(riga).Cells(1)
                Invoca(movimenti, "OnCellClick", New DataGridViewCellEventArgs(1, riga))
                If riga = 1 Then
                    Clic(form, "Button13") ' Elimina movimento
                Else
                    Clic(form, "Button14") ' Modifica movimento
                End If
                If riga = 0 Then
                    Casella(form, "TextBox24").Text = "600"
                    Clic(form, "Button15") ' Salva modifica
                End If
            Next
            Assert.AreEqual({"Inserire il Raggruppamento Clienti come Nuovo Raggruppamento?", "Raggruppamento Inserito.",
                             "Inserire il Sotto Raggruppamento Milano come Nuovo Sotto Raggruppamento?", "Sotto Raggruppamento Inserito.",
                             "Inserire il conto Cassa negozio come Nuovo Conto?", "Conto Inserito.", "Inserire il conto Banca Intesa come Nuovo Conto?", "Conto Inserito.",
                             "Modificare il conto Banca Intesa?", "Conto Modificato.", "Movimento Modificato.", "Impossibile Modificare il movimento perchè inserito da Fatture Emesse",
                             "Cancellare definitivamente il movimento ID=2?", "Movimento Eliminato!"}, messaggi.ToArray())
            Assert.AreEqual(2, movimenti.RowCount)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual("Verdi Anna|||Cliente|0|0" & vbLf & "Cassa negozio|||Cassa|1|0" & vbLf & "Banca Intesa||IT00A0000000000000000000002|Banca|1|1", Sqlite("Database.mdb", "SELECT Descrizione,Piva,IBAN,TIPOLOGIA,IDRag,IDSRag FROM ContiPD ORDER BY ID"))
        Assert.AreEqual("Clienti|Milano", Sqlite("Database.mdb", "SELECT RagContiPD.Descrizione,SottoRagContiPD.Descrizione FROM RagContiPD,SottoRagContiPD"))
        Assert.AreEqual("Affitto|600.0" & vbLf & "Montatura|200.0", Sqlite("Database.mdb", "SELECT Descrizione,Imponibile FROM PartitaDoppia ORDER BY DataReg,ID"))
    End Sub

    ' Contabilità > Protocollo: a supplier's letter taken in and the reply sent out are numbered 1 and 2
    ' of the year and listed in its register; a document with no subject is refused.
    <Test>
    Public Sub ProtocolloRegistraDueDocumentiNellAnno()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim anno As Integer = Date.Today.Year
        Try
            Premi(principale, "ProtocolloToolStripMenuItem")
            Dim form As Form = Modulo("Protocollo")
            Attendi(Function() form.Visible)
            Clic(form, "Button1") ' Registra, with no subject
            For Each documento As String() In {New String() {"0", "Lenti Srl", "Ottica Prova", "Listino 2026"}, New String() {"1", "Ottica Prova", "Lenti Srl", "Ordine lenti"}}
                CType(Casella(form, "ComboBox1"), ComboBox).SelectedIndex = CInt(documento(0))
                Casella(form, "TextBox2").Text = documento(1)
                Casella(form, "TextBox3").Text = documento(2)
                Casella(form, "TextBox4").Text = documento(3)
                Clic(form, "Button1") ' Registra
            Next
            Assert.AreEqual("3", Casella(form, "TextBox1").Text)
            Dim registro As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("1 Entrata Listino 2026|2 Uscita Ordine lenti", String.Join("|", registro.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value & " " & r.Cells(2).Value & " " & r.Cells(5).Value)))
            Assert.AreEqual({"Inserire l'oggetto del documento da protocollare.", "Documento protocollato con il N° 1/" & anno, "Documento protocollato con il N° 2/" & anno}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual("1|" & anno & "|Entrata|Lenti Srl|Ottica Prova|Listino 2026" & vbLf & "2|" & anno & "|Uscita|Ottica Prova|Lenti Srl|Ordine lenti", Sqlite("Database.mdb", "SELECT Numero,Anno,Tipologia,Mittente,Destinatario,Oggetto FROM Protocollo ORDER BY ID"))
    End Sub

    ' Opzioni > Dati Societari: the shop's data typed and a logo chosen through the file dialog, then
    ' SALVA writes them into the headers of invoices, quotes, orders and delivery notes; the logo
    ' removed and saved again.
    <Test>
    Public Sub DatiFattSalvaDatiSocietariECaricaERimuoveIlLogo()
        DatiSocietariELogo(False)
    End Sub

    <Test>
    Public Sub zDatiFattSalvaDatiSocietariECaricaERimuoveIlLogo()
        DatiSocietariELogo(True)
    End Sub

    Private Sub DatiSocietariELogo(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim immagine As String = Path.Combine(Application.StartupPath, "negozio.bmp")
        Dim loghi As String = Path.Combine(Application.StartupPath, "LOGO")
        If Directory.Exists(loghi) Then Directory.Delete(loghi, True)
        Using logo As New Drawing.Bitmap(40, 20)
            logo.Save(immagine, Drawing.Imaging.ImageFormat.Bmp)
        End Using
        Dim dialoghi As Integer = 0
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.Visible AndAlso f.Text = "Seleziona Logo" Then
                                           ' Each showing counted once: an answered one holds OK until it closes.
                                           If f.DialogResult = DialogResult.None Then dialoghi += 1
                                           RispondiDialogo(f, immagine)
                                       End If
                                   Next
                               End Sub
        Try
            If remoto Then PassaAMySql(principale) : messaggi.Clear()
            Premi(principale, "ToolStripMenuItem27")
            Dim form As Form = Modulo(If(remoto, "zDatiFatt", "DatiFatt"))
            Attendi(Function() form.Visible)
            For Each campo As String() In {New String() {"TextBox1", "Ottica Prova"}, New String() {"TextBox2", "Via Dante"}, New String() {"TextBox3", "3"}, New String() {"TextBox4", "20100"},
                                           New String() {"TextBox5", "Milano"}, New String() {"TextBox6", "Italia"}, New String() {"TextBox7", "01234567890"}, New String() {"TextBox9", "01234567890"}}
                Casella(form, campo(0)).Text = campo(1)
            Next
            timer.Start()
            Clic(form, "Button2") ' Carica logo
            Attendi(Function() CType(Casella(form, "PictureBox1"), PictureBox).Image IsNot Nothing)
            timer.Stop()
            Clic(form, "Button1") ' SALVA
            StringAssert.Contains("LOGO", Leggi(remoto, "SELECT Logo FROM DatiDDT"))
            Clic(form, "Button3") ' Rimuovi logo
            Clic(form, "Button1")
            Assert.AreEqual({"Dati salvati.", "Dati salvati."}, messaggi.ToArray())
            Assert.AreEqual(1, dialoghi)
        Finally
            timer.Stop()
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual(1, Directory.GetFiles(loghi).Length, "the logo copied once")
        For Each tabella As String In {"DatiFatture", "DatiPreventivi", "DatiOrdinazione", "DatiDDT"}
            StringAssert.StartsWith("0|Ottica Prova|Via Dante|3|20100|Milano", Leggi(remoto, "SELECT ID,Nome,Via,N,CAP,Citta,Logo FROM " & tabella), tabella)
            StringAssert.EndsWith("|", Leggi(remoto, "SELECT ID,Nome,Via,N,CAP,Citta,Logo FROM " & tabella), tabella)
        Next
    End Sub

    ' Opzioni > Dati Societari on a row of the older layout (city and province together in Citta, no
    ' Comune) written without a logo: the data shown as city, province and REA, and saved back as
    ' they were.
    <Test>
    Public Sub DatiFattRiapreESalvaLaRigaVecchiaSenzaLogo()
        DatiSocietariVecchi(False)
    End Sub

    <Test>
    Public Sub zDatiFattRiapreESalvaLaRigaVecchiaSenzaLogo()
        DatiSocietariVecchi(True)
    End Sub

    Private Sub DatiSocietariVecchi(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            If remoto Then PassaAMySql(principale) : messaggi.Clear()
            Scrivi(remoto, "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,REANumero) VALUES (0,'Ottica Prova','Via Dante','3','43100','Parma (PR)','Italia','01234567890','01234567890','','12345')")
            Premi(principale, "ToolStripMenuItem27")
            Dim form As Form = Modulo(If(remoto, "zDatiFatt", "DatiFatt"))
            Attendi(Function() form.Visible)
            Clic(form, "Button1") ' SALVA
            Assert.AreEqual({"Dati salvati."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
        Assert.AreEqual(If(remoto, "Parma (PR)|12345", "Parma (PR)|PR|Parma|PR|12345"), Leggi(remoto, If(remoto, "SELECT Citta,REANumero FROM DatiFatture", "SELECT Citta,Provincia,Comune,REAUfficio,REANumero FROM DatiFatture")))
    End Sub

    ' Opzioni > Opzioni di Stampa: the PDF printer chosen in the print dialog is kept by the program,
    ' and the cash book's print goes to it.
    <Test>
    Public Sub OpzioniDiStampaTieneLaStampanteScelta()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim pdf As String() = {}
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.Visible AndAlso f.Text = "Print" Then
                                           f.Controls.OfType(Of GroupBox).First().Controls.OfType(Of ComboBox).Single().SelectedItem = "PDF"
                                           f.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            Premi(principale, "OpsioniDiStampaToolStripMenuItem")
            timer.Stop()
            Assert.AreEqual("PDF", Casella(principale, "TextBox8").Text)
            Premi(principale, "ToolStripMenuItem35")
            Dim form As Form = Modulo("PrimaNota")
            Attendi(Function() form.Visible)
            pdf = StampaPdf(Sub() Clic(form, "Button7")) ' Stampa
            Assert.AreEqual("PDF", CType(Casella(form, "PrintDocument1"), Printing.PrintDocument).PrinterSettings.PrinterName)
        Finally
            timer.Stop()
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length)
    End Sub

    ' The shop's header (the company data) that the documents ask for.
    Private Const DatiSocietari As String = "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');"
    Private Const DueClienti As String = "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale) VALUES ('','Rossi','Mario','RSSMRA'),('','Verdi','Anna','VRDNNA');"
    ' A frame and a lens, five of each loaded in the shop's warehouse, with their VAT (Materiale), the
    ' payment and the unit the documents list.
    Private Const DueMerci As String = "INSERT INTO Magazzino (Nome) VALUES ('Negozio');" &
        "INSERT INTO Merce (CODBAR,CODINT,Campo1,Campo2,Campo7) VALUES ('8000000000019','MON1','Montatura',40,100),('8000000000026','LEN1','Lente',20,50);" &
        "INSERT INTO Materiale (Nome,CodInterno,PrezzoV,PrezzoA,Merce,IVAconsigliata) VALUES ('Montatura','MON1',100,40,1,'22'),('Lente','LEN1',50,20,2,'22');" &
        "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,'2025-01-10 00:00:00','CARICO',5,1,1),(2,'2025-01-10 00:00:00','CARICO',5,1,1);" &
        "INSERT INTO Pagamento (Nome) VALUES ('Contanti');INSERT INTO Misura (Nome) VALUES ('n°');"

    ' Two of today's sales to the second client as Vendita makes them: two frames paid cash, a lens by
    ' card; her fidelity card holds the points of the frames.
    Private Const DueVendite As String = "INSERT INTO StatCli (IDCliente,CodBar,Descrizione,Prezzo,Data,Ora,Qta,CH,PAG,IDMerce,NomeCli,IDDipendente,NomeDip) VALUES " &
        "(2,'8000000000019','Montatura',100,'@oggi 00:00:00','10:30:00',2,'S','Contanti',1,'Verdi Anna',0,''),(2,'8000000000026','Lente',50,'@oggi 00:00:00','10:30:00',1,'S','Carta',2,'Verdi Anna',0,'');" &
        "INSERT INTO TessereFidelity (Codice,IDCliente,PuntiA1,PuntiA2,PuntiA3,PuntiA10) VALUES ('T1','2',20,2,200,4);"

    ' Statements run on the Access file (sqlite3) or, remoto, on MariaDB.
    Private Shared Sub Scrivi(ByVal remoto As Boolean, ByVal sql As String)
        If remoto Then MySqlEsegui(sql) Else Sqlite("Database.mdb", sql)
    End Sub

    ' A query's rows as sqlite3 prints them (columns joined by |, rows by a line feed), on the Access
    ' file or, remoto, on MariaDB.
    Private Shared Function Leggi(ByVal remoto As Boolean, ByVal sql As String) As String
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

    ' Invoice 1 of 10 March 2025 to the second client, not yet paid: two frames at 100, 22% VAT.
    Private Const UnaFattura As String = "INSERT INTO Fatture (Numero,Giorno,Mese,Anno,Pagamento,Numerazione,Pagata) VALUES (1,10,3,2025,'Contanti',' ','NO');" &
        "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Piva,CF) VALUES (1,'','Verdi','Anna','','VRDNNA');" &
        "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto,Prez3) VALUES (1,'Montatura','pz',2,100,0.22,0,100);"

    ' A protected member of a control (OnCellClick ...) called as the screen calls it.
    Private Shared Sub Invoca(ByVal controllo As Object, ByVal metodo As String, ByVal argomento As Object)
        controllo.GetType().GetMethod(metodo, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(controllo, New Object() {argomento})
    End Sub

    ' A button of the form pressed, as its user presses it.
    Private Shared Sub Clic(ByVal form As Form, ByVal pulsante As String)
        CType(Casella(form, pulsante), Button).PerformClick()
    End Sub

End Class
