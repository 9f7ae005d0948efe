Imports NUnit.Framework

' The mail to a supplier when its server does not answer, and MODIFICA of Opzioni > Server Remoto
' answered No.
<TestFixture>
Public Class PostaEServerRemoto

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

    ' A button of the form pressed by its user.
    Private Shared Sub Clicca(ByVal form As Form, ByVal pulsante As String)
        Solleva(Casella(form, pulsante), "OnClick")
        Application.DoEvents()
    End Sub

End Class
