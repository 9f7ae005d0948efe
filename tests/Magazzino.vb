Imports System.IO
Imports MySql.Data.MySqlClient
Imports NUnit.Framework

' The warehouse jobs (Merce&Magazzini): goods loaded, changed, unloaded, moved, searched and deleted,
' their history and statistics, the warehouses, the inventory and the barcodes, as a user works them
' from Principale's menu, logged in, on the Access files and, for the z twins, on MariaDB after the
' switch made through ServerRemoto's own code.
<TestFixture>
Public Class Magazzino

    Private Const Server As String = "Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;"

    ' Merce&Magazzini > Carico Merce > Carico Semplice: a barcode of the suppliers' price list (Listini,
    ' Upgrade.mdb) fills the goods' data, a new barcode is typed in; each is loaded into its warehouse.
    ' The module check (ControlloIntegrità "Merce") refuses the item on a fresh install, so the test
    ' begins behind it, opening the form the item opens.
    <Test>
    Public Sub CaricoSempliceDaListinoEMerceNuova()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Magazzino (Nome) VALUES ('Centrale'),('Vetrina')")
            Sqlite("Upgrade.mdb", "INSERT INTO Listini (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES ('4006381333931','Classic','RB2140','50','22','150','Nero','SOLE','RB2140-901',60,130,'Ray')")
            Premi(principale, "ToolStripMenuItem1")
            StringAssert.StartsWith("Riscontrato grave errore nel Database!", messaggi.Single())
            messaggi.Clear()
            Dim carico As Form = Apri("CaricoMerce")
            Carica(carico, "4006381333931", Nothing, "Vetrina", "3")
            Carica(carico, "8001234567897", "Astuccio", "Centrale", "5")
            Assert.AreEqual({"La merce è stata caricata.", "La merce è stata caricata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("4006381333931|CODINT(1)|RB2140|60.0|130.0|SOLE|Ray|Vetrina|3.0" & vbLf & "8001234567897||Astuccio|0.0|0.0|||Centrale|5.0",
                        Sqlite("Database.mdb", "SELECT CODBAR,CODINT,Campo1,Campo2,Campo7,Campo10,FornitoreNome,Magazzino.Nome,Quantita FROM Merce JOIN Movimenti ON Movimenti.Merce=Merce.ID JOIN Magazzino ON Magazzino.ID=Magazzino2 WHERE Tipologia='CARICO' ORDER BY Merce.ID"))
        Assert.AreEqual("RB2140|130.0|22" & vbLf & "Astuccio|0.0|", Sqlite("Database.mdb", "SELECT Nome,PrezzoV,IVAConsigliata FROM Materiale ORDER BY Merce"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The same on MariaDB (zCaricoMerce), the price list still read from Upgrade.mdb.
    <Test>
    Public Sub CaricoSempliceDaListinoEMerceNuovaSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            messaggi.Clear()
            MySqlEsegui("INSERT INTO Magazzino (Nome) VALUES ('Centrale'),('Vetrina')")
            Sqlite("Upgrade.mdb", "INSERT INTO Listini (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES ('4006381333931','Classic','RB2140','50','22','150','Nero','SOLE','RB2140-901',60,130,'Ray')")
            Premi(principale, "ToolStripMenuItem1")
            Dim carico As Form = Modulo("zCaricoMerce")
            Attendi(Function() carico.Visible)
            Carica(carico, "4006381333931", Nothing, "Vetrina", "3")
            Carica(carico, "8001234567897", "Astuccio", "Centrale", "5")
            Assert.AreEqual({"La merce è stata caricata.", "La merce è stata caricata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("4006381333931|CODINT(1)|RB2140|60|130|SOLE|Ray|Vetrina|3" & vbLf & "8001234567897||Astuccio|0|0|||Centrale|5",
                        MySqlLeggi("SELECT CODBAR,CODINT,Campo1,Campo2,Campo7,Campo10,FornitoreNome,Magazzino.Nome,Quantita FROM Merce JOIN Movimenti ON Movimenti.Merce=Merce.ID JOIN Magazzino ON Magazzino.ID=Magazzino2 WHERE Tipologia='CARICO' ORDER BY Merce.ID"))
        Assert.AreEqual("RB2140|130|22" & vbLf & "Astuccio|0|", MySqlLeggi("SELECT Nome,PrezzoV,IVAConsigliata FROM Materiale ORDER BY Merce"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Carico Semplice > Genera Codice a Barre makes the first free EAN-13 code of the shop's own range
    ' (100...); Stampa EAN-13 opens zCodBarCreator on it, whose Stampa prints the label to PDF.
    <Test>
    Public Sub CaricoSempliceGeneraEStampaIlCodiceABarre()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim pdf As String()
        Try
            Sqlite("Database.mdb", "INSERT INTO Magazzino (Nome) VALUES ('Centrale');INSERT INTO Merce (CODBAR,Campo1) VALUES ('1000000000009','Astuccio')")
            Dim carico As Form = Apri("CaricoMerce") ' behind the module check, as in CaricoSempliceDaListinoEMerceNuova
            CType(Casella(carico, "Button4"), Button).PerformClick()
            Assert.AreEqual("1000000000016", Casella(carico, "TextBox1").Text)
            CType(Casella(carico, "Button3"), Button).PerformClick()
            Dim etichetta As Form = Modulo("zCodBarCreator")
            Assert.AreEqual("1000000000016", Casella(etichetta, "TextBox1").Text)
            pdf = StampaPdf(Sub() CType(Casella(etichetta, "Button1"), Button).PerformClick())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length, String.Join(" / ", messaggi))
        Assert.AreEqual("Generando un Codice a Barre i dati visualizzati saranno cancellati." & vbCr & "Procedere?", messaggi(0))
    End Sub

    ' Merce&Magazzini > Carico Merce > Carico con Fattura: the coded lines of a received invoice loaded
    ' into the warehouse picked, a code Merce does not hold made a new item, the uncoded line left out.
    ' The item's module check refuses it on a fresh install, as for Carico Semplice; the test begins
    ' behind it.
    <Test>
    Public Sub CaricoConFatturaCaricaLeRigheDellaFattura()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", FatturaRicevuta())
            Premi(principale, "ToolStripMenuItem2")
            StringAssert.StartsWith("Riscontrato grave errore nel Database!", messaggi.Single())
            messaggi.Clear()
            CaricaFattura(Apri("CaricoMerceConFattura"))
            Assert.AreEqual({"La merce è stata caricata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("4006381333931|RB2140|Vetrina|2.0" & vbLf & "8001234567897|Astuccio|Vetrina|10.0",
                        Sqlite("Database.mdb", "SELECT CODBAR,Campo1,Magazzino.Nome,Quantita FROM Merce JOIN Movimenti ON Movimenti.Merce=Merce.ID JOIN Magazzino ON Magazzino.ID=Magazzino2 WHERE Tipologia='CARICO' ORDER BY Merce.ID"))
        Assert.AreEqual("Astuccio|1.5|22", Sqlite("Database.mdb", "SELECT Nome,PrezzoA,IVAConsigliata FROM Materiale"))
    End Sub

    ' The same on MariaDB (zCaricoMerceConFattura).
    <Test>
    Public Sub CaricoConFatturaCaricaLeRigheDellaFatturaSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            messaggi.Clear()
            MySqlEsegui(FatturaRicevuta())
            Premi(principale, "ToolStripMenuItem2")
            CaricaFattura(Modulo("zCaricoMerceConFattura"))
            Assert.AreEqual({"La merce è stata caricata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("4006381333931|RB2140|Vetrina|2" & vbLf & "8001234567897|Astuccio|Vetrina|10",
                        MySqlLeggi("SELECT CODBAR,Campo1,Magazzino.Nome,Quantita FROM Merce JOIN Movimenti ON Movimenti.Merce=Merce.ID JOIN Magazzino ON Magazzino.ID=Magazzino2 WHERE Tipologia='CARICO' ORDER BY Merce.ID"))
    End Sub

    ' Merce&Magazzini > Modifica Merce: the item found by its barcode, its description and sale price
    ' changed and saved; the price reaches its Materiale row, which the documents read.
    <Test>
    Public Sub ModificaMerceSalvaIDatiNuovi()
        ModificaMerce(False)
    End Sub

    <Test>
    Public Sub ModificaMerceSalvaIDatiNuoviSuMySql()
        ModificaMerce(True)
    End Sub

    Private Shared Sub ModificaMerce(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, DueMerci)
            Premi(principale, "ModificaMerceToolStripMenuItem")
            Dim scheda As Form = Modulo(If(remota, "zModMerce", "ModMerce"))
            Casella(scheda, "TextBox1").Text = "4006381333931"
            Assert.AreEqual("RB1|RB2140|22", String.Join("|", {"TextBox2", "TextBox3", "ComboBox4"}.Select(Function(n) Casella(scheda, n).Text)))
            Casella(scheda, "TextBox3").Text = "RB2140 Nero"
            Casella(scheda, "TextBox9").Text = "150"
            CType(Casella(scheda, "Button1"), Button).PerformClick()
            Assert.AreEqual({"La merce è stata modificata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("RB2140 Nero|RB1|150" & vbLf & "Astuccio|AS1|5", LeggiSu(remota, "SELECT Campo1,CODINT,PrezzoV FROM Merce JOIN Materiale ON Materiale.Merce=Merce.ID ORDER BY Merce.ID").Replace(".0", ""))
    End Sub

    ' Merce&Magazzini > Elimina Merce: the item found by its barcode and, answered Yes, deleted with
    ' its Materiale row and movements; the other item stays.
    <Test>
    Public Sub EliminaMerceLaTogliConIMovimenti()
        EliminaMerce(False)
    End Sub

    <Test>
    Public Sub EliminaMerceLaTogliConIMovimentiSuMySql()
        EliminaMerce(True)
    End Sub

    Private Shared Sub EliminaMerce(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, DueMerci)
            Premi(principale, "EliminaMerceToolStripMenuItem")
            Dim scheda As Form = Modulo(If(remota, "zEliminaMerce", "EliminaMerce"))
            Casella(scheda, "TextBox1").Text = "4006381333931"
            Assert.AreEqual("RB2140", Casella(scheda, "TextBox3").Text)
            CType(Casella(scheda, "Button1"), Button).PerformClick()
            Assert.AreEqual({"Eliminare la merce RB2140 e i suoi movimenti di magazzino?", "La merce è stata eliminata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("2|Astuccio|1", LeggiSu(remota, "SELECT Merce.ID,Nome,(SELECT count(*) FROM Movimenti) FROM Merce JOIN Materiale ON Materiale.Merce=Merce.ID"))
    End Sub

    ' Merce&Magazzini > Scarico Merce: three of the five pieces loaded into Centrale unloaded by
    ' barcode; the stock shown falls to two.
    <Test>
    Public Sub ScaricoMerceScaricaDalMagazzino()
        ScaricoMerce(False)
    End Sub

    <Test>
    Public Sub ScaricoMerceScaricaDalMagazzinoSuMySql()
        ScaricoMerce(True)
    End Sub

    Private Shared Sub ScaricoMerce(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, DueMerci)
            Premi(principale, "ScaricoToolStripMenuItem")
            Dim scarico As Form = Modulo(If(remota, "zScaricoMerce", "ScaricoMerce"))
            Casella(scarico, "TextBox1").Text = "4006381333931"
            Dim magazzini As ComboBox = Casella(scarico, "ComboBox1")
            magazzini.SelectedIndex = magazzini.Items.IndexOf("Centrale")
            Assert.AreEqual("RB2140|5", Casella(scarico, "TextBox3").Text & "|" & Casella(scarico, "TextBox14").Text)
            Casella(scarico, "TextBox13").Text = "3"
            CType(Casella(scarico, "Button1"), Button).PerformClick()
            Assert.AreEqual({"La merce è stata scaricata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("1|SCARICO|3|1", LeggiSu(remota, "SELECT Merce,Tipologia,Quantita,Magazzino2 FROM Movimenti WHERE Tipologia='SCARICO'").Replace(".0", ""))
    End Sub

    ' Merce&Magazzini > Spostamento Merce: the goods of Centrale shown (Tutti), two pieces of the
    ' first moved to Vetrina.
    <Test>
    Public Sub SpostamentoMerceTraDueMagazzini()
        SpostamentoMerce(False)
    End Sub

    <Test>
    Public Sub SpostamentoMerceTraDueMagazziniSuMySql()
        SpostamentoMerce(True)
    End Sub

    Private Shared Sub SpostamentoMerce(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, DueMerci)
            Premi(principale, "SpostamentiToolStripMenuItem")
            Dim sposta As Form = Modulo(If(remota, "zSpostaMerce", "SpostaMerce"))
            CType(Casella(sposta, "RadioButton1"), RadioButton).Checked = True ' Tutti
            Dim partenza As ComboBox = Casella(sposta, "ComboBox1")
            partenza.SelectedIndex = partenza.Items.IndexOf("Centrale")
            CType(Casella(sposta, "Button2"), Button).PerformClick()
            Dim merci As DataGridView = Casella(sposta, "DataGridView1")
            Assert.AreEqual(2, merci.Rows.Count)
            merci.CurrentCell = merci.Rows(0).Cells(1)
            sposta.GetType().GetMethod("DataGridView1_CellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(sposta, {merci, New DataGridViewCellEventArgs(1, 0)})
            Dim arrivo As ComboBox = Casella(sposta, "ComboBox2")
            arrivo.SelectedIndex = arrivo.Items.IndexOf("Vetrina")
            Casella(sposta, "TextBox2").Text = "2"
            CType(Casella(sposta, "Button1"), Button).PerformClick()
            Assert.AreEqual({"La merce è stata spostata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("1|SPOSTAMENTO|2|1|2", LeggiSu(remota, "SELECT Merce,Tipologia,Quantita,Magazzino1,Magazzino2 FROM Movimenti WHERE Tipologia='SPOSTAMENTO'").Replace(".0", ""))
    End Sub

    ' Merce&Magazzini > Ricerca Merce: a piece of the description lists the matching goods; the one
    ' picked shows its data and its stock in each warehouse.
    <Test>
    Public Sub RicercaMerceMostraDatiEGiacenze()
        RicercaMerce(False)
    End Sub

    <Test>
    Public Sub RicercaMerceMostraDatiEGiacenzeSuMySql()
        RicercaMerce(True)
    End Sub

    Private Shared Sub RicercaMerce(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, DueMerci & ";INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,'2026-01-11','SPOSTAMENTO',2,1,2)")
            Premi(principale, "RicercaToolStripMenuItem")
            Dim ricerca As Form = Modulo(If(remota, "zRicercaMerce", "RicercaMerce"))
            Casella(ricerca, "TextBox14").Text = "RB"
            Dim descrizioni As ComboBox = Casella(ricerca, "ComboBox2")
            Assert.AreEqual({"RB2140"}, descrizioni.Items.Cast(Of Object).Select(Function(d) d.ToString()).ToArray())
            descrizioni.SelectedIndex = 0
            Dim giacenze As DataGridView = Casella(ricerca, "DataGridView1")
            Assert.AreEqual("RB2140|130", Casella(ricerca, "TextBox3").Text & "|" & Casella(ricerca, "TextBox9").Text)
            Assert.AreEqual({"Centrale 3", "Vetrina 2"}, giacenze.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value.ToString().Split(" "c)(0) & " " & r.Cells(1).Value.ToString()).ToArray())
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Merce&Magazzini > Storico Merce: the movements of an item found by its barcode, one line each.
    <Test>
    Public Sub StoricoMerceElencaIMovimenti()
        StoricoMerce(False)
    End Sub

    <Test>
    Public Sub StoricoMerceElencaIMovimentiSuMySql()
        StoricoMerce(True)
    End Sub

    Private Shared Sub StoricoMerce(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Dim righe As String()
        Try
            EseguiSu(remota, DueMerci & ";INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,'2026-01-11','SPOSTAMENTO',2,1,2),(1,'2026-01-12','SCARICO',1,2,2)")
            Premi(principale, "StoricoMerceToolStripMenuItem")
            Dim storico As Form = Modulo(If(remota, "zStoricoMerce", "StoricoMerce"))
            Casella(storico, "TextBox1").Text = "4006381333931"
            CType(Casella(storico, "Button1"), Button).PerformClick()
            righe = CType(Casella(storico, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value.ToString()).ToArray()
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual({"Effettuato CARICO di n°5 ''RB2140'' nel magazzino CENTRALE",
                         "Effettuato SPOSTAMENTO di n°2 ''RB2140'' dal magazzino CENTRALE al magazzino VETRINA",
                         "Effettuato SCARICO di n°1 ''RB2140'' dal magazzino VETRINA"}, righe.Select(Function(r) r.Replace(".0 ", " ")).ToArray())
    End Sub

    ' Merce&Magazzini > Statistiche Merce (the Access files only): per supplier, the goods loaded at
    ' their purchase price and unloaded at their sale price over the days picked, and the totals.
    <Test>
    Public Sub StatisticheMerceDeiFornitori()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim fornitori As String()
        Dim totali As String
        Try
            Sqlite("Database.mdb", "INSERT INTO Fornitori (ID,RagioneSociale) VALUES (1,'Lenti Srl'),(2,'Montature Spa');" & DueMerci &
                   ";UPDATE Merce SET FornitoreID=ID;UPDATE Movimenti SET Data=date('now');INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,date('now'),'SCARICO',2,1,1)")
            Premi(principale, "StatisticheMerceToolStripMenuItem")
            Dim statistiche As Form = Modulo("StatisticheMerce")
            CType(Casella(statistiche, "CheckBox1"), CheckBox).Checked = True
            CType(Casella(statistiche, "CheckBox2"), CheckBox).Checked = True
            CType(Casella(statistiche, "DateTimePicker1"), DateTimePicker).Value = Date.Today.AddDays(-7)
            CType(Casella(statistiche, "Button1"), Button).PerformClick()
            fornitori = CType(Casella(statistiche, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", Enumerable.Range(1, 7).Select(Function(c) r.Cells(c).Value))).ToArray()
            totali = String.Join("|", {"TextBox1", "TextBox2", "TextBox3"}.Select(Function(n) Casella(statistiche, n).Text))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual({"Lenti Srl|5|300|2|260|3|-40", "Montature Spa|8|8|0|0,00|8|-8"}, fornitori)
        Assert.AreEqual("308|260|-48", totali)
    End Sub

    ' Merce&Magazzini > Magazzino > Inserisci Magazzino: a warehouse with its town and a note longer
    ' than one column, saved.
    <Test>
    Public Sub InserisciMagazzinoSalvaIlNuovo()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "ToolStripMenuItem37")
            Dim nuovo As Form = Modulo("InsMagazzino")
            Casella(nuovo, "TextBox1").Text = "Centrale"
            Casella(nuovo, "TextBox2").Text = "Firenze"
            Casella(nuovo, "TextBox12").Text = New String("a"c, 300)
            CType(Casella(nuovo, "Button1"), Button).PerformClick()
            Assert.AreEqual({"Il nuovo magazzino è stato salvato."}, messaggi.ToArray())
            Assert.AreEqual("", Casella(nuovo, "TextBox1").Text)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Centrale|Firenze|250|50", Sqlite("Database.mdb", "SELECT Nome,Citta,length(Nota1),length(Nota2) FROM Magazzino"))
    End Sub

    ' On MariaDB, Carico Semplice with no warehouse offers to insert one: answered Yes, zInsMagazzino
    ' opens and saves it, and the load lists it once Aggiorna is ticked.
    <Test>
    Public Sub CaricoSempliceSenzaMagazziniInserisceIlPrimoSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Try
            Premi(principale, "ToolStripMenuItem1")
            Assert.AreEqual({"Prima di poter caricare la merce" & vbCr & "bisogna inserire almeno un magazzino.", "Si desidera inserire ora un magazzino?"}, messaggi.ToArray())
            Dim nuovo As Form = Modulo("zInsMagazzino")
            Attendi(Function() nuovo.Visible)
            Casella(nuovo, "TextBox1").Text = "Centrale"
            CType(Casella(nuovo, "Button1"), Button).PerformClick()
            Dim carico As Form = Modulo("zCaricoMerce")
            CType(Casella(carico, "CheckBox1"), CheckBox).Checked = True
            Assert.AreEqual("Centrale", CType(Casella(carico, "ComboBox1"), ComboBox).Text)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Centrale", MySqlLeggi("SELECT Nome FROM Magazzino"))
    End Sub

    ' Merce&Magazzini > Magazzino > Modifica Magazzino: the second warehouse picked, its town changed
    ' and saved, answered Yes.
    <Test>
    Public Sub ModificaMagazzinoSalvaLeModifiche()
        ModificaMagazzino(False)
    End Sub

    <Test>
    Public Sub ModificaMagazzinoSalvaLeModificheSuMySql()
        ModificaMagazzino(True)
    End Sub

    Private Shared Sub ModificaMagazzino(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, "INSERT INTO Magazzino (Nome,Citta) VALUES ('Centrale','Firenze'),('Vetrina','Prato')")
            Premi(principale, "ToolStripMenuItem38")
            Dim modifica As Form = Modulo(If(remota, "zModMagazzino", "ModMagazzino"))
            CType(Casella(modifica, "ComboBox1"), ComboBox).SelectedIndex = 1
            Assert.AreEqual("Vetrina|Prato", Casella(modifica, "TextBox1").Text & "|" & Casella(modifica, "TextBox2").Text)
            Casella(modifica, "TextBox2").Text = "Pistoia"
            CType(Casella(modifica, "Button1"), Button).PerformClick()
            Assert.AreEqual({"Salvare le modifiche del magazzino Vetrina?", "Il nuovo magazzino è stato salvato."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Centrale|Firenze" & vbLf & "Vetrina|Pistoia", LeggiSu(remota, "SELECT Nome,Citta FROM Magazzino ORDER BY ID"))
    End Sub

    ' Merce&Magazzini > Magazzino > Cancella Magazzino: a warehouse with goods in stock is refused,
    ' the empty one deleted, answered Yes.
    <Test>
    Public Sub CancellaMagazzinoSoloSeVuoto()
        CancellaMagazzino(False)
    End Sub

    <Test>
    Public Sub CancellaMagazzinoSoloSeVuotoSuMySql()
        CancellaMagazzino(True)
    End Sub

    Private Shared Sub CancellaMagazzino(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, DueMerci)
            Premi(principale, "ToolStripMenuItem39")
            Dim elimina As Form = Modulo(If(remota, "zDelMagazzino", "DelMagazzino"))
            Dim magazzini As ComboBox = Casella(elimina, "ComboBox1")
            For Each nome As String In {"Centrale", "Vetrina"}
                magazzini.SelectedIndex = magazzini.Items.IndexOf(nome)
                CType(Casella(elimina, "Button1"), Button).PerformClick()
            Next
            Assert.AreEqual({"Impossibile eliminare il magazzino" & vbCr & "E' necessario svuotare il magazzino prima di poterlo eliminare", "Eliminare il magazzino Vetrina?", "Il magazzino è stato eliminato!"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Centrale", LeggiSu(remota, "SELECT Nome FROM Magazzino"))
    End Sub

    ' A warehouse whose goods came only by a transfer from another one still holds them: refused.
    <Test>
    Public Sub CancellaMagazzinoRifiutaQuelloRiempitoDaUnoSpostamento()
        CancellaMagazzinoSpostato(False)
    End Sub

    <Test>
    Public Sub CancellaMagazzinoRifiutaQuelloRiempitoDaUnoSpostamentoSuMySql()
        CancellaMagazzinoSpostato(True)
    End Sub

    Private Shared Sub CancellaMagazzinoSpostato(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, DueMerci & ";" & Spostamenti)
            Premi(principale, "ToolStripMenuItem39")
            Dim elimina As Form = Modulo(If(remota, "zDelMagazzino", "DelMagazzino"))
            Dim magazzini As ComboBox = Casella(elimina, "ComboBox1")
            magazzini.SelectedIndex = magazzini.Items.IndexOf("Vetrina")
            CType(Casella(elimina, "Button1"), Button).PerformClick()
            Assert.AreEqual({"Impossibile eliminare il magazzino" & vbCr & "E' necessario svuotare il magazzino prima di poterlo eliminare"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Centrale" & vbLf & "Vetrina", LeggiSu(remota, "SELECT Nome FROM Magazzino ORDER BY ID"))
    End Sub

    ' Merce&Magazzini > Magazzino > Inventario: the stock of Centrale after two pieces moved out and
    ' one unloaded, listed, then written to an Excel sheet beside the program (the question to open
    ' it answered No). The module check refuses the item on a fresh install, as for the goods load;
    ' the test begins behind it.
    <Test>
    Public Sub InventarioElencaEScriveIlFoglioExcel()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Dim foglio As String()
        Try
            Sqlite("Database.mdb", DueMerci & ";" & Spostamenti)
            Premi(principale, "ToolStripMenuItem40")
            StringAssert.StartsWith("Riscontrato grave errore nel Database!", messaggi.Single())
            messaggi.Clear()
            foglio = FoglioInventario(Apri("InventarioMagazzini"), messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(FoglioAtteso, foglio)
    End Sub

    ' The same on MariaDB (zInventarioMagazzini, release 1.0: the stock counted from the movements).
    <Test>
    Public Sub InventarioElencaEScriveIlFoglioExcelSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Dim foglio As String()
        Try
            PassaAMySql(principale)
            messaggi.Clear()
            MySqlEsegui(DueMerci & ";" & Spostamenti)
            Premi(principale, "ToolStripMenuItem40")
            Dim inventario As Form = Modulo("zInventarioMagazzini")
            Attendi(Function() inventario.Visible)
            foglio = FoglioInventario(inventario, messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(FoglioAtteso, foglio)
    End Sub

    ' The sheet of FoglioInventario: all the titles, then the quantity, barcode and description of each item.
    Private Shared ReadOnly FoglioAtteso As String() = {"Q.tà|Codice Barre|Cod Interno|Descrizione|Prezzo A|Cal/Mat/Trat|Ast/R.B/Cil|Linea|Cod Esterno|Prezzo V|Pon/dia/i|Colore|Tipologia|Note|Fornitore", "", "2|4006381333931|RB2140", "8|8001234567897|Astuccio"}

    Private Const Spostamenti As String = "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,'2026-01-11','SPOSTAMENTO',2,1,2),(1,'2026-01-12','SCARICO',1,1,1)"

    ' Centrale picked and listed with only the barcode of the optional columns ticked, then
    ' Esporta Excel: the rows of the sheet it writes, their cells joined by |.
    Private Shared Function FoglioInventario(ByVal inventario As Form, ByVal messaggi As List(Of String)) As String()
        For Each colonna As CheckBox In CType(Casella(inventario, "GroupBox3"), GroupBox).Controls
            colonna.Checked = colonna.Name = "CheckBox4"
        Next
        Dim magazzini As ComboBox = Casella(inventario, "ComboBox1")
        magazzini.SelectedIndex = magazzini.Items.IndexOf("Centrale")
        CType(Casella(inventario, "Button1"), Button).PerformClick()
        Assert.AreEqual("10 elementi trovati - Divisi in 2 tipologie", Casella(inventario, "Label15").Text)
        For Each vecchio As String In Directory.GetFiles(Application.StartupPath, "Inventario_*.xls")
            File.Delete(vecchio)
        Next
        CType(Casella(inventario, "Button10"), Button).PerformClick()
        Dim percorso As String = Directory.GetFiles(Application.StartupPath, "Inventario_*.xls").Single()
        StringAssert.EndsWith("Aprire il file?", messaggi.Last())
        Using flusso As FileStream = File.OpenRead(percorso)
            Dim foglio = New NPOI.HSSF.UserModel.HSSFWorkbook(flusso).GetSheetAt(0)
            Return Enumerable.Range(1, foglio.LastRowNum).Select(Function(r) If(foglio.GetRow(r) Is Nothing, "", String.Join("|", foglio.GetRow(r).Cells.Select(Function(c) c.ToString())))).ToArray()
        End Using
    End Function

    ' Merce&Magazzini > Magazzino > Verifica Inventario: a control list made for the base list that
    ' the inventory left (5 RB2140, 8 Astuccio), the two codes scanned with the quantities counted
    ' (5 and 6), and the comparison shows the two Astuccio missing.
    <Test>
    Public Sub VerificaInventarioConfrontaIlControlloConLInventario()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim mancanti As String()
        Try
            Sqlite("Database.mdb", "INSERT INTO VerificaInventarioElenchi (ID,NomeElenco,DataElenco,NumeroElenco) VALUES (1,'Inv_Centrale','2026-01-31',1);" &
                   "INSERT INTO VerificaInventarioBase (CODICE,CampoA1,CampoA3,CampoN1,IDElenco) VALUES ('1','4006381333931','RB2140',5,1),('2','8001234567897','Astuccio',8,1);" &
                   "INSERT INTO Table20 (CODICE,CampoA1,CampoA3,CampoN1,CampoN2) VALUES ('1','4006381333931','RB2140',5,1),('2','8001234567897','Astuccio',8,1)")
            Premi(principale, "VerificaInventarioToolStripMenuItem")
            Dim verifica As Form = Modulo("VerificaInventario")
            Attendi(Function() verifica.Visible)
            Assert.AreEqual("Centrale", Casella(verifica, "TextBox1").Text)
            Casella(verifica, "TextBox3").Text = "Scaffale"
            CType(Casella(verifica, "Button5"), Button).PerformClick()
            Assert.AreEqual("Scaffale", Casella(verifica, "TextBox6").Text)
            For Each conta As String() In {New String() {"4006381333931", "5"}, New String() {"8001234567897", "6"}}
                Casella(verifica, "TextBox4").Text = conta(0)
                CType(Casella(verifica, "NumericUpDown1"), NumericUpDown).Value = conta(1)
                Chiama(verifica, "PictureBox1_Click")
            Next
            mancanti = CType(Casella(verifica, "DataGridView3"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(4).Value.ToString() & " " & r.Cells(1).Value.ToString()).ToArray()
            Assert.AreEqual({"Creare l'elenco di Controllo 'Scaffale'?", "Elenco di Controllo Salvato!"}, messaggi.ToArray())
            Assert.AreEqual("Confronto 50%", Casella(verifica, "Label24").Text)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual({"Astuccio 2"}, mancanti)
        Assert.AreEqual("4006381333931|RB2140|5.0" & vbLf & "8001234567897|Astuccio|6.0", Sqlite("Database.mdb", "SELECT CampoA1,CampoA3,CampoN1 FROM VerificaInventarioControllo WHERE IDElenco=1"))
    End Sub

    ' Merce&Magazzini > Coda di Stampa Bar Code: the barcodes the loads queued, laid out 16 a page
    ' and printed to PDF, then the queue emptied, answered Yes.
    <Test>
    Public Sub CodaDiStampaBarCodeStampaESvuota()
        CodaDiStampa(False)
    End Sub

    <Test>
    Public Sub CodaDiStampaBarCodeStampaESvuotaSuMySql()
        CodaDiStampa(True)
    End Sub

    Private Shared Sub CodaDiStampa(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Dim pdf As String()
        Try
            EseguiSu(remota, "INSERT INTO TabCodaCaricoCodBar (CODBAR,Modello,Colore,Prezzo,Linea) VALUES ('4006381333931','RB2140','Nero',130,'Classic'),('100000000007','Astuccio','Blu',5,'')")
            Premi(principale, "StampaBarCodeToolStripMenuItem")
            Dim coda As Form = Modulo("zCodaStampaCodBar")
            Assert.AreEqual(2, CType(Casella(coda, "DataGridView1"), DataGridView).Rows.Count)
            pdf = StampaPdf(Sub() CType(Casella(coda, "Button1"), Button).PerformClick())
            Assert.AreEqual("4006381333931|1|1|1" & vbLf & "100000000007|1|1|2", LeggiSu(remota, "SELECT CODBAR,Pagina,Riga,Colonna FROM TabCodaStampaCodBar ORDER BY ID"))
            CType(Casella(coda, "Button3"), Button).PerformClick()
            Assert.AreEqual(0, CType(Casella(coda, "DataGridView1"), DataGridView).Rows.Count)
            Assert.AreEqual({"Svuotare la coda di stampa?"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length)
        Assert.AreEqual("0", LeggiSu(remota, "SELECT count(*) FROM TabCodaCaricoCodBar"))
    End Sub

    ' Two warehouses and two items, with their Materiale rows and a load each into Centrale.
    Private Const DueMerci As String =
        "INSERT INTO Magazzino (ID,Nome) VALUES (1,'Centrale'),(2,'Vetrina');" &
        "INSERT INTO Merce (ID,CODBAR,CODINT,Campo1,Campo2,Campo7) VALUES (1,'4006381333931','RB1','RB2140',60,130),(2,'8001234567897','AS1','Astuccio',1,5);" &
        "INSERT INTO Materiale (Nome,CodInterno,PrezzoV,PrezzoA,Merce,IVAConsigliata) VALUES ('RB2140','RB1',130,60,1,'22'),('Astuccio','AS1',5,1,2,'22');" &
        "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,'2026-01-10','CARICO',5,1,1),(2,'2026-01-10','CARICO',8,1,1)"

    ' Two warehouses, an item, and a received invoice of three lines: the item, a new code, a
    ' transport without code.
    Private Shared Function FatturaRicevuta() As String
        Return "INSERT INTO Magazzino (Nome) VALUES ('Centrale'),('Vetrina');" &
               "INSERT INTO Merce (CODBAR,CODINT,Campo1) VALUES ('4006381333931','','RB2140');" &
               "INSERT INTO FattureR (ID,Numero,Giorno,Mese,Anno) VALUES (7,12,3,5,2026);" &
               "INSERT INTO ClienteFatturaR (Fattura,RagSociale) VALUES (7,'Lenti Srl');" &
               "INSERT INTO ContenutoFatturaR (Fattura,Descrizione,Quantità,PrezzoUni,AliquotaIVA,CODICE) VALUES (7,'RB2140',2,60,22,'4006381333931'),(7,'Astuccio',10,1.5,22,'8001234567897'),(7,'Trasporto',1,10,22,'')"
    End Function

    ' The invoice picked, the second warehouse, Carica Merce.
    Private Shared Sub CaricaFattura(ByVal carico As Form)
        Dim fatture As ComboBox = Casella(carico, "ComboBox1")
        Assert.AreEqual({"N° 12 del 3/5/2026 - Lenti Srl"}, fatture.Items.Cast(Of Object).Select(Function(f) f.ToString()).ToArray())
        fatture.SelectedIndex = 0
        Assert.AreEqual(3, CType(Casella(carico, "DataGridView1"), DataGridView).Rows.Count)
        CType(Casella(carico, "ComboBox2"), ComboBox).SelectedIndex = 1
        CType(Casella(carico, "Button1"), Button).PerformClick()
    End Sub

    ' A barcode typed into the load form, its description where the goods are new, the warehouse
    ' picked, the quantity, then Carica Merce.
    Private Shared Sub Carica(ByVal carico As Form, ByVal codice As String, ByVal descrizione As String, ByVal magazzino As String, ByVal quantita As String)
        Casella(carico, "TextBox1").Text = codice
        If descrizione IsNot Nothing Then Casella(carico, "TextBox3").Text = descrizione
        Dim magazzini As ComboBox = Casella(carico, "ComboBox1")
        magazzini.SelectedIndex = magazzini.Items.IndexOf(magazzino)
        Casella(carico, "TextBox13").Text = quantita
        CType(Casella(carico, "Button1"), Button).PerformClick()
    End Sub

End Class
