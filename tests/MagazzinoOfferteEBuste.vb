Imports System.IO
Imports NUnit.Framework

' The goods loaded with their supplier, the warehouse emptied by its moves and deleted, the offer's
' picture kept with the offer, the envelope saved from the client's card, as a user works them from
' Principale's menu, logged in, on the Access files and, for the z twins, on MariaDB.
<TestFixture>
Public Class MagazzinoOfferteEBuste

    ' Carico Semplice with no supplier to pick, and Carico con Fattura of an invoice from a supplier:
    ' the new goods carry the ID that Statistiche Merce reads for none (-1) and the supplier's.
    <Test>
    Public Sub CaricoMerceScriveIlFornitore()
        Fornitore(False)
    End Sub

    <Test>
    Public Sub CaricoMerceScriveIlFornitoreSuMySql()
        Fornitore(True)
    End Sub

    Private Shared Sub Fornitore(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, "INSERT INTO Magazzino (Nome) VALUES ('Centrale');" &
                     "INSERT INTO FattureR (ID,Numero,Giorno,Mese,Anno) VALUES (7,12,3,5,2026);" &
                     "INSERT INTO ClienteFatturaR (Fattura,RagSociale,Cognome,Nome) VALUES (7,'Lenti Srl','','');" &
                     "INSERT INTO ContenutoFatturaR (Fattura,Descrizione,Quantità,PrezzoUni,AliquotaIVA,CODICE) VALUES (7,'Lenti',10,1.5,22,'8001234567898')")
            Premi(principale, "ToolStripMenuItem1")
            Dim carico As Form
            If remota Then
                carico = Modulo("zCaricoMerce")
                Attendi(Function() carico.Visible)
            Else
                carico = Apri("CaricoMerce") ' behind the module check, as in Magazzino's tests
            End If
            Casella(carico, "TextBox1").Text = "8001234567897"
            Casella(carico, "TextBox3").Text = "Astuccio"
            Scegli(carico, "ComboBox1", 0)
            Casella(carico, "TextBox13").Text = "5"
            Clic(carico, "Button1")
            EseguiSu(remota, "INSERT INTO Fornitori (ID,RagioneSociale,Cognome,Nome) VALUES (4,'Montature Spa','',''),(5,'Lenti Srl','','')")
            Premi(principale, "ToolStripMenuItem2")
            If remota Then
                carico = Modulo("zCaricoMerceConFattura")
            Else
                carico = Apri("CaricoMerceConFattura")
            End If
            Scegli(carico, "ComboBox1", 0)
            Clic(carico, "Button1")
            Assert.AreEqual({"La merce è stata caricata.", "La merce è stata caricata."}, messaggi.Where(Function(m) m.StartsWith("La merce")).ToArray(), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("8001234567897|-1" & vbLf & "8001234567898|5", LeggiSu(remota, "SELECT CODBAR,FornitoreID FROM Merce ORDER BY ID"))
    End Sub

    ' Cancella Magazzino: a warehouse whose goods came in by a move and went out by an unload is
    ' deleted, answered Yes.
    <Test>
    Public Sub CancellaMagazzinoSvuotatoDaiMovimenti()
        Svuotato(False)
    End Sub

    <Test>
    Public Sub CancellaMagazzinoSvuotatoDaiMovimentiSuMySql()
        Svuotato(True)
    End Sub

    Private Shared Sub Svuotato(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, "INSERT INTO Magazzino (ID,Nome) VALUES (1,'Centrale'),(2,'Vetrina');" &
                     "INSERT INTO Merce (ID,CODBAR,Campo1) VALUES (1,'4006381333931','RB2140');" &
                     "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita,Magazzino1,Magazzino2) VALUES (1,'2026-01-10','CARICO',5,1,1),(1,'2026-01-11','SPOSTAMENTO',2,1,2),(1,'2026-01-12','SCARICO',2,2,2)")
            Premi(principale, "ToolStripMenuItem39")
            Dim elimina As Form = Modulo(If(remota, "zDelMagazzino", "DelMagazzino"))
            Dim magazzini As ComboBox = Casella(elimina, "ComboBox1")
            Scegli(elimina, "ComboBox1", magazzini.Items.IndexOf("Vetrina"))
            Clic(elimina, "Button1")
            Assert.AreEqual({"Eliminare il magazzino Vetrina?", "Il magazzino è stato eliminato!"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Centrale", LeggiSu(remota, "SELECT Nome FROM Magazzino"))
    End Sub

    ' Gestione Offerte: an item found, its offer given a price and a picture chosen through the file
    ' dialog, saved: the picture is copied into Img\Volantini and the offer keeps the copy and the price.
    <Test>
    Public Sub GestioneOfferteCopiaLImmagine()
        Offerta(False)
    End Sub

    <Test>
    Public Sub GestioneOfferteCopiaLImmagineSuMySql()
        Offerta(True)
    End Sub

    Private Shared Sub Offerta(ByVal remota As Boolean)
        Dim cartella As String = Path.Combine(Application.StartupPath, "FotoOfferta")
        Directory.CreateDirectory(cartella)
        Dim foto As String = Path.Combine(cartella, "offerta.png")
        Using immagine As New Drawing.Bitmap(4, 4)
            immagine.Save(foto, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim copia As String = Path.Combine(Application.StartupPath, "Img", "Volantini", "offerta.png")
        File.Delete(copia)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, "INSERT INTO Merce (CODBAR,Campo1) VALUES ('8001','Montatura Rossa')")
            Premi(principale, "GestioneOfferteToolStripMenuItem")
            Dim offerte As Form = Modulo(If(remota, "zGestioneOfferte", "GestioneOfferte"))
            Casella(offerte, "TextBox1").Text = "Montatura"
            Clic(offerte, "Button4")
            Dim merce As DataGridView = Casella(offerte, "DataGridView1")
            merce.CurrentCell = merce.Rows(0).Cells(2)
            Clic(offerte, "Button2")
            Casella(offerte, "TextBox19").Text = "49,90"
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                           If f.GetType().Name = "DialogForm" AndAlso f.Visible Then RispondiDialogo(f, foto)
                                       Next
                                   End Sub
            timer.Start()
            Try
                Clic(offerte, "Button14")
            Finally
                timer.Stop()
            End Try
            Clic(offerte, "Button7")
            Assert.AreEqual({"Offerta Salvata"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.IsTrue(File.Exists(copia), copia)
        Assert.AreEqual(copia & "|49.9", LeggiSu(remota, "SELECT imgO,prezz1 FROM OfferteVolantini").Replace(",", ".").Replace("|49.90", "|49.9"))
    End Sub

    ' Situazione Buste on MariaDB: a new envelope from the card of a client (BUSTA LAVORO), its
    ' prices above the deposit, saved with its reminder and no error.
    <Test>
    Public Sub BustaDallaSchedaSalvataSuMySql()
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Try
            MySqlEsegui("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01')")
            Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo("zAnagraficaClienti")
            Attendi(Function() registro.Visible)
            Clic(registro, "Button4")
            Clic(registro, "Button5")
            Dim scheda As Form = Modulo("zSchedaCliente")
            Attendi(Function() scheda.Visible)
            Clic(scheda, "Button37")
            Dim buste As Form = Modulo("zStampabusta")
            Attendi(Function() buste.Visible)
            Casella(buste, "TextBox6").Text = "120,00"
            Casella(buste, "TextBox11").Text = "50,00"
            CType(Casella(buste, "CheckBox7"), CheckBox).Checked = True
            Clic(buste, "Button4")
            Assert.AreEqual({"Busta Salvata."}, messaggi.Where(Function(m) m.StartsWith("Busta")).ToArray(), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("1", MySqlLeggi("SELECT count(*) FROM Table08,Scadenzario WHERE CODICE='buste' AND CampoD1=120 AND Buste=Table08.ID AND Campo2='Acconto'"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

End Class
