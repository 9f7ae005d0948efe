Imports MySql.Data.MySqlClient
Imports NUnit.Framework

' The mail to a supplier when its server does not answer, MODIFICA of Opzioni > Server Remoto
' answered No, and the network sync of a stock with a frame whose quantity was left empty.
<TestFixture>
Public Class Menu54E

    ' Anagrafiche > Anagrafica Fornitori, the supplier's card, Invia Mail (ScriviMail2): the mail
    ' settings point at 127.0.0.1, where no mail server listens. The user is told the mail was not
    ' sent.
    <Test>
    Public Sub ScriviMail2DiceCheIlServerNonRisponde()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,DataNascita,Mail1) VALUES ('Lenti Srl','','','2000-01-01 00:00:00','ordini@lenti.example');" &
                   "INSERT INTO SMTP (ID,SMTP) VALUES (0,'127.0.0.1'); INSERT INTO DatiMail (ID,Mail,Mittente) VALUES (0,'negozio@ottica.example','Ottica Prova');")
            Premi(principale, "AnagraficaFornitoriToolStripMenuItem")
            Clicca(Modulo("AnagraficaFornitori"), "Button5")
            Clicca(Modulo("SchedaFornitore"), "Button19")
            Dim mail As Form = Modulo("ScriviMail2")
            Assert.AreEqual("ordini@lenti.example", Casella(mail, "TextBox4").Text)
            Casella(mail, "TextBox6").Text = "Ordine lenti"
            Clicca(mail, "Button1")
            AttendiLavoro(Casella(mail, "BackgroundWorker1"), 600)
            Attendi(Function() mail.IsDisposed)
            Assert.AreEqual(2, messaggi.Count, String.Join(" / ", messaggi))
            StringAssert.StartsWith("Impossibile inoltrare l'e-mail al server.", messaggi(1))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' After the switch to the MySQL mode, MODIFICA asks whether to change the active service; No
    ' changes nothing, and nothing is logged as modified.
    <Test>
    Public Sub ServerRemotoModificaRifiutataNonScriveNelLog()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Try
            PassaAMySql(principale)
            Dim log As String = MySqlLeggi("SELECT count(*) FROM Operazioni WHERE Testo='MODIFICATO SISTEMA iNet'")
            messaggi.Clear()
            Dim remoto As Form = Apri("ServerRemoto")
            Clicca(remoto, "Button4")
            remoto.Close()
            Assert.AreEqual("Il servizio è già attivo. Modificare i parametri?", String.Join(" / ", messaggi))
            Assert.AreEqual(log, MySqlLeggi("SELECT count(*) FROM Operazioni WHERE Testo='MODIFICATO SISTEMA iNet'"))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' The shop connected to its network (Anagrafica On Line > Seleziona Rete, SelROL), then Merce >
    ' Sincronizza Rete Merce (SincronizzaROL): a frame whose quantity was left empty and an item
    ' with no code do not stop the sync; the other goods reach the network.
    <Test>
    Public Sub SincronizzaReteMerceConQuantitaVuota()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Using cn As New MySqlConnection("Data Source=127.0.0.1;User=ottica;Password=ottica;")
                cn.Open()
                Call New MySqlCommand("DROP DATABASE IF EXISTS rol", cn).ExecuteNonQuery()
            End Using
            EseguiStub("mariadb", "start")
            MySqlEsegui("INSERT INTO TABRete (Nome,PasswordX,NomeLocale,IDRete) VALUES ('Rete Ottica','segreta','Negozio Roma',1)", "rol")
            For Each impostazione As String() In {({"TextBoxDominioMySql", "127.0.0.1"}), ({"TextBoxDataBaseMySql", "rol"}), ({"TextBoxUserMySql", "ottica"}), ({"TextBoxPassMySql", "ottica"}), ({"TextBoxInternetCheck", "1"})}
                Casella(principale, impostazione(0)).Text = impostazione(1)
            Next
            Premi(principale, "ToolStripMenuItem68")
            Dim selezione As Form = Modulo("SelROL")
            For Each valore As String() In {({"TextBox1", "Rete Ottica"}), ({"TextBox2", "segreta"}), ({"TextBox3", "Negozio Roma"})}
                Casella(selezione, valore(0)).Text = valore(1)
            Next
            Clicca(selezione, "Button1")
            Attendi(Function() selezione.IsDisposed)
            Casella(principale, "TextBoxInternetCheck").Text = "1"

            Sqlite("Database.mdb", "INSERT INTO Table20 (CODICE,CampoA1,CampoA2,CampoA3,CampoN1,CampoN2) VALUES ('1','8001','M1','Montatura Rossa',NULL,1),(NULL,'8003','M3','Astuccio',2,1),('2','8002','M2','Lente Blu',5,1)")
            messaggi.Clear()
            Premi(principale, "SincronizzaReteToolStripMenuItem")
            Clicca(Modulo("SincronizzaROL"), "Button1")
            Attendi(Function() messaggi.Count > 1)
            Assert.AreEqual("Sincronizzazione Avviata / Sincronizzazione Terminata.", String.Join(" / ", messaggi))
            Assert.AreEqual("Negozio Roma|5|8002|Lente Blu", MySqlLeggi("SELECT NomeLocale,Qt,CodBar,Descr FROM TAB1", "rol"))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' A button of the form pressed by its user.
    Private Shared Sub Clicca(ByVal form As Form, ByVal pulsante As String)
        Solleva(Casella(form, pulsante), "OnClick")
        Application.DoEvents()
    End Sub

End Class
