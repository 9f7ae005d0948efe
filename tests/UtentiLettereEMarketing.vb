Imports NUnit.Framework

' The administrator's new users, the letters of the client card and Marketing && Statistiche's goods
' situation, as a user works them from Principale's menu, logged in, on the Access files.
<TestFixture>
Public Class UtentiLettereEMarketing

    ' Account Utente > Nuovo Utente: the logged-in administrator adds a second administrator; he stays
    ' the user logged in, and the addition is logged once, under his name.
    <Test>
    Public Sub NuovoAmministratoreLasciaConnessoChiLoCrea()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Premi(principale, "ToolStripMenuItem49")
            NuovoUtente(Modulo("InsUtente"), "Luca", "luca22", "Amministratore")
            Assert.IsEmpty(messaggi)
            Assert.AreEqual("Mario", Casella(principale, "TextBox6").Text)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Aggiunto l'Utente: Luca con il ruolo di Amministratore|Mario", Sqlite("Database.mdb", "SELECT Testo,Utente FROM Operazioni WHERE Testo LIKE '%Luca%'"))
    End Sub

    ' The client card's letter (Lettere), its text ending with a line break, shown in its preview
    ' (Anteprima, then the preview's Chiudi): the lines it prints hold the last word.
    <Test>
    Public Sub LetteraCheFinisceACapoStampaLUltimaParola()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.GetType().Name = "PrintPreviewDialog" AndAlso f.Visible Then f.Controls.OfType(Of ToolStrip)().Single().Items("Chiudi").PerformClick()
                                   Next
                               End Sub
        Try
            Sqlite("Database.mdb", "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Sole','Via Roma','1','50100','Firenze','Italia','01234567890','','','');" &
                   "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita,DomVia,DomN,DomCAP,DomCitta,DomProvincia,Tel2) VALUES ('','Rossi','Maria','1970-05-01 00:00:00','Verdi','2','50100','Firenze','FI','055123')")
            CType(Casella(Clienti.ApriScheda(principale, False), "Button36"), Button).PerformClick()
            Dim lettera As Form = Modulo("Lettere")
            Attendi(Function() lettera.Visible)
            Casella(lettera, "TextBox3").Text = "Gentile cliente," & vbCrLf & "le sue lenti sono pronte." & vbCrLf
            timer.Start()
            CType(Casella(lettera, "Button1"), Button).PerformClick()
            timer.Stop()
            Dim righe As DataGridView = Casella(lettera, "DataGridView3")
            Assert.AreEqual("Gentile cliente,|le sue lenti sono pronte.", String.Join("|", righe.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(1).Value)))
        Finally
            timer.Stop()
            Esci(principale)
        End Try
    End Sub

    ' Marketing && Statistiche (unloads, all types), goods in two warehouses whose IDs are 2 and 5:
    ' each item shows the name of its own warehouse.
    <Test>
    Public Sub MarketingMostraIlMagazzinoDiOgniMerce()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Magazzino (ID,Nome) VALUES (2,'Negozio'),(5,'Deposito');" &
                   "INSERT INTO Table20 (CODICE,CampoA1,CampoA3,CampoN1,CampoV1,CampoV2,CampoN2,CampoA10,CampoA6,CampoA11) VALUES " &
                   "('1','8001','Montatura Rossa',4,40,100,2,'Vista','Linea A','Lenti Srl'),('2','8002','Occhiale Sole',2,30,80,5,'Sole','Linea B','Montature Spa')")
            Premi(principale, "StatisticheVenditeToolStripMenuItem")
            Dim marketing As Form = Modulo("Marketing")
            CType(Casella(marketing, "RadioButton2"), RadioButton).Checked = True ' unloads
            CType(Casella(marketing, "RadioButton5"), RadioButton).Checked = True ' all types
            Dim griglia As DataGridView = Casella(marketing, "DataGridView3")
            Assert.AreEqual("8001 Negozio|8002 Deposito", String.Join("|", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & " " & r.Cells(5).Value)))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Marketing && Statistiche with the dates ticked, from 5 March 2026 to 5 March 2026: only that
    ' day's unloads are counted, not those of 3 May.
    <Test>
    Public Sub MarketingContaGliScarichiDelPeriodoScelto()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Magazzino (ID,Nome) VALUES (1,'Negozio');" &
                   "INSERT INTO Table20 (CODICE,CampoA1,CampoA3,CampoN1,CampoV1,CampoV2,CampoN2,CampoA10,CampoA6,CampoA11) VALUES ('1','8001','Montatura Rossa',4,40,100,1,'Vista','Linea A','Lenti Srl');" &
                   "INSERT INTO Movimenti (Merce,Data,Tipologia,Quantita) VALUES (1,'2026-03-05 00:00:00','SCARICO',2),(1,'2026-05-03 00:00:00','SCARICO',7)")
            Premi(principale, "StatisticheVenditeToolStripMenuItem")
            Dim marketing As Form = Modulo("Marketing")
            CType(Casella(marketing, "DateTimePicker1"), DateTimePicker).Value = New Date(2026, 3, 5)
            CType(Casella(marketing, "DateTimePicker2"), DateTimePicker).Value = New Date(2026, 3, 5)
            CType(Casella(marketing, "RadioButton2"), RadioButton).Checked = True ' unloads
            CType(Casella(marketing, "RadioButton5"), RadioButton).Checked = True ' all types
            CType(Casella(marketing, "CheckBox1"), CheckBox).Checked = True
            Dim griglia As DataGridView = Casella(marketing, "DataGridView3")
            Assert.AreEqual("8001 2", String.Join("|", griglia.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & " " & r.Cells(6).Value)))
        Finally
            Esci(principale)
        End Try
    End Sub
End Class
