Imports NUnit.Framework

' The client card's Lavorazioni/Ordinazioni (LavorazioniOrdinazioni, and zLavorazioniOrdinazioni on
' MariaDB after the switch), and Marketing && Statistiche on MariaDB (zMarketing), opened from their
' menu items.
<TestFixture>
Public Class LavorazioniEMarketing

    <Test>
    Public Sub LavorazioneModificataNonToccaLAltra()
        Modificata(False)
    End Sub

    <Test>
    Public Sub zLavorazioneModificataNonToccaLAltra()
        Modificata(True)
    End Sub

    ' Two lavorazioni saved, the later due one picked and its note modified; then a new note is
    ' typed and MODIFICA pressed again, where it can be, without picking a row: the other
    ' lavorazione, now the reloaded list's current row, keeps its note.
    Private Shared Sub Modificata(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Dim scheda As Form = Nothing
        Try
            EseguiSu(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            scheda = Clienti.ApriScheda(principale, remota)
            Clic(scheda, "Button26")
            Dim lavori As Form = Modulo(z & "LavorazioniOrdinazioni")
            Attendi(Function() lavori.Visible)
            For Each nota As String In {"Montatura", "Lenti"}
                Clic(lavori, "Button1")
                Casella(lavori, "ComboBox1").Text = "Lavorazione"
                CType(Casella(lavori, "DateTimePicker2"), DateTimePicker).Value = If(nota = "Montatura", Date.Today.AddDays(7), Date.Today)
                Casella(lavori, "TextBox9").Text = nota
                Clic(lavori, "Button2")
            Next
            Dim elenco As DataGridView = Casella(lavori, "DataGridView4")
            elenco.CurrentCell = elenco.Rows(1).Cells(1)
            Solleva(elenco, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Casella(lavori, "TextBox9").Text = "Lenti pronte"
            Clic(lavori, "Button2")
            Casella(lavori, "TextBox9").Text = "Lenti consegnate"
            Dim modifica As Button = Casella(lavori, "Button2")
            If modifica.Enabled Then modifica.PerformClick()
            Assert.AreEqual({"La rata è stata inserita.", "La rata è stata inserita.", "La scadenza è stata modificata."}, messaggi.ToArray())
        Finally
            If scheda IsNot Nothing Then scheda.Close()
            Esci(principale)
        End Try
        Assert.AreEqual("Montatura" & vbLf & "Lenti pronte", LeggiSu(remota, "SELECT Nota1 FROM Scadenzario ORDER BY ID"))
    End Sub

    ' A company with no birth date nor sex beside a client born 45 years ago: Marketing opens and
    ' its age table counts the client among the women of 40 - 49.
    <Test>
    Public Sub zMarketingConUnAziendaSenzaDataDiNascita()
        Dim errori As New List(Of String)
        Dim registra As Threading.ThreadExceptionEventHandler = Sub(o, e) errori.Add(e.Exception.ToString())
        AddHandler Application.ThreadException, registra
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Try
            MySqlEsegui("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita,Sesso) VALUES ('Ottica Srl','','',NULL,NULL),('','Rossi','Maria','" & (Date.Today.Year - 45) & "-05-01','F')")
            Premi(principale, "StatisticheVenditeToolStripMenuItem")
            Dim eta As DataGridView = Casella(Modulo("zMarketing"), "DataGridView1")
            Attendi(Function() errori.Count > 0 OrElse (eta.RowCount >= 11 AndAlso eta.Item(7, 10).Value IsNot Nothing))
            Assert.IsEmpty(errori, String.Join(vbLf, errori))
            Assert.AreEqual("1|50,00 %", eta.Item(4, 4).Value & "|" & eta.Item(5, 4).Value, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
            RemoveHandler Application.ThreadException, registra
        End Try
    End Sub

End Class
