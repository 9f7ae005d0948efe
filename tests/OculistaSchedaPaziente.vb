Imports NUnit.Framework

' The patient's card (Oculista > Anagrafica Pazienti, the patient opened by a double click) on the
' Access files: its exams edited, its prescriptions dated, a pathology's text on the cover test.
<TestFixture>
Public Class OculistaSchedaPaziente

    ' An objective exam saved with no refraction on file, then edited; a pachymetry saved, its date
    ' moved to 5 March and edited, then the screen cleared and edited; a visus of 7.5 typed.
    <Test>
    Public Sub SchedaPazienteEsamiModificati()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Dim scheda As Form = ApriScheda(principale)
            Casella(scheda, "TextBoxCornea_OD").Text = "Trasparente"
            Premi(scheda, "Button9")
            Casella(scheda, "TextBoxCornea_OD").Text = "Cheratocono"
            Premi(scheda, "Button8")
            Dim data As DateTimePicker = Casella(scheda, "DateTimePickerPachimetria")
            data.Value = New Date(2024, 3, 1)
            Casella(scheda, "TextBoxPachimetria_OD").Text = "540"
            Premi(scheda, "Button12")
            data.Value = New Date(2024, 3, 5)
            Premi(scheda, "Button11")
            Premi(scheda, "Button13")
            Casella(scheda, "TextBoxPachimetria_OD").Text = "560"
            messaggi.Clear()
            Premi(scheda, "Button11")
            Dim visus As TextBox = Casella(scheda, "TextBoxRef_Visus_Naturale_OD")
            visus.Text = "7.5"
            Solleva(visus, "OnLeave")
            Assert.AreEqual("7.5/10", visus.Text)
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Cheratocono", Sqlite("Database.mdb", "SELECT Cornea_OD FROM OC_Esame_Obiettivo"))
        Assert.AreEqual("2024-03-05 00:00:00|540", Sqlite("Database.mdb", "SELECT Data,Valore_OD FROM OC_Pachimetria"))
        Assert.AreEqual({"Nessuna Pachimetria selezionata."}, messaggi.Where(Function(m) Not m.EndsWith("?")).ToArray())
    End Sub

    ' Two prescriptions linked to no exam, of 5 and 10 March, the first with a note and a drug
    ' added below it; the first chosen again and edited keeps its own date.
    <Test>
    Public Sub SchedaPazientePrescrizioniDatate()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Dim scheda As Form = ApriScheda(principale)
            Casella(scheda, "TextBoxProntuario").Text = "Collirio Alfa"
            Premi(scheda, "Button100")
            CType(Casella(scheda, "ComboBoxProntuario"), ComboBox).SelectedItem = "Collirio Alfa"
            Dim data As DateTimePicker = Casella(scheda, "DateTimePickerConclusioni")
            data.Value = New Date(2024, 3, 5)
            Casella(scheda, "TextBoxConclusioni").Text = "Miopia"
            CType(Casella(scheda, "CheckBoxPrescrizione"), CheckBox).Checked = True
            Casella(scheda, "TextBoxPrescrizione").Text = "Riposo"
            Premi(scheda, "Button91")
            Premi(scheda, "Button73")
            Premi(scheda, "Button71")
            data.Value = New Date(2024, 3, 10)
            Casella(scheda, "TextBoxConclusioni").Text = "Controllo"
            Premi(scheda, "Button73")
            CType(Casella(scheda, "ComboBoxConclusioni"), ComboBox).SelectedIndex = 1
            Premi(scheda, "Button72")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("2024-03-05 00:00:00|Miopia" & vbLf & "2024-03-10 00:00:00|Controllo", Sqlite("Database.mdb", "SELECT Data,Conclusioni FROM OC_Prescrizione ORDER BY ID"))
        StringAssert.StartsWith("Riposo" & vbCrLf & "Si consiglia", Sqlite("Database.mdb", "SELECT Prescrizione_farmaci FROM OC_Prescrizione WHERE Conclusioni='Miopia'"))
    End Sub

    ' A pathology saved with the far cover test among its fields, loaded, the text of that field
    ' saved; loaded again, the field chosen shows its text.
    <Test>
    Public Sub SchedaPazientePatologiaSulCoverTest()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Dim scheda As Form = ApriScheda(principale)
            Premi(scheda, "Button84")
            Casella(scheda, "TextBoxPatologiaNome").Text = "Esotropia"
            CType(Casella(scheda, "CheckBoxCover_Test"), CheckBox).Checked = True
            Premi(scheda, "Button96")
            Dim griglia As DataGridView = Casella(scheda, "DataGridViewPatologie")
            Dim campo As ComboBox = Casella(scheda, "ComboBoxCampoPatologia")
            For Each testo As String In {"", "Esotropia di 10 diottrie"}
                griglia.CurrentCell = griglia.Item(1, 0)
                Solleva(griglia, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
                campo.SelectedItem = "Cover_Test_Lontano"
                Assert.AreEqual(testo, Casella(scheda, "TextBoxPatologie").Text)
                Casella(scheda, "TextBoxPatologie").Text = "Esotropia di 10 diottrie"
                Premi(scheda, "Button92")
            Next
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Esotropia|S|Esotropia di 10 diottrie", Sqlite("Database.mdb", "SELECT Descrizione,Campo_Cover_Test_CK,Testo_Cover_Test FROM OC_Patologie"))
    End Sub

    ' The birth date of 1 May shown as 1 May, and 3 April chosen saved as 3 April; a refraction
    ' saved with the right eye's auto-refraction, both eyes' keratometry, a note and the DP, then
    ' saved again as shown (Salva Modifiche), keeps each value in its own column.
    <Test>
    Public Sub SchedaPazienteDataDiNascitaERefrazioneModificata()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim mostrata As Date
        Try
            Dim scheda As Form = ApriScheda(principale)
            Dim nascita As DateTimePicker = Casella(scheda, "DateTimePicker1")
            mostrata = nascita.Value.Date
            nascita.Value = New Date(1980, 4, 3)
            Premi(scheda, "Button2")
            Premi(scheda, "Button3")
            Casella(scheda, "TextBoxAUT_Sfera_Miosi_OD").Text = "-1.00"
            Casella(scheda, "TextBoxCHE_K1_OD").Text = "7.80"
            Casella(scheda, "TextBoxCHE_K1_OS").Text = "7.90"
            Casella(scheda, "TextBoxNote_Refrazione").Text = "Lieve miopia"
            Casella(scheda, "TextBoxRefDP").Text = "62"
            Premi(scheda, "Button4")
            Premi(scheda, "Button5")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(New Date(1970, 5, 1), mostrata)
        Assert.AreEqual("1980-04-03", Sqlite("Database.mdb", "SELECT substr(DataNascita,1,10) FROM Anagrafica"))
        Assert.AreEqual("-1.00|0.00|7.80|7.90|Lieve miopia|62", Sqlite("Database.mdb", "SELECT AUT_Sfera_Miosi_OD,AUT_Sfera_Miosi_OS,CHE_K1_OD,CHE_K1_OS,Nota1,DP FROM OC_Refrazione"))
    End Sub

    ' A patient in the register, the Oculista menu shown at the next start (option MenuOculista
    ' "Entrambe"), Anagrafica Pazienti opened from it and the patient's card by a double click.
    Private Shared Function ApriScheda(ByRef principale As Form) As Form
        Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
        Sqlite("Database.mdb", "UPDATE TORVALIOOpzioni SET Stato1='Entrambe' WHERE Descrizione='MenuOculista'")
        Chiudi(principale)
        AzzeraModulo("Principale")
        RispondiMessaggi(New List(Of String), DialogResult.Yes).Stop()
        principale = Avvia()
        Programma.Premi(principale, "AnagraficaToolStripMenuItem")
        Dim registro As Form = Modulo("AnagraficaOculista")
        Attendi(Function() registro.Visible)
        Dim griglia As DataGridView = Casella(registro, "DataGridView1")
        griglia.CurrentCell = griglia.Item(2, 0)
        Solleva(griglia, "OnCellDoubleClick", New DataGridViewCellEventArgs(2, 0))
        Dim scheda As Form = Modulo("SchedaPaziente")
        Attendi(Function() scheda.Visible)
        Return scheda
    End Function

    ' A button of the card pressed, as its user presses it: the tab pages that hold it chosen first.
    Private Shared Sub Premi(ByVal form As Form, ByVal pulsante As String)
        Dim c As Control = Casella(form, pulsante)
        Do While c IsNot Nothing
            If TypeOf c Is TabPage Then CType(c.Parent, TabControl).SelectedTab = c
            c = c.Parent
        Loop
        CType(Casella(form, pulsante), Button).PerformClick()
    End Sub

End Class
