Imports System.IO
Imports NUnit.Framework

' The oculist's jobs (menu Oculista): the patients' register, the patient's card and its visit
' print, and the contact-lens trials and solutions, on the Access files.
<TestFixture>
Public Class Oculista

    ' The Oculista menu, shown by the program's option MenuOculista ("Entrambe": the optician's menus
    ' and the oculist's) at the next start; behind the module check, which leaves it "(Mod Agg)" in
    ' the demo. Dati Societari saved; Anagrafica Pazienti: two patients inserted (each opens its
    ' card), searched, searched plus on an exam, modified, the privacy form printed, the mobile
    ' numbers exported and a phone book imported as VCF, a card opened, a patient deleted.
    <Test>
    Public Sub MenuOculistaDatiSocietariEAnagraficaPazienti()
        Dim cartella As String = Path.Combine(Application.StartupPath, "Rubrica")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Directory.CreateDirectory(cartella)
        File.WriteAllText(Path.Combine(cartella, "Telefono.vcf"), "BEGIN:VCARD" & vbCrLf & "VERSION:2.1" & vbCrLf & "N:Verdi;Paolo;;;" & vbCrLf & "FN:Paolo Verdi" & vbCrLf & "TEL;CELL:3479876543" & vbCrLf & "END:VCARD" & vbCrLf)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim pdf As String()
        Try
            Assert.IsFalse(CType(Casella(principale, "OculistaToolStripMenuItem"), ToolStripMenuItem).Visible)
            Sqlite("Database.mdb", "UPDATE TORVALIOOpzioni SET Stato1='Entrambe' WHERE Descrizione='MenuOculista'")
            principale = Riavvia(principale)
            Dim menu As ToolStripMenuItem = Casella(principale, "OculistaToolStripMenuItem")
            Assert.IsTrue(menu.Visible AndAlso menu.Enabled AndAlso CType(Casella(principale, "ClientiToolStripMenuItem"), ToolStripMenuItem).Visible)
            Assert.AreEqual("Oculista (Mod Agg)", menu.Text)
            messaggi.Clear()
            Programma.Premi(principale, "ToolStripMenuItem69") ' Dati Societari
            Dim dati As Form = Modulo("DatiFatt")
            Attendi(Function() dati.Visible)
            Scrivi(dati, "TextBox1", "Studio Oculistico", "TextBox2", "Via Roma", "TextBox3", "1", "TextBox4", "50100", "TextBox5", "Firenze", "TextBox12", "FI", "TextBox6", "Italia", "TextBox7", "01234567890", "TextBox9", "01234567890")
            Premi(dati, "Button1")
            dati.Close()
            ' Two new patients: the register gives way to InsCliente, whose SALVA opens the patient's card.
            Programma.Premi(principale, "AnagraficaToolStripMenuItem")
            Dim registro As Form = Nothing
            For Each paziente As String() In {New String() {"Rossi", "Maria", "333123"}, New String() {"Bianchi", "Luca", ""}}
                registro = Modulo("AnagraficaOculista")
                Attendi(Function() registro.Visible)
                Premi(registro, "Button1")
                Dim nuovo As Form = Modulo("InsCliente")
                Attendi(Function() nuovo.Visible)
                Scrivi(nuovo, "TextBox2", paziente(0), "TextBox3", paziente(1), "TextBox17", "Firenze", "TextBox15", paziente(2))
                Premi(nuovo, "Button1")
                Dim card As Form = Modulo("SchedaPaziente")
                Attendi(Function() card.Visible)
                Assert.AreEqual(paziente(0) & " " & paziente(1), Casella(card, "TextBox1").Text & " " & Casella(card, "TextBox2").Text)
                card.Close()
            Next
            registro = Modulo("AnagraficaOculista")
            Attendi(Function() registro.Visible)
            Dim griglia As DataGridView = Casella(registro, "DataGridView1")
            Assert.AreEqual("Bianchi|Rossi", String.Join("|", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value)))
            ' Search plus: the patients whose objective exam has the text in the right cornea.
            Sqlite("Database.mdb", "INSERT INTO OC_Esame_Obiettivo (IDCliente,IDRefrazione,Data,Cornea_OD) SELECT ID,0,'2024-03-01 00:00:00','Cheratocono' FROM Anagrafica WHERE Cognome='Bianchi'")
            CType(Casella(registro, "RadioButtonRicEO"), RadioButton).Checked = True
            CType(Casella(registro, "ComboBoxRicEO"), ComboBox).SelectedItem = "Cornea"
            CType(Casella(registro, "ComboBoxRicEO_Occhio"), ComboBox).SelectedItem = "OD"
            Scrivi(registro, "TextBox2", "cherato")
            Premi(registro, "Button10")
            Assert.AreEqual("Bianchi", String.Join("|", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value)))
            ' Search by surname, then modify the patient found.
            CType(Casella(registro, "RadioButton2"), RadioButton).Checked = True
            Scrivi(registro, "TextBox1", "Ros")
            Premi(registro, "Button4")
            Assert.AreEqual("Rossi Maria 333123", String.Join(" ", {2, 3, 6}.Select(Function(c) griglia.Item(c, 0).Value)))
            Assert.AreEqual(1, griglia.RowCount)
            Premi(registro, "Button2")
            Dim modifica As Form = Modulo("ModCliente")
            Attendi(Function() modifica.Visible)
            Scrivi(modifica, "TextBox3", "Anna")
            Premi(modifica, "Button1")
            Assert.AreEqual("Anna", griglia.Item(3, 0).Value)
            pdf = StampaPdf(Sub() Premi(registro, "Button25")) ' Stampa Modulo Privacy
            ' The mobile numbers of the list as a VCF phone book, then a phone book imported.
            Scrivi(registro, "TextBox1", "")
            Premi(registro, "Button4")
            CType(Casella(registro, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = cartella
            ConDialoghi(Sub() Premi(registro, "Button19"))
            ConDialoghi(Sub() Premi(registro, "Button20"), Path.Combine(cartella, "Telefono.vcf"))
            Assert.AreEqual(3, griglia.RowCount)
            ' A double click on a patient opens the patient's card; closing it brings the register back.
            griglia.CurrentCell = griglia.Item(2, 1)
            registro.GetType().GetMethod("DataGridView1_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(registro, New Object() {griglia, New DataGridViewCellEventArgs(2, 1)})
            Dim scheda As Form = Modulo("SchedaPaziente")
            Attendi(Function() scheda.Visible)
            Assert.AreEqual("Rossi Anna", Casella(scheda, "TextBox1").Text & " " & Casella(scheda, "TextBox2").Text)
            scheda.Close()
            registro = Modulo("AnagraficaOculista")
            Attendi(Function() registro.Visible)
            ' Delete, answered Yes.
            griglia = Casella(registro, "DataGridView1")
            griglia.CurrentCell = griglia.Item(2, 2)
            Premi(registro, "Button3")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length)
        Assert.AreEqual("Studio Oculistico", Sqlite("Database.mdb", "SELECT Nome FROM DatiFatture"))
        Assert.AreEqual("Bianchi|Luca||Firenze" & vbLf & "Rossi|Anna|333123|Firenze", Sqlite("Database.mdb", "SELECT Cognome,Nome,Cell1,DomCitta FROM Anagrafica ORDER BY Cognome"))
        Assert.AreEqual({"BEGIN:VCARD", "VERSION:2.1", "N:Rossi Anna;;;;", "FN:Rossi Anna", "TEL;CELL:333123", "END:VCARD"}, File.ReadAllLines(Path.Combine(cartella, "Rubrica.vcf")))
        Assert.AreEqual({"Dati salvati.", "Il cliente è stato inserito.", "Il cliente è stato inserito.", "I dati del cliente sono stati modificati.", "File creato.", "Importati 1 contatti dalla rubrica."},
                        messaggi.Where(Function(m) Not m.EndsWith("?")).ToArray())
        StringAssert.StartsWith("Eliminato il paziente  (Verdi Paolo)", Sqlite("Database.mdb", "SELECT Testo FROM Operazioni WHERE Testo LIKE 'Eliminato%'"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Anagrafica Pazienti's searches (the Oculista menu shown as above): the patients born on a day,
    ' those of them whose notes hold a text, none on a day with no birthday; those born in years that
    ' cross 2000, read from the tax code; every patient by code with the box left on *Mostra Tutti*,
    ' by CERCA and by the search plus on the pachymetry of the right eye.
    <Test>
    Public Sub AnagraficaPazientiCercaCompleannoNoteAnniCodiceEPachimetria()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale,DataNascita,Nota1) VALUES " &
                   "('','Rossi','Maria','RSSMRA70E41H501X','1970-05-01 00:00:00','allergia'),('','Bianchi','Luca','BNCLCU80E01H501Y','1980-05-01 00:00:00','')," &
                   "('','Verdi','Paolo','VRDPLA75A05H501Z','1975-01-05 00:00:00',''),('','Neri','Anna','NRENNA03A41H501W','2003-01-01 00:00:00','')")
            Sqlite("Database.mdb", "UPDATE TORVALIOOpzioni SET Stato1='Entrambe' WHERE Descrizione='MenuOculista'")
            principale = Riavvia(principale)
            Sqlite("Database.mdb", "INSERT INTO OC_Pachimetria (IDCliente,Data,Valore_OD,Valore_OS) SELECT ID,'2024-03-01 00:00:00','540','530' FROM Anagrafica WHERE Cognome='Rossi'")
            Programma.Premi(principale, "AnagraficaToolStripMenuItem")
            Dim registro As Form = Modulo("AnagraficaOculista")
            Attendi(Function() registro.Visible)
            Dim griglia As DataGridView = Casella(registro, "DataGridView1")
            Dim trovati As Func(Of String) = Function() String.Join(",", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value))
            CType(Casella(registro, "RadioButton2"), RadioButton).Checked = True ' Cognome
            Scrivi(registro, "TextBox1", "")
            Dim giorno As DateTimePicker = Casella(registro, "DateTimePicker1")
            giorno.Value = New Date(2026, 5, 1)
            Premi(registro, "Button7")
            Assert.AreEqual("Bianchi,Rossi", trovati(), "born on the day")
            CType(Casella(registro, "RadioButton10"), RadioButton).Checked = True ' Note Generiche
            Scrivi(registro, "TextBox1", "allerg")
            Premi(registro, "Button7")
            Assert.AreEqual("Rossi", trovati(), "born on the day, by notes")
            giorno.Value = New Date(2026, 2, 2)
            Premi(registro, "Button7")
            Assert.AreEqual("Nessun elemento trovato", Casella(registro, "Label3").Text)
            CType(Casella(registro, "NumericUpDown1"), NumericUpDown).Value = 1978
            CType(Casella(registro, "NumericUpDown2"), NumericUpDown).Value = 2005
            Premi(registro, "Button18")
            Assert.AreEqual("Bianchi,Neri", trovati(), "born from 1978 to 2005")
            CType(Casella(registro, "RadioButton20"), RadioButton).Checked = True ' Codice
            Scrivi(registro, "TextBox1", "*Mostra Tutti*")
            Premi(registro, "Button4")
            Assert.AreEqual("Bianchi,Neri,Rossi,Verdi", trovati(), "all by code")
            CType(Casella(registro, "RadioButtonRicAE"), RadioButton).Checked = True ' Altri Esami
            CType(Casella(registro, "ComboBoxRicAE"), ComboBox).SelectedItem = "Pachimetria"
            CType(Casella(registro, "ComboBoxRicAE_Occhio"), ComboBox).SelectedItem = "OD"
            Scrivi(registro, "TextBox2", "540")
            Premi(registro, "Button10")
            Assert.AreEqual("Rossi", trovati(), "all by code, plus the pachymetry")
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The patient's card, opened from Anagrafica Pazienti (the Oculista menu shown as above): the
    ' patient saved, two refractions saved and the second deleted with its prescription, a drug put in the formulary (Prontuario.mdb) and
    ' prescribed with its dosage, the visit printed (StampaVisiteOculista).
    <Test>
    Public Sub SchedaPazienteRefrazioniFarmacoEStampaVisita()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim pdf As String()
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            Dim scheda As Form = ApriScheda(principale)
            messaggi.Clear()
            Scrivi(scheda, "TextBox3", "Firenze", "TextBox6", "333123")
            Premi(scheda, "Button2")
            ' Two refractions, each a new screen (Nuova) saved (Salva Nuova).
            For Each sfera As String In {"-1.25", "-1.50"}
                Premi(scheda, "Button3")
                Scrivi(scheda, "TextBoxRef_Sfera_CorrettoPL_OD", sfera)
                Premi(scheda, "Button4")
            Next
            ' The refraction shown (the second) deleted, then the newest prescription (the one saved with it).
            Premi(scheda, "Button35")
            CType(Casella(scheda, "ComboBoxConclusioni"), ComboBox).SelectedIndex = 0
            Premi(scheda, "Button70")
            ' A drug put in the formulary, chosen and prescribed: 2 drops 3 times a day for 7 days.
            Scrivi(scheda, "TextBoxProntuario", "Collirio Alfa")
            Premi(scheda, "Button100")
            Dim prontuario As ComboBox = Casella(scheda, "ComboBoxProntuario")
            prontuario.SelectedItem = "Collirio Alfa"
            CType(Casella(scheda, "CheckBoxOcchioPrescrizione"), CheckBox).Checked = True
            CType(Casella(scheda, "NumericUpDownGocce"), NumericUpDown).Value = 2
            CType(Casella(scheda, "NumericUpDownVolte"), NumericUpDown).Value = 3
            CType(Casella(scheda, "NumericUpDownGiorni"), NumericUpDown).Value = 7
            Premi(scheda, "Button91")
            Premi(scheda, "Button73")
            Premi(scheda, "Button101")
            Dim stampa As Form = Modulo("StampaVisiteOculista")
            Attendi(Function() stampa.Visible)
            CType(Casella(stampa, "CheckBox1"), CheckBox).Checked = True
            pdf = StampaPdf(Sub() Premi(stampa, "Button1"))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length)
        Assert.AreEqual("Rossi|Maria|Firenze|333123", Sqlite("Database.mdb", "SELECT Cognome,Nome,DomCitta,Cell1 FROM Anagrafica"))
        Assert.AreEqual("-1.25", Sqlite("Database.mdb", "SELECT Ref_Sfera_L_OD FROM OC_Refrazione"))
        Assert.AreEqual("1|1" & vbLf & "3|0", Sqlite("Database.mdb", "SELECT ID,IDRefrazione FROM OC_Prescrizione ORDER BY ID"))
        Assert.AreEqual("Collirio Alfa", Sqlite("Prontuario.mdb", "SELECT Farmaco FROM Farmaci"))
        StringAssert.Contains("R: Collirio Alfa" & vbCrLf & "S: 2 gocce 3 volte al dì per 7 giorni.", Sqlite("Database.mdb", "SELECT Prescrizione_farmaci FROM OC_Prescrizione WHERE IDRefrazione=0"))
        Assert.AreEqual({"I dati del Paziente sono stati modificati.", "Scheda Refrazione pronta.", "Refrazione Salvata.", "Scheda Refrazione pronta.", "Refrazione Salvata.", "Refrazione Eliminata.", "Prescrizione Eliminata.", "Farmaco inserito.", "Prescrizione Salvata."},
                        messaggi.Where(Function(m) Not m.Contains("?")).ToArray())
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The card's attachments: a picture chosen from a file, stored in the database with its
    ' description, shown again from the list and saved to a file in a folder chosen.
    <Test>
    Public Sub SchedaPazienteAllegatoInseritoMostratoESalvato()
        Dim cartella As String = Path.Combine(Application.StartupPath, "Allegati")
        If Directory.Exists(cartella) Then Directory.Delete(cartella, True)
        Directory.CreateDirectory(cartella)
        Dim immagine As String = Path.Combine(cartella, "fondo.png")
        Using b As New Drawing.Bitmap(40, 30)
            b.SetPixel(1, 1, Drawing.Color.Red)
            b.Save(immagine, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            Dim scheda As Form = ApriScheda(principale)
            messaggi.Clear()
            ConDialoghi(Sub() Premi(scheda, "Button74"), immagine)
            Attendi(Function() CType(Casella(scheda, "PictureBoxINSAllegato"), PictureBox).Image IsNot Nothing)
            Scrivi(scheda, "TextBoxINSDescrizioneAllegato", "Fondo oculare")
            Premi(scheda, "Button75")
            Dim griglia As DataGridView = Casella(scheda, "DataGridViewAllegati")
            griglia.CurrentCell = griglia.Item(1, 0)
            scheda.GetType().GetMethod("DataGridViewAllegati_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(scheda, New Object() {griglia, New DataGridViewCellEventArgs(1, 0)})
            Assert.AreEqual("Fondo oculare", Casella(scheda, "TextBoxAllegato").Text)
            CType(Casella(scheda, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = cartella
            ConDialoghi(Sub() Premi(scheda, "Button120"))
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Fondo oculare|" & New FileInfo(immagine).Length, Sqlite("Database.mdb", "SELECT Descrizione,length(Allegato) FROM OC_Allegati WHERE IDCliente=(SELECT ID FROM Anagrafica)"))
        Using salvata As New Drawing.Bitmap(Path.Combine(cartella, "Fondo oculare.jpg"))
            Assert.AreEqual(40, salvata.Width)
        End Using
        Assert.AreEqual({"Allegato inserito.", "File Fondo oculare.jpg salvato."}, messaggi.Where(Function(m) Not m.Contains("?")).ToArray())
    End Sub

    ' The card's pathologies: a new one saved with the right cornea among its fields, the text of
    ' that field saved, then the pathology applied on the objective exam fills the right cornea
    ' only (Applica).
    <Test>
    Public Sub SchedaPazientePatologiaSalvataEApplicataAllEsameObiettivo()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            Dim scheda As Form = ApriScheda(principale)
            messaggi.Clear()
            Premi(scheda, "Button84")
            Scrivi(scheda, "TextBoxPatologiaNome", "Cheratocono")
            CType(Casella(scheda, "CheckBoxCornea_OD"), CheckBox).Checked = True
            Premi(scheda, "Button96")
            ' The pathology loaded from the list by a double click, the right cornea's text saved.
            Dim griglia As DataGridView = Casella(scheda, "DataGridViewPatologie")
            griglia.CurrentCell = griglia.Item(1, 0)
            scheda.GetType().GetMethod("DataGridViewPatologie_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(scheda, New Object() {griglia, New DataGridViewCellEventArgs(1, 0)})
            CType(Casella(scheda, "ComboBoxCampoPatologia"), ComboBox).SelectedItem = "Cornea_OD"
            Scrivi(scheda, "TextBoxPatologie", "Cono corneale iniziale")
            Premi(scheda, "Button92")
            Scrivi(scheda, "TextBoxCornea_OS", "Trasparente")
            CType(Casella(scheda, "ComboBoxPatologiaEO"), ComboBox).SelectedItem = "Cheratocono"
            Premi(scheda, "Button103")
            Assert.AreEqual("Cono corneale iniziale|Trasparente|", Casella(scheda, "TextBoxCornea_OD").Text & "|" & Casella(scheda, "TextBoxCornea_OS").Text & "|" & Casella(scheda, "TextBoxIride_OD").Text)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Cheratocono|S|Cono corneale iniziale", Sqlite("Database.mdb", "SELECT Descrizione,Campo_Cornea_OD_CK,Testo_Cornea_OD FROM OC_Patologie"))
    End Sub

    ' The Oculista menu shown at the next start (option MenuOculista "Entrambe"), Anagrafica
    ' Pazienti opened from it and the first patient's card opened by a double click.
    Private Shared Function ApriScheda(ByRef principale As Form) As Form
        Sqlite("Database.mdb", "UPDATE TORVALIOOpzioni SET Stato1='Entrambe' WHERE Descrizione='MenuOculista'")
        principale = Riavvia(principale)
        Programma.Premi(principale, "AnagraficaToolStripMenuItem")
        Dim registro As Form = Modulo("AnagraficaOculista")
        Attendi(Function() registro.Visible)
        Dim griglia As DataGridView = Casella(registro, "DataGridView1")
        griglia.CurrentCell = griglia.Item(2, 0)
        registro.GetType().GetMethod("DataGridView1_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(registro, New Object() {griglia, New DataGridViewCellEventArgs(2, 0)})
        Dim scheda As Form = Modulo("SchedaPaziente")
        Attendi(Function() scheda.Visible)
        Return scheda
    End Function

    ' The program closed and started again as its user does (the one active user is logged in by
    ' itself), its message boxes answered as Accedi answers them: a question Yes.
    Private Shared Function Riavvia(ByVal principale As Form) As Form
        Chiudi(principale)
        AzzeraModulo("Principale")
        RispondiMessaggi(New List(Of String), DialogResult.Yes).Stop()
        Return Avvia()
    End Function

    ' azione run while a timer confirms (OK) the dialogs it opens: a folder dialog on the folder
    ' set beforehand, the file dialog on the file given, typed in, an input box on its proposal.
    Private Shared Sub ConDialoghi(ByVal azione As Action, Optional ByVal file As String = Nothing)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If Not f.Visible OrElse Not f.Modal OrElse f.GetType().Name = "MessageBoxForm" Then Continue For
                                       Dim apri As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open")
                                       If f.GetType().Name = "DialogForm" Then
                                           RispondiDialogo(f, If(apri Is Nothing, Nothing, file))
                                       Else
                                           f.DialogResult = DialogResult.OK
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

    ' The client card's Prove LAC and Liquidi LAC (SchedaCliente, Anagrafiche > Anagrafica Clienti):
    ' two of the six trials saved on page 1, the first deleted, the page printed; a solution saved.
    <Test>
    Public Sub ProveLACSalvaEliminaEStampaLiquidiLACSalva()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim pdf As String()
        Try
            Sqlite("Database.mdb", "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Sole','Via Roma','1','50100','Firenze','Italia','01234567890','','','')")
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            Programma.Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo("AnagraficaClienti")
            Attendi(Function() registro.Visible)
            Premi(registro, "Button5")
            Dim scheda As Form = Modulo("SchedaCliente")
            Attendi(Function() scheda.Visible)
            Premi(scheda, "Button46")
            Dim prove As Form = Modulo("ProveLAC")
            Attendi(Function() prove.Visible)
            Scrivi(prove, "TextBox72", "Lentix", "TextBox69", "-1,25", "TextBox73", "Prima prova")
            Premi(prove, "Button32")
            Scrivi(prove, "TextBox45", "Acuvue", "TextBox47", "-1,50", "TextBox65", "Acuvue", "TextBox78", "Quarta prova")
            Premi(prove, "Button8")
            Assert.AreEqual("1|1|Lentix|-1,25|Prima prova" & vbLf & "4|1|Acuvue|-1,50|Quarta prova",
                            Sqlite("Database.mdb", "SELECT 1,Pagina,ProduttoreD,SperaD,NoteN FROM ProvaLAC1 UNION ALL SELECT 4,Pagina,ProduttoreD,SperaD,NoteN FROM ProvaLAC4"))
            Assert.AreEqual("Prove LAC 2", Casella(scheda, "Button46").Text)
            pdf = StampaPdf(Sub() Premi(prove, "Button24"))
            ' Delete the first trial, the blank left in its place (the question answered Yes).
            Premi(prove, "Button11")
            Assert.AreEqual("0|1", Sqlite("Database.mdb", "SELECT (SELECT count(*) FROM ProvaLAC1),(SELECT count(*) FROM ProvaLAC4)"))
            Premi(scheda, "Button47")
            Dim liquidi As Form = Modulo("LiquidiLAC")
            Attendi(Function() liquidi.Visible)
            Scrivi(liquidi, "TextBox2", "Perossido", "TextBox3", "Flacone", "TextBox4", "Ogni sera")
            Premi(liquidi, "Button32")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length)
        Assert.AreEqual("Liquido|Perossido|Flacone|Ogni sera", Sqlite("Database.mdb", "SELECT CODICE,CampoA2,CampoA3,Note1 FROM Table09 WHERE CampoA1=(SELECT ID FROM Anagrafica)"))
        Assert.AreEqual({"Prova 1 LAC Salvata!", "Prova 4 LAC Salvata!", "Prova Eliminata!", "Dati Liquido salvati!"}, messaggi.Where(Function(m) Not m.EndsWith("?")).ToArray())
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Boxes of the form filled as a user types them: name, text, name, text...
    Private Shared Sub Scrivi(ByVal form As Form, ByVal ParamArray valori() As String)
        For i As Integer = 0 To valori.Length - 1 Step 2
            Casella(form, valori(i)).Text = valori(i + 1)
        Next
    End Sub

    ' A button of the form pressed, as its user presses it: the tab pages that hold it chosen first.
    Private Shared Sub Premi(ByVal form As Form, ByVal pulsante As String)
        Dim pulsanteForm As Button = Casella(form, pulsante)
        Dim c As Control = pulsanteForm
        Do While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = c
            c = c.Parent
        Loop
        pulsanteForm.PerformClick()
    End Sub

End Class
