Imports NUnit.Framework

' The quick 1.2 e-invoice (Fatturazione Elett. Rapida v1.2): what the user types into a line ends
' up in the invoice's XML, which must stay well formed; a saved document changed from PA to
' private leaves nothing of its PA e-invoice behind.
<TestFixture>
Public Class FatturePARapida

    ' A line whose description holds angle brackets, as a user may type it ("Lenti <progressive>"):
    ' the XML the form shows after Inserisci Riga loads, and the description reads back as typed.
    <Test>
    Public Sub DescrizioneConParentesiAngolariDaUnXMLValido()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim xml As String
        Try
            Dim fast As Form = NuovaRiga(principale, messaggi, "Lenti <progressive>")
            Assert.AreEqual({"Riga Inserita."}, messaggi.ToArray())
            xml = Casella(fast, "TextBox172").Text
        Finally
            Esci(principale)
        End Try

        Dim documento As New Xml.XmlDocument()
        documento.LoadXml(xml)
        Assert.AreEqual("Lenti <progressive>", documento.SelectSingleNode("//DettaglioLinee/Descrizione").InnerText)
    End Sub

    ' A PA document saved (its XML written where the dialog proposes), loaded back from the list,
    ' turned into a private one (PR, code 0000000) and saved again: the PA e-invoice goes with all
    ' its rows.
    <Test>
    Public Sub DocumentoPassatoDaPAaPRNonLasciaRigheDellaFatturaPA()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim dialoghi As Timer = RispondiDialoghi(Nothing)
        Try
            Dim fast As Form = NuovaRiga(principale, messaggi, "Montatura Aurora")
            CType(Casella(fast, "Button51"), Button).PerformClick() ' SALVA DOCUMENTO
            Assert.AreEqual("1", Sqlite("Database.mdb", "SELECT count(*) FROM FattureElettronichePA12CorpoSalvaDatiBeniServiziDL"), String.Join("|", messaggi))
            CType(Casella(fast, "Button3"), Button).PerformClick() ' the list of the PA documents
            Dim elenco As DataGridView = Casella(fast, "DataGridView4")
            elenco.CurrentCell = elenco.Item(1, 0)
            Solleva(elenco, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
            CType(Casella(fast, "RadioButton2"), RadioButton).Checked = True
            Casella(fast, "TextBox6").Text = "0000000"
            messaggi.Clear()
            CType(Casella(fast, "Button51"), Button).PerformClick()
            Assert.Contains("Documento Modificato.", messaggi)
        Finally
            dialoghi.Stop()
            Esci(principale)
        End Try
        Assert.AreEqual("0|0|0", Sqlite("Database.mdb", "SELECT (SELECT count(*) FROM FattureElettronichePA12),(SELECT count(*) FROM FattureElettronichePA12CorpoSalvaDatiBeniServiziDL),(SELECT count(*) FROM FattureElettronichePA12IntestazioneSalvaCC)"))
        Assert.AreEqual("1", Sqlite("Database.mdb", "SELECT count(*) FROM FattureElettronichePR12CorpoSalvaDatiBeniServiziDL"), "PR12")
    End Sub

    ' The shop's data and two customers put in; the quick composer opened from its menu item, the PA
    ' customer picked and one line of the given description added (Inserisci Riga).
    Private Function NuovaRiga(ByVal principale As Form, ByVal messaggi As List(Of String), ByVal descrizione As String) As Form
        Sqlite("Database.mdb", "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo,Provincia,Comune,ProgressivoInvio) VALUES (0,'Ottica Aurora Srl','Via Roma','10','00100','Roma (RM)','Italia','01234567890','01234567890','','','RM','Roma','');" &
               "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale,Piva,DomVia,DomN,DomCap,DomCitta,DomProvincia,DomStato,Fax1) VALUES ('Comune di Roma','','','','02438750586','Via del Campidoglio','1','00186','Roma','RM','Italia','UFABCD');" &
               "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale) VALUES ('','Rossi','Mario','RSSMRA70A01H501U');")
        Premi(principale, "FatturazioneElettRapidaV12ToolStripMenuItem")
        Dim fast As Form = Modulo("FatturePAFast")
        Attendi(Function() fast.Visible)
        Dim clienti As ComboBox = Casella(fast, "ComboBox2")
        clienti.SelectedIndex = clienti.FindString("Comune di Roma")
        Assert.AreEqual("Comune di Roma|02438750586", Casella(fast, "TextBox54").Text & "|" & Casella(fast, "TextBox56").Text)
        Casella(fast, "TextBox156").Text = descrizione
        Casella(fast, "TextBox157").Text = "1,00"
        Casella(fast, "TextBox158").Text = "PZ"
        CType(Casella(fast, "CheckBox1"), CheckBox).Checked = False
        CType(Casella(fast, "ComboBox4"), ComboBox).SelectedItem = "22"
        Casella(fast, "TextBox5").Text = "150,00"
        messaggi.Clear()
        CType(Casella(fast, "Button5"), Button).PerformClick() ' Inserisci Riga
        Return fast
    End Function

End Class
