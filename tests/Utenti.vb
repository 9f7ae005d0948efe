Imports System.IO
Imports MySql.Data.MySqlClient
Imports NUnit.Framework

' The users', options', database, help and main window's jobs (Account Utente, Opzioni, Info), as
' a user works them from Principale's menu, logged in, on the Access files and, for the z twins, on
' MariaDB after the switch made through ServerRemoto's own code.
<TestFixture>
Public Class Utenti

    Private Const Server As String = "Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;"

    ' Luca, an employee, password luca22 as the user forms store it (each character moved on by 4).
    Private Const Luca As String = "INSERT INTO Utente (Nome,Cognome,Password,Ruolo,Indirizzo,Telefono,Cellulare,Attivo) VALUES ('Luca','Neri','pyge66','Dipendente','-','-','-','SI')"
    ' Mario, the administrator (password prova1), as Accedi makes him on the Access file.
    Private Const Amministratore As String = "INSERT INTO Utente (Nome,Cognome,Password,Ruolo,Indirizzo,Telefono,Cellulare,Attivo) VALUES ('Mario','-','tvsze5','Amministratore','-','-','-','SI')"

    ' Account Utente > Nuovo Utente: the administrator adds an employee; the user and the audit row are written.
    <Test>
    Public Sub NuovoUtenteRegistraUtenteERuolo()
        NuovoUtenteRegistraUtenteERuolo(False)
    End Sub

    <Test>
    Public Sub NuovoUtenteRegistraUtenteERuoloSuMySql()
        NuovoUtenteRegistraUtenteERuolo(True)
    End Sub

    Private Sub NuovoUtenteRegistraUtenteERuolo(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then Remoto(principale, messaggi, Amministratore)
            Premi(principale, "ToolStripMenuItem49")
            NuovoUtente(Modulo(Nome(remota, "InsUtente")), "Luca", "luca22", "Dipendente")
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Luca|pyge66|Dipendente|SI", Leggi(remota, "SELECT Nome,Password,Ruolo,Attivo FROM Utente WHERE Nome='Luca'"))
        Assert.AreEqual("Aggiunto l'Utente: Luca con il ruolo di Dipendente|Mario", Leggi(remota, "SELECT Testo,Utente FROM Operazioni WHERE Testo LIKE '%Luca%'"))
    End Sub

    ' Account Utente > Disconnetti Utente closes the menus; Connetti Utente lets Luca in with his
    ' password, with an employee's menus. Both are logged on the database in use.
    <Test>
    Public Sub DisconnettiEConnettiUtente()
        DisconnettiEConnettiUtente(False)
    End Sub

    <Test>
    Public Sub DisconnettiEConnettiUtenteSuMySql()
        DisconnettiEConnettiUtente(True)
    End Sub

    Private Sub DisconnettiEConnettiUtente(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then Remoto(principale, messaggi, Amministratore)
            Esegui(remota, Luca)
            Premi(principale, "ToolStripMenuItem48")
            Assert.AreEqual({"Si desidera disconnettere l'UTENTE attualmente in uso?"}, messaggi.ToArray())
            Assert.IsFalse(Voce(principale, "ClientiToolStripMenuItem").Enabled)
            Assert.AreEqual("", Casella(principale, "TextBox1").Text)
            messaggi.Clear()
            Premi(principale, "ToolStripMenuItem47")
            Dim accesso As Form = Modulo(Nome(remota, "SelUtente"))
            Attendi(Function() accesso.Visible)
            Casella(accesso, "UsernameTextBox").Text = "Luca"
            Casella(accesso, "PasswordTextBox").Text = "luca22"
            CType(Casella(accesso, "OK"), Button).PerformClick()
            Attendi(Function() Not accesso.Visible)
            Assert.AreEqual({"Benvenuto Luca"}, messaggi.ToArray())
            Assert.AreEqual("Dipendente|Luca", Casella(principale, "TextBox1").Text & "|" & Casella(principale, "TextBox6").Text)
            Assert.IsTrue(Voce(principale, "ClientiToolStripMenuItem").Enabled)
            Assert.IsFalse(Voce(principale, "ToolStripMenuItem49").Enabled, "Nuovo Utente")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("L'Utente con username: Mario si è disconnesso|Mario", Leggi(remota, "SELECT Testo,Utente FROM Operazioni WHERE Testo LIKE '%disconnesso'"))
        Assert.AreEqual("L'Utente con username: Luca ha effettuato l'accesso|Luca", Leggi(remota, "SELECT Testo,Utente FROM Operazioni WHERE Testo LIKE '%accesso'"))
    End Sub

    ' Account Utente > Modifica Dati Utente: Luca picked and his password given (Accedi), his name,
    ' surname, role and password changed and saved, then his phone saved in the same form. The audit
    ' rows name the logged-in user (Mario), not the station's owner of Utente2 (Anna).
    <Test>
    Public Sub ModificaDatiUtente()
        ModificaDatiUtente(False)
    End Sub

    <Test>
    Public Sub ModificaDatiUtenteSuMySql()
        ModificaDatiUtente(True)
    End Sub

    Private Sub ModificaDatiUtente(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then Remoto(principale, messaggi, Amministratore & ";INSERT INTO Utente2 (ID,Nome) VALUES (1,'Mario')")
            Esegui(remota, Luca)
            Sqlite("Database.mdb", "UPDATE Utente2 SET Nome='Anna'")
            Premi(principale, "ToolStripMenuItem50")
            Dim modifica As Form = Modulo(Nome(remota, "ModificaUtente"))
            Attendi(Function() modifica.Visible)
            Dim utenti As ComboBox = Casella(modifica, "ComboBox2")
            utenti.SelectedIndex = utenti.Items.IndexOf("Luca")
            Casella(modifica, "TextBox9").Text = "luca22"
            CType(Casella(modifica, "Button2"), Button).PerformClick()
            Assert.AreEqual("Neri|luca22|Dipendente", Casella(modifica, "TextBox2").Text & "|" & Casella(modifica, "TextBox3").Text & "|" & Casella(modifica, "ComboBox1").Text)
            Casella(modifica, "TextBox1").Text = "Lucio"
            Casella(modifica, "TextBox2").Text = "Bruni"
            Casella(modifica, "TextBox3").Text = "luca3333"
            Casella(modifica, "TextBox4").Text = "luca3333"
            Dim ruoli As ComboBox = Casella(modifica, "ComboBox1")
            ruoli.SelectedIndex = ruoli.Items.IndexOf("Collaboratore")
            CType(Casella(modifica, "Button1"), Button).PerformClick()
            Assert.AreEqual("Dati Modificati", Casella(modifica, "TextBox8").Text)
            Casella(modifica, "TextBox8").Text = ""
            Casella(modifica, "TextBox6").Text = "0123456"
            CType(Casella(modifica, "Button1"), Button).PerformClick()
            Assert.AreEqual("Dati Modificati", Casella(modifica, "TextBox8").Text)
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Lucio|Bruni|pyge7777|Collaboratore|0123456|SI", Leggi(remota, "SELECT Nome,Cognome,Password,Ruolo,Telefono,Attivo FROM Utente WHERE Nome='Lucio'"))
        Assert.AreEqual("Modificato l'Utente: Luca in Lucio con il ruolo di Collaboratore|Mario" & vbLf & "Modificato l'Utente: Lucio in Lucio con il ruolo di Collaboratore|Mario", Leggi(remota, "SELECT Testo,Utente FROM Operazioni WHERE Testo LIKE 'Modificato l%' ORDER BY ID"))
    End Sub

    ' Account Utente > Elenco Utenti lists every user, active or not, without the password.
    <Test>
    Public Sub ElencoUtentiMostraGliUtenti()
        ElencoUtentiMostraGliUtenti(False)
    End Sub

    <Test>
    Public Sub ElencoUtentiMostraGliUtentiSuMySql()
        ElencoUtentiMostraGliUtenti(True)
    End Sub

    Private Sub ElencoUtentiMostraGliUtenti(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then Remoto(principale, messaggi, Amministratore)
            Esegui(remota, Luca.Replace("'SI'", "'NO'"))
            Premi(principale, "ElencoUtentiToolStripMenuItem")
            Assert.AreEqual("Mario - Amministratore SI|Luca Neri Dipendente NO", Righe(Modulo(Nome(remota, "ElencoUtenti")), 0, 1, 2, 6))
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Account Utente > Disattiva Utente lists the active users but the administrator; Luca, picked,
    ' is disabled and leaves the list.
    <Test>
    Public Sub DisattivaUtente()
        DisattivaUtente(False)
    End Sub

    <Test>
    Public Sub DisattivaUtenteSuMySql()
        DisattivaUtente(True)
    End Sub

    Private Sub DisattivaUtente(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then Remoto(principale, messaggi, Amministratore)
            Esegui(remota, Luca)
            Premi(principale, "ToolStripMenuItem51")
            AttivaDaLista(Modulo(Nome(remota, "DisattivaUtente")), "Luca Neri    Ruolo : Dipendente ")
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("NO", Leggi(remota, "SELECT Attivo FROM Utente WHERE Nome='Luca'"))
        Assert.AreEqual("L'Utente con username: Luca è stato disattivato|Mario", Leggi(remota, "SELECT Testo,Utente FROM Operazioni WHERE Testo LIKE '%disattivato'"))
    End Sub

    ' Account Utente > Riattiva Utente lists the disabled users; Luca, picked, is active again.
    <Test>
    Public Sub RiattivaUtente()
        RiattivaUtente(False)
    End Sub

    <Test>
    Public Sub RiattivaUtenteSuMySql()
        RiattivaUtente(True)
    End Sub

    Private Sub RiattivaUtente(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then Remoto(principale, messaggi, Amministratore)
            Esegui(remota, Luca.Replace("'SI'", "'NO'"))
            Premi(principale, "ToolStripMenuItem52")
            AttivaDaLista(Modulo(Nome(remota, "RiattivaUtente")), "Luca Neri    Ruolo : Dipendente ")
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("SI", Leggi(remota, "SELECT Attivo FROM Utente WHERE Nome='Luca'"))
        Assert.AreEqual("L'Utente con username: Luca è stato riattivato|Mario", Leggi(remota, "SELECT Testo,Utente FROM Operazioni WHERE Testo LIKE '%riattivato'"))
    End Sub

    ' Account Utente > Archivio Operazioni lists the log, the latest first. (The log is dated from the
    ' install on: controlli() takes an older row for a damaged database.)
    <Test>
    Public Sub ArchivioOperazioniElencaIlRegistro()
        ArchivioOperazioniElencaIlRegistro(False)
    End Sub

    <Test>
    Public Sub ArchivioOperazioniElencaIlRegistroSuMySql()
        ArchivioOperazioniElencaIlRegistro(True)
    End Sub

    Private Sub ArchivioOperazioniElencaIlRegistro(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then Remoto(principale, messaggi, Amministratore)
            Esegui(remota, "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Date.Today.ToString("yyyy-MM-dd") & " 00:00:00','9:30','Inserito il Cliente:  Rossi Maria','Luca')")
            Premi(principale, "ToolStripMenuItem53")
            Dim archivio As Form = Modulo(Nome(remota, "ArchivioOperazioni"))
            StringAssert.StartsWith(Date.Today & " 9:30 Inserito il Cliente:  Rossi Maria Luca|", Righe(archivio, 0, 1, 2, 3))
            Assert.Greater(CType(Casella(archivio, "DataGridView1"), DataGridView).RowCount, 1)
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Account Utente > Visual Pro Operazioni: the log searched by user, period and words.
    <Test>
    Public Sub VisualProOperazioniCercaPerUtentePeriodoETesto()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (date('now','localtime') || ' 00:00:00','9:30','Inserito il Cliente:  Rossi Maria','Luca'),(date('now','localtime','+1 day') || ' 00:00:00','10:00','Inserito il Cliente:  Bianchi Anna','Luca')," &
                   "(date('now','localtime','+1 day') || ' 00:00:00','11:00','Inserito il Cliente:  Verdi Ugo','Mario'),(date('now','localtime','+1 day') || ' 00:00:00','11:30','Eliminato il cliente  (Verdi Ugo)','Luca'),(date('now','localtime','+3 day') || ' 00:00:00','8:00','Inserito il Cliente:  Neri Ada','Luca')")
            Premi(principale, "VisualOperazioniToolStripMenuItem")
            Dim ricerca As Form = Modulo("VisualProOperazioni")
            Attendi(Function() ricerca.Visible)
            Dim utenti As ComboBox = Casella(ricerca, "ComboBox1")
            utenti.SelectedIndex = utenti.Items.IndexOf("Luca")
            CType(Casella(ricerca, "DateTimePicker1"), DateTimePicker).Value = Date.Today
            CType(Casella(ricerca, "DateTimePicker2"), DateTimePicker).Value = Date.Today.AddDays(2)
            Casella(ricerca, "TextBox1").Text = "Inserito"
            CType(Casella(ricerca, "Button1"), Button).PerformClick()
            Assert.AreEqual("Inserito il Cliente:  Bianchi Anna|Inserito il Cliente:  Rossi Maria", Righe(ricerca, 2))
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Opzioni > Opzioni Documenti > Misure: two units saved, the second renamed.
    <Test>
    Public Sub MisureSalvaEModifica()
        MisureSalvaEModifica(False)
    End Sub

    <Test>
    Public Sub MisureSalvaEModificaSuMySql()
        MisureSalvaEModifica(True)
    End Sub

    Private Sub MisureSalvaEModifica(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then Remoto(principale, messaggi, "DELETE FROM Misura")
            Premi(principale, "ToolStripMenuItem31")
            Dim misure As Form = Modulo(Nome(remota, "GestMisura"))
            Attendi(Function() misure.Visible)
            Salva(misure, "PZ", "KG")
            Scegli(misure, 1)
            Casella(misure, "TextBox2").Text = "LT"
            CType(Casella(misure, "Button2"), Button).PerformClick()
            Assert.AreEqual({"Unità di misura salvata.", "Unità di misura salvata.", "L'unità di misura è stata modificata."}, messaggi.ToArray())
            Assert.AreEqual("N° 2", Casella(misure, "Label1").Text)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("PZ" & vbLf & "LT", Leggi(remota, "SELECT Nome FROM Misura ORDER BY ID"))
    End Sub

    ' Opzioni > Opzioni Documenti > Tipo Pagamento: two payment types saved, the first deleted.
    <Test>
    Public Sub TipoPagamentoSalvaEdElimina()
        TipoPagamentoSalvaEdElimina(False)
    End Sub

    <Test>
    Public Sub TipoPagamentoSalvaEdEliminaSuMySql()
        TipoPagamentoSalvaEdElimina(True)
    End Sub

    Private Sub TipoPagamentoSalvaEdElimina(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then Remoto(principale, messaggi, "DELETE FROM Pagamento")
            Premi(principale, "ToolStripMenuItem32")
            Dim pagamenti As Form = Modulo(Nome(remota, "GestPagamento"))
            Attendi(Function() pagamenti.Visible)
            Salva(pagamenti, "Contanti", "Bonifico")
            Scegli(pagamenti, 0)
            CType(Casella(pagamenti, "Button1"), Button).PerformClick()
            Assert.AreEqual({"Pagamento salvato.", "Pagamento salvato.", "Eliminare il pagamento Contanti ?"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Bonifico", Leggi(remota, "SELECT Nome FROM Pagamento ORDER BY ID"))
    End Sub

    ' Opzioni > Opzioni Documenti > Art Iva: two exemption articles saved with their text, the text of
    ' the second changed.
    <Test>
    Public Sub ArtIvaSalvaEModifica()
        ArtIvaSalvaEModifica(False)
    End Sub

    <Test>
    Public Sub ArtIvaSalvaEModificaSuMySql()
        ArtIvaSalvaEModifica(True)
    End Sub

    Private Sub ArtIvaSalvaEModifica(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then Remoto(principale, messaggi, "DELETE FROM ARTIVA")
            Premi(principale, "ToolStripMenuItem34")
            Dim articoli As Form = Modulo(Nome(remota, "GestArtIva"))
            Attendi(Function() articoli.Visible)
            Casella(articoli, "TextBox3").Text = "Esente art. 10"
            Salva(articoli, "Art. 10")
            Casella(articoli, "TextBox3").Text = "Fuori campo art. 15"
            Salva(articoli, "Art. 15")
            Scegli(articoli, 1)
            Assert.AreEqual("Fuori campo art. 15", Casella(articoli, "TextBox4").Text)
            Casella(articoli, "TextBox3").Text = "Escluso art. 15"
            CType(Casella(articoli, "Button2"), Button).PerformClick()
            Assert.AreEqual({"Art. salvato.", "Art. salvato.", "L'Art. è stato modificato."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Art. 10|Esente art. 10" & vbLf & "Art. 15|Escluso art. 15", Leggi(remota, "SELECT ARTIVA,Contenuto FROM ARTIVA ORDER BY ID"))
    End Sub

    ' Opzioni > Opzioni Documenti > Opzioni Tipologie: the types the start makes are listed; a new
    ' type is added with the names of its data, another changed, a third deleted.
    <Test>
    Public Sub OpzioniTipologieAggiungeModificaEdElimina()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "OpzioniTipologieToolStripMenuItem")
            Dim tipologie As Form = Modulo("GestTipologiaMerce")
            Assert.AreEqual("VISTA|SOLE|LENTE|LAC|SOLUZIONE", Righe(tipologie, 1))
            Scrivi(tipologie, "TextBox1", "ASTUCCIO", "TextBox2", "Materiale", "TextBox3", "-", "TextBox4", "-", "TextBox5", "Colore")
            CType(Casella(tipologie, "Button1"), Button).PerformClick()
            Scegli(tipologie, 3)
            Assert.AreEqual("LAC|Materiale|R.Base", Casella(tipologie, "TextBox1").Text & "|" & Casella(tipologie, "TextBox2").Text & "|" & Casella(tipologie, "TextBox3").Text)
            Scrivi(tipologie, "TextBox3", "Raggio Base")
            CType(Casella(tipologie, "Button2"), Button).PerformClick()
            Scegli(tipologie, 4)
            CType(Casella(tipologie, "Button3"), Button).PerformClick()
            Assert.AreEqual({"Tipologia salvata.", "La tipologia è stata modificata.", "Eliminare la tipologia SOLUZIONE ?"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("VISTA|SOLE|LENTE|LAC Raggio Base|ASTUCCIO Materiale - - Colore", Sqlite("Database.mdb", "SELECT group_concat(Tipologia || CASE Tipologia WHEN 'LAC' THEN ' ' || Dato02 WHEN 'ASTUCCIO' THEN ' ' || Dato01 || ' ' || Dato02 || ' ' || Dato03 || ' ' || Dato04 ELSE '' END, '|') FROM TipologieMerce"))
    End Sub

    ' Opzioni > Strumenti di Sistema: the sale prices of all goods raised by 10%, after two
    ' confirmations, and the use logged.
    <Test>
    Public Sub StrumentiDiSistemaAumentaIPrezziDiVendita()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Merce (CODBAR,Campo1,Campo2,Campo7) VALUES ('8001234567897','Astuccio',40,100);INSERT INTO Materiale (Merce,Nome,PrezzoA,PrezzoV) VALUES (1,'Astuccio',40,100)")
            Premi(principale, "StrumentiToolStripMenuItem")
            Dim strumenti As Form = Modulo("StrumentiMerce")
            Attendi(Function() strumenti.Visible)
            CType(Casella(strumenti, "RadioButton13"), RadioButton).Checked = True
            CType(Casella(strumenti, "CheckBox25"), CheckBox).Checked = True
            CType(Casella(strumenti, "NumericUpDown1"), NumericUpDown).Value = 10
            CType(Casella(strumenti, "Button1"), Button).PerformClick()
            Assert.AreEqual(3, messaggi.Count, String.Join(" / ", messaggi))
            Assert.AreEqual("Modifiche Cifre Terminate." & vbCrLf & "1 prezzi corretti del 10%", messaggi(2))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("40.0|110.0|40.0|110.0", Sqlite("Database.mdb", "SELECT Campo2,Campo7,PrezzoA,PrezzoV FROM Merce JOIN Materiale ON Materiale.Merce=Merce.ID"))
        Assert.AreEqual("Utilizzato lo Strumento di Sistema 'Correzione Prezzi Merce' incremento del 10% - Tipologia  Vendita |Mario", Sqlite("Database.mdb", "SELECT Testo,Utente FROM Operazioni WHERE Testo LIKE 'Utilizzato%'"))
    End Sub

    ' Opzioni > Server / Client (LAN): this station, a server, is to become a client of the server's
    ' database picked in the file dialog; the last confirmation is answered No, as the switch ends
    ' by restarting the program (here, the test runner), so nothing is written. The item is
    ' enabled only with an unlock code, which stays in force: the test begins behind it, with the
    ' item's handler.
    <Test>
    Public Sub ServerClientChiedeIlDatabaseDelServer()
        Dim server As String = Path.Combine(Application.StartupPath, "Server", "Database.mdb")
        Directory.CreateDirectory(Path.GetDirectoryName(server))
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Assert.IsFalse(Voce(principale, "ServerClientToolStripMenuItem").Enabled)
            File.Copy(Path.Combine(Application.StartupPath, "Database.mdb"), server, True)
            CType(Casella(principale, "OpenFileDialog1"), OpenFileDialog).FileName = server
            ConDialoghi(Sub() Chiama(principale, "ServerClientToolStripMenuItem_Click"), DialogResult.No)
            Assert.AreEqual({"Questa postazione è attualmente impostata come SERVER." & vbCr & "Si desidera modificarla in modalità CLIENT?",
                             "ATTENZIONE !!!" & vbCr & "Si sta per impostare il percorso di rete del cliente." & vbCr & "PROCEDERE?", "Operazione annullata!"}, messaggi.ToArray())
            Assert.AreEqual(Path.Combine(Application.StartupPath, "Database.mdb"), Path.GetFullPath(Casella(principale, "TextBox5").Text.Replace("\", "/")))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("0", Sqlite("Database.mdb", "SELECT count(*) FROM Table19 WHERE CODICE='NET'"))
    End Sub

    ' Opzioni > Assistenza Remota: the maker's remote-support program is not in the program's
    ' folder, so the user is told where to download it.
    <Test>
    Public Sub AssistenzaRemotaSenzaIlSupportoDiceDoveScaricarlo()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "AssistenzaRemotaToolStripMenuItem")
            StringAssert.StartsWith("Il supporto per l'assistenza remota non è stato installato.", messaggi.Single())
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Opzioni > Sfondo > Personalizzato: a picture picked in the file dialog is copied beside the
    ' program and becomes the main window's background; Predefinito goes back to the default one.
    ' Both are kept in Table19 and logged.
    <Test>
    Public Sub SfondoPersonalizzatoEPredefinito()
        Dim immagine As String = Path.Combine(Application.StartupPath, "Immagini", "Mare.png")
        Directory.CreateDirectory(Path.GetDirectoryName(immagine))
        Using mare As New Drawing.Bitmap(40, 30)
            mare.SetPixel(1, 1, Drawing.Color.Blue)
            mare.Save(immagine, Drawing.Imaging.ImageFormat.Png)
        End Using
        File.Delete(Path.Combine(Application.StartupPath, "Sfondo.png"))
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            ConDialoghi(Sub() Premi(principale, "PersonalizzaToolStripMenuItem"), file:=immagine)
            Assert.IsEmpty(messaggi)
            Assert.AreEqual("SfondoPersonalizzato|png", Sqlite("Database.mdb", "SELECT CampoA1,CampoA2 FROM Table19 WHERE CODICE='Sfondo'"))
            Assert.AreEqual(File.ReadAllBytes(immagine), File.ReadAllBytes(Path.Combine(Application.StartupPath, "Sfondo.png")))
            Assert.AreEqual(Drawing.Color.Blue.ToArgb(), CType(principale.BackgroundImage, Drawing.Bitmap).GetPixel(1, 1).ToArgb())
            Premi(principale, "PredefinitoToolStripMenuItem")
            Assert.AreSame(CType(Casella(Modulo("ArcImg"), "PictureBox8"), PictureBox).Image, principale.BackgroundImage)
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("SfondoBase|", Sqlite("Database.mdb", "SELECT CampoA1,CampoA2 FROM Table19 WHERE CODICE='Sfondo'"))
        Assert.AreEqual(2, CInt(Sqlite("Database.mdb", "SELECT count(*) FROM Operazioni WHERE Testo LIKE 'Selezionato %Sfodno%'")))
    End Sub

    ' Opzioni > Aggiorna Software: the program's internet check fails here (the maker's site can't
    ' be reached), so the update is refused, as the code refuses it offline.
    <Test>
    Public Sub AggiornaSoftwareSenzaInternetRifiuta()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "AggiornamentoSoftwareToolStripMenuItem")
            Assert.AreEqual({"Impossibile Aggiornare il Software!" & vbNewLine & "Nessun Collegamento ad Internet."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
    End Sub

    ' The clock icon of the menu bar shows the time, second by second, until it is clicked again;
    ' the sound icon (hidden by its designer) turns the program's sounds off and on.
    <Test>
    Public Sub OrologioESuoni()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Dim orologio As ToolStripMenuItem = Voce(principale, "ClockToolStripMenuItem")
            orologio.PerformClick()
            Attendi(Function() Text.RegularExpressions.Regex.IsMatch(If(orologio.Text, ""), "^\d\d : \d\d : \d\d$"))
            orologio.PerformClick()
            Assert.AreEqual("", orologio.Text)
            Dim suoni As String = Casella(principale, "TextBoxAudio").Text
            Chiama(principale, "AToolStripMenuItem2_Click")
            Chiama(principale, "AToolStripMenuItem2_Click")
            Assert.AreEqual(suoni, Casella(principale, "TextBoxAudio").Text)
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Info > Attivazione Moduli: the machine's code is shown, the code of the modules given and kept
    ' in Table19; the module checks judge it (in demo they leave every module as it was). The demo
    ' check disables the item: the test begins behind it, with the item's handler.
    <Test>
    Public Sub AttivazioneModuliSalvaIlCodice()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Dim account As Boolean = Voce(principale, "ToolStripMenuItem46").Enabled
            Assert.IsFalse(Voce(principale, "AttivazioneModuliToolStripMenuItem").Enabled)
            Chiama(principale, "AttivazioneModuliToolStripMenuItem_Click")
            Dim moduli As Form = Modulo("CodiceModuli")
            Attendi(Function() moduli.Visible)
            Assert.AreEqual(Sqlite("Database.mdb", "SELECT CodiceHD FROM DatiHardware"), Casella(moduli, "TextBox2").Text)
            Casella(moduli, "TextBox1").Text = "A1B2C3D4E5F6G7H8I9L0"
            CType(Casella(moduli, "Button1"), Button).PerformClick()
            Assert.AreEqual({"Il codice dei moduli è stato salvato."}, messaggi.ToArray())
            Assert.AreEqual(account, Voce(principale, "ToolStripMenuItem46").Enabled)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("A1B2C3D4E5F6G7H8I9L0", Sqlite("Database.mdb", "SELECT Note1 FROM Table19 WHERE CODICE='JAZZ' AND CampoA5='INNO'"))
        Assert.AreEqual("Inserito il codice di attivazione dei moduli|Mario", Sqlite("Database.mdb", "SELECT Testo,Utente FROM Operazioni WHERE Testo LIKE '%moduli'"))
    End Sub

    ' The search field last clicked in Anagrafica Clienti (Principale's CheckBox2, "attiva cambio")
    ' is the one the register opens with the next time.
    <Test>
    Public Sub AnagraficaClientiRiapreConLUltimoCampoDiRicerca()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo("AnagraficaClienti")
            Attendi(Function() registro.Visible)
            Dim nome As RadioButton = Casella(registro, "RadioButton3")
            nome.Checked = True
            Solleva(nome, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
            registro.Close()
            Premi(principale, "ClientiToolStripMenuItem1")
            registro = Modulo("AnagraficaClienti")
            Attendi(Function() registro.Visible)
            Assert.IsTrue(CType(Casella(registro, "RadioButton3"), RadioButton).Checked)
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Opzioni > Database > Esporta copies the database to the folder picked; Importa brings that copy
    ' back in place of the database in use (kept aside as Database<time>Import.mdb), and the client
    ' pictures from the Pics folder picked. What was deleted after the export is there again.
    <Test>
    Public Sub EsportaEImportaIlDatabase()
        Dim cartella As String = Path.Combine(Application.StartupPath, "Esportazioni")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Directory.CreateDirectory(Path.Combine(cartella, "Pics"))
        File.WriteAllText(Path.Combine(cartella, "Pics", "Rossi.jpg"), "foto")
        If Directory.Exists(Path.Combine(Application.StartupPath, "Pics")) Then Directory.Delete(Path.Combine(Application.StartupPath, "Pics"), True)
        For Each vecchia As String In Directory.GetFiles(Application.StartupPath, "Database*Import.mdb")
            File.Delete(vecchia)
        Next
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim copia As String
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Rossi','Maria')")
            Premi(principale, "EsportaToolStripMenuItem")
            Dim esporta As Form = Modulo("Backup")
            Attendi(Function() esporta.Visible)
            CType(Casella(esporta, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = cartella
            ConDialoghi(Sub() CType(Casella(esporta, "Button1"), Button).PerformClick())
            Assert.AreEqual({"I Dati sono stati copiati nella directory : " & cartella}, messaggi.ToArray())
            copia = Directory.GetFiles(cartella, "Database*.mdb").Single()
            Sqlite("Database.mdb", "DELETE FROM Anagrafica")
            messaggi.Clear()
            Premi(principale, "ImportaToolStripMenuItem")
            Dim importa As Form = Modulo("ImportDB")
            Attendi(Function() importa.Visible)
            CType(Casella(importa, "OpenFileDialog1"), OpenFileDialog).FileName = copia
            CType(Casella(importa, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = Path.Combine(cartella, "Pics")
            ConDialoghi(Sub() CType(Casella(importa, "Button1"), Button).PerformClick())
            Assert.AreEqual({"ATTENZIONE !!!" & vbCr & "Importando questi dati si sovrascriveranno i dati attualmente in uso." & vbCr & "PROCEDERE?", "I dati sono stati importati.",
                             "Importare anche la cartella immagini clienti?", "Importazione delle immagini completata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Rossi", Sqlite("Database.mdb", "SELECT group_concat(Cognome) FROM Anagrafica"))
        Assert.AreEqual("", Sqlite(Path.GetFileName(Directory.GetFiles(Application.StartupPath, "Database*Import.mdb").Single()), "SELECT group_concat(Cognome) FROM Anagrafica"))
        ' The export's log row went to the database after its copy was made, so the import drops it.
        Assert.AreEqual("Importato DB .mdb|Importata Cartella Pics", Sqlite("Database.mdb", "SELECT group_concat(Testo,'|') FROM Operazioni WHERE Testo LIKE 'Effettuato%' OR Testo LIKE 'Importat%'"))
        Assert.AreEqual("foto", File.ReadAllText(Path.Combine(Application.StartupPath, "Pics", "Rossi.jpg")))
        Directory.Delete(Path.Combine(Application.StartupPath, "Pics"), True)
    End Sub

    ' The same on MariaDB: Importa first takes a .sql copy of the remote database (here made with
    ' the server's own dump tool, as Esporta makes it with mysqldump.exe),
    ' drops the remote tables, makes them again and fills them from the copy; the .mdb step is
    ' cancelled (no file picked) and the pictures left.
    <Test>
    Public Sub ImportaSuMySqlRiportaLaCopiaSql()
        Dim copia As String = Path.Combine(Application.StartupPath, "Esportazioni", "Remoto.sql")
        Directory.CreateDirectory(Path.GetDirectoryName(copia))
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Remoto(principale, messaggi, Amministratore & ";INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Rossi','Maria')")
            Using dump As Process = Process.Start(New ProcessStartInfo("mariadb-dump", "--host=127.0.0.1 --user=ottica --password=ottica --skip-extended-insert contabilita -r """ & copia & """") With {.UseShellExecute = False})
                dump.WaitForExit()
                Assert.AreEqual(0, dump.ExitCode)
            End Using
            MySqlEsegui("DELETE FROM Anagrafica")
            Premi(principale, "ImportaToolStripMenuItem")
            Dim importa As Form = Modulo("ImportDB")
            Attendi(Function() importa.Visible)
            CType(Casella(importa, "OpenFileDialog2"), OpenFileDialog).FileName = copia
            ConDialoghi(Sub() CType(Casella(importa, "Button1"), Button).PerformClick(), DialogResult.No)
            Assert.AreEqual({"1) Importare il file .sql", "Importazione Terminata.", "Importazione Remota Terminata.", "2) Importare il file .mdb",
                             "Operazione Annullata!" & vbCr & "I dati non sono stati importati.", "Importare anche la cartella immagini clienti?"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Rossi|Maria", Leggi(True, "SELECT Cognome,Nome FROM Anagrafica"))
        Assert.AreEqual("Mario|Amministratore", Leggi(True, "SELECT Nome,Ruolo FROM Utente"))
        Assert.AreEqual("Importato DB .sql", Sqlite("Database.mdb", "SELECT Testo FROM Operazioni WHERE Testo LIKE 'Importato%'"))
    End Sub

    ' Opzioni > Database > Sincronizza: the clients of another copy of the database, picked with
    ' Sfoglia, that this one lacks are added with their data; those already here are left.
    <Test>
    Public Sub SincronizzaAggiungeIClientiCheMancano()
        Dim altro As String = Path.Combine(Application.StartupPath, "Postazione2", "Database.mdb")
        Directory.CreateDirectory(Path.GetDirectoryName(altro))
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Tel1) VALUES ('','Rossi','Maria','055111')")
            File.Copy(Path.Combine(Application.StartupPath, "Database.mdb"), altro, True)
            Sqlite(Path.Combine("Postazione2", "Database.mdb"), "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Tel1,DomCitta) VALUES ('','Bianchi','Luca','055222','Prato')")
            Premi(principale, "SincronizzaToolStripMenuItem")
            Dim sincronizza As Form = Modulo("SincronizzaDB")
            Attendi(Function() sincronizza.Visible)
            ConDialoghi(Sub() CType(Casella(sincronizza, "Button1"), Button).PerformClick(), file:=altro)
            Assert.AreEqual(altro, Casella(sincronizza, "TextBox1").Text)
            CType(Casella(sincronizza, "Button2"), Button).PerformClick()
            Assert.AreEqual({"Sincronizzazione terminata." & vbCr & "1 clienti aggiunti."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Rossi|Maria|055111|" & vbLf & "Bianchi|Luca|055222|Prato", Sqlite("Database.mdb", "SELECT Cognome,Nome,Tel1,DomCitta FROM Anagrafica ORDER BY ID"))
        StringAssert.EndsWith("Postazione2/Database.mdb: 1 clienti aggiunti", Sqlite("Database.mdb", "SELECT Testo FROM Operazioni WHERE Testo LIKE 'Sincronizzato%'"))
    End Sub

    ' Exit, confirmed: the automatic backup copies the database into AutoBackup (once a month or a
    ' day, as the options say) and the program closes without asking again. (No client pictures:
    ' their export would ask for a folder.)
    <Test>
    Public Sub ExitSalvaUnaCopiaEChiude()
        Dim copie As String = Path.Combine(Application.StartupPath, "AutoBackup")
        If Directory.Exists(copie) Then Directory.Delete(copie, True)
        If Directory.Exists(Path.Combine(Application.StartupPath, "Pics")) Then Directory.Delete(Path.Combine(Application.StartupPath, "Pics"), True)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "ExitToolStripMenuItem")
            Attendi(Function() principale.IsDisposed)
            Assert.AreEqual({"Uscire dal programma?"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Dim copia As String = Directory.GetFiles(copie, "Database_*.mdb").Single()
        StringAssert.IsMatch("Database_" & Date.Today.Year & Date.Today.Month & "(" & Date.Today.Day & ")?\.mdb$", copia)
        Assert.AreEqual("Mario", Sqlite(Path.Combine("AutoBackup", Path.GetFileName(copia)), "SELECT Nome FROM Utente"))
    End Sub

    ' The main window closed with its button: asked, the program saves a copy of the database into
    ' AutoBackup and says where.
    <Test>
    Public Sub ChiusuraSalvaUnaCopiaSeRichiesto()
        Dim copie As String = Path.Combine(Application.StartupPath, "AutoBackup")
        If Directory.Exists(copie) Then Directory.Delete(copie, True)
        If Directory.Exists(Path.Combine(Application.StartupPath, "Pics")) Then Directory.Delete(Path.Combine(Application.StartupPath, "Pics"), True)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            principale.Close()
            Attendi(Function() principale.IsDisposed)
        Finally
            Esci(principale)
        End Try
        Dim copia As String = Directory.GetFiles(copie, "Database_*.mdb").Single()
        Assert.AreEqual(2, messaggi.Count, String.Join(" / ", messaggi))
        StringAssert.StartsWith("Dopo l'ultimo utilizzo del software non hai esportato il database.", messaggi(0))
        StringAssert.Contains("Nome file: " & Path.GetFileName(copia), messaggi(1))
        Assert.AreEqual("Mario", Sqlite(Path.Combine("AutoBackup", Path.GetFileName(copia)), "SELECT Nome FROM Utente"))
    End Sub

    ' The alarm icon opens the alarms; the first is set for a minute ago with its reminder and turned
    ' on. Saved, the main window's timer shows it at once and turns it off.
    <Test>
    Public Sub AllarmeImpostatoVieneMostrato()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim prima As Date = Now.AddMinutes(-1)
        Try
            Premi(principale, "AllarmToolStripMenuItem")
            Dim allarmi As Form = Modulo("Allarm")
            Attendi(Function() allarmi.Visible)
            Assert.AreEqual("Nessuna Nota", Casella(allarmi, "TextBox1").Text)
            CType(Casella(allarmi, "CheckBox1"), CheckBox).Checked = True
            CType(Casella(allarmi, "DateTimePicker1"), DateTimePicker).Value = prima.Date
            CType(Casella(allarmi, "NumericUpDown1"), NumericUpDown).Value = prima.Hour
            CType(Casella(allarmi, "NumericUpDown6"), NumericUpDown).Value = prima.Minute
            Casella(allarmi, "TextBox1").Text = "Chiamare il laboratorio"
            CType(Casella(allarmi, "Button1"), Button).PerformClick()
            Attendi(Function() messaggi.Count = 2)
            Assert.AreEqual({"Gli allarmi sono stati salvati.", "ALLARME!!!" & vbCr & "Chiamare il laboratorio"}, messaggi.ToArray())
            Attendi(Function() Not CType(Casella(principale, "Timer2"), Timer).Enabled)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("0|Chiamare il laboratorio|" & prima.Hour & "|" & prima.Minute, Sqlite("Database.mdb", "SELECT OK,Descrizione,Ora1,Min1 FROM Allarme WHERE ID=0"))
    End Sub

    ' Logging in (Connetti Utente) on the day of a client's birthday shows the birthday reminder.
    <Test>
    Public Sub CompleanniAllAccesso()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','" & Date.Today.AddYears(-40).ToString("yyyy-MM-dd") & " 00:00:00'),('','Bianchi','Luca','" & Date.Today.AddDays(3).AddYears(-30).ToString("yyyy-MM-dd") & " 00:00:00')")
            Premi(principale, "ToolStripMenuItem48")
            Premi(principale, "ToolStripMenuItem47")
            Dim accesso As Form = Modulo("SelUtente")
            Attendi(Function() accesso.Visible)
            Casella(accesso, "UsernameTextBox").Text = "Mario"
            Casella(accesso, "PasswordTextBox").Text = "prova1"
            CType(Casella(accesso, "OK"), Button).PerformClick()
            Attendi(Function() Not accesso.Visible)
            Assert.AreEqual("Compleanni di oggi " & Date.Today.ToString("dd/MM/yyyy") & " :" & vbCr & vbCr & "Rossi Maria" & vbCr & vbCr & "Tanti Auguri anche da TORVALIO!", messaggi(2))
            Assert.AreEqual(3, messaggi.Count)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' The SMS module's files, fetched from the maker's site when they are missing (at the start,
    ' ControllaFileSMSIniziale starts BackgroundWorker4-6, as ControlloMySql starts BackgroundWorker3
    ' for MySql.Data.dll): the site can't be reached here, so each download fails, as the program's
    ' other downloads do (the three share one WebClient), and no file is made. The files are set
    ' aside for the while, and put back.
    <Test>
    Public Sub ScaricamentiDalSitoFallisconoSenzaRete()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim nomi As String() = {"Sms_Pub.exe", "Sms_Pub.exe.config", "Dati_SMS.mdb"}
        Dim errori(2) As Exception
        Try
            For i As Integer = 0 To 2
                Dim n As Integer = i
                AddHandler CType(Casella(principale, "BackgroundWorker" & (i + 4)), ComponentModel.BackgroundWorker).RunWorkerCompleted, Sub(s, e) errori(n) = e.Error
                File.Move(Path.Combine(Application.StartupPath, nomi(i)), Path.Combine(Application.StartupPath, nomi(i) & ".da_parte"))
            Next
            principale.ControllaFileSMSIniziale()
            Attendi(Function() errori.All(Function(errore) errore IsNot Nothing))
            For Each nome As String In nomi
                Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, nome)), nome)
            Next
            Assert.IsEmpty(messaggi)
        Finally
            For Each nome As String In nomi
                If File.Exists(Path.Combine(Application.StartupPath, nome & ".da_parte")) Then
                    File.Delete(Path.Combine(Application.StartupPath, nome))
                    File.Move(Path.Combine(Application.StartupPath, nome & ".da_parte"), Path.Combine(Application.StartupPath, nome))
                End If
            Next
            Esci(principale)
        End Try
    End Sub

    ' The oculist's register of patients follows the state of the clients' register, which the
    ' Anagrafica module check sets.
    <Test>
    Public Sub AnagraficaPazientiSegueAnagraficaClienti()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Voce(principale, "ClientiToolStripMenuItem1").Enabled = False
            Assert.IsFalse(Voce(principale, "AnagraficaToolStripMenuItem").Enabled)
            Voce(principale, "ClientiToolStripMenuItem1").Enabled = True
            Assert.IsTrue(Voce(principale, "AnagraficaToolStripMenuItem").Enabled)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Info > Informazioni su: the window shows the licence's validity, which the start read.
    <Test>
    Public Sub InformazioniMostraLaValiditaDellaLicenza()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "ToolStripMenuItem56")
            Dim info As Form = Modulo("About")
            Attendi(Function() info.Visible)
            StringAssert.StartsWith("Questa Licenza ha validit", Casella(info, "Label1").Text)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Info > F.A.Q.: the questions and their answers, two rows each.
    <Test>
    Public Sub FAQElencaDomandeERisposte()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "FAQToolStripMenuItem")
            Dim faq As Form = Modulo("FAQ")
            Attendi(Function() faq.Visible)
            Dim griglia As DataGridView = Casella(faq, "DataGridView1")
            Attendi(Function() griglia.Rows.Count > 0)
            Assert.AreEqual("Quanto Costa il Rinnovo della licenza del software?", griglia.Item(2, 0).Value)
            Assert.AreEqual("NON CI SONO COSTI DI RINNOVO LICENZA!", griglia.Item(2, 1).Value)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Info > Manuale: the online topics can't be had here and no Manuale.pdf stands beside the
    ' program, so the user is told the manual isn't available.
    <Test>
    Public Sub ManualeNonDisponibile()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "ToolStripMenuItem55")
            Attendi(Function() messaggi.Count = 1)
            Assert.AreEqual("Manuale non disponibile!", messaggi(0))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Info > Inserisci Codice Validità: where an e-FReedom code is stored, the start's monthly check
    ' (ControlloEFReedom, then controlloRinnovo) asks for a validity code. One that ran out on 1
    ' January 2000 is stored and judged at once: the check refuses it and closes the menus.
    <Test>
    Public Sub CodiceValiditaScadutoVieneRifiutato()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO AnagraficaDip (Numero,Tipologia,Set1) VALUES ('1','','')")
            principale.GetType().GetMethod("ControlloEFReedom", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(principale, Nothing)
            Premi(principale, "InserisciCodiceValiditàToolStripMenuItem")
            Dim validita As Form = Modulo("InsRinnovoProdotto")
            Attendi(Function() validita.Visible)
            Assert.AreEqual(Sqlite("Database.mdb", "SELECT CodiceHD FROM DatiHardware"), Casella(validita, "TextBox2").Text)
            Casella(validita, "TextBox1").Text = "902010100900000000000000"
            CType(Casella(validita, "Button1"), Button).PerformClick()
            Attendi(Function() messaggi.Count = 1)
            Assert.AreEqual("Codice di Validità scaduto.", messaggi(0))
            Assert.IsFalse(Voce(principale, "ClientiToolStripMenuItem").Enabled)
            Assert.AreEqual("902010100900000000000000", Sqlite("Database.mdb", "SELECT Valore1 FROM Statistica ORDER BY ID DESC LIMIT 1"))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Info > Codice e-FReedom: the code is kept for the start's validity check, and logged.
    <Test>
    Public Sub CodiceEFReedomVieneSalvato()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "CodiceEFReedomToolStripMenuItem")
            Dim codice As Form = Modulo("Codice_eFReedom")
            Attendi(Function() codice.Visible)
            Assert.AreEqual(Sqlite("Database.mdb", "SELECT CodiceHD FROM DatiHardware"), Casella(codice, "TextBox2").Text)
            Casella(codice, "TextBox1").Text = "EF2020-0042"
            CType(Casella(codice, "Button1"), Button).PerformClick()
            Assert.AreEqual({"Il codice e-FReedom è stato salvato."}, messaggi.ToArray())
            Assert.AreEqual("EF2020-0042", Sqlite("Database.mdb", "SELECT Numero FROM AnagraficaDip"))
            Assert.AreEqual("1", Sqlite("Database.mdb", "SELECT count(*) FROM Operazioni WHERE Testo='Inserito il codice e-FReedom'"))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Info > Inserisci Codice Sblocco: the machine's code is shown and the unlock code asked; a wrong
    ' one is refused, the demo stays locked and its stored code is reset.
    <Test>
    Public Sub CodiceSbloccoErratoVieneRifiutato()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim domanda As String = Nothing
        Dim risposta As New Timer With {.Interval = 100}
        AddHandler risposta.Tick, Sub()
                                      For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                          If f.Visible AndAlso f.Text = "INSERIMENTO CODICE DI SBLOCCO" Then
                                              domanda = String.Join(" ", f.Controls.OfType(Of Label).Select(Function(l) l.Text))
                                              f.Controls.OfType(Of TextBox).First().Text = "123456"
                                              f.AcceptButton.PerformClick()
                                          End If
                                      Next
                                  End Sub
        risposta.Start()
        Try
            Premi(principale, "ToolStripMenuItem57")
            Attendi(Function() messaggi.Count = 2)
            risposta.Stop()
            StringAssert.Contains("Comunicare il numero " & Sqlite("Database.mdb", "SELECT CodiceHD FROM DatiHardware"), domanda)
            Assert.AreEqual("Codice Errato!", messaggi(0))
            Assert.AreEqual("0000000000|-1", Sqlite("Database.mdb", "SELECT Sblocco,Licenza FROM DatiSoftware"))
            Assert.IsTrue(Voce(principale, "ToolStripMenuItem57").Enabled)
        Finally
            risposta.Stop()
            Esci(principale)
        End Try
    End Sub

    ' azione run while a timer confirms (OK) the file and folder dialogs it opens, on what the test
    ' set in them or on the file given, typed in; the questions that follow a dialog are answered dopo.
    Private Shared Sub ConDialoghi(ByVal azione As Action, Optional ByVal dopo As DialogResult = DialogResult.Yes, Optional ByVal file As String = Nothing)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If Not f.Visible OrElse Not f.GetType().Name.EndsWith("DialogForm") Then Continue For
                                       Dim apri As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open")
                                       RispondiDialogo(f, If(apri Is Nothing, Nothing, file))
                                       RispondiMessaggi(New List(Of String), dopo).Stop()
                                   Next
                               End Sub
        timer.Start()
        Try
            azione()
        Finally
            timer.Stop()
        End Try
    End Sub

    ' Each name typed in the form's new-name box (TextBox2) and saved (Button3).
    Private Shared Sub Salva(ByVal form As Form, ByVal ParamArray nomi As String())
        For Each voce As String In nomi
            Casella(form, "TextBox2").Text = voce
            CType(Casella(form, "Button3"), Button).PerformClick()
        Next
    End Sub

    ' Text typed in the form's boxes: name, text, name, text...
    Private Shared Sub Scrivi(ByVal form As Form, ByVal ParamArray valori As String())
        For i As Integer = 0 To valori.Length - 1 Step 2
            Casella(form, valori(i)).Text = valori(i + 1)
        Next
    End Sub

    ' A row of the form's DataGridView1 clicked.
    Private Shared Sub Scegli(ByVal form As Form, ByVal riga As Integer)
        Dim griglia As DataGridView = Casella(form, "DataGridView1")
        griglia.CurrentCell = griglia(0, riga)
        Solleva(griglia, "OnCellClick", New DataGridViewCellEventArgs(0, riga))
    End Sub

    ' The switch to MariaDB (PassaAMySql), the remote database's own rows put in, the messages of the switch dropped.
    Private Shared Sub Remoto(ByVal principale As Form, ByVal messaggi As List(Of String), ByVal sql As String)
        PassaAMySql(principale)
        MySqlEsegui(sql)
        messaggi.Clear()
    End Sub

    ' The form's name on the storage of the test: its z twin on MariaDB.
    Private Shared Function Nome(ByVal remota As Boolean, ByVal form As String) As String
        Return If(remota, "z" & form, form)
    End Function

    ' SQL run on the storage of the test: MariaDB when remota, else Database.mdb.
    Private Shared Sub Esegui(ByVal remota As Boolean, ByVal sql As String)
        If remota Then MySqlEsegui(sql) Else Sqlite("Database.mdb", sql)
    End Sub

    ' The rows of a query on the storage of the test: values joined by |, rows by newline.
    Private Shared Function Leggi(ByVal remota As Boolean, ByVal sql As String) As String
        If Not remota Then Return Sqlite("Database.mdb", sql)
        Dim righe As New List(Of String)
        Using cn As New MySqlConnection(Server)
            cn.Open()
            Using dr As MySqlDataReader = New MySqlCommand(sql, cn).ExecuteReader()
                While dr.Read()
                    righe.Add(String.Join("|", Enumerable.Range(0, dr.FieldCount).Select(Function(i) dr(i).ToString())))
                End While
            End Using
        End Using
        Return String.Join(vbLf, righe)
    End Function

    ' A menu item of the main form, by its name.
    Private Shared Function Voce(ByVal form As Form, ByVal nome As String) As ToolStripMenuItem
        Return Casella(form, nome)
    End Function

    ' The rows of the form's DataGridView1, each the cells of the columns given joined by spaces (by
    ' "|" when one column), the rows joined by "|".
    Private Shared Function Righe(ByVal form As Form, ByVal ParamArray colonne As Integer()) As String
        Attendi(Function() form.Visible)
        Dim griglia As DataGridView = Casella(form, "DataGridView1")
        Return String.Join("|", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(If(colonne.Length = 1, "|", " "), colonne.Select(Function(c) r.Cells(c).FormattedValue))))
    End Function

    ' The user of the list (Disattiva/Riattiva Utente) picked and its button pressed.
    Private Shared Sub AttivaDaLista(ByVal form As Form, ByVal voce As String)
        Attendi(Function() form.Visible)
        Dim lista As ListBox = Casella(form, "ListBox1")
        lista.SelectedIndex = lista.Items.IndexOf(voce)
        Assert.AreNotEqual(-1, lista.SelectedIndex, voce)
        CType(Casella(form, "Button1"), Button).PerformClick()
        Assert.AreEqual(-1, lista.Items.IndexOf(voce))
    End Sub

End Class
