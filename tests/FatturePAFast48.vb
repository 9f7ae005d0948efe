Imports NUnit.Framework

' The quick 1.2 e-invoice (Fatturazione Elett. Rapida v1.2): what the user types into a line ends
' up in the invoice's XML, which must stay well formed.
<TestFixture>
Public Class FatturePAFast48

    ' A line whose description holds angle brackets, as a user may type it ("Lenti <progressive>"):
    ' the XML the form shows after Inserisci Riga loads, and the description reads back as typed.
    <Test>
    Public Sub DescrizioneConParentesiAngolariDaUnXMLValido()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Sqlite("Database.mdb", "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo,Provincia,Comune,ProgressivoInvio) VALUES (0,'Ottica Aurora Srl','Via Roma','10','00100','Roma (RM)','Italia','01234567890','01234567890','','','RM','Roma','');" &
               "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale,Piva,ResVia,ResN,ResCap,ResCitta,ResProvincia,ResStato,Fax1) VALUES ('Comune di Roma','','','','02438750586','Via del Campidoglio','1','00186','Roma','RM','Italia','UFABCD');")
        Dim xml As String
        Try
            Premi(principale, "FatturazioneElettRapidaV12ToolStripMenuItem")
            Dim fast As Form = Modulo("FatturePAFast")
            Attendi(Function() fast.Visible)
            Dim clienti As ComboBox = Casella(fast, "ComboBox2")
            clienti.SelectedIndex = clienti.FindString("Comune di Roma")
            Casella(fast, "TextBox156").Text = "Lenti <progressive>"
            Casella(fast, "TextBox157").Text = "1,00"
            Casella(fast, "TextBox158").Text = "PZ"
            CType(Casella(fast, "CheckBox1"), CheckBox).Checked = False
            CType(Casella(fast, "ComboBox4"), ComboBox).SelectedItem = "22"
            Casella(fast, "TextBox5").Text = "150,00"
            messaggi.Clear()
            CType(Casella(fast, "Button5"), Button).PerformClick() ' Inserisci Riga
            Assert.AreEqual({"Riga Inserita."}, messaggi.ToArray())
            xml = Casella(fast, "TextBox172").Text
        Finally
            Esci(principale)
        End Try

        Dim documento As New Xml.XmlDocument()
        documento.LoadXml(xml)
        Assert.AreEqual("Lenti <progressive>", documento.SelectSingleNode("//DettaglioLinee/Descrizione").InnerText)
    End Sub

End Class
