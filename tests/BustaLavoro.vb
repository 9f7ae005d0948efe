Imports NUnit.Framework

' The envelope (BUSTA LAVORO) from the client's card and Situazione Buste, on the Access files.
<TestFixture>
Public Class BustaLavoro

    ' An envelope compiled on 5 March, with a deposit under its price: the reminder of the deposit
    ' records 5 March as its insertion date, not 3 May.
    <Test>
    Public Sub StampabustaPromemoriaColGiornoDiCompilazione()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome,DataNascita) VALUES (1,'','Rossi','Maria','1970-05-01')")
            Dim buste As Form = ApriBusta(principale)
            Casella(buste, "TextBox6").Text = "120,00"
            Casella(buste, "TextBox11").Text = "50,00"
            CType(Casella(buste, "CheckBox7"), CheckBox).Checked = True
            CType(Casella(buste, "DateTimePicker1"), DateTimePicker).Value = New Date(2026, 3, 5)
            Clic(buste, "Button4")
            Assert.Contains("Busta Salvata.", messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("2026-03-05 00:00:00", Sqlite("Database.mdb", "SELECT Datainserimento FROM Scadenzario WHERE Campo2='Acconto'"))
    End Sub

    ' The envelope of a client whose visit has 32/33 mm far and 30/29 mm near pupil distances, printed
    ' in both layouts with the prescription: "DI (L)" (far) shows 32 and 33, "DI (V)" (near) 30 and 29.
    <Test>
    Public Sub StampabustaStampaLeDistanzeDaLontanoEDaVicino()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim testi As New List(Of String)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome,DataNascita) VALUES (1,'','Rossi','Maria','1970-05-01');" &
                   "INSERT INTO Visite (ID,Cliente,Data,Oculista,ODX,ODY,OSX,OSY,Dominante,AsseDL,AsseDM,AsseDV,AsseSL,AsseSM,AsseSV,DIDL,DIDM,DIDV,DISL,DISM,DISV,DataControllo,Sistema,OcchioDominante) " &
                   "VALUES (1,1,'2026-03-05 00:00:00','NO',0,0,0,0,'D','90','0','0','90','0','0','32','31','30','33','31','29','2026-03-05 00:00:00','T',0)")
            Dim buste As Form = ApriBusta(principale)
            Casella(buste, "TextBox2").Text = "1"
            CType(Casella(buste, "CheckBox2"), CheckBox).Checked = True
            For Each verticale As Boolean In {True, False}
                CType(Casella(buste, If(verticale, "RadioButton4", "RadioButton5")), RadioButton).Checked = True
                Dim pdf As String() = StampaPdf(Sub() Clic(buste, "Button1"))
                Assert.AreEqual(1, pdf.Length, "PDF")
                testi.Add(TestoPdf(pdf(0)))
            Next
        Finally
            Esci(principale)
        End Try
        For Each testo As String In testi
            StringAssert.Contains("DI (L) DX:32 ; SX:33", testo)
            StringAssert.Contains("DI (V) DX:30 ; SX:29", testo)
        Next
    End Sub

    ' Two envelopes, the first with no compilation date: Situazione Buste lists both, with no error.
    <Test>
    Public Sub SituazioneBusteElencaLaBustaSenzaData()
        Dim errori As New List(Of String)
        Dim registra As Threading.ThreadExceptionEventHandler = Sub(o, e) errori.Add(e.Exception.ToString())
        AddHandler Application.ThreadException, registra
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim righe As Integer
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (ID,RagioneSociale,Cognome,Nome,DataNascita) VALUES (1,'','Rossi','Maria','1970-05-01');" &
                   "INSERT INTO Table08 (CODICE,CampoA1,CampoA17,CampoD1,CampoD2,CampoD3,CampoD4,CampoD5,CampoV1,CampoA7,CampoA8,CampoA9,CampoA10,Data01) VALUES " &
                   "('Buste','1','1',120,0,0,0,0,50,'Si','No','No','No',NULL),('Buste','1','2',80,0,0,0,0,0,'Si','No','No','No','2026-03-05 00:00:00')")
            Premi(principale, "SituazioneBusteToolStripMenuItem")
            Dim buste As Form = Modulo("Stampabusta")
            Attendi(Function() buste.Visible)
            righe = CType(Casella(buste, "DataGridView1"), DataGridView).RowCount
        Finally
            Esci(principale)
            RemoveHandler Application.ThreadException, registra
        End Try
        Assert.IsEmpty(errori, String.Join(vbLf, errori))
        Assert.AreEqual(2, righe)
    End Sub

    ' The card of client 1 and its BUSTA LAVORO.
    Private Shared Function ApriBusta(ByVal principale As Form) As Form
        Clic(Clienti.ApriScheda(principale, False), "Button37")
        Dim buste As Form = Modulo("Stampabusta")
        Attendi(Function() buste.Visible)
        Return buste
    End Function

End Class
