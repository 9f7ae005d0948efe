Imports NUnit.Framework

' The phone book's search, the daily agenda's filter of the deadlines to do, and the client card's
' contact lens note and lens details, as a user works them from Principale's menu.
<TestFixture>
Public Class RubricaScadenzarioESchedaCliente

    ' Anagrafiche > Rubrica Telefonica: "Rossi" typed while Ragione Sociale is chosen, then Cognome
    ' chosen and CERCA pressed: the client whose surname is Rossi is found.
    <Test>
    Public Sub RubricaTelefonicaCercaSulCampoSceltoDopoIlTesto()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Tel1) VALUES ('','Rossi','Mario','0123456'),('Ottica Sole','Bianchi','Anna','0654321')")
            Programma.Premi(principale, "RubricaTelefonicaToolStripMenuItem")
            Dim rubrica As Form = Modulo("RubricaTelefonica")
            CType(Casella(rubrica, "CheckBox1"), CheckBox).Checked = True ' CLIENTI
            Casella(rubrica, "TextBox1").Text = "Rossi"
            CType(Casella(rubrica, "RadioButton2"), RadioButton).Checked = True ' Cognome
            Premi(rubrica, "Button1")
            Dim trovati As DataGridView = Casella(rubrica, "DataGridView4")
            Assert.AreEqual({"Rossi"}, trovati.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(3).Value)).ToArray())
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Scadenzario > Giornaliero, filter SOLO DA FARE: the days of the deadlines not done count the one
    ' whose Fatto is empty, as DUPLICA stores a deadline not done.
    <Test>
    Public Sub ScadenzarioGiornalieroSoloDaFareConFattoVuoto()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "INSERT INTO Scadenzario (Data,Orario,Campo1,Campo2,Campo4,Fatto) VALUES ('2022-06-13 00:00:00',9,'Mario','Ordine','Negozio','N'),('2022-06-20 00:00:00',10,'Mario','Visita','Verdi Luca',''),('2022-06-21 00:00:00',11,'Mario','Visita','Rossi','S')")
            Programma.Premi(principale, "GiornalieroToolStripMenuItem")
            Dim agenda As Form = Modulo("ScadenzarioG")
            Dim filtro As ComboBox = Casella(agenda, "ComboBox4")
            filtro.SelectedIndex = filtro.Items.IndexOf("SOLO DA FARE")
            Casella(agenda, "TextBox9").Text = "Mario" ' the search text, which this filter leaves aside
            Premi(agenda, "Button8")
            Assert.AreEqual("Disattiva|2", Casella(agenda, "Button8").Text & "|" & Casella(agenda, "Label12").Text)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' The client card: a contact lens note whose apostrophe falls on the 250th character is saved
    ' whole; DETTAGLI of the right and of the left lens on glasses saved with no lens say that no
    ' lens is chosen.
    <Test>
    Public Sub SchedaClienteNotaLACConApostrofoEDettagliSenzaLenti()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim nota As String = New String("a"c, 249) & "'altra nota"
        Try
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            Dim scheda As Form = Clienti.ApriScheda(principale, False)
            Premi(scheda, "Button7")
            Casella(scheda, "TextBox72").Text = "Lentix"
            Casella(scheda, "TextBox73").Text = nota
            Premi(scheda, "Button32")
            Assert.AreEqual(nota, Casella(scheda, "TextBox73").Text)
            Premi(scheda, "Button12")
            Casella(scheda, "TextBox11").Text = "Ottica Sole"
            Premi(scheda, "Button13")
            messaggi.Clear()
            Premi(scheda, "Button8")
            Premi(scheda, "Button28")
            Assert.AreEqual({"Nessuna lente selezionata.", "Nessuna lente selezionata."}, messaggi.ToArray())
            scheda.Close()
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Lentix|" & nota, Sqlite("Database.mdb", "SELECT ProduttoreD,NOTE1||NOTE2||NOTE3||NOTE4 FROM LentineScheda"))
    End Sub

    ' A button of the form clicked, as its user clicks it.
    Private Shared Sub Premi(ByVal form As Form, ByVal pulsante As String)
        Solleva(Casella(form, pulsante), "OnClick")
        Application.DoEvents()
    End Sub

End Class
