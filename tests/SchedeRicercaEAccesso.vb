Imports NUnit.Framework

' Supplier's card, goods search, client card's print and log-in, as a user works them from Principale's
' menu: the Access form and, z, its twin on MariaDB after the switch.
<TestFixture>
Public Class SchedeRicercaEAccesso

    ' A supplier's contact of 5 March 2020 clicked: the editor shows 5 March 2020. Delete, answered No:
    ' the contact stays, its fields too, and no deletion is logged.
    <Test>
    Public Sub SchedaFornitoreContattoDataENoAllaCancellazione()
        ContattoFornitore(False)
    End Sub

    <Test>
    Public Sub zSchedaFornitoreContattoDataENoAllaCancellazione()
        ContattoFornitore(True)
    End Sub

    Private Sub ContattoFornitore(ByVal remoto As Boolean)
        Dim z As String = If(remoto, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Try
            If remoto Then PassaAMySql(principale) : messaggi.Clear()
            EseguiSu(remoto, "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('Lenti Srl','','','2000-01-01 00:00:00')")
            EseguiSu(remoto, "INSERT INTO ContattiFornitori (Tipologia,Data,Nota1,FornitoreID) VALUES ('Telefonata','2020-03-05 00:00:00','Ordinate 10 lenti',(SELECT ID FROM Fornitori))")
            Premi(principale, "AnagraficaFornitoriToolStripMenuItem")
            Clic(Modulo(z & "AnagraficaFornitori"), "Button5")
            Dim scheda As Form = Modulo(z & "SchedaFornitore")
            Dim contatti As DataGridView = Casella(scheda, "DataGridView2")
            contatti.CurrentCell = contatti.Rows(0).Cells(1)
            Solleva(contatti, "OnCellClick", New DataGridViewCellEventArgs(1, 0))
            Assert.AreEqual(New Date(2020, 3, 5), CType(Casella(scheda, "DateTimePicker2"), DateTimePicker).Value.Date)
            Clic(scheda, "Button6")
            Assert.AreEqual("Telefonata", Casella(scheda, "TextBox17").Text)
            Assert.AreEqual("1|0", LeggiSu(remoto, "SELECT count(*) FROM ContattiFornitori") & "|" & LeggiSu(remoto, "SELECT count(*) FROM Operazioni WHERE Testo LIKE 'Eliminato il contatto%'"))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' A 12-character code with a letter typed in Ricerca Merce's barcode box: no error message, and
    ' the search button is enabled.
    <Test>
    Public Sub RicercaMerceCodiceConUnaLettera()
        CodiceConUnaLettera(False)
    End Sub

    <Test>
    Public Sub zRicercaMerceCodiceConUnaLettera()
        CodiceConUnaLettera(True)
    End Sub

    Private Sub CodiceConUnaLettera(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remoto)
        Try
            Premi(principale, "RicercaToolStripMenuItem")
            Dim ricerca As Form = Modulo(If(remoto, "zRicercaMerce", "RicercaMerce"))
            Casella(ricerca, "TextBox1").Text = "80123456789A"
            Application.DoEvents()
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            Assert.IsTrue(CType(Casella(ricerca, "Button1"), Button).Enabled)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' A client with a sold pair of glasses (Ray-Ban RB2140): the client card's print lists it.
    <Test>
    Public Sub zStampaSchedaClienteElencaGliOcchialiVenduti()
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Try
            MySqlEsegui("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01')")
            MySqlEsegui("INSERT INTO Montature (Linea,Modello) VALUES ('Ray-Ban','RB2140')")
            MySqlEsegui("INSERT INTO Occhiali (Cliente,Montatura,Data,Ora,Venduto) VALUES ((SELECT ID FROM Anagrafica),(SELECT ID FROM Montature),'2025-03-05','10:00','SI')")
            Dim scheda As Form = Clienti.ApriScheda(principale, True)
            Dim pdf As String() = Clienti.StampaInPDF(Sub()
                                                          Clic(scheda, "Button22")
                                                          Clic(Modulo("zStampaSchedaCliente"), "Button1")
                                                          Modulo("zStampaSchedaCliente").Close()
                                                      End Sub)
            StringAssert.Contains("LINEA: Ray-Ban MOD: RB2140", TestoPdf(pdf(0)))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Luca logs in (Connetti Utente) while the only client's birthday is not today: only the
    ' welcome is shown, no birthday box.
    <Test>
    Public Sub SelUtenteNessunCompleannoNessunAvviso()
        NessunCompleanno(False)
    End Sub

    <Test>
    Public Sub zSelUtenteNessunCompleannoNessunAvviso()
        NessunCompleanno(True)
    End Sub

    Private Sub NessunCompleanno(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remoto)
        Try
            If remoto Then MySqlEsegui("INSERT INTO Utente (Nome,Cognome,Password,Ruolo,Indirizzo,Telefono,Cellulare,Attivo) VALUES ('Mario','-','tvsze5','Amministratore','-','-','-','SI')")
            EseguiSu(remoto, "INSERT INTO Utente (Nome,Cognome,Password,Ruolo,Indirizzo,Telefono,Cellulare,Attivo) VALUES ('Luca','Neri','pyge66','Dipendente','-','-','-','SI')")
            EseguiSu(remoto, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','" & Date.Today.AddMonths(6).ToString("1972-MM-dd") & " 00:00:00')")
            Premi(principale, "ToolStripMenuItem48")
            messaggi.Clear()
            Premi(principale, "ToolStripMenuItem47")
            Dim accesso As Form = Modulo(If(remoto, "zSelUtente", "SelUtente"))
            Attendi(Function() accesso.Visible)
            Casella(accesso, "UsernameTextBox").Text = "Luca"
            Casella(accesso, "PasswordTextBox").Text = "luca22"
            CType(Casella(accesso, "OK"), Button).PerformClick()
            Attendi(Function() Not accesso.Visible)
            Assert.AreEqual({"Benvenuto Luca"}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
    End Sub

    ' A button of the form clicked, as its user clicks it.
    Private Shared Sub Clic(ByVal form As Form, ByVal pulsante As String)
        Solleva(Casella(form, pulsante), "OnClick")
        Application.DoEvents()
    End Sub

End Class
