Imports System.IO
Imports NUnit.Framework

' The clients' jobs (Anagrafiche): the register, the client card, the envelopes, the phone book, as
' a user works them from Principale's menu, logged in, on the Access files and on MariaDB.
<TestFixture>
Public Class Clienti

    <Test>
    Public Sub AnagraficaClientiInserisceCercaModificaApreEdElimina()
        Registro(False)
    End Sub

    <Test>
    Public Sub AnagraficaClientiSuMySqlInserisceModificaApreEdElimina()
        Registro(True)
    End Sub

    ' Anagrafiche > Anagrafica Clienti, on the Access file or (remota) on MariaDB with the z forms.
    Private Shared Sub Registro(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then PassaAMySql(principale)
            Programma.Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo(z & "AnagraficaClienti")
            Attendi(Function() registro.Visible)
            ' New client: the register gives way to InsCliente, whose SALVA opens the new client's card.
            Premi(registro, "Button1")
            Dim nuovo As Form = Modulo(z & "InsCliente")
            Attendi(Function() nuovo.Visible)
            Scrivi(nuovo, "TextBox2", "Rossi", "TextBox3", "Maria", "TextBox17", "Firenze", "TextBox13", "055123456", "TextBox8", "Prato")
            Premi(nuovo, "Button1")
            Dim scheda As Form = Modulo(z & "SchedaCliente")
            Attendi(Function() scheda.Visible)
            Assert.AreEqual("Rossi|Maria|Firenze|055123456", String.Join("|", {"TextBox1", "TextBox2", "TextBox3", "TextBox5"}.Select(Function(n) Casella(scheda, n).Text)))
            ' SALVA on the card keeps the client and gives the client a fidelity card.
            Premi(scheda, "Button2")
            scheda.Close()
            registro = Modulo(z & "AnagraficaClienti")
            Attendi(Function() registro.Visible)
            Archivio(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Bianchi','Luca','1980-01-01 00:00:00')")
            Dim griglia As DataGridView = Cerca(registro, "Ros")
            Assert.AreEqual("Rossi Maria 055123456 Firenze", String.Join(" ", {2, 3, 5, 8}.Select(Function(c) griglia.Rows(0).Cells(c).Value)), "one row")
            Assert.AreEqual(1, griglia.RowCount)
            ' Modify: ModCliente on the selected client; its SALVA writes and lists again.
            Premi(registro, "Button2")
            Dim modifica As Form = Modulo(z & "ModCliente")
            Attendi(Function() modifica.Visible)
            Assert.AreEqual("Maria|Prato", Casella(modifica, "TextBox3").Text & "|" & Casella(modifica, "TextBox8").Text)
            Scrivi(modifica, "TextBox3", "Anna", "TextBox16", "anna@example.org")
            Premi(modifica, "Button1")
            Assert.AreEqual("Anna", griglia.Rows(0).Cells(3).Value)
            ' Open the card of the selected client, then back to the register.
            Premi(registro, "Button5")
            scheda = Modulo(z & "SchedaCliente")
            Attendi(Function() scheda.Visible)
            Assert.AreEqual("Anna|anna@example.org", Casella(scheda, "TextBox2").Text & "|" & Casella(scheda, "TextBox34").Text)
            scheda.Close()
            registro = Modulo(z & "AnagraficaClienti")
            Attendi(Function() registro.Visible)
            Cerca(registro, "Ros")
            ' The register's two prints: the privacy form and the instructions for the frame.
            StampaInPDF(Sub()
                            Premi(registro, "Button25")
                            Premi(registro, "Button8")
                        End Sub, 2)
            ' Delete, answered Yes: the client and the client's fidelity card go.
            Premi(registro, "Button3")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Bianchi", Archivio(remota, "SELECT Cognome FROM Anagrafica"))
        Assert.AreEqual("0", Archivio(remota, "SELECT count(*) FROM TessereFidelity"))
        Assert.AreEqual("3", Archivio(remota, "SELECT count(*) FROM Operazioni WHERE Testo='Inserito il Cliente:  Rossi Maria' OR Testo='Modificati i dati del Cliente:  Rossi Anna' OR Testo LIKE 'Eliminato il cliente  (Rossi Anna)%'"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    <Test>
    Public Sub AnagraficaClientiCercaPerPagamentiCompleannoNoteAnnoELenti()
        Ricerche(False)
    End Sub

    <Test>
    Public Sub AnagraficaClientiSuMySqlCercaPerPagamentiCompleannoENote()
        Ricerche(True)
    End Sub

    ' The register's other searches: the clients with a deposit due, those born on a day, those
    ' whose visits' notes hold a text (Ricerca PLUS); on the Access file also by birth year and by
    ' a detail of their right lenses.
    Private Shared Sub Ricerche(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then PassaAMySql(principale)
            Archivio(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00'),('','Bianchi','Luca','1980-01-01 00:00:00')")
            Archivio(remota, "INSERT INTO Scadenzario (Data,Campo2,Fatto,Cliente) SELECT '2026-01-10 00:00:00','Acconto','N',ID FROM Anagrafica WHERE Cognome='Rossi'")
            Archivio(remota, "INSERT INTO Visite (Cliente,Data,Note1) SELECT ID,'2026-01-10 00:00:00','sospetto glaucoma' FROM Anagrafica WHERE Cognome='Bianchi'")
            ' Rossi's glasses, with a progressive right lens.
            Archivio(remota, "INSERT INTO Occhiali (Cliente,Data) SELECT ID,'2026-01-10 00:00:00' FROM Anagrafica WHERE Cognome='Rossi'")
            Archivio(remota, "INSERT INTO LentiOcchialiDX (Occhiale) SELECT ID FROM Occhiali")
            Archivio(remota, "INSERT INTO DettaglioLenteDX (Lente,TipoLente) SELECT ID,'Progressiva' FROM LentiOcchialiDX")
            Programma.Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo(z & "AnagraficaClienti")
            Attendi(Function() registro.Visible)
            Dim griglia As DataGridView = Casella(registro, "DataGridView1")
            Dim trovati As Func(Of String) = Function() String.Join(",", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value))
            CType(Casella(registro, "RadioButton5"), RadioButton).Checked = True ' Acconti
            Premi(registro, "Button6")
            Assert.AreEqual("Rossi", trovati(), "deposits")
            CType(Casella(registro, "DateTimePicker1"), DateTimePicker).Value = New Date(2026, 5, 1)
            Premi(registro, "Button7")
            Assert.AreEqual("Rossi", trovati(), "birthday")
            CType(Casella(registro, "RadioButton11"), RadioButton).Checked = True ' Visite
            Scrivi(registro, "TextBox2", "glauc")
            Premi(registro, "Button10")
            Assert.AreEqual("Bianchi", trovati(), "visits' notes")
            If Not remota Then
                CType(Casella(registro, "NumericUpDown2"), NumericUpDown).Value = 1985
                CType(Casella(registro, "NumericUpDown1"), NumericUpDown).Value = 1975
                Premi(registro, "Button18")
                Assert.AreEqual("Bianchi", trovati(), "birth year")
                CType(Casella(registro, "RadioButton23"), RadioButton).Checked = True ' Lenti
                CType(Casella(registro, "ComboBox1"), ComboBox).SelectedItem = "DX"
                CType(Casella(registro, "ComboBox2"), ComboBox).SelectedItem = "Tipo Lente"
                CType(Casella(registro, "ComboBox3"), ComboBox).SelectedItem = "Progressiva"
                Premi(registro, "Button10")
                Assert.AreEqual("Rossi", trovati(), "lens detail")
                ' The same lens detail among the clients whose notes hold a text.
                Archivio(remota, "UPDATE Anagrafica SET Nota2='allergia'")
                CType(Casella(registro, "RadioButton10"), RadioButton).Checked = True ' Note
                Scrivi(registro, "TextBox1", "allerg")
                Premi(registro, "Button10")
                Assert.AreEqual("Rossi", trovati(), "lens detail, by notes")
            End If
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    <Test>
    Public Sub AnagraficaClientiCercaNoteNelCompleannoENellAnnoETuttiPerCodice()
        RicercheNote(False)
    End Sub

    <Test>
    Public Sub AnagraficaClientiSuMySqlCercaNoteNelCompleanno()
        RicercheNote(True)
    End Sub

    ' The notes search (Note) among the clients born on a day; on the Access file also among the
    ' clients inserted in a year (Solo clienti inseriti nell'anno), and every client by code with
    ' the box left on *Mostra Tutti*.
    Private Shared Sub RicercheNote(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then PassaAMySql(principale)
            Archivio(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita,Nota1,Nota2,Data) VALUES ('','Rossi','Maria','1970-05-01 00:00:00','allergia','','2024-03-01 00:00:00')," &
                     "('','Bianchi','Luca','1980-05-01 00:00:00','','allergia','2020-03-01 00:00:00'),('','Verdi','Paolo','1975-05-01 00:00:00','','','2024-03-01 00:00:00')")
            Programma.Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo(z & "AnagraficaClienti")
            Attendi(Function() registro.Visible)
            Dim griglia As DataGridView = Casella(registro, "DataGridView1")
            Dim trovati As Func(Of String) = Function() String.Join(",", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value))
            CType(Casella(registro, "RadioButton10"), RadioButton).Checked = True ' Note
            Scrivi(registro, "TextBox1", "allerg")
            CType(Casella(registro, "DateTimePicker1"), DateTimePicker).Value = New Date(2026, 5, 1)
            Premi(registro, "Button7")
            Assert.AreEqual("Bianchi,Rossi", trovati(), "born on the day, by notes")
            If Not remota Then
                CType(Casella(registro, "CheckBox24"), CheckBox).Checked = True
                CType(Casella(registro, "NumericUpDown3"), NumericUpDown).Value = 2024
                Premi(registro, "Button4")
                Assert.AreEqual("Rossi", trovati(), "inserted in the year, by notes")
                CType(Casella(registro, "CheckBox24"), CheckBox).Checked = False
                CType(Casella(registro, "RadioButton20"), RadioButton).Checked = True ' Codice
                Scrivi(registro, "TextBox1", "*Mostra Tutti*")
                Premi(registro, "Button4")
                Assert.AreEqual("Bianchi,Rossi,Verdi", trovati(), "all by code")
            End If
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    <Test>
    Public Sub SchedaClienteSalvaDatiVisiteLACOcchialiEDettagli()
        SchedaDati(False)
    End Sub

    <Test>
    Public Sub SchedaClienteSuMySqlSalvaDatiVisiteLACOcchialiEDettagli()
        SchedaDati(True)
    End Sub

    ' The client card's data: the client, visits, contact lenses and their solution, glasses and their
    ' lenses with the details of lens and frame, the sale conditions, the 21-point exam.
    Private Shared Sub SchedaDati(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then PassaAMySql(principale)
            Archivio(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita,DomCitta,Tel2) VALUES ('','Rossi','Maria','1970-05-01 00:00:00','Firenze','055123')")
            Dim scheda As Form = ApriScheda(principale, remota)
            ' Client data: SALVA writes them and gives the client a fidelity card.
            Scrivi(scheda, "TextBox6", "333444555")
            Premi(scheda, "Button2")
            ' A new visit: far sphere of both eyes, a note; saved, modified, deleted.
            Premi(scheda, "Button11")
            CType(Casella(scheda, "DataGridView1"), DataGridView).Item(0, 0).Value = "-1,25"
            CType(Casella(scheda, "DataGridView2"), DataGridView).Item(0, 0).Value = "-1,50"
            Scrivi(scheda, "TextBox10", "Prima visita", "TextBox79", "Dott. Bianchi")
            Premi(scheda, "Button3")
            Assert.AreEqual("-1,25|-1,50|Prima visita|Dott. Bianchi|T|1", Archivio(remota, "SELECT SferaDL,SferaSL,Note1,Dottore,Sistema,(SELECT count(*) FROM Scadenzario WHERE VISITA=Visite.ID) FROM Visite"))
            Scrivi(scheda, "TextBox10", "Controllo")
            Premi(scheda, "Button1")
            Assert.AreEqual("Controllo", Archivio(remota, "SELECT Note1 FROM Visite"))
            Premi(scheda, "Button18")
            Assert.AreEqual("0", Archivio(remota, "SELECT count(*) FROM Visite"))
            ' Contact lenses: a new card, the right lens copied to the left, saved; a solution for them.
            Premi(scheda, "Button7")
            Scrivi(scheda, "TextBox72", "Lentix", "TextBox71", "Mensile", "TextBox69", "-2,00")
            Premi(scheda, "Button30")
            Premi(scheda, "Button32")
            Assert.AreEqual("Lentix|Mensile|-2,00|Lentix|Mensile|-2,00", Archivio(remota, "SELECT ProduttoreD,ModelloD,SperaD,ProduttoreS,ModelloS,SperaS FROM LentineScheda"))
            CType(Casella(scheda, "ComboBox16"), ComboBox).SelectedItem = "SOLUZIONE DISINFETTANTE"
            Scrivi(scheda, "TextBox74", "Perossido", "TextBox75", "Flacone")
            Premi(scheda, "Button39")
            Assert.AreEqual("SOLUZIONE DISINFETTANTE|Perossido|Flacone", Archivio(remota, "SELECT CODICE,CampoA2,CampoA3 FROM Table09 WHERE CampoA1=(SELECT ID FROM Anagrafica)"))
            ' Glasses with their frame, and a right lens.
            Premi(scheda, "Button12")
            Scrivi(scheda, "TextBox11", "Ottica Sole", "TextBox12", "Classic", "TextBox13", "M12", "TextBox19", "8001234567895", "TextBox20", "Da vista")
            Premi(scheda, "Button13")
            Premi(scheda, "Button15")
            Scrivi(scheda, "TextBox21", "Progressiva")
            Premi(scheda, "Button17")
            Assert.AreEqual("Classic|M12|Ottica Sole|Da vista|Progressiva", Archivio(remota, "SELECT Linea,Modello,Fornitore,o.Note1,l.Note1 FROM Occhiali o JOIN Montature m ON o.Montatura=m.ID JOIN LentiOcchialiDX l ON l.Occhiale=o.ID"))
            Assert.AreEqual(Archivio(remota, "SELECT ID FROM LentiOcchialiDX"), Casella(scheda, "TextBox47").Text)
            ' The details of the right lens and of the frame, saved from their forms.
            Premi(scheda, "Button8")
            Dim lente As Form = Modulo(z & "DettagliLenteDX")
            Scrivi(lente, "TextBox3", "Progressiva", "TextBox4", "Zeiss")
            Premi(lente, "Button2")
            lente.Close()
            Premi(scheda, "Button29")
            Premi(Modulo(z & "DettagliMontatura"), "Button2")
            Modulo(z & "DettagliMontatura").Close()
            ' The sale conditions show the client and the frame of the glasses.
            Premi(scheda, "Button16")
            Dim condizioni As Form = Modulo("CondizioniVendita")
            Assert.AreEqual(Archivio(remota, "SELECT ID FROM Anagrafica") & "|Rossi Maria|Classic M12|8001234567895",
                            String.Join("|", {"TextBox4", "TextBox1", "TextBox3", "TextBox19"}.Select(Function(n) Casella(condizioni, n).Text)))
            condizioni.Close()
            ' The 21-point exam: its button shows only with the module (Table19 21P), so the form
            ' is opened as the button opens it, behind that check.
            Dim esame As Form = Apri("_21punti")
            Scrivi(esame, "TextBox2", "+0,50", "TextBox22", "4 D")
            Premi(esame, "Button1")
            esame.Close()
            scheda.Close()
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("055123|333444555|1970-05-01|1", Archivio(remota, "SELECT Tel2,Cell1,substr(DataNascita,1,10),(SELECT count(*) FROM TessereFidelity WHERE IDCliente=Anagrafica.ID) FROM Anagrafica"))
        Assert.AreEqual("Progressiva|Zeiss", Archivio(remota, "SELECT TipoLente,Fornitore FROM DettaglioLenteDX WHERE Lente=(SELECT ID FROM LentiOcchialiDX)"))
        Assert.AreEqual("1", Archivio(remota, "SELECT count(*) FROM DettaglioMontatura WHERE Occhiale=(SELECT ID FROM Occhiali)"))
        Assert.AreEqual("+0,50|4 D", Archivio(remota, "SELECT CampoA3,CampoA23 FROM Scheda21Punti WHERE CampoA1=(SELECT ID FROM Anagrafica)"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The right lens's details: a barcode typed with a slip (a letter among the digits) is no code,
    ' and the far row of the visit imported gives the addition, near sphere less far sphere.
    <Test>
    Public Sub DettagliLenteDXImportaLaPrescrizioneLontanoConLAddizione()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Archivio(False, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita,DomCitta,Tel2) VALUES ('','Rossi','Maria','1970-05-01 00:00:00','Firenze','055123')")
            Dim scheda As Form = ApriScheda(principale, False)
            Premi(scheda, "Button11")
            Dim visita As DataGridView = Casella(scheda, "DataGridView1")
            For Each riga As Integer In {0, 2}
                visita.Item(0, riga).Value = If(riga = 0, "-1,25", "+1,00")
                visita.Item(1, riga).Value = "-0,50"
                visita.Item(2, riga).Value = "90"
            Next
            Premi(scheda, "Button3")
            Premi(scheda, "Button12")
            Scrivi(scheda, "TextBox11", "Ottica Sole", "TextBox12", "Classic", "TextBox13", "M12")
            Premi(scheda, "Button13")
            Premi(scheda, "Button15")
            Scrivi(scheda, "TextBox21", "Progressiva")
            Premi(scheda, "Button17")
            Premi(scheda, "Button8")
            Dim lente As Form = Modulo("DettagliLenteDX")
            Scrivi(lente, "TextBox88", "80012345678A")
            CType(Casella(lente, "ComboBox1"), ComboBox).SelectedItem = "Lontano"
            Premi(lente, "Button1")
            Premi(lente, "Button2")
            lente.Close()
            scheda.Close()
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("-1,25|-0,50|90|+2,25", Archivio(False, "SELECT Sfero,Cyl,Asse,Addd FROM DettaglioLenteDX WHERE Lente=(SELECT ID FROM LentiOcchialiDX)"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    <Test>
    Public Sub SchedaClienteAddLenteSXEliminazioniEFattura()
        SchedaModifiche(False)
    End Sub

    <Test>
    Public Sub SchedaClienteSuMySqlAddLenteSXEliminazioniEFattura()
        SchedaModifiche(True)
    End Sub

    ' The client card's other work: the near sight from the ADD, the left lens and its details, a
    ' contact lens card modified; lens, glasses and contact lens card deleted; the invoice.
    Private Shared Sub SchedaModifiche(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then PassaAMySql(principale)
            Archivio(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            ' The shop's data and a payment, which the invoice needs.
            Archivio(remota, "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Sole','Via Roma','1','50100','Firenze','Italia','01234567890','','','')")
            Archivio(remota, "INSERT INTO Pagamento (Nome) VALUES ('Contanti')")
            Dim scheda As Form = ApriScheda(principale, remota)
            ' A new visit: APPLICA ADD (answered Yes) gives the near sphere from the far one.
            Premi(scheda, "Button11")
            CType(Casella(scheda, "DataGridView1"), DataGridView).Item(0, 0).Value = "-1,25"
            Scrivi(scheda, "TextBox38", "2,00")
            Premi(scheda, "Button50")
            Premi(scheda, "Button3")
            Assert.AreEqual("0,75", Archivio(remota, "SELECT SferaDV FROM Visite").TrimStart("+"c))
            ' Glasses with a right and a left lens; the left lens's details saved from their form.
            Premi(scheda, "Button12")
            Scrivi(scheda, "TextBox12", "Classic")
            Premi(scheda, "Button13")
            Premi(scheda, "Button15")
            Premi(scheda, "Button17")
            Premi(scheda, "Button20")
            Scrivi(scheda, "TextBox32", "Monofocale")
            Premi(scheda, "Button24")
            Assert.AreEqual("Monofocale", Archivio(remota, "SELECT Note1 FROM LentiOcchialiSX"))
            Premi(scheda, "Button28")
            Dim lente As Form = Modulo(z & "DettagliLenteDS")
            Scrivi(lente, "TextBox3", "Monofocale", "TextBox4", "Hoya")
            Premi(lente, "Button2")
            lente.Close()
            Assert.AreEqual("Monofocale|Hoya", Archivio(remota, "SELECT TipoLente,Fornitore FROM DettaglioLenteSX WHERE Lente=(SELECT ID FROM LentiOcchialiSX)"))
            ' The right lens deleted, then the glasses (answered Yes).
            Premi(scheda, "Button48")
            Assert.AreEqual("0|1", Archivio(remota, "SELECT (SELECT count(*) FROM LentiOcchialiDX),(SELECT count(*) FROM Occhiali)"))
            Premi(scheda, "Button14")
            Assert.AreEqual("0", Archivio(remota, "SELECT count(*) FROM Occhiali"))
            ' A contact lens card saved, modified with SALVA LAC, and deleted.
            Premi(scheda, "Button7")
            Scrivi(scheda, "TextBox72", "Lentix")
            Premi(scheda, "Button32")
            Scrivi(scheda, "TextBox72", "Acuvue")
            Premi(scheda, "Button6")
            Assert.AreEqual("Acuvue", Archivio(remota, "SELECT ProduttoreD FROM LentineScheda"))
            Premi(scheda, "Button35")
            Assert.AreEqual("0", Archivio(remota, "SELECT count(*) FROM LentineScheda"))
            ' IMMAGINI CLIENTE: a picture added from its file, described, saved and deleted; the
            ' pictures stay in the Access file, under the card's client.
            Premi(scheda, "Button9")
            Dim immagini As Form = Modulo("ImmaginiCliente")
            Attendi(Function() immagini.Visible)
            Dim foto As String = Path.Combine(Path.GetTempPath(), "occhio.png")
            Using immagine As New Bitmap(8, 8)
                immagine.Save(foto, Drawing.Imaging.ImageFormat.Png)
            End Using
            CType(Casella(immagini, "OpenFileDialog1"), OpenFileDialog).FileName = foto
            ConDialoghi(Sub() Premi(immagini, "Button1"))
            Dim fotoSalvata As String = Sqlite("Database.mdb", "SELECT Percorso FROM ImmaginiCliente WHERE IDcliente=" & Archivio(remota, "SELECT ID FROM Anagrafica"))
            Assert.IsTrue(File.Exists(fotoSalvata.Replace("\", "/")), fotoSalvata)
            Dim elencoFoto As DataGridView = Casella(immagini, "DataGridView1")
            Dim clic As Action = Sub()
                                     elencoFoto.CurrentCell = elencoFoto.Item(1, 0)
                                     immagini.GetType().GetMethod("DataGridView1_CellClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(immagini, New Object() {elencoFoto, New DataGridViewCellEventArgs(1, 0)})
                                 End Sub
            clic()
            Scrivi(immagini, "TextBox3", "Occhio destro")
            Premi(immagini, "Button2")
            Assert.AreEqual("Occhio destro", Sqlite("Database.mdb", "SELECT Descrizione FROM ImmaginiCliente"))
            clic()
            Premi(immagini, "Button3")
            Assert.AreEqual("0", Sqlite("Database.mdb", "SELECT count(*) FROM ImmaginiCliente"))
            Assert.IsFalse(File.Exists(fotoSalvata.Replace("\", "/")))
            immagini.Close()
            ' DOCUMENTI E FIRMA: a signature drawn, its expiry confirmed, the document's front and
            ' back loaded from their files; saved, then chosen in the list and deleted. They stay in
            ' the Access file, under the card's client.
            Premi(scheda, "Button54")
            Dim firma As Form = Modulo("FirmaFacile")
            Attendi(Function() firma.Visible)
            Dim evento = Sub(nome As String, argomenti As EventArgs) firma.GetType().GetMethod(nome, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(firma, New Object() {firma, argomenti})
            evento("PBX_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 20, 20, 0))
            evento("PBX_MouseMove", New MouseEventArgs(MouseButtons.Left, 0, 200, 80, 0))
            evento("PBX_MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 200, 80, 0))
            CType(Casella(firma, "CheckBox3"), CheckBox).Checked = True
            For Each lato As String In {"1", "2"}
                CType(Casella(firma, "OpenFileDialog" & lato), OpenFileDialog).FileName = foto
                ConDialoghi(Sub() Premi(firma, "Button" & lato))
                Dim anteprima As PictureBox = Casella(firma, If(lato = "1", "PictureBoxDocF", "PictureBoxDocR"))
                Attendi(Function() anteprima.Image IsNot Nothing)
            Next
            Premi(firma, "Button4")
            Assert.AreEqual(Archivio(remota, "SELECT ID FROM Anagrafica") & "|1", Sqlite("Database.mdb", "SELECT IDCliente,length(Firma)>0 AND length(DocF)>0 AND length(DocR)>0 FROM FirmaFacile"))
            Dim documenti As DataGridView = Casella(firma, "DataGridView1")
            Assert.AreEqual(1, documenti.RowCount)
            documenti.CurrentCell = documenti.Item(0, 0)
            evento("DataGridView1_CellContentDoubleClick", New DataGridViewCellEventArgs(0, 0))
            Premi(firma, "Button5")
            Assert.AreEqual("0", Sqlite("Database.mdb", "SELECT count(*) FROM FirmaFacile"))
            firma.Close()
            ' FATTURA opens the invoice on the card's client; the button is enabled only with the
            ' invoices module (Principale.TextBox7), so the form is opened as its handler opens it,
            ' behind that check.
            Assert.IsFalse(Casella(scheda, "Button38").Enabled)
            principale.Controls.Find("FattureINS", True).Single().Text = "SchedaCliente"
            Dim fattura As Form = Apri(z & "InsFattura")
            Assert.AreEqual("Rossi Maria " & Archivio(remota, "SELECT ID FROM Anagrafica"), Casella(fattura, "TextBox19").Text & " " & Casella(fattura, "TextBox21").Text & " " & Casella(fattura, "TextBox6").Text)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    <Test>
    Public Sub SchedaClienteStampaVisitaSchedaConformitaPrivacyELettera()
        SchedaStampe(False)
    End Sub

    <Test>
    Public Sub SchedaClienteSuMySqlStampaVisitaSchedaConformitaPrivacyELettera()
        SchedaStampe(True)
    End Sub

    ' The client card's prints, and the client's payments and work in progress.
    Private Shared Sub SchedaStampe(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim pdf As String()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then PassaAMySql(principale)
            Archivio(remota, "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Sole','Via Roma','1','50100','Firenze','Italia','01234567890','','','')")
            Archivio(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita,DomCitta,Tel2) VALUES ('','Rossi','Maria','1970-05-01 00:00:00','Firenze','055123')")
            ' Resident in Prato, living in Florence: the card prints each address with its own
            ' province and postal code.
            Archivio(remota, "UPDATE Anagrafica SET ResCitta='Prato',ResProvincia='PO',ResCap='59100',DomProvincia='FI',DomCap='50100'")
            Dim scheda As Form = ApriScheda(principale, remota)
            Premi(scheda, "Button11")
            Premi(scheda, "Button3")
            ' Each print as the card opens it: the visit, the card, the 93/42 conformity of the
            ' glasses and of the contact lenses, a letter, the privacy consent (answered Yes), the
            ' contact lens card.
            pdf = StampaInPDF(Sub()
                            For Each voce As String() In {New String() {"Button21", "Stampavisite"}, New String() {"Button22", z & "StampaSchedaCliente"},
                                                          New String() {"Button23", z & "StampaConformita"}, New String() {"Button52", "StampaconformitaLAC"}}
                                Premi(scheda, voce(0))
                                Premi(Modulo(voce(1)), "Button1")
                                Modulo(voce(1)).Close()
                            Next
                            Premi(scheda, "Button36")
                            Dim lettera As Form = Modulo(z & "Lettere")
                            Scrivi(lettera, "TextBox3", "Gentile cliente, le sue lenti sono pronte.")
                            Premi(lettera, "Button1")
                            Premi(scheda, "Button25")
                            Premi(scheda, "Button45")
                        End Sub, 7)
            ' Payments, and work and orders, of the client.
            Premi(scheda, "Button27")
            Assert.IsTrue(Modulo(z & "SituazionePagamenti").Visible)
            Premi(scheda, "Button26")
            Assert.AreEqual("Rossi", Casella(Modulo(z & "LavorazioniOrdinazioni"), "TextBox1").Text)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("1", Archivio(remota, "SELECT count(*) FROM Privacy"))
        Dim carta As String = pdf.Select(AddressOf TestoPdf).Single(Function(t) t.Contains("DOMICILIATO IN"))
        StringAssert.Contains("Prato (PO) CAP 59100", carta)
        StringAssert.Contains("Firenze (FI) CAP 50100", carta)
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    <Test>
    Public Sub SchedaClienteScriveUnaMailAlCliente()
        Dim posta As String = Path.Combine(Application.StartupPath, "PostaClienti")
        If Directory.Exists(posta) Then Directory.Delete(posta, True)
        Dim smtp As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Application.StartupPath, "Smtp.exe") & """ 25 """ & posta & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        smtp.StandardOutput.ReadLine() ' listening
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO DatiMail (ID,Mail,Mittente) VALUES (0,'negozio@ottica.example','Ottica Sole')")
            Sqlite("Database.mdb", "INSERT INTO SMTP (ID,SMTP) VALUES (0,'127.0.0.1')")
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita,Mail1) VALUES ('','Rossi','Maria','1970-05-01 00:00:00','maria@example.org')")
            Dim scheda As Form = ApriScheda(principale, False)
            ' An e-mail to the client, through the SMTP stand-in.
            Premi(scheda, "Button19")
            Dim mail As Form = Modulo("ScriviMail")
            Assert.AreEqual("maria@example.org", Casella(mail, "TextBox4").Text)
            Scrivi(mail, "TextBox6", "Occhiali pronti", "TextBox3", "Gli occhiali sono pronti.")
            Premi(mail, "Button1")
        Finally
            Esci(principale)
            smtp.Kill()
        End Try
        Dim testo As String = File.ReadAllText(Directory.GetFiles(posta, "*.eml").Single())
        StringAssert.Contains("To: maria@example.org", testo)
        StringAssert.Contains("Subject: Occhiali pronti", testo)
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    <Test>
    Public Sub SituazioneBusteNuovaModificaStampaEdElimina()
        Buste(False)
    End Sub

    <Test>
    Public Sub SituazioneBusteSuMySqlNuovaModificaStampaEdElimina()
        Buste(True)
    End Sub

    ' Job envelopes: one made from the card of a client (BUSTA LAVORO), then Anagrafiche > Situazione
    ' Buste: found by the client, modified, printed, deleted.
    Private Shared Sub Buste(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then
                PassaAMySql(principale)
                ' The station's owner, as the copy of the register to the server (ImportDB) leaves it there.
                MariaDB("INSERT INTO Utente2 (ID,Nome) VALUES (1,'Mario')")
            End If
            Archivio(remota, "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Sole','Via Roma','1','50100','Firenze','Italia','01234567890','','','')")
            Archivio(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00'),('','Bianchi','Luca','1980-01-01 00:00:00')")
            ' A new envelope, from the card of the client: prices above the deposit, compiled today.
            Dim scheda As Form = ApriScheda(principale, remota)
            Dim cliente As String = Casella(scheda, "TextBox1").Text & " " & Casella(scheda, "TextBox2").Text
            Premi(scheda, "Button37")
            Dim buste As Form = Modulo(z & "Stampabusta")
            Attendi(Function() buste.Visible)
            Assert.AreEqual(cliente, CType(Casella(buste, "ComboBox1"), ComboBox).Text)
            Scrivi(buste, "TextBox6", "120,00", "TextBox7", "80,00", "TextBox11", "50,00")
            CType(Casella(buste, "CheckBox7"), CheckBox).Checked = True
            Premi(buste, "Button4")
            buste.Close()
            scheda.Close()
            Assert.AreEqual("1", Archivio(remota, "SELECT count(*) FROM Table08,Scadenzario WHERE CODICE='buste' AND CampoD1=120 AND CampoD2=80 AND CampoV1=50 AND CampoA7='Si' AND Buste=Table08.ID AND Campo2='Acconto' AND Cliente=CampoA1"))
            ' Anagrafiche > Situazione Buste: the envelopes of the client chosen; the one chosen in the list,
            ' its deposit raised to the total, modified and its reminder done; printed; deleted.
            Programma.Premi(principale, "SituazioneBusteToolStripMenuItem")
            buste = Modulo(z & "Stampabusta")
            Attendi(Function() buste.Visible)
            Dim clienti As ComboBox = Casella(buste, "ComboBox1")
            Assert.AreEqual({"Bianchi Luca", "Rossi Maria"}, clienti.Items.Cast(Of String).ToArray())
            Dim griglia As DataGridView = Casella(buste, "DataGridView1")
            clienti.SelectedIndex = 1 - clienti.Items.IndexOf(cliente)
            Assert.AreEqual(0, griglia.RowCount)
            clienti.SelectedIndex = clienti.Items.IndexOf(cliente)
            Assert.AreEqual(1, griglia.RowCount)
            Assert.AreEqual(cliente, griglia.Item(5, 0).Value)
            Clicca(buste, griglia, 0)
            Assert.AreEqual("120", Casella(buste, "TextBox6").Text)
            Scrivi(buste, "TextBox11", "200,00")
            Premi(buste, "Button3")
            Assert.AreEqual("1", Archivio(remota, "SELECT count(*) FROM Table08,Scadenzario WHERE Buste=Table08.ID AND CampoV1=200 AND Fatto='S'"))
            StampaInPDF(Sub() Premi(buste, "Button1"))
            Clicca(buste, griglia, 0)
            RispondiSi("Eliminare definitivamente la busta", Sub() Premi(buste, "Button5"))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("0", Archivio(remota, "SELECT count(*) FROM Table08"))
        Assert.AreEqual("Busta Salvata.|Busta Modificata.", String.Join("|", messaggi.Where(Function(m) m.StartsWith("Busta"))))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    <Test>
    Public Sub RubricaTelefonicaCercaEApreLaSchedaDelTrovato()
        Rubrica(False)
    End Sub

    <Test>
    Public Sub RubricaTelefonicaSuMySqlCercaEApreLaSchedaDelTrovato()
        Rubrica(True)
    End Sub

    ' Anagrafiche > Rubrica Telefonica: a client found by surname, and the card opened on it.
    Private Shared Sub Rubrica(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then PassaAMySql(principale)
            Archivio(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita,Tel1) VALUES ('','Rossi','Maria','1970-05-01 00:00:00','055123'),('','Bianchi','Luca','1980-01-01 00:00:00','06123')")
            Programma.Premi(principale, "RubricaTelefonicaToolStripMenuItem")
            Dim rubrica As Form = Modulo(z & "RubricaTelefonica")
            Attendi(Function() rubrica.Visible)
            CType(Casella(rubrica, "CheckBox1"), CheckBox).Checked = True ' CLIENTI
            CType(Casella(rubrica, "RadioButton2"), RadioButton).Checked = True ' Cognome
            Scrivi(rubrica, "TextBox1", "Bian")
            Premi(rubrica, "Button1")
            Dim griglia As DataGridView = Casella(rubrica, "DataGridView4")
            Assert.AreEqual("CLIENTE Bianchi Luca 06123", String.Join(" ", {1, 3, 4, 5}.Select(Function(c) griglia.Item(c, 0).Value)))
            Assert.AreEqual(1, griglia.RowCount)
            ' A double click on the row found opens its client's card.
            griglia.CurrentCell = griglia.Item(2, 0)
            rubrica.GetType().GetMethod("DataGridView4_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(rubrica, New Object() {griglia, New DataGridViewCellEventArgs(2, 0)})
            Dim scheda As Form = Modulo(z & "SchedaCliente")
            Attendi(Function() scheda.Visible)
            Assert.AreEqual("Bianchi Luca", Casella(scheda, "TextBox1").Text & " " & Casella(scheda, "TextBox2").Text)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    <Test>
    Public Sub AnagraficaClientiStampaLeEtichetteEdEsportaIContatti()
        Dim cartella As String = Path.Combine(Application.StartupPath, "Contatti")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Directory.CreateDirectory(cartella)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim pdf As String()
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita,DomCitta,DomVia,DomN,DomCap,DomProvincia,Tel2,Cell1) VALUES " &
                   "('','Rossi','Maria','1970-05-01 00:00:00','Firenze','Via Roma','3','50100','FI','055123','333123'),('Ottica Sole','','','1990-01-01 00:00:00','Prato','Via Po','1','59100','PO','','')")
            Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo("AnagraficaClienti")
            Attendi(Function() registro.Visible)
            Assert.AreEqual(2, CType(Casella(registro, "DataGridView1"), DataGridView).RowCount)
            pdf = StampaInPDF(Sub() Premi(registro, "Button21"))
            CType(Casella(registro, "FolderBrowserDialog2"), FolderBrowserDialog).SelectedPath = cartella
            ConDialoghi(Sub() Premi(registro, "Button22"))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(pdf(0)), 0, 4))
        Dim contatti As String = Directory.GetFiles(cartella, "Rubrica_*.xls").Single()
        Assert.AreEqual({"Nome" & vbTab & "Cognome" & vbTab & "Cellulare" & vbTab & "Sesso" & vbTab & "Indirizzo" & vbTab & "Citta" & vbTab & "Provincia" & vbTab & "DataNascita" & vbTab & "Telefono" & vbTab & "Email" & vbTab & "Note" & vbTab & "SMSCompleanno",
                         vbTab & vbTab & vbTab & vbTab & "Via Po" & vbTab & "Prato" & vbTab & "PO" & vbTab & vbTab & vbTab & vbTab & "Via Po, 1" & vbTab,
                         "Maria" & vbTab & "Rossi" & vbTab & "333123" & vbTab & vbTab & "Via Roma" & vbTab & "Firenze" & vbTab & "FI" & vbTab & vbTab & "055123" & vbTab & vbTab & "Via Roma, 3" & vbTab},
                        File.ReadAllLines(contatti).Take(3).ToArray())
    End Sub

    ' The card of the first client of the register, opened as the user opens it: Anagrafiche >
    ' Anagrafica Clienti (the z register lists on CERCA), VISUALIZZA LA SCHEDA.
    Friend Shared Function ApriScheda(ByVal principale As Form, ByVal remota As Boolean) As Form
        Dim z As String = If(remota, "z", "")
        Programma.Premi(principale, "ClientiToolStripMenuItem1")
        Dim registro As Form = Modulo(z & "AnagraficaClienti")
        Attendi(Function() registro.Visible)
        If remota Then Premi(registro, "Button4")
        Premi(registro, "Button5")
        Dim scheda As Form = Modulo(z & "SchedaCliente")
        Attendi(Function() scheda.Visible)
        Return scheda
    End Function

    ' The register's clients whose surname begins with testo, as CERCA lists them.
    Private Shared Function Cerca(ByVal registro As Form, ByVal testo As String) As DataGridView
        CType(Casella(registro, "RadioButton2"), RadioButton).Checked = True ' Cognome
        Scrivi(registro, "TextBox1", testo)
        Premi(registro, "Button4")
        Return Casella(registro, "DataGridView1")
    End Function

    ' sql run on the storage of the job, Database.mdb or MariaDB (remota): a precondition written, or
    ' a result read back.
    Private Shared Function Archivio(ByVal remota As Boolean, ByVal sql As String) As String
        Return If(remota, MariaDB(sql), Sqlite("Database.mdb", sql))
    End Function

    ' The PDFs that a print started by azione gives on the cups-pdf printer (stubs/print/setup).
    Friend Shared Function StampaInPDF(ByVal azione As Action, Optional ByVal quanti As Integer = 1) As String()
        Dim cartella As String = Path.Combine(Application.StartupPath, "Stampe")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        EseguiStub("print", "setup", """" & cartella & """")
        ConDialoghi(azione)
        Dim pdf As String() = {}
        For i As Integer = 1 To 300
            pdf = Directory.GetFiles(cartella, "*.pdf")
            If pdf.Length >= quanti Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Threading.Thread.Sleep(500)
        Assert.GreaterOrEqual(pdf.Length, quanti, "PDF in " & cartella)
        Return pdf
    End Function

    ' azione run with its dialogs answered as a user answers them: a print preview printed and
    ' closed with the preview's own buttons, a folder or file dialog confirmed (OK, Open) on what
    ' the test set in it.
    Private Shared Sub ConDialoghi(ByVal azione As Action)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If Not f.Visible Then Continue For
                                       If f.GetType().Name = "PrintPreviewDialog" Then
                                           Dim pulsanti As ToolStripItemCollection = f.Controls.OfType(Of ToolStrip)().Single().Items
                                           pulsanti("Stampa").PerformClick()
                                           pulsanti("Chiudi").PerformClick()
                                       ElseIf f.GetType().Name = "DialogForm" Then
                                           RispondiDialogo(f)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            azione()
        Finally
            timer.Stop()
        End Try
    End Sub

    ' azione run with the Yes/No message box whose text begins with testo answered Yes, as a user
    ' answers it: the shared answerer (Programma) takes only a text that ends in "?" for a
    ' question, so it waits meanwhile.
    Private Shared Sub RispondiSi(ByVal testo As String, ByVal azione As Action)
        Dim condiviso As Timer = GetType(Programma).GetField("Risponditore", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       Dim campo As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                       If f.Visible AndAlso campo IsNot Nothing Then f.DialogResult = If(CStr(campo.GetValue(f)).StartsWith(testo), DialogResult.Yes, DialogResult.OK)
                                   Next
                               End Sub
        condiviso.Stop()
        timer.Start()
        Try
            azione()
        Finally
            timer.Stop()
            condiviso.Start()
        End Try
    End Sub

    ' The rows of sql on the MariaDB of the tests, as Sqlite gives them: values joined by |, rows by lines.
    Private Shared Function MariaDB(ByVal sql As String) As String
        Using cn As New MySql.Data.MySqlClient.MySqlConnection("Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;")
            cn.Open()
            Dim righe As New List(Of String)
            Using lettore As MySql.Data.MySqlClient.MySqlDataReader = New MySql.Data.MySqlClient.MySqlCommand(sql, cn).ExecuteReader()
                While lettore.Read()
                    righe.Add(String.Join("|", Enumerable.Range(0, lettore.FieldCount).Select(Function(i) lettore(i).ToString)))
                End While
            End Using
            Return String.Join(vbLf, righe)
        End Using
    End Function

    ' A row of the form's DataGridView1 clicked with the left button (its MouseClick handler).
    Friend Shared Sub Clicca(ByVal form As Form, ByVal griglia As DataGridView, ByVal riga As Integer)
        griglia.CurrentCell = griglia.Item(1, riga)
        form.GetType().GetMethod("DataGridView1_MouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(form, New Object() {griglia, New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)})
    End Sub

    ' Boxes of the form filled as a user types them: name, text, name, text...
    Private Shared Sub Scrivi(ByVal form As Form, ByVal ParamArray valori() As String)
        For i As Integer = 0 To valori.Length - 1 Step 2
            Casella(form, valori(i)).Text = valori(i + 1)
        Next
    End Sub

    ' A button of the form pressed, as its user presses it.
    Private Shared Sub Premi(ByVal form As Form, ByVal pulsante As String)
        Dim b As Object = Casella(form, pulsante)
        If TypeOf b Is ToolStripMenuItem Then
            Programma.Premi(form, pulsante)
        Else
            CType(b, Button).PerformClick()
        End If
    End Sub

End Class
