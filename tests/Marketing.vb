Imports System.IO
Imports System.Text
Imports MySql.Data.MySqlClient
Imports NUnit.Framework

' The marketing jobs (mail, SMS, offers, flyers, fidelity cards, rewards, statistics, e-commerce),
' each started from its menu item in Principale with the administrator logged in, on the Access files
' and, for the z twins, on MariaDB after the switch made through ServerRemoto's own code.
<TestFixture>
Public Class Marketing

    Private Const Server As String = "Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;"

    ' Anagrafiche > Invio e-mail: the mail settings (Opzioni > e-mail, DatiMail) point at the SMTP
    ' stand-in; ScriviMailM sends the message and its attachment to every client, in the background.
    <Test>
    Public Sub InvioEmailATuttiIClienti()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim posta As String()
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Mail1) VALUES ('','Rossi','Mario','mario@example.org'),('','Bianchi','Anna','anna@example.org')")
            Premi(principale, "ToolStripMenuItem25")
            Dim dati As Form = Modulo("DatiMail")
            Casella(dati, "TextBox1").Text = "negozio@ottica.example"
            Casella(dati, "TextBox2").Text = "Ottica Prova"
            Casella(dati, "TextBox3").Text = "127.0.0.1"
            CType(Casella(dati, "Button1"), Button).PerformClick()
            posta = InviaMail(principale, "ScriviMailM")
        Finally
            Esci(principale)
        End Try
        ControllaMail(posta, messaggi)
        StringAssert.StartsWith("Inviata Mail a Tutti iClienti", Sqlite("Database.mdb", "SELECT Testo FROM Operazioni ORDER BY ID DESC LIMIT 1"))
    End Sub

    ' The same on MariaDB: zScriviMailM reads the settings and the clients from the remote database.
    <Test>
    Public Sub InvioEmailATuttiIClientiSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim posta As String()
        Try
            PassaAMySql(principale)
            messaggi.Clear()
            MySqlEsegui("INSERT INTO DatiMail (ID,Mail,Mittente) VALUES (0,'negozio@ottica.example','Ottica Prova')")
            MySqlEsegui("INSERT INTO SMTP (ID,SMTP) VALUES (0,'127.0.0.1')")
            MySqlEsegui("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Mail1) VALUES ('','Rossi','Mario','mario@example.org'),('','Bianchi','Anna','anna@example.org')")
            posta = InviaMail(principale, "zScriviMailM")
        Finally
            Esci(principale)
        End Try
        ControllaMail(posta, messaggi)
        StringAssert.StartsWith("Inviata Mail a Tutti iClienti", MySqlLeggi("SELECT Testo FROM Operazioni ORDER BY ID DESC LIMIT 1"))
    End Sub

    ' Anagrafiche > Invio SMS: the program starts the SMS program beside it (Sms_Pub.exe, its stand-in),
    ' which lists the clients; the text written in its window goes to each client with a mobile number.
    ' The SMS module stays locked here (ModuloSMS finds no unlock row): the test begins behind that
    ' check, with TextBoxSMS at "1" as ModuloSMS leaves it for an unlocked module.
    <Test>
    Public Sub InvioSMSAiClienti()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Dati_SMS.mdb", "DROP TABLE IF EXISTS Inviati")
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Cell1) VALUES ('','Rossi','Mario','3331112222'),('','Bianchi','Anna','3334445555'),('','Verdi','Luca','')")
            Casella(principale, "TextBoxSMS").Text = "1"
            Premi(principale, "SMSToolStripMenuItem")
            ' The SMS program's window, written in and sent (Invia is its default button), as a user does.
            Xdotool("search --sync --name ""^Invio SMS$"" windowfocus --sync type --delay 20 ""Occhiali pronti""")
            Xdotool("key Return")
            Attendi(Function() Sqlite("Dati_SMS.mdb", "SELECT count(*) FROM sqlite_master WHERE name='Inviati'") = "1")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Rossi Mario|3331112222|Occhiali pronti" & vbLf & "Bianchi Anna|3334445555|Occhiali pronti", Sqlite("Dati_SMS.mdb", "SELECT Nome,Numero,Testo FROM Inviati ORDER BY ID"))
        Assert.AreEqual(Path.Combine(Application.StartupPath, "Database.mdb"), Sqlite("Database.mdb", "SELECT Percorso FROM SMS WHERE ID=0").Replace("\", "/"))
    End Sub

    ' Acquisisci Nuovi Clienti opens the marketing page only when the maker's site answers; it can't be
    ' had here, so the program says what the function needs.
    <Test>
    Public Sub AcquisisciNuoviClientiChiedeInternet()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Premi(principale, "TrovaNuoviClientiToolStripMenuItem")
            Attendi(Function() messaggi.Count > 0)
            Assert.AreEqual("Questa funzione è disponibile solamente se si dispone di un collegamento ad internet!", messaggi(0))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Merce > Volantini Promozionali > Gestione Offerte: two goods found by their description, an offer
    ' prepared from each and saved, then the first reloaded from the list and its price modified.
    <Test>
    Public Sub GestioneOfferteSalvaEModifica()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Merce (CODBAR,Campo1) VALUES ('8001','Montatura Rossa'),('8002','Montatura Blu')")
            Offerte(principale, "GestioneOfferte")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("10001|Montatura Rossa|8001|39.9" & vbLf & "10002|Montatura Blu|8002|59.0", Sqlite("Database.mdb", "SELECT CodiceOfferta,Titolo,Codice1,prezz1 FROM OfferteVolantini ORDER BY ID"))
        Assert.AreEqual({"Offerta Salvata", "Offerta Salvata", "Offerta Modificata"}, messaggi.Take(3).ToArray())
    End Sub

    ' The same on MariaDB with zGestioneOfferte.
    <Test>
    Public Sub GestioneOfferteSalvaEModificaSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            messaggi.Clear()
            MySqlEsegui("INSERT INTO Merce (CODBAR,Campo1) VALUES ('8001','Montatura Rossa'),('8002','Montatura Blu')")
            Offerte(principale, "zGestioneOfferte")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("10001|Montatura Rossa|8001|39.9;10002|Montatura Blu|8002|59", MySqlLeggi("SELECT GROUP_CONCAT(CONCAT_WS('|',CodiceOfferta,Titolo,Codice1,prezz1) ORDER BY ID SEPARATOR ';') FROM OfferteVolantini"))
        Assert.AreEqual({"Offerta Salvata", "Offerta Salvata", "Offerta Modificata"}, messaggi.Take(3).ToArray())
    End Sub

    Private Shared Sub Offerte(ByVal principale As Form, ByVal nome As String)
        Premi(principale, "GestioneOfferteToolStripMenuItem")
        Dim offerte As Form = Modulo(nome)
        Casella(offerte, "TextBox1").Text = "Montatura"
        CType(Casella(offerte, "Button4"), Button).PerformClick()
        Dim merce As DataGridView = Casella(offerte, "DataGridView1")
        Assert.AreEqual(2, merce.Rows.Count)
        For Each prezzo As String() In {New String() {"0", "49,90"}, New String() {"1", "59,00"}}
            merce.CurrentCell = merce.Rows(CInt(prezzo(0))).Cells(2)
            CType(Casella(offerte, "Button2"), Button).PerformClick()
            Casella(offerte, "TextBox19").Text = prezzo(1)
            CType(Casella(offerte, "Button7"), Button).PerformClick()
        Next
        Dim lista As DataGridView = Casella(offerte, "DataGridView2")
        Assert.AreEqual(2, lista.Rows.Count)
        lista.CurrentCell = lista.Rows(0).Cells(1)
        offerte.GetType().GetMethod("DataGridView2_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(offerte, {lista, New DataGridViewCellEventArgs(1, 0)})
        Assert.AreEqual("Montatura Rossa", Casella(offerte, "TextBox6").Text)
        Casella(offerte, "TextBox19").Text = "39,90"
        CType(Casella(offerte, "Button15"), Button).PerformClick()
    End Sub

    ' Merce > Volantini Promozionali > Gestione Volantini: two offers found and put in a flyer with a
    ' blank box, the flyer saved, then picked in the print list and printed in the first layout
    ' (three boxes a page), which becomes a PDF through cups-pdf.
    <Test>
    Public Sub NuovoVolantinoSalvaEStampa()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim pdf As String()
        Try
            Sqlite("Database.mdb", "INSERT INTO OfferteVolantini " & OfferteDelVolantino & ";INSERT INTO DatiFatture (ID,Nome) VALUES (0,'Ottica Prova')")
            pdf = StampaVolantino(principale, "NuovoVolantino")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length, String.Join(" / ", messaggi))
        Assert.AreEqual("Volantino Salvato", messaggi(0))
        Assert.AreEqual("10001|Autunno|AUT1|Offerte d'autunno|2030-11-30", Sqlite("Database.mdb", "SELECT Protocollo,nome,codice,Titolo,date(Validità) FROM VolantiniTot"))
        Assert.AreEqual("10001|Montatura Rossa|49.9" & vbLf & "10002|Lenti a contatto|19.5" & vbLf & "VUOTO||0.0", Sqlite("Database.mdb", "SELECT CodiceOfferta,Titolo,prezz1 FROM ContenutoVolantini WHERE Protocollo='10001' ORDER BY ID"))
    End Sub

    ' The same on MariaDB with zNuovoVolantino: the offers and the flyer on the remote database.
    <Test>
    Public Sub NuovoVolantinoSalvaEStampaSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim pdf As String()
        Try
            PassaAMySql(principale)
            messaggi.Clear()
            MySqlEsegui("INSERT INTO OfferteVolantini " & OfferteDelVolantino & ";INSERT INTO DatiFatture (ID,Nome) VALUES (0,'Ottica Prova')")
            pdf = StampaVolantino(principale, "zNuovoVolantino")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length, String.Join(" / ", messaggi))
        Assert.AreEqual("Volantino Salvato", messaggi(0))
        Assert.AreEqual("10001|Autunno|AUT1|Offerte d'autunno|2030-11-30", MySqlLeggi("SELECT CONCAT_WS('|',Protocollo,nome,codice,Titolo,Validità) FROM VolantiniTot"))
        Assert.AreEqual("10001|Montatura Rossa|49.9;10002|Lenti a contatto|19.5;VUOTO||0", MySqlLeggi("SELECT GROUP_CONCAT(CONCAT_WS('|',CodiceOfferta,Titolo,prezz1) ORDER BY ID SEPARATOR ';') FROM ContenutoVolantini WHERE Protocollo='10001'"))
    End Sub

    ' Two offers, as Gestione Offerte saves them, and the shop's name that heads the print.
    Private Const OfferteDelVolantino As String = "(CodiceOfferta,Titolo,Titolo1,Codice1,prezz1,Titolo2,Codice2,prezz2,Titolo3,Codice3,prezz3,imgO,noteO) VALUES " &
        "('10001','Montatura Rossa','Montatura Rossa','8001',49.9,'','',0,'','',0,'',''),('10002','Lenti a contatto','Lenti a contatto','8002',19.5,'','',0,'','',0,'','')"

    ' Gestione Volantini opened from its menu item (nome: the form the mode opens), the two offers
    ' put in a flyer with a blank box and saved, the flyer picked in the print list and printed in
    ' the first layout; the PDF files the print became.
    Private Shared Function StampaVolantino(ByVal principale As Form, ByVal nome As String) As String()
        Premi(principale, "NuovoVolantinoToolStripMenuItem")
        Dim volantino As Form = Modulo(nome)
        CType(Casella(volantino, "Button4"), Button).PerformClick()
        Dim offerte As DataGridView = Casella(volantino, "DataGridView1")
        Assert.AreEqual(2, offerte.Rows.Count)
        For i As Integer = 0 To 1
            offerte.CurrentCell = offerte.Rows(i).Cells(1)
            CType(Casella(volantino, "Button2"), Button).PerformClick()
        Next
        CType(Casella(volantino, "Button23"), Button).PerformClick() ' blank box
        Casella(volantino, "TextBox3").Text = "Autunno"
        Casella(volantino, "TextBox4").Text = "AUT1"
        Casella(volantino, "TextBox14").Text = "Offerte d'autunno"
        CType(Casella(volantino, "DateTimePicker2"), DateTimePicker).Value = New Date(2030, 11, 30)
        CType(Casella(volantino, "Button1"), Button).PerformClick()

        CType(Casella(volantino, "TabControl1"), TabControl).SelectedIndex = 2 ' the print tab
        Dim elenco As DataGridView = Casella(volantino, "DataGridView8")
        Assert.AreEqual(1, elenco.Rows.Count)
        elenco.CurrentCell = elenco.Rows(0).Cells(1)
        Evento(elenco, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
        Assert.AreEqual(3, CType(Casella(volantino, "DataGridView7"), DataGridView).Rows.Count)
        Evento(Casella(volantino, "PictureBox2"), "OnClick", EventArgs.Empty) ' the first layout
        Return StampaPdf(Sub() CType(Casella(volantino, "Button10"), Button).PerformClick())
    End Function

    ' Merce > Marketing && Statistiche: the suppliers' situation over a period, from the loads and
    ' unloads of their goods, valued at the goods' purchase and sale prices.
    <Test>
    Public Sub MarketingSituazioneFornitori()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim fornitori As String()
        Dim totali As String
        Try
            Sqlite("Database.mdb", "INSERT INTO Fornitori (ID,RagioneSociale) VALUES (1,'Lenti Srl'),(2,'Montature Spa');" &
                   "INSERT INTO Merce (ID,Campo1,FornitoreID) VALUES (1,'Lente',1),(2,'Montatura',2);" &
                   "INSERT INTO Materiale (Merce,PrezzoV,PrezzoA) VALUES (1,30,10),(2,100,40);" &
                   "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita) VALUES (1,date('now'),'CARICO',5),(2,date('now'),'CARICO',2),(1,date('now'),'SCARICO',3)")
            Premi(principale, "StatisticheVenditeToolStripMenuItem")
            Dim marketing As Form = Modulo("Marketing")
            CType(Casella(marketing, "CheckBox3"), CheckBox).Checked = True ' loads
            CType(Casella(marketing, "CheckBox2"), CheckBox).Checked = True ' unloads
            CType(Casella(marketing, "DateTimePicker4"), DateTimePicker).Value = Date.Today.AddDays(-7)
            CType(Casella(marketing, "DateTimePicker3"), DateTimePicker).Value = Date.Today
            CType(Casella(marketing, "Button4"), Button).PerformClick()
            fornitori = CType(Casella(marketing, "DataGridView6"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", {1, 2, 3, 4, 5, 6}.Select(Function(c) r.Cells(c).Value))).ToArray()
            totali = String.Join("|", {"TextBox12", "TextBox11", "TextBox10"}.Select(Function(n) Casella(marketing, n).Text))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual({"Lenti Srl|5|50|3|90|2", "Montature Spa|2|80|0|0,00|2"}, fornitori, String.Join(" / ", messaggi))
        Assert.AreEqual("130|90|-40", totali)
    End Sub

    ' Anagrafiche > Tessere Fidelity > Gestione Tessere: the second client's card picked, its GOLD
    ' product points discharged (SCARICA), confirmed; the other card keeps its points.
    <Test>
    Public Sub GestioneTessereScaricaIPuntiDiUnaTessera()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome) VALUES (1,'','Rossi','Mario'),(2,'','Bianchi','Anna');" &
                   "INSERT INTO TessereFidelity (Codice,IDCliente,DataIN,PuntiA1,PuntiA4) VALUES ('F001','1','2024-01-15',120,10),('F002','2','2024-02-01',80,5)")
            Premi(principale, "GestioneCardToolStripMenuItem")
            Dim tessere As Form = Modulo("TessereFidelity")
            CType(Casella(tessere, "ComboBox4"), ComboBox).SelectedIndex = 1
            Assert.AreEqual("80", Casella(tessere, "TextBox2").Text)
            CType(Casella(tessere, "ComboBox1"), ComboBox).SelectedItem = "PRODOTTI"
            CType(Casella(tessere, "ComboBox2"), ComboBox).SelectedItem = "GOLD"
            CType(Casella(tessere, "ComboBox3"), ComboBox).SelectedItem = "SCARICA"
            CType(Casella(tessere, "Button1"), Button).PerformClick()
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("F001|120|10" & vbLf & "F002|0|5", Sqlite("Database.mdb", "SELECT Codice,PuntiA1,PuntiA4 FROM TessereFidelity ORDER BY Codice"), String.Join(" / ", messaggi))
        Assert.AreEqual("SCARICARE LA TESSERA F002 dei punti GOLD riferiti a PRODOTTI?", messaggi(0))
    End Sub

    ' Gestione Tessere: the first card picked, 30 SILVER points added to its services (AUMENTA),
    ' the quantity typed in the InputBox; the box shows the new total.
    <Test>
    Public Sub GestioneTessereAumentaIPunti()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome) VALUES (1,'','Rossi','Mario'),(2,'','Bianchi','Anna');" &
                   "INSERT INTO TessereFidelity (Codice,IDCliente,DataIN,PuntiA1,PuntiA5) VALUES ('F001','1','2024-01-15',120,10),('F002','2','2024-02-01',80,5)")
            Assert.AreEqual("40", PuntiTessera(principale, "TessereFidelity", "SERVIZI", "SILVER", "AUMENTA", "30", "TextBox6"))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("F001|120|40" & vbLf & "F002|80|5", Sqlite("Database.mdb", "SELECT Codice,PuntiA1,PuntiA5 FROM TessereFidelity ORDER BY Codice"), String.Join(" / ", messaggi))
        Assert.AreEqual("AUMENTA n°30 punti SILVER riferiti a SERVIZI?", messaggi(0))
    End Sub

    ' The same form on MariaDB (zTessereFidelity): 20 GOLD product points taken off (SCALA).
    <Test>
    Public Sub GestioneTessereScalaIPuntiSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            messaggi.Clear()
            MySqlEsegui("INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome) VALUES (1,'','Rossi','Mario'),(2,'','Bianchi','Anna');" &
                        "INSERT INTO TessereFidelity (Codice,IDCliente,DataIN,PuntiA1,PuntiA5) VALUES ('F001','1','2024-01-15',120,10),('F002','2','2024-02-01',80,5)")
            Assert.AreEqual("100", PuntiTessera(principale, "zTessereFidelity", "PRODOTTI", "GOLD", "SCALA", "20", "TextBox2"))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("F001|100|10;F002|80|5", MySqlLeggi("SELECT GROUP_CONCAT(CONCAT_WS('|',Codice,PuntiA1,PuntiA5) ORDER BY Codice SEPARATOR ';') FROM TessereFidelity"), String.Join(" / ", messaggi))
        Assert.AreEqual("SCALA n°20 punti GOLD riferiti a PRODOTTI?", messaggi(0))
    End Sub

    ' Gestione Tessere opened from its menu item (nome: the form the mode opens), the first card
    ' picked and the operation run on the points chosen, the quantity typed in the InputBox; the
    ' box that shows those points afterwards.
    Private Shared Function PuntiTessera(ByVal principale As Form, ByVal nome As String, ByVal riferimento As String, ByVal tipologia As String, ByVal operazione As String, ByVal punti As String, ByVal risultato As String) As String
        Premi(principale, "GestioneCardToolStripMenuItem")
        Dim tessere As Form = Modulo(nome)
        Assert.AreEqual("2", Casella(tessere, "Label22").Text)
        CType(Casella(tessere, "ComboBox4"), ComboBox).SelectedIndex = 0
        Assert.AreEqual("Tessera di Rossi Mario", Casella(tessere, "GroupBox1").Text)
        CType(Casella(tessere, "ComboBox1"), ComboBox).SelectedItem = riferimento
        CType(Casella(tessere, "ComboBox2"), ComboBox).SelectedItem = tipologia
        CType(Casella(tessere, "ComboBox3"), ComboBox).SelectedItem = operazione
        ' Mono's InputBox is a plain form titled as the code titles it, with one box and OK.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType() Is GetType(Form) AndAlso f.Visible AndAlso f.Text = "OPERAZIONE" Then
                                           f.Controls.OfType(Of TextBox).Single().Text = punti
                                           f.DialogResult = DialogResult.OK
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            CType(Casella(tessere, "Button1"), Button).PerformClick()
        Finally
            timer.Stop()
        End Try
        Return Casella(tessere, risultato).Text
    End Function

    ' Marketing && Statistiche: the goods situation (all types, unloads) exported to Excel: the export
    ' asked Yes, the folder picked in its dialog; the workbook written from the blank one the program
    ' keeps (Files\Bianco.xlsx) is read back.
    <Test>
    Public Sub MarketingEsportaLaSituazioneMerceInExcel()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim cartella As String = Path.Combine(Application.StartupPath, "EsportaMarketing")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Directory.CreateDirectory(cartella)
        Try
            Sqlite("Database.mdb", "INSERT INTO Magazzino (ID,Nome) VALUES (1,'Negozio'),(2,'Deposito');" &
                   "INSERT INTO Table20 (CODICE,CampoA1,CampoA3,CampoN1,CampoV1,CampoV2,CampoN2,CampoA10,CampoA6,CampoA11) VALUES " &
                   "('1','8001','Montatura Rossa',4,40,100,1,'Vista','Linea A','Lenti Srl'),('2','8002','Occhiale Sole',2,30,80,2,'Sole','Linea B','Montature Spa');" &
                   "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita) VALUES (1,date('now'),'CARICO',5),(1,date('now'),'SCARICO',1),(2,date('now'),'CARICO',2)")
            Premi(principale, "StatisticheVenditeToolStripMenuItem")
            Dim marketing As Form = Modulo("Marketing")
            CType(Casella(marketing, "RadioButton2"), RadioButton).Checked = True ' unloads
            CType(Casella(marketing, "RadioButton5"), RadioButton).Checked = True ' all types
            Assert.AreEqual(2, CType(Casella(marketing, "DataGridView3"), DataGridView).RowCount, String.Join(" / ", messaggi))
            CType(Casella(marketing, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = cartella
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                           If f.GetType().Name = "DialogForm" AndAlso f.Visible Then RispondiDialogo(f)
                                       Next
                                   End Sub
            timer.Start()
            Try
                CType(Casella(marketing, "Button5"), Button).PerformClick()
            Finally
                timer.Stop()
            End Try
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Esportare la tabella in formato Excel?", messaggi(0))
        Dim libro As String = Directory.GetFiles(cartella, "Foglio_Marketing_*.xlsx").Single()
        Dim foglio As NPOI.SS.UserModel.ISheet
        Using fs As New FileStream(libro, FileMode.Open, FileAccess.Read)
            foglio = New NPOI.XSSF.UserModel.XSSFWorkbook(fs).GetSheet("Foglio1")
        End Using
        Dim riga = Function(r As Integer) String.Join("|", Enumerable.Range(0, 9).Select(Function(c) If(foglio.GetRow(r)?.GetCell(c), "").ToString()))
        Assert.AreEqual("N°|BarCode|Modello (Linea)|Carico|Giacenza|Scarico|(%)Scarico|Valore €|Prezzo €", riga(3))
        Assert.AreEqual("1|8001|Montatura Rossa (Linea A)|5|4|1|20 %|40|100", riga(4))
        Assert.AreEqual("2|8002|Occhiale Sole (Linea B)|2|2|0|0 %|30|80", riga(5))
    End Sub

    ' Marketing && Statistiche on MariaDB (zMarketing): a supplier picked shows its families; Vendite
    ' shows the goods with their loads and sales, stock and prices, and their totals.
    <Test>
    Public Sub MarketingFamiglieEVenditeSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim famiglie, merci As String()
        Dim totali As String
        Try
            PassaAMySql(principale)
            messaggi.Clear()
            MySqlEsegui("INSERT INTO Magazzino (ID,Nome) VALUES (1,'Negozio'),(2,'Deposito');" &
                        "INSERT INTO Table20 (CODICE,CampoA1,CampoA3,CampoN1,CampoV1,CampoV2,CampoN2,CampoA10,CampoA6,CampoA11) VALUES " &
                        "('1','8001','Montatura Rossa',4,40,100,1,'Vista','Linea A','Lenti Srl'),('2','8002','Occhiale Sole',2,30,80,2,'Sole','Linea B','Lenti Srl'),('3','8003','Lente',10,5,12,1,'Vista','Linea C','Altro Srl');" &
                        "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita) VALUES (1,CURDATE(),'CARICO',5),(2,CURDATE(),'CARICO',4),(3,CURDATE(),'CARICO',10);" &
                        "INSERT INTO StatCli (IDMerce,Data,Qta) VALUES (1,CURDATE(),1),(2,CURDATE(),2)")
            Premi(principale, "StatisticheVenditeToolStripMenuItem")
            Dim marketing As Form = Modulo("zMarketing")
            CType(Casella(marketing, "ComboBox1"), ComboBox).SelectedItem = "Lenti Srl"
            famiglie = Righe(Casella(marketing, "DataGridView5"), 1, 5)
            CType(Casella(marketing, "RadioButton1"), RadioButton).Checked = True ' sales
            merci = Righe(Casella(marketing, "DataGridView3"), 1, 9)
            totali = String.Join("|", {"TextBox4", "TextBox5", "TextBox6", "TextBox13"}.Select(Function(n) Casella(marketing, n).Text))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual({"Lenti Srl|Sole|2|60,00|100,00", "Lenti Srl|Vista|4|160,00|240,00"}, famiglie, String.Join(" / ", messaggi))
        Assert.AreEqual({"8001|Montatura Rossa (Linea A)|5|4|Negozio|1|20 %|40|100", "8002|Occhiale Sole (Linea B)|4|2|Deposito|2|50 %|30|80", "8003|Lente (Linea C)|10|10|Negozio|0|0 %|5|12"}, merci)
        Assert.AreEqual("16|€ 75|€ 192|3", totali)
    End Sub

    ' The cells da to a of each row of the grid, joined by "|".
    Private Shared Function Righe(ByVal griglia As DataGridView, ByVal da As Integer, ByVal a As Integer) As String()
        Return griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", Enumerable.Range(da, a - da + 1).Select(Function(c) r.Cells(c).Value))).ToArray()
    End Function

    ' Ordinazioni > e-commerce on the shop's database (the ecommerce schema on MariaDB): the connection
    ' makes the goods' types and suppliers the shop's categories and producers; a frame is moved from
    ' the shop's warehouse to the 'ecommerce' one and published, then more pieces are added to it;
    ' its online data are modified; a sale made online is synchronized, down to the shops' network.
    <Test>
    Public Sub EcommercePubblicaModificaESincronizza()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            NegozioOnlineVuoto()
            Sqlite("Database.mdb", "INSERT INTO Magazzino (ID,Nome) VALUES (1,'Negozio');" &
                   "INSERT INTO Merce (ID,CODBAR,Campo1,FornitoreNome) VALUES (1,'8001','Montatura Rossa','Lenti Srl');" &
                   "INSERT INTO Materiale (Merce,IVAconsigliata) VALUES (1,'22');" &
                   "INSERT INTO Table20 (CODICE,CampoA1,CampoA3,CampoA10,CampoA11,CampoV1,CampoV2,CampoN1,CampoN2,Note1,Note2,Note3,Note4) VALUES ('1','8001','Montatura Rossa','VISTA','Lenti Srl',40,122,5,1,'Acetato','','','')")
            ' The shops' network as the start-up loads it when the module is unlocked (it stays locked here).
            For Each valore As String() In {New String() {"TextBoxROL", "1"}, New String() {"TextBoxLocal", "Ottica Prova"}, New String() {"TextBoxDominioMySql", "127.0.0.1"},
                                            New String() {"TextBoxDataBaseMySql", "rol"}, New String() {"TextBoxUserMySql", "ottica"}, New String() {"TextBoxPassMySql", "ottica"}, New String() {"TextBoxInternetCheck", "1"}}
                Casella(principale, valore(0)).Text = valore(1)
            Next
            Dim shop As Form = ApriNegozio(principale, messaggi)
            Assert.AreEqual("Brands>Lenti Srl;Categorie>LAC;Categorie>LENTE;Categorie>SOLE;Categorie>SOLUZIONE;Categorie>VISTA", NegozioLeggi("SELECT GROUP_CONCAT(CONCAT(p.category_name,'>',c.category_name) ORDER BY p.category_name,c.category_name SEPARATOR ';') FROM negozio_hikashop_category c JOIN negozio_hikashop_category p ON p.category_id=c.category_parent_id"))

            ' Three of the five frames published at 122 euro, VAT included.
            Dim magazzino As DataGridView = Casella(shop, "DataGridViewMagazzino")
            Assert.AreEqual(1, magazzino.RowCount)
            Evento(magazzino, "OnSelectionChanged", EventArgs.Empty)
            CType(Casella(shop, "NumericUpDown1"), NumericUpDown).Value = 3
            CType(Casella(shop, "Button1"), Button).PerformClick()
            Assert.AreEqual("Montatura Rossa|3|100.00000|VISTA|Lenti Srl|IVA 22%", NegozioLeggi("SELECT CONCAT_WS('|',p.product_name,p.product_quantity,p.product_sort_price,c.category_name,m.category_name,t.category_name) FROM negozio_hikashop_product p JOIN negozio_hikashop_category c ON c.category_id=p.product_category_id JOIN negozio_hikashop_category m ON m.category_id=p.product_manufacturer_id JOIN negozio_hikashop_category t ON t.category_id=p.product_tax_id"))
            ' The two left added to it.
            Evento(magazzino, "OnSelectionChanged", EventArgs.Empty)
            Assert.AreEqual("Aggiungi Quantità", Casella(shop, "Button1").Text)
            CType(Casella(shop, "Button1"), Button).PerformClick()
            Assert.AreEqual("5", NegozioLeggi("SELECT product_quantity FROM negozio_hikashop_product"))
            Assert.AreEqual("1|0" & vbLf & "2|5", Sqlite("Database.mdb", "SELECT CampoN2,CAST(CampoN1 AS INTEGER) FROM Table20 ORDER BY CampoN2"))

            ' The online name modified.
            Evento(Casella(shop, "DataGridViewOnline"), "OnSelectionChanged", EventArgs.Empty)
            Casella(shop, "TextBox4").Text = "Montatura Rossa Lucida"
            CType(Casella(shop, "Button4"), Button).PerformClick()
            Assert.AreEqual("Montatura Rossa Lucida", NegozioLeggi("SELECT product_name FROM negozio_hikashop_product"))

            ' Two sold online: the sale is booked and sent to the shops' network, behind the
            ' network's module check (ControllaROL leaves it locked here).
            NegozioEsegui("UPDATE negozio_hikashop_product SET product_quantity=3")
            shop.GetType().GetField("ModuloROL", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(shop, 1)
            CType(Casella(shop, "Button3"), Button).PerformClick()
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("SPOSTAMENTO|3" & vbLf & "SPOSTAMENTO|2" & vbLf & "SCARICO|2", Sqlite("Database.mdb", "SELECT Tipologia,CAST(Quantita AS INTEGER) FROM Movimenti ORDER BY ID"), String.Join(" / ", messaggi))
        Assert.AreEqual("3|8001|Montatura Rossa Lucida|Ottica Prova", NegozioLeggi("SELECT CONCAT_WS('|',Qt,CodBar,Descr,NomeLocale) FROM rol.TAB1"))
        CollectionAssert.Contains(messaggi, "Modifiche salvate.")
    End Sub

    ' e-commerce: a picture given to a product of the shop goes by FTP to the site's upload folder (an
    ' FTP server on 127.0.0.1, python3-pyftpdlib, stands in for the site's) and into its images.
    <Test>
    Public Sub EcommerceCaricaUnImmagine()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim sito As String = Path.Combine(Application.StartupPath, "SitoNegozio")
        If Directory.Exists(sito) Then Directory.Delete(sito, True)
        Directory.CreateDirectory(Path.Combine(sito, "images", "com_hikashop", "upload"))
        Dim foto As String = Path.Combine(Application.StartupPath, "occhiale.png")
        Using b As New Drawing.Bitmap(40, 20)
            b.Save(foto, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim ftp As Process = Process.Start(New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p 2121 -w -u ottica -P ottica -d """ & sito & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        Try
            NegozioOnlineVuoto()
            NegozioEsegui("INSERT INTO negozio_hikashop_product (product_name,product_description,product_quantity,product_code) VALUES ('Montatura Rossa','',2,'8001');" &
                          "INSERT INTO negozio_hikashop_product_category (category_id,product_id) SELECT category_id,LAST_INSERT_ID() FROM negozio_hikashop_category WHERE category_name='Categorie'")
            Dim shop As Form = ApriNegozio(principale, messaggi)
            For Each valore As String() In {New String() {"TextBoxFTPhost", "127.0.0.1"}, New String() {"TextBoxFTPporta", "2121"}, New String() {"TextBoxFTPuser", "ottica"}, New String() {"TextBoxFTPpass", "ottica"}}
                Casella(shop, valore(0)).Text = valore(1)
            Next
            CType(Casella(shop, "Button3"), Button).PerformClick() ' the online list, synchronized
            Dim online As DataGridView = Casella(shop, "DataGridViewOnline")
            Evento(online, "OnSelectionChanged", EventArgs.Empty)
            ' The picture as Sfoglia gives it (its file dialog is not driven here).
            Casella(shop, "TextBoxPercorsoImmagine").Text = foto
            Casella(shop, "TextBoxNomeImmagine").Text = "occhiale.png"
            CType(Casella(shop, "Button6"), Button).PerformClick()
            Evento(online, "OnSelectionChanged", EventArgs.Empty)
            Assert.AreEqual("Numero di Immagini : 1", Casella(shop, "Label25").Text, String.Join(" / ", messaggi))
            Assert.AreEqual("occhiale.png", Casella(shop, "ComboBoxNomeImmagine").Text)
        Finally
            ftp.Kill()
            Esci(principale)
        End Try
        Assert.AreEqual(File.ReadAllBytes(foto), File.ReadAllBytes(Path.Combine(sito, "images", "com_hikashop", "upload", "occhiale.png")))
        Assert.AreEqual("occhiale.png|product", NegozioLeggi("SELECT CONCAT_WS('|',f.file_name,f.file_type) FROM negozio_hikashop_file f JOIN negozio_hikashop_product p ON p.product_id=f.file_ref_id WHERE p.product_code='8001'"))
    End Sub

    ' e-commerce: a product of the shop whose VAT category is not named "IVA n%" (an exempt one) is
    ' listed at its price with no VAT added, and shows VAT 0 when chosen.
    <Test>
    Public Sub EcommerceProdottoConIvaEsente()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            NegozioOnlineVuoto()
            NegozioEsegui("INSERT INTO negozio_hikashop_category (category_type,category_name,category_published) VALUES ('tax','Esente IVA',1);" &
                          "INSERT INTO negozio_hikashop_product (product_name,product_description,product_quantity,product_code,product_tax_id,product_sort_price) SELECT 'Montatura Rossa','',2,'8001',category_id,50 FROM negozio_hikashop_category WHERE category_name='Esente IVA';" &
                          "INSERT INTO negozio_hikashop_product_category (category_id,product_id) SELECT category_id,LAST_INSERT_ID() FROM negozio_hikashop_category WHERE category_name='Categorie'")
            Dim shop As Form = ApriNegozio(principale, messaggi)
            CType(Casella(shop, "Button3"), Button).PerformClick() ' the online list, synchronized
            Assert.AreEqual("Prodotti trovati : 1", messaggi.Last())
            Dim online As DataGridView = Casella(shop, "DataGridViewOnline")
            Assert.AreEqual(1, online.RowCount)
            Assert.AreEqual("Montatura Rossa", online.Rows(0).Cells(3).Value)
            Assert.AreEqual(50D, CDec(online.Rows(0).Cells(6).Value))
            Evento(online, "OnSelectionChanged", EventArgs.Empty)
            Assert.AreEqual("0", Casella(shop, "ComboBox4").Text)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Ordinazioni > e-commerce opened and connected to the shop's database on MariaDB. Login checks the
    ' account on the maker's server, which can't be had: the test begins behind it, with the shop's
    ' settings it would load, at the connection it then makes.
    Private Shared Function ApriNegozio(ByVal principale As Form, ByVal messaggi As List(Of String)) As Form
        Premi(principale, "EcommerceToolStripMenuItem")
        Dim shop As Form = Modulo("ecommerce")
        Attendi(Function() shop.Visible)
        Assert.AreEqual("ecommerce", Casella(shop, "TextBoxNomeMagazzino").Text)
        For Each valore As String() In {New String() {"TextBoxDBHost", "127.0.0.1"}, New String() {"TextBoxDBName", "ecommerce"}, New String() {"TextBoxDBUser", "ottica"},
                                        New String() {"TextBoxDBPass", "ottica"}, New String() {"TextBoxIkaShopTab", "negozio_"}}
            Casella(shop, valore(0)).Text = valore(1)
        Next
        shop.GetType().GetMethod("ProvaConnessione", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(shop, Nothing)
        Assert.AreEqual("CONNESSO", Casella(shop, "Label33").Text, String.Join(" / ", messaggi))
        Return shop
    End Function

    ' The shop's database made anew from its schema (and the shops' network's stock emptied).
    Private Shared Sub NegozioOnlineVuoto()
        NegozioEsegui("DROP DATABASE IF EXISTS ecommerce")
        EseguiStub("mariadb", "start")
        NegozioEsegui("DELETE FROM rol.TAB1")
    End Sub

    Private Shared Sub NegozioEsegui(ByVal sql As String)
        Using cn As New MySqlConnection(Server.Replace("contabilita", "ecommerce"))
            cn.Open()
            Call New MySqlCommand(sql, cn).ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function NegozioLeggi(ByVal sql As String) As String
        Using cn As New MySqlConnection(Server.Replace("contabilita", "ecommerce"))
            cn.Open()
            Return Convert.ToString(New MySqlCommand(sql, cn).ExecuteScalar(), Globalization.CultureInfo.InvariantCulture)
        End Using
    End Function

    ' Tessere Fidelity > Anagrafica Tessere lists the cards with their holders and points, and finds
    ' one by its holder; Impostazioni saves the value of the points, which Principale takes at once.
    <Test>
    Public Sub AnagraficaEImpostazioniTessere()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome) VALUES " & ClientiConTessera & ";INSERT INTO TessereFidelity " & TessereDeiClienti)
            AnagraficaEImpostazioni(principale, "")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("GOLD|5.0" & vbLf & "SILVER|2.0" & vbLf & "IVORY|1.0" & vbLf & "STAR|40.0", Sqlite("Database.mdb", "SELECT Tipo,Valore FROM SetPointFidelity ORDER BY ID"))
        Assert.AreEqual("Impostazioni salvate.", messaggi(0))
    End Sub

    ' The same on MariaDB (zAnagraficaFidelity, zImpostazioniFidelity).
    <Test>
    Public Sub AnagraficaEImpostazioniTessereSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            messaggi.Clear()
            MySqlEsegui("INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome) VALUES " & ClientiConTessera & ";INSERT INTO TessereFidelity " & TessereDeiClienti)
            AnagraficaEImpostazioni(principale, "z")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("GOLD|5;SILVER|2;IVORY|1;STAR|40", MySqlLeggi("SELECT GROUP_CONCAT(CONCAT_WS('|',Tipo,CAST(Valore AS SIGNED)) ORDER BY ID SEPARATOR ';') FROM SetPointFidelity"))
        Assert.AreEqual("Impostazioni salvate.", messaggi(0))
    End Sub

    Private Const ClientiConTessera As String = "(1,'','Rossi','Mario'),(2,'','Bianchi','Anna')"
    Private Const TessereDeiClienti As String = "(Codice,IDCliente,DataIN,PuntiA1,PuntiA2,PuntiA4,PuntiA10) VALUES ('1100000000006','1','2024-01-15',120,3,10,2),('1100000000013','2','2024-02-01',80,0,5,0)"

    ' The register and the settings opened from their menu items (z: the prefix of the forms the
    ' mode opens), the register searched, the GOLD and STAR values changed and saved.
    Private Shared Sub AnagraficaEImpostazioni(ByVal principale As Form, ByVal z As String)
        Premi(principale, "AnagraficaTessereToolStripMenuItem")
        Dim registro As Form = Modulo(z & "AnagraficaFidelity")
        Dim tessere As DataGridView = Casella(registro, "DataGridView1")
        Dim righe = Function() tessere.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))).ToArray()
        Assert.AreEqual({"1100000000006|Rossi Mario|15/01/2024|130|3|0|2", "1100000000013|Bianchi Anna|01/02/2024|85|0|0|0"}, righe())
        Casella(registro, "TextBox1").Text = "bianchi"
        Assert.AreEqual({"1100000000013|Bianchi Anna|01/02/2024|85|0|0|0"}, righe())
        Assert.AreEqual("1", Casella(registro, "Label3").Text)

        Premi(principale, "ImpostazioniToolStripMenuItem")
        Dim impostazioni As Form = Modulo(z & "ImpostazioniFidelity")
        Assert.AreEqual("10|1|1|50", String.Join("|", {"TextBox1", "TextBox2", "TextBox3", "TextBox4"}.Select(Function(n) Casella(impostazioni, n).Text)))
        Casella(impostazioni, "TextBox1").Text = "5"
        Casella(impostazioni, "TextBox2").Text = "2"
        Casella(impostazioni, "TextBox4").Text = "40"
        CType(Casella(impostazioni, "Button1"), Button).PerformClick()
        Assert.AreEqual("5|2|40", Casella(principale, "TextBoxGOLD").Text & "|" & Casella(principale, "TextBoxSILVER").Text & "|" & Casella(principale, "TextBoxSTAR").Text)
    End Sub

    ' The client's card (Anagrafiche > Clienti, the client opened) prints the client's fidelity card:
    ' STAMPA TESSERA, then Stampa, becomes a PDF.
    <Test>
    Public Sub StampaTesseraDallaSchedaCliente()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim pdf As String()
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome) VALUES " & ClientiConTessera & ";INSERT INTO TessereFidelity " & TessereDeiClienti & ";INSERT INTO DatiFatture (ID,Nome) VALUES (0,'Ottica Prova');" &
                   "UPDATE Anagrafica SET Data=date('now'),DataNascita='1980-01-01 00:00:00'") ' entered this year, as the register lists by default, and born
            Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo("AnagraficaClienti")
            Attendi(Function() registro.Visible)
            CType(Casella(registro, "RadioButton2"), RadioButton).Checked = True ' Cognome
            Casella(registro, "TextBox1").Text = "Bianchi"
            CType(Casella(registro, "Button4"), Button).PerformClick()
            CType(Casella(registro, "Button5"), Button).PerformClick()
            Dim scheda As Form = Modulo("SchedaCliente")
            Attendi(Function() scheda.Visible)
            CType(Casella(scheda, "Button5s"), Button).PerformClick()
            Dim tessera As Form = Modulo("StampaTessera")
            Attendi(Function() tessera.Visible)
            Assert.AreEqual("1100000000013|Bianchi Anna", Casella(tessera, "Label2").Text & "|" & Casella(tessera, "Label4").Text)
            pdf = StampaPdf(Sub() CType(Casella(tessera, "Button1"), Button).PerformClick())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length, String.Join(" / ", messaggi))
    End Sub

    ' Regali > Promozione Bonus shows the card number the rewards programme gives this machine: the
    ' digits of its volume serial.
    <Test>
    Public Sub PromozioneBonusMostraIlNumeroDiTessera()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Premi(principale, "PromozioneBonusToolStripMenuItem")
            Dim bonus As Form = Modulo("PromozioneBonus")
            StringAssert.IsMatch("^Numero di Tessera : A? ?([0-9] )+$", Casella(bonus, "Label1").Text)
            Assert.AreNotEqual("Numero di Tessera : 0 ", Casella(bonus, "Label1").Text)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' An event of the control raised (OnClick, OnCellDoubleClick ...), as the user's click raises it.
    Private Shared Sub Evento(ByVal controllo As Control, ByVal nome As String, ByVal e As EventArgs)
        controllo.GetType().GetMethod(nome, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(controllo, {e})
    End Sub

    ' xdotool (X11 input, as a user gives it) run on the display of the tests, to its end.
    Private Shared Sub Xdotool(ByVal argomenti As String)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", argomenti) With {.UseShellExecute = False})
            Assert.IsTrue(p.WaitForExit(60000), "xdotool " & argomenti)
            Assert.AreEqual(0, p.ExitCode, "xdotool " & argomenti)
        End Using
    End Sub

    ' The mail form opened from Anagrafiche > Invio e-mail, filled and sent to all clients with an
    ' attachment; the messages that the SMTP stand-in stored.
    Private Function InviaMail(ByVal principale As Form, ByVal nome As String) As String()
        Dim cartella As String = Path.Combine(Application.StartupPath, "PostaM")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Dim allegato As String = Path.Combine(Application.StartupPath, "Listino.txt")
        File.WriteAllText(allegato, "Listino autunno")
        Dim smtp As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Application.StartupPath, "Smtp.exe") & """ 25 """ & cartella & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            smtp.StandardOutput.ReadLine() ' listening
            Premi(principale, "InviaEmailToolStripMenuItem")
            Dim mail As Form = Modulo(nome)
            Assert.AreEqual("negozio@ottica.example", Casella(mail, "TextBox2").Text)
            CType(Casella(mail, "CheckBox2"), CheckBox).Checked = True
            Casella(mail, "TextBox6").Text = "Saldi"
            Casella(mail, "TextBox3").Text = "Sconti del 20% su tutte le montature."
            Casella(mail, "TextBox7").Text = allegato
            CType(Casella(mail, "Button1"), Button).PerformClick()
            AttendiLavoro(Casella(mail, "BackgroundWorker1"), 600)
            Return Directory.GetFiles(cartella, "*.eml")
        Finally
            smtp.Kill()
        End Try
    End Function

    Private Shared Sub ControllaMail(ByVal posta As String(), ByVal messaggi As List(Of String))
        Assert.AreEqual(2, posta.Length, String.Join(" / ", messaggi))
        Dim testi As String() = posta.Select(Function(f) File.ReadAllText(f)).ToArray()
        Assert.AreEqual({"To: anna@example.org", "To: mario@example.org"}, testi.Select(Function(t) t.Split({vbCrLf}, StringSplitOptions.None).First(Function(r) r.StartsWith("To: "))).OrderBy(Function(r) r).ToArray())
        For Each testo As String In testi
            StringAssert.Contains("Subject: Saldi", testo)
            StringAssert.Contains("name=Listino.txt", testo)
        Next
        CollectionAssert.Contains(messaggi, "Inviate Correttamente tutte le 2 e-mail.")
    End Sub

End Class
