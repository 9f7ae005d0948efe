Imports MySql.Data.MySqlClient
Imports NUnit.Framework

' The registers of suppliers, employees and representatives, the calendar, the agenda and the
' shops' network, each opened from its menu item with the program started and logged in, on the
' Access files and, for the z forms, on MariaDB after the switch made through ServerRemoto.
<TestFixture>
Public Class Fornitori

    ' Anagrafiche > Anagrafica Fornitori: a new supplier (InsFornitore), listed with its phone,
    ' modified (ModFornitore), its card (SchedaFornitore) saved with a contact and a representative,
    ' its web site (SitiWeb), then deleted.
    <Test>
    Public Sub AnagraficaFornitoriInserisceModificaSchedaEdElimina()
        Fornitori(False)
    End Sub

    <Test>
    Public Sub zAnagraficaFornitoriSuMariaDB()
        Fornitori(True)
    End Sub

    Private Sub Fornitori(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim z As String = If(remoto, "z", "")
        Try
            If remoto Then PassaAMySql(principale) : messaggi.Clear()
            Premi(principale, "AnagraficaFornitoriToolStripMenuItem")
            Premi(Modulo(z & "AnagraficaFornitori"), "Button1")
            Dim scheda As Form = Modulo(z & "InsFornitore")
            ' With neither its name nor its toll-free number, nothing is saved.
            Scrivi(scheda, "TextBox13", "06 1234567")
            Premi(scheda, "Button1")
            Assert.AreEqual("Inserire almeno il campo Ragione Sociale o Num Verde.", messaggi.Last())
            Assert.AreEqual("0", Leggi(remoto, "SELECT count(*) FROM Fornitori"))
            Scrivi(scheda, "TextBox1", "Lenti Srl", "TextBox13", "06 1234567", "TextBox8", "Roma", "TextBox19", "Milano", "TextBox26", "Consegna il giovedì")
            Premi(scheda, "Button1")
            Assert.AreEqual("Il fornitore è stato inserito.", messaggi.Last())
            Assert.AreEqual("Lenti Srl|06 1234567|Roma|Milano|Consegna il giovedì|Lenti Srl", Leggi(remoto, "SELECT RagioneSociale,Tel1,ResCitta,DomCitta,Nota1,NomeMerce FROM Fornitori"))

            ' The register is back, with the new supplier and its phone.
            Dim registro As Form = Modulo(z & "AnagraficaFornitori")
            Assert.IsTrue(registro.Visible)
            Dim riga As DataGridViewRow = Griglia(registro, "DataGridView1").Rows(0)
            Assert.AreEqual("Lenti Srl|06 1234567|Milano", String.Join("|", riga.Cells(1).Value, riga.Cells(5).Value, riga.Cells(8).Value))

            Premi(registro, "Button2")
            scheda = Modulo(z & "ModFornitore")
            Assert.AreEqual("06 1234567", Casella(scheda, "TextBox13").Text)
            Scrivi(scheda, "TextBox13", "06 7654321", "TextBox16", "ordini@lenti.example")
            Premi(scheda, "Button1")
            Assert.AreEqual("I dati del fornitore sono stati modificati.", messaggi.Last())
            Assert.AreEqual("06 7654321|ordini@lenti.example|Roma", Leggi(remoto, "SELECT Tel1,Mail1,ResCitta FROM Fornitori"))

            ' The card: its data saved, a contact, a representative, the web site.
            Premi(registro, "Button5")
            scheda = Modulo(z & "SchedaFornitore")
            Assert.AreEqual("06 7654321", Casella(scheda, "TextBox13").Text)
            Scrivi(scheda, "TextBox6", "http://127.0.0.1/lenti", "TextBox7", "01234567890")
            Premi(scheda, "Button2")
            Assert.AreEqual("http://127.0.0.1/lenti|01234567890|06 7654321", Leggi(remoto, "SELECT Sesso,Piva,Tel1 FROM Fornitori"))
            Premi(scheda, "Button8")
            Scrivi(scheda, "TextBox17", "Telefonata", "TextBox18", "Ordinate 10 lenti")
            Premi(scheda, "Button7")
            Assert.AreEqual("Telefonata|Ordinate 10 lenti", Leggi(remoto, "SELECT Tipologia,Nota1 FROM ContattiFornitori"))
            Assert.AreEqual(1, Griglia(scheda, "DataGridView2").RowCount)

            Premi(scheda, "Button10")
            Dim siti As Form = Modulo(z & "SitiWeb")
            Assert.AreEqual("http://127.0.0.1/lenti", Casella(siti, "TextBox1").Text)
            siti.Close()

            scheda.Close()
            registro = Modulo(z & "AnagraficaFornitori")
            Griglia(registro, "DataGridView1").CurrentCell = Griglia(registro, "DataGridView1").Rows(0).Cells(1)
            Premi(registro, "Button3")
            Assert.AreEqual("0", Leggi(remoto, "SELECT count(*) FROM Fornitori"))
            Assert.AreEqual(0, Griglia(registro, "DataGridView1").RowCount)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' A new supplier's tax code worked out by Calcola CF (CaclocaCodFisc) from surname, name, date,
    ' municipality and sex, and handed back to the supplier's form when the calculator closes.
    <Test>
    Public Sub InsFornitoreCalcolaIlCodiceFiscale()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Premi(principale, "AnagraficaFornitoriToolStripMenuItem")
            Premi(Modulo("AnagraficaFornitori"), "Button1")
            Dim scheda As Form = Modulo("InsFornitore")
            Premi(scheda, "Button2")
            Dim calcolo As Form = Modulo("CaclocaCodFisc")
            Scrivi(calcolo, "txtCognome", "Rossi", "txtNome", "Mario")
            For Each scelta As String() In {New String() {"ComboBox1", "01"}, New String() {"ComboBox2", "05"}, New String() {"ComboBox3", "70"}, New String() {"ComboBox4", "ROMA"}}
                CType(Casella(calcolo, scelta(0)), ComboBox).SelectedItem = scelta(1)
            Next
            CType(Casella(calcolo, "opzM"), RadioButton).Checked = True
            Premi(calcolo, "cmdCalcolaCF")
            Assert.AreEqual("RSSMRA70E01H501A", Casella(calcolo, "txtCF").Text)
            calcolo.Close()
            Assert.AreEqual("RSSMRA70E01H501A", Casella(scheda, "TextBox4").Text)
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Anagrafiche > Anagrafica Dipendenti: a new employee (InsDipendente), listed, modified
    ' (ModDipendente), its card (SchedaDipendente) saved, then deleted.
    <Test>
    Public Sub AnagraficaDipendentiInserisceModificaSchedaEdElimina()
        Dipendenti(False)
    End Sub

    <Test>
    Public Sub zAnagraficaDipendentiSuMariaDB()
        Dipendenti(True)
    End Sub

    Private Sub Dipendenti(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim z As String = If(remoto, "z", "")
        Try
            If remoto Then PassaAMySql(principale) : messaggi.Clear()
            Premi(principale, "AnagraficaDipendentiToolStripMenuItem")
            Premi(Modulo(z & "AnagraficaDipendenti"), "Button1")
            Dim scheda As Form = Modulo(z & "InsDipendente")
            Scrivi(scheda, "TextBox2", "Bianchi", "TextBox3", "Anna", "TextBox6", "F", "TextBox15", "333 1234567")
            CType(Casella(scheda, "DateTimePicker1"), DateTimePicker).Value = #3/15/1990#
            Premi(scheda, "Button1")
            Assert.AreEqual("Il dipendente è stato inserito.", messaggi.Last())
            Assert.AreEqual("Bianchi|Anna|F|333 1234567|1990", Leggi(remoto, "SELECT Cognome,Nome,Sesso,Cell1,strftime('%Y',DataNascita) FROM Dipendenti".Replace("strftime('%Y',DataNascita)", If(remoto, "year(DataNascita)", "strftime('%Y',DataNascita)"))))

            Dim registro As Form = Modulo(z & "AnagraficaDipendenti")
            Assert.AreEqual("Bianchi|Anna|333 1234567", String.Join("|", Griglia(registro, "DataGridView1").Rows(0).Cells.Cast(Of DataGridViewCell).Where(Function(c) {2, 3, 6}.Contains(c.ColumnIndex)).Select(Function(c) c.Value)))
            Premi(registro, "Button2")
            scheda = Modulo(z & "ModDipendente")
            Assert.AreEqual("Anna", Casella(scheda, "TextBox3").Text)
            Scrivi(scheda, "TextBox8", "Torino")
            Premi(scheda, "Button1")
            Assert.AreEqual("Torino", Leggi(remoto, "SELECT ResCitta FROM Dipendenti"))

            Premi(registro, "Button5")
            scheda = Modulo("SchedaDipendente")
            Assert.AreEqual("Bianchi|Torino", Casella(scheda, "TextBox2").Text & "|" & Casella(scheda, "TextBox8").Text)
            Scrivi(scheda, "TextBox16", "anna@ottica.example")
            Premi(scheda, "Button1")
            Assert.AreEqual("anna@ottica.example", Leggi(remoto, "SELECT Mail1 FROM Dipendenti"))

            registro = Modulo(z & "AnagraficaDipendenti")
            Premi(registro, "Button3")
            Assert.AreEqual("0", Leggi(remoto, "SELECT count(*) FROM Dipendenti"))
            Assert.AreEqual("Eliminato il dipendente  (Bianchi Anna)", Leggi(remoto, "SELECT Testo FROM Operazioni ORDER BY ID DESC LIMIT 1"))
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Anagrafiche > Anagrafica Rappresentanti: a new representative of a supplier (InsRappresentante),
    ' modified (ModRappresentante); then, on the supplier's card, a second one added, modified and
    ' deleted through the card's buttons, its list read again each time.
    <Test>
    Public Sub AnagraficaRappresentantiEDallaSchedaFornitore()
        Rappresentanti(False)
    End Sub

    <Test>
    Public Sub zAnagraficaRappresentantiSuMariaDB()
        Rappresentanti(True)
    End Sub

    Private Sub Rappresentanti(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim z As String = If(remoto, "z", "")
        Try
            If remoto Then PassaAMySql(principale) : messaggi.Clear()
            Leggi(remoto, "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('Montature Spa','','','2000-01-01')")
            Dim fornitore As String = Leggi(remoto, "SELECT ID FROM Fornitori")
            Premi(principale, "AnagraficaRappresentatiToolStripMenuItem")
            Premi(Modulo(z & "AnagraficaRappresentanti"), "Button1")
            Dim scheda As Form = Modulo(z & "InsRappresentante")
            CType(Casella(scheda, "ComboBox1"), ComboBox).SelectedIndex = 0
            Scrivi(scheda, "TextBox2", "Verdi", "TextBox3", "Luca", "TextBox15", "340 1111111")
            Premi(scheda, "Button1")
            Assert.AreEqual("Il rappresentante è stato inserito.", messaggi.Last())
            Assert.AreEqual(fornitore & "|Verdi|Luca|340 1111111", Leggi(remoto, "SELECT FornitoreID,Cognome,Nome,Cell1 FROM Rappresentanti"))
            Dim registro As Form = Modulo(z & "AnagraficaRappresentanti")
            Premi(registro, "Button2")
            scheda = Modulo(z & "ModRappresentante")
            Assert.AreEqual("Montature Spa ( )|Verdi", CType(Casella(scheda, "ComboBox1"), ComboBox).Text & "|" & Casella(scheda, "TextBox2").Text)
            Scrivi(scheda, "TextBox15", "340 2222222")
            Premi(scheda, "Button1")
            Assert.AreEqual("340 2222222", Leggi(remoto, "SELECT Cell1 FROM Rappresentanti"))
            registro.Close()

            ' The supplier's card: its representative listed, a second one added for the supplier.
            Premi(principale, "AnagraficaFornitoriToolStripMenuItem")
            Premi(Modulo(z & "AnagraficaFornitori"), "Button5")
            Dim card As Form = Modulo(z & "SchedaFornitore")
            Dim elenco As DataGridView = Griglia(card, "DataGridView1")
            Assert.AreEqual("Verdi|340 2222222", elenco.Rows(0).Cells(2).Value & "|" & elenco.Rows(0).Cells(4).Value)
            Premi(card, "Button5")
            scheda = Modulo(z & "InsRappresentante")
            Scrivi(scheda, "TextBox2", "Neri", "TextBox3", "Sara")
            Premi(scheda, "Button1")
            Assert.AreEqual(fornitore & "|Neri", Leggi(remoto, "SELECT FornitoreID,Cognome FROM Rappresentanti WHERE Nome='Sara'"))
            Assert.AreEqual(2, elenco.RowCount)
            elenco.CurrentCell = elenco.Rows(0).Cells(2)
            Premi(card, "Button1")
            scheda = Modulo(z & "ModRappresentante")
            Assert.AreEqual("Neri", Casella(scheda, "TextBox2").Text)
            Scrivi(scheda, "TextBox13", "06 5555555")
            Premi(scheda, "Button1")
            Assert.AreEqual("06 5555555", Leggi(remoto, "SELECT Tel1 FROM Rappresentanti WHERE Cognome='Neri'"))
            elenco.CurrentCell = elenco.Rows(1).Cells(2)
            Premi(card, "Button3")
            Assert.AreEqual("Neri", Leggi(remoto, "SELECT Cognome FROM Rappresentanti"))
            Assert.AreEqual(1, elenco.RowCount)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Anagrafiche > Rubrica Telefonica: a double click on a supplier or an employee found opens its
    ' card (SchedaFornitore, SchedaDipendente).
    <Test>
    Public Sub RubricaTelefonicaApreLeSchedeDiFornitoreEDipendente()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,DataNascita,Tel1) VALUES ('Lenti Srl','800 123','C12','2000-01-01 00:00:00','06 1234567')")
            Sqlite("Database.mdb", "INSERT INTO Dipendenti (RagioneSociale,Cognome,Nome,Tel1) VALUES ('','Bianchi','Anna','06 7654321')")
            Premi(principale, "RubricaTelefonicaToolStripMenuItem")
            Dim rubrica As Form = Modulo("RubricaTelefonica")
            CType(Casella(rubrica, "CheckBox2"), CheckBox).Checked = True ' FORNITORI
            CType(Casella(rubrica, "CheckBox3"), CheckBox).Checked = True ' DIPENDENTI
            Premi(rubrica, "Button1")
            Dim trovati As DataGridView = Griglia(rubrica, "DataGridView4")
            For Each scheda As String() In {({"FORNITORE", "SchedaFornitore", "TextBox13", "06 1234567"}), ({"DIPENDENTE", "SchedaDipendente", "TextBox2", "Bianchi"})}
                Dim riga As Integer = trovati.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(1).Value.Equals(scheda(0))).Index
                trovati.CurrentCell = trovati.Item(2, riga)
                rubrica.GetType().GetMethod("DataGridView4_CellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(rubrica, New Object() {trovati, New DataGridViewCellEventArgs(2, riga)})
                Dim aperta As Form = Modulo(scheda(1))
                Assert.IsTrue(aperta.Visible, scheda(1))
                Assert.AreEqual(scheda(3), Casella(aperta, scheda(2)).Text, scheda(1))
                aperta.Close()
            Next
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Anagrafiche > Calendario: the year from this month on, today marked.
    <Test>
    Public Sub CalendarioMostraLAnno()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Premi(principale, "CalendarioToolStripMenuItem")
            Dim calendario As MonthCalendar = Casella(Modulo("Calendario"), "MonthCalendar1")
            Assert.IsTrue(calendario.Visible)
            Assert.AreEqual(Date.Today, calendario.TodayDate)
            Assert.AreEqual(New Drawing.Size(4, 3), calendario.CalendarDimensions)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Scadenzario > Giornaliero (ScadenzarioG), with two clients: today's list on opening, a new
    ' appointment with no client and one with the second client, the first modified, duplicated,
    ' marked done and deleted, and the second client's card opened from its appointment.
    <Test>
    Public Sub ScadenzarioGiornalieroAppuntamenti()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Mario','1970-01-01 00:00:00'),('','Verdi','Luca','1980-01-01 00:00:00')")
            Dim verdi As String = Sqlite("Database.mdb", "SELECT ID FROM Anagrafica WHERE Cognome='Verdi'")
            Premi(principale, "GiornalieroToolStripMenuItem")
            Dim agenda As Form = Modulo("ScadenzarioG")
            Dim elenco As DataGridView = Griglia(agenda, "DataGridView2")
            Dim clienti As ComboBox = Casella(agenda, "ComboBox5")
            Assert.AreEqual({"Rossi Mario", "Verdi Luca"}, clienti.Items.Cast(Of String).ToArray())

            Casella(agenda, "ComboBox2").Text = "10:00"
            Scrivi(agenda, "TextBox1", "Mario", "TextBox8", "Negozio", "TextBox2", "Ordine", "TextBox26", "Ordinare le lenti")
            Premi(agenda, "Button1")
            Assert.AreEqual("La scadenza è stata inserita.", messaggi.Last())
            Assert.AreEqual(1, elenco.RowCount)
            Assert.AreEqual("", Casella(agenda, "TextBox26").Text)

            clienti.SelectedIndex = 1
            CType(Casella(agenda, "CheckBox4"), CheckBox).Checked = True
            Casella(agenda, "ComboBox2").Text = "11:00"
            Scrivi(agenda, "TextBox1", "Mario", "TextBox8", "Verdi Luca", "TextBox2", "Visita")
            Premi(agenda, "Button1")
            Assert.AreEqual("0|10|Ordinare le lenti" & vbLf & verdi & "|11|", Sqlite("Database.mdb", "SELECT Cliente,Orario,Nota1 FROM Scadenzario ORDER BY Orario"))
            Assert.AreEqual(2, elenco.RowCount)
            Assert.AreEqual("Verdi Luca", elenco.Rows(1).Cells(5).Value)

            Clicca(elenco, 0)
            Assert.AreEqual("Ordinare le lenti|10:00", Casella(agenda, "TextBox26").Text & "|" & Casella(agenda, "ComboBox2").Text)
            Scrivi(agenda, "TextBox26", "Ordinate 2 lenti")
            Premi(agenda, "Button2")
            Assert.AreEqual("La scadenza è stata modificata.", messaggi.Last())
            Clicca(elenco, 0)
            Premi(agenda, "Button7")
            Assert.AreEqual("Ordinate 2 lenti" & vbLf & "Ordinate 2 lenti", Sqlite("Database.mdb", "SELECT Nota1 FROM Scadenzario WHERE Orario=10"))
            Assert.AreEqual(3, elenco.RowCount)
            Clicca(elenco, 0)
            Premi(agenda, "Button6")
            Assert.AreEqual("La scadenza è stata segnata come fatta.", messaggi.Last())
            Assert.AreEqual("S", Sqlite("Database.mdb", "SELECT Fatto FROM Scadenzario WHERE ID=" & elenco.Rows(0).Cells(0).Value))
            Clicca(elenco, 1)
            Premi(agenda, "Button3")
            Assert.AreEqual("La scadenza è stata eliminata.", messaggi.Last())
            Assert.AreEqual("2", Sqlite("Database.mdb", "SELECT count(*) FROM Scadenzario"))
            Assert.AreEqual(2, elenco.RowCount)

            ' The appointment of the client: its card (the patient's, out of the optician's menu),
            ' which reads the client from the agenda by the code "5".
            Clicca(elenco, 1)
            Assert.AreEqual(verdi, Casella(agenda, "TextBox10").Text)
            Premi(agenda, "Button9")
            Assert.AreEqual("5", Casella(principale, "TextSchedaCli").Text)
            Assert.IsTrue(Modulo(If(Casella(principale, "TextBoxMenuOculista").Text = "Ottica", "SchedaCliente", "SchedaPaziente")).Visible)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The daily agenda's deadlines not done (the days before tomorrow that hold one), and its filter
    ' on a field: Tipo "Visita" leaves one day, which the list then shows.
    <Test>
    Public Sub ScadenzarioGiornalieroScadenzeNonFatteEFiltro()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo4,Fatto) VALUES ('2022-06-13 00:00:00',9,'Mario','Ordine','Negozio','N'),('2022-06-20 00:00:00',10,'Mario','Visita','Verdi Luca','N'),('2022-06-21 00:00:00',11,'Mario','Visita','Rossi','S')")
            Premi(principale, "GiornalieroToolStripMenuItem")
            Dim agenda As Form = Modulo("ScadenzarioG")
            Dim giorni As ComboBox = Casella(agenda, "ComboBox3")
            Assert.AreEqual("2", Casella(agenda, "Label12").Text)
            Dim filtro As ComboBox = Casella(agenda, "ComboBox4")
            filtro.SelectedIndex = filtro.Items.IndexOf("Tipo")
            Scrivi(agenda, "TextBox9", "Visita")
            Premi(agenda, "Button8")
            Assert.AreEqual("Disattiva|1", Casella(agenda, "Button8").Text & "|" & Casella(agenda, "Label12").Text)
            giorni.SelectedIndex = 0
            Premi(agenda, "Button11")
            Dim elenco As DataGridView = Griglia(agenda, "DataGridView2")
            Assert.AreEqual("Da: Mario A: Verdi Luca", elenco.Rows.Cast(Of DataGridViewRow).Single().Cells(4).Value)
            Assert.AreEqual(#6/20/2022#, CType(Casella(agenda, "DateTimePicker1"), DateTimePicker).Value.Date)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Scadenzario > Settimanale, Mensile, Annuale: the appointments of the week, month and year of
    ' the day chosen, the next week's, and the card of an appointment's client.
    <Test>
    Public Sub ScadenzarioSettimanaleMensileAnnuale()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim cliente As String = ScadenzePerPeriodi(False)
            Dim elenco As DataGridView = Periodo(principale, "SettimanaleToolStripMenuItem", "Scadenzario")
            Assert.AreEqual("13/06/2022 Lun", Righe(elenco))
            Premi(Modulo("Scadenzario"), "Button2")
            Assert.AreEqual("20/06/2022 Lun2", Righe(elenco))
            Premi(Modulo("Scadenzario"), "Button1")
            Clicca(elenco, 0)
            Assert.AreEqual(cliente, Casella(Modulo("Scadenzario"), "TextBox10").Text)
            Premi(Modulo("Scadenzario"), "Button4")
            Assert.AreEqual("2", Casella(principale, "TextSchedaCli").Text)
            Assert.IsTrue(Modulo(If(Casella(principale, "TextBoxMenuOculista").Text = "Ottica", "SchedaCliente", "SchedaPaziente")).Visible)

            Assert.AreEqual("13/06/2022 Lun|20/06/2022 Lun2", Righe(Periodo(principale, "MensileToolStripMenuItem", "ScadenzarioM")))
            Assert.AreEqual("13/06/2022 Lun|20/06/2022 Lun2|05/07/2022 Lug", Righe(Periodo(principale, "AnnualeToolStripMenuItem", "ScadenzarioA")))
            Assert.AreEqual("L'avvio di questa funzione potrebbe richiedere molto tempo." & vbCr & vbLf & "Procedere?", messaggi.Single())
        Finally
            Esci(principale)
        End Try
    End Sub

    ' The same week on MariaDB, from the Anagrafiche > Scadenzario item (zScadenzario).
    <Test>
    Public Sub zScadenzarioSettimanaleSuMariaDB()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            ScadenzePerPeriodi(True)
            Dim elenco As DataGridView = Periodo(principale, "ScadenzarioToolStripMenuItem", "zScadenzario")
            Assert.AreEqual("13/06/2022 Lun", Righe(elenco))
            Premi(Modulo("zScadenzario"), "Button2")
            Assert.AreEqual("20/06/2022 Lun2", Righe(elenco))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Four appointments: Monday 13 and 20 June 2022, 5 July 2022, 10 January 2023; the first for a client, whose ID is returned.
    Private Shared Function ScadenzePerPeriodi(ByVal remoto As Boolean) As String
        Leggi(remoto, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Verdi','Luca','1980-01-01')")
        Dim cliente As String = Leggi(remoto, "SELECT ID FROM Anagrafica")
        For Each riga As String In {"'2022-06-13',9,'Lun'," & cliente, "'2022-06-20',10,'Lun2',0", "'2022-07-05',11,'Lug',0", "'2023-01-10',12,'Gen',0"}
            Leggi(remoto, "INSERT INTO Scadenzario (Data,Orario,Campo2,Cliente) VALUES (" & riga & ")")
        Next
        Return cliente
    End Function

    ' A period's list opened from its menu item on Wednesday 15 June 2022, as its user chooses the day.
    Private Shared Function Periodo(ByVal principale As Form, ByVal voce As String, ByVal form As String) As DataGridView
        Premi(principale, voce)
        CType(Casella(Modulo(form), "DateTimePicker1"), DateTimePicker).Value = #6/15/2022#
        Premi(Modulo(form), "Button3")
        Return Griglia(Modulo(form), "DataGridView1")
    End Function

    ' The rows of a period's list: date and type.
    Private Shared Function Righe(ByVal elenco As DataGridView) As String
        Return String.Join("|", elenco.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & " " & r.Cells(3).Value))
    End Function

    ' Anagrafica On Line > Seleziona Rete (SelROL): the shop connects to its network; the program
    ' keeps the network and the shop, opens the network's items and makes the network's tables.
    <Test>
    Public Sub SelezionaReteCollegaIlNegozio()
        Rete(Sub(principale, messaggi)
                 Assert.AreEqual("Collegamento Avvenuto.", messaggi.Single())
                 Assert.AreEqual("1|0|Rete Ottica|segreta|Negozio Roma", Sqlite("Database.mdb", "SELECT * FROM ReteOnLine"))
                 Assert.AreEqual("1|Negozio Roma", Casella(principale, "TextBoxROL").Text & "|" & Casella(principale, "TextBoxLocal").Text)
                 For Each voce As String In {"CercaNellaReteToolStripMenuItem", "SincronizzaReteToolStripMenuItem", "InventarioCompletoToolStripMenuItem", "AnagraficaNellaReteToolStripMenuItem", "SincronizzaAnagraficaToolStripMenuItem", "CarioPerRemotoToolStripMenuItem"}
                     Assert.IsTrue(CType(Casella(principale, voce), ToolStripMenuItem).Enabled, voce)
                 Next
                 Assert.AreEqual("21", LeggiRete("SELECT count(*) FROM information_schema.tables WHERE table_schema='rol' AND table_name LIKE '%ol1'"))
             End Sub)
    End Sub

    ' Merce > Ricerca On Line: Sincronizza Rete Merce (SincronizzaROL) sends the shop's stock to the
    ' network, Inventario Completo (InventarioROL) shows it shop by shop.
    <Test>
    Public Sub SincronizzaReteMerceEInventarioCompleto()
        Rete(Sub(principale, messaggi)
                 Sqlite("Database.mdb", "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoN1,CampoN2) VALUES ('1','8001','M1','Montatura Rossa',3,1),('2','8002','M2','Lente Blu',5,1)")
                 Premi(principale, "SincronizzaReteToolStripMenuItem")
                 Premi(Modulo("SincronizzaROL"), "Button1")
                 AttendiMessaggio(messaggi, "Sincronizzazione Terminata.")
                 Assert.AreEqual("Negozio Roma|3|8001|Montatura Rossa" & vbLf & "Negozio Roma|5|8002|Lente Blu", LeggiRete("SELECT NomeLocale,Qt,CodBar,Descr FROM TAB1 ORDER BY CodBar"))

                 Premi(principale, "InventarioCompletoToolStripMenuItem")
                 Dim inventario As Form = Modulo("InventarioROL")
                 Assert.AreEqual({"Tutti", "Negozio Roma"}, CType(Casella(inventario, "ComboBox1"), ComboBox).Items.Cast(Of String).ToArray())
                 Premi(inventario, "Button1")
                 Assert.AreEqual("Negozio Roma 3 8001 Montatura Rossa|Negozio Roma 5 8002 Lente Blu", String.Join("|", Griglia(inventario, "DataGridView1").Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", r.Cells(0).Value, r.Cells(2).Value, r.Cells(3).Value, r.Cells(5).Value))))
             End Sub)
    End Sub

    ' Merce > Ricerca On Line > Cerca Merce nella Rete (CercaROL): the goods the network's shops have
    ' sent, found by description.
    <Test>
    Public Sub CercaMerceNellaRete()
        Rete(Sub(principale, messaggi)
                 LeggiRete("INSERT INTO TAB1 (Qt,CodBar,Descr,NomeLocale,Data) VALUES (4,'8001','Montatura Rossa','Negozio Milano','2022-06-15'),(3,'8001','Montatura Rossa','Negozio Roma','2022-06-15'),(5,'8002','Lente Blu','Negozio Roma','2022-06-15')")
                 Premi(principale, "CercaNellaReteToolStripMenuItem")
                 Dim cerca As Form = Modulo("CercaROL")
                 CType(Casella(cerca, "RadioButton2"), RadioButton).Checked = True
                 Scrivi(cerca, "TextBox1", "rossa")
                 Premi(cerca, "Button1")
                 Assert.AreEqual("Negozio Milano 4 15/06/2022|Negozio Roma 3 15/06/2022", String.Join("|", Griglia(cerca, "DataGridView1").Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(" ", r.Cells(0).Value, r.Cells(3).Value, r.Cells(4).Value))))
             End Sub)
    End Sub

    ' Merce > Carico per Remoto (CaricoPerRemoto): goods sent to Negozio Milano, which loads them
    ' when it connects to the network.
    <Test>
    Public Sub CaricoPerRemotoAUnAltroNegozio()
        Rete(Sub(principale, messaggi)
                 Sqlite("Database.mdb", "INSERT INTO Merce (CODBAR,CODINT,Campo1,Campo2,FornitoreNome) VALUES ('8001','M1','Montatura Rossa',45,'Lenti Srl')")
                 ' The load's module check (ControlloIntegrità "Merce") belongs to the licence; the form is opened behind it.
                 Dim carico As Form = Apri("CaricoPerRemoto")
                 Assert.AreEqual({"Negozio Milano"}, CType(Casella(carico, "ComboBox1"), ComboBox).Items.Cast(Of String).ToArray())
                 Scrivi(carico, "TextBox1", "9999")
                 Premi(carico, "Button1")
                 Assert.AreEqual("Nessuna merce con questo codice.", messaggi.Last())
                 Assert.IsFalse(CType(Casella(carico, "Button2"), Button).Enabled)
                 Scrivi(carico, "TextBox1", "8001")
                 Premi(carico, "Button1")
                 Assert.AreEqual("Montatura Rossa", Casella(carico, "TextBox2").Text)
                 CType(Casella(carico, "NumericUpDown1"), NumericUpDown).Value = 2
                 CType(Casella(carico, "ComboBox1"), ComboBox).SelectedIndex = 0
                 Premi(carico, "Button2")
                 Assert.AreEqual("Il carico è stato inviato a Negozio Milano.", messaggi.Last())
                 Assert.AreEqual("8001|Montatura Rossa|Negozio Roma|Negozio Milano|2|0", LeggiRete("SELECT CODBAR,Campo1,Partenza,Destinazione,QTA,DownloadOL FROM CaricoPerRemotoOL1"))
                 Assert.AreEqual("8001|Negozio Milano|2", Sqlite("Database.mdb", "SELECT CODBAR,Destinazione,QTA FROM CaricoPerRemoto"))
                 Assert.AreEqual(1, Griglia(carico, "DataGridView1").RowCount)
                 carico.Close()

                 Collega(principale, "Negozio Milano")
                 Assert.AreEqual(2, messaggi.Where(Function(m) m = "Collegamento Avvenuto.").Count(), String.Join(" / ", messaggi))
                 Assert.AreEqual("1|1", LeggiRete("SELECT DownloadOL,Sincronizzazione FROM CaricoPerRemotoOL1"))
                 Assert.AreEqual("8001|Montatura Rossa", Sqlite("Database.mdb", "SELECT CampoA1,CampoA3 FROM Table20"))
             End Sub)
    End Sub

    ' Anagrafica On Line: Sincronizza Anagrafica (SincronizzaAOL) sends the shop's clients and their
    ' glasses to the network; Anagrafica nella Rete (AnagraficaClientiOL) finds them.
    <Test>
    Public Sub SincronizzaAnagraficaEAnagraficaNellaRete()
        Rete(Sub(principale, messaggi)
                 Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Tel2,DataNascita) VALUES ('','Rossi','Mario','06 111','1970-01-01 00:00:00'),('','Verdi','Luca','06 222','1980-01-01 00:00:00')")
                 Sqlite("Database.mdb", "INSERT INTO Montature (Linea,Modello) VALUES ('Classica','C1')")
                 Sqlite("Database.mdb", "INSERT INTO Occhiali (Cliente,Montatura,Data,ora,VENDUTO) SELECT ID,(SELECT ID FROM Montature),'2022-06-15 00:00:00','10','SI' FROM Anagrafica WHERE Cognome='Verdi'")
                 Premi(principale, "SincronizzaAnagraficaToolStripMenuItem")
                 RispondendoSi("Si vuole Sincronizzare", messaggi, Sub() Premi(Modulo("SincronizzaAOL"), "Button1"))
                 AttendiMessaggio(messaggi, "Sincronizzazione Terminata.")
                 Assert.AreEqual("Negozio Roma|Rossi|Mario" & vbLf & "Negozio Roma|Verdi|Luca", LeggiRete("SELECT NomeLocale,Cognome,Nome FROM AnagraficaOL1 ORDER BY Cognome"))
                 Assert.AreEqual("Classica", LeggiRete("SELECT m.Linea FROM OcchialiOL1 o JOIN AnagraficaOL1 a ON a.ID=o.Cliente JOIN MontatureOL1 m ON m.ID=o.Montatura WHERE a.Cognome='Verdi'"))

                 Premi(principale, "AnagraficaNellaReteToolStripMenuItem")
                 Dim clienti As Form = Modulo("AnagraficaClientiOL")
                 Scrivi(clienti, "TextBox1", "verdi")
                 Premi(clienti, "Button1")
                 Dim riga As DataGridViewRow = Griglia(clienti, "DataGridView1").Rows.Cast(Of DataGridViewRow).Single()
                 Assert.AreEqual("Negozio Roma|Verdi|Luca|06 222", String.Join("|", riga.Cells(0).Value, riga.Cells(1).Value, riga.Cells(2).Value, riga.Cells(4).Value))
             End Sub)
    End Sub

    ' Sincronizza Anagrafica with no network selected: Avvio says so, and says so again when it is
    ' pressed again.
    <Test>
    Public Sub SincronizzaSenzaReteAvvioRisponde()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "SincronizzaAnagraficaToolStripMenuItem")
            Dim sincronizza As Form = Modulo("SincronizzaAOL")
            Premi(sincronizza, "Button1")
            Premi(sincronizza, "Button1")
            Assert.AreEqual({"Nessuna Rete Selezionata.", "Nessuna Rete Selezionata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Sincronizza Anagrafica: two glasses of one client share a frame; the second has a right and a
    ' left lens and a frame detail, none of them dated. All are sent, the lenses linked to the
    ' second glasses.
    <Test>
    Public Sub SincronizzaLentiSenzaDataDelSecondoOcchiale()
        Rete(Sub(principale, messaggi)
                 Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Verdi','Luca')")
                 Sqlite("Database.mdb", "INSERT INTO Montature (Linea,Modello) VALUES ('Classica','C1')")
                 Sqlite("Database.mdb", "INSERT INTO Occhiali (Cliente,Montatura,ora,VENDUTO) SELECT (SELECT ID FROM Anagrafica),(SELECT ID FROM Montature),'10','SI'")
                 Sqlite("Database.mdb", "INSERT INTO Occhiali (Cliente,Montatura,Data,ora,VENDUTO) SELECT Cliente,Montatura,'2022-06-15 00:00:00','11','SI' FROM Occhiali")
                 Sqlite("Database.mdb", "INSERT INTO LentiOcchialiDX (Occhiale,Note1) SELECT ID,'destra' FROM Occhiali WHERE ora='11'")
                 Sqlite("Database.mdb", "INSERT INTO LentiOcchialiSX (Occhiale,Note1) SELECT ID,'sinistra' FROM Occhiali WHERE ora='11'")
                 Sqlite("Database.mdb", "INSERT INTO DettaglioMontatura (Occhiale,Radio1) SELECT ID,'lontano' FROM Occhiali WHERE ora='11'")
                 Premi(principale, "SincronizzaAnagraficaToolStripMenuItem")
                 RispondendoSi("Si vuole Sincronizzare", messaggi, Sub() Premi(Modulo("SincronizzaAOL"), "Button1"))
                 AttendiMessaggio(messaggi, "Sincronizzazione Terminata.")
                 Assert.AreEqual("destra|11" & vbLf & "sinistra|11", LeggiRete("SELECT l.Note1,o.ora FROM LentiOcchialiDXOL1 l JOIN OcchialiOL1 o ON o.ID=l.Occhiale UNION ALL SELECT l.Note1,o.ora FROM LentiOcchialiSXOL1 l JOIN OcchialiOL1 o ON o.ID=l.Occhiale"))
                 Assert.AreEqual("lontano|", LeggiRete("SELECT Radio1,Prescrizione FROM DettaglioMontaturaOL1"))
             End Sub)
    End Sub

    ' Merce > Sincronizza Rete Merce (SincronizzaROL): a frame whose quantity was left empty and an
    ' item with no code do not stop the sync; the other goods reach the network.
    <Test>
    Public Sub SincronizzaReteMerceConQuantitaVuota()
        Rete(Sub(principale, messaggi)
                 Sqlite("Database.mdb", "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoN1,CampoN2) VALUES ('1','8001','M1','Montatura Rossa',NULL,1),(NULL,'8003','M3','Astuccio',2,1),('2','8002','M2','Lente Blu',5,1)")
                 messaggi.Clear()
                 Premi(principale, "SincronizzaReteToolStripMenuItem")
                 Premi(Modulo("SincronizzaROL"), "Button1")
                 Attendi(Function() messaggi.Count > 1)
                 Assert.AreEqual("Sincronizzazione Avviata / Sincronizzazione Terminata.", String.Join(" / ", messaggi))
                 Assert.AreEqual("Negozio Roma|5|8002|Lente Blu", LeggiRete("SELECT NomeLocale,Qt,CodBar,Descr FROM TAB1"))
             End Sub)
    End Sub

    ' A test of the shops' network: the program started and connected as Negozio Roma, then prova.
    ' Mono's painting can meet the progress bars that the program's background workers set from
    ' their own thread; such an error is recorded, not shown, and only it may occur.
    Private Shared Sub Rete(ByVal prova As Action(Of Form, List(Of String)))
        Dim messaggi As New List(Of String)
        Dim errori As New List(Of String)
        Dim registra As Threading.ThreadExceptionEventHandler = Sub(o, e) errori.Add(e.Exception.ToString())
        AddHandler Application.ThreadException, registra
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Using cn As New MySqlConnection("Data Source=127.0.0.1;User=ottica;Password=ottica;")
                cn.Open()
                Call New MySqlCommand("DROP DATABASE IF EXISTS rol", cn).ExecuteNonQuery()
            End Using
            EseguiStub("mariadb", "start")
            LeggiRete("INSERT INTO TABRete (Nome,PasswordX,NomeLocale,IDRete) VALUES ('Rete Ottica','segreta','Negozio Roma',1),('Rete Ottica','segreta','Negozio Milano',1)")
            Collega(principale, "Negozio Roma")
            prova(principale, messaggi)
        Finally
            Esci(principale)
            RemoveHandler Application.ThreadException, registra
        End Try
        Assert.IsEmpty(errori.Where(Function(e) Not e.Contains("GDI+")), String.Join(vbLf, errori))
        Assert.IsFalse(IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The shop connected through Anagrafica On Line > Seleziona Rete, as its user connects. The
    ' network's settings come from the licence's module row (Table19 ROL, the maker's) and the
    ' connection asks the internet check (the maker's site): the test sets what they would set
    ' (the rol database of the tests, the check passed) and begins behind both.
    Private Shared Sub Collega(ByVal principale As Form, ByVal negozio As String)
        For Each impostazione As String() In {({"TextBoxDominioMySql", "127.0.0.1"}), ({"TextBoxDataBaseMySql", "rol"}), ({"TextBoxUserMySql", "ottica"}), ({"TextBoxPassMySql", "ottica"}), ({"TextBoxInternetCheck", "1"})}
            Casella(principale, impostazione(0)).Text = impostazione(1)
        Next
        Premi(principale, "ToolStripMenuItem68")
        Dim selezione As Form = Modulo("SelROL")
        Scrivi(selezione, "TextBox1", "Rete Ottica", "TextBox2", "segreta", "TextBox3", negozio)
        Premi(selezione, "Button1")
        ' SelROL's worker makes the network's tables, loads what was sent to the shop, and closes it.
        Attendi(Function() selezione.IsDisposed)
        Casella(principale, "TextBoxInternetCheck").Text = "1"
    End Sub

    ' Waits, as Attendi, for a message box with testo; the messages so far tell why it did not come.
    Private Shared Sub AttendiMessaggio(ByVal messaggi As List(Of String), ByVal testo As String)
        For i As Integer = 1 To 3000
            Application.DoEvents()
            If messaggi.Contains(testo) Then Exit Sub
            Threading.Thread.Sleep(20)
        Next
        Assert.Fail(testo & " not shown: " & String.Join(" / ", messaggi))
    End Sub

    ' While azione runs, the message boxes are recorded and answered here instead of by the answers
    ' of Accedi, which take a question for a notice when it ends in one ("...molto tempo."): Yes to
    ' the one that begins with testo, OK to the others.
    Private Shared Sub RispondendoSi(ByVal testo As String, ByVal messaggi As List(Of String), ByVal azione As Action)
        Dim risposte As Timer = GetType(Programma).GetField("Risponditore", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                           Dim domanda As String = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f)
                                           messaggi.Add(domanda)
                                           f.DialogResult = If(domanda.StartsWith(testo), DialogResult.Yes, DialogResult.OK)
                                       End If
                                   Next
                               End Sub
        risposte.Stop()
        timer.Start()
        Try
            azione()
        Finally
            timer.Stop()
            risposte.Start()
        End Try
    End Sub

    ' A row of a list clicked, as its user clicks it.
    Private Shared Sub Clicca(ByVal griglia As DataGridView, ByVal riga As Integer)
        griglia.CurrentCell = griglia.Rows(riga).Cells(1)
        Solleva(griglia, "OnCellClick", New DataGridViewCellEventArgs(1, riga))
        Application.DoEvents()
    End Sub

    ' A button of the form clicked, as its user clicks it.
    Private Shared Sub Premi(ByVal form As Form, ByVal pulsante As String)
        Dim controllo As Object = Casella(form, pulsante)
        If TypeOf controllo Is ToolStripMenuItem Then
            Programma.Premi(form, pulsante)
        Else
            ' Button.PerformClick needs the button on screen; the click itself is what the user gives.
            Solleva(controllo, "OnClick")
        End If
        Application.DoEvents()
    End Sub

    ' Text boxes of the form filled: name, value, name, value...
    Private Shared Sub Scrivi(ByVal form As Form, ByVal ParamArray valori() As String)
        For i As Integer = 0 To valori.Length - 1 Step 2
            Casella(form, valori(i)).Text = valori(i + 1)
        Next
    End Sub

    Private Shared Function Griglia(ByVal form As Form, ByVal nome As String) As DataGridView
        Return Casella(form, nome)
    End Function

    ' The rows of a query, on the Access file or on MariaDB: values joined by |, rows by newline.
    Private Shared Function Leggi(ByVal remoto As Boolean, ByVal sql As String) As String
        If Not remoto Then Return Sqlite("Database.mdb", Text.RegularExpressions.Regex.Replace(sql, "'(\d{4}-\d\d-\d\d)'", "'$1 00:00:00'"))
        Return LeggiMySql("contabilita", sql)
    End Function

    ' The same on the network's database (rol).
    Private Shared Function LeggiRete(ByVal sql As String) As String
        Return LeggiMySql("rol", sql)
    End Function

    Private Shared Function LeggiMySql(ByVal database As String, ByVal sql As String) As String
        Return MySqlLeggi(sql, database)
    End Function

End Class
