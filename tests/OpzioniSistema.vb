Imports NUnit.Framework

' Opzioni > Opzioni di Sistema (OpzioniSistema): the options that Principale reads at every start
' from TORVALIOOpzioni of the Access file, in either mode.
<TestFixture>
Public Class OpzioniSistema

    ' MenuOculista (its row missing, as before the first save) set to Entrambe and AvvisoCompleanni
    ' to NO: saved and logged, the Oculista menu shown at once and Anagrafica Pazienti opened from
    ' it, both values shown again when the form reopens, and no birthday message at the next start
    ' on a client's birthday. After the switch to MariaDB, Oculista alone hides the optician's menus.
    <Test>
    Public Sub OpzioniDiSistemaMenuOculistaECompleanni()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", "DELETE FROM TORVALIOOpzioni WHERE Descrizione='MenuOculista'")
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','" & Date.Today.AddYears(-40).ToString("yyyy-MM-dd") & " 00:00:00')")
            Salva(principale, "SI", "", "NO", "Entrambe")
            Assert.AreEqual(1, messaggi.Count, String.Join(" / ", messaggi))
            Assert.AreEqual("NO" & vbLf & "Entrambe", Sqlite("Database.mdb", "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione IN ('AvvisoCompleanni','MenuOculista') ORDER BY Descrizione"))
            StringAssert.Contains("AvvisoCompleanni=NO", Sqlite("Database.mdb", "SELECT Testo FROM Operazioni WHERE Utente='Mario' AND Testo LIKE 'Modificate le opzioni di sistema%'"))
            Dim menu As ToolStripMenuItem = Casella(principale, "OculistaToolStripMenuItem")
            Assert.IsTrue(menu.Visible AndAlso CType(Casella(principale, "ClientiToolStripMenuItem"), ToolStripMenuItem).Visible)
            Premi(principale, "AnagraficaToolStripMenuItem")
            Dim registro As Form = Modulo("AnagraficaOculista")
            Attendi(Function() registro.Visible)
            registro.Close()

            messaggi.Clear()
            Chiudi(principale)
            AzzeraModulo("Principale")
            RispondiMessaggi(New List(Of String), DialogResult.Yes).Stop()
            principale = Avvia()
            Assert.IsFalse(messaggi.Any(Function(m) m.StartsWith("Compleanni")), String.Join(" / ", messaggi))
            Assert.IsTrue(CType(Casella(principale, "OculistaToolStripMenuItem"), ToolStripMenuItem).Visible)

            PassaAMySql(principale)
            Salva(principale, "NO", "Entrambe", "NO", "Oculista")
            Assert.IsTrue(CType(Casella(principale, "OculistaToolStripMenuItem"), ToolStripMenuItem).Visible)
            Assert.IsFalse(CType(Casella(principale, "ClientiToolStripMenuItem"), ToolStripMenuItem).Visible)
            Assert.AreEqual("Oculista", Sqlite("Database.mdb", "SELECT Stato1 FROM TORVALIOOpzioni WHERE Descrizione='MenuOculista'"))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Opzioni di Sistema opened from its menu item, the values shown checked (AvvisoCompleanni,
    ' MenuOculista), the new ones picked and saved (Salva Modifiche).
    Private Shared Sub Salva(ByVal principale As Form, ByVal compleanni As String, ByVal menu As String, ByVal nuoviCompleanni As String, ByVal nuovoMenu As String)
        Premi(principale, "ToolStripMenuItem24")
        Dim opzioni As Form = Modulo("OpzioniSistema")
        Attendi(Function() opzioni.Visible)
        Assert.AreEqual(compleanni & "|" & menu, Casella(opzioni, "ComboBox1").Text & "|" & Casella(opzioni, "ComboBox8").Text)
        CType(Casella(opzioni, "ComboBox1"), ComboBox).SelectedItem = nuoviCompleanni
        CType(Casella(opzioni, "ComboBox8"), ComboBox).SelectedItem = nuovoMenu
        Clic(opzioni, "Button1")
        Attendi(Function() Not opzioni.Visible)
    End Sub

End Class
