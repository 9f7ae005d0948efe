Imports System.IO
Imports NUnit.Framework

' The oculist's jobs (menu Oculista): the patients' register, the patient's card and its visit
' print, and the contact-lens trials and solutions, on the Access files.
<TestFixture>
Public Class Oculista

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

    ' A button of the form pressed, as its user presses it.
    Private Shared Sub Premi(ByVal form As Form, ByVal pulsante As String)
        CType(Casella(form, pulsante), Button).PerformClick()
    End Sub

End Class
