Imports System.IO
Imports NUnit.Framework

' The station's owner (Utente2), kept in the Access file where the users' forms write it: renamed
' from Modifica Dati Utente, then named on a lavorazione saved and modified from the client's card,
' on the Access files and, for the z twins, on MariaDB.
<TestFixture>
Public Class TitolareDellaPostazione

    <Test>
    Public Sub TitolareRinominatoELavorazioneSalvata()
        Titolare(False)
    End Sub

    <Test>
    Public Sub TitolareRinominatoELavorazioneSalvataSuMySql()
        Titolare(True)
    End Sub

    Private Shared Sub Titolare(ByVal remota As Boolean)
        Dim z As String = If(remota, "z", "")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            If remota Then
                PassaAMySql(principale)
                ' Mario, the administrator (password prova1), as Accedi makes him on the Access file.
                MySqlEsegui("INSERT INTO Utente (Nome,Cognome,Password,Ruolo,Indirizzo,Telefono,Cellulare,Attivo) VALUES ('Mario','-','tvsze5','Amministratore','-','-','-','SI')")
                messaggi.Clear()
            End If
            EseguiSu(remota, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Rossi','Maria','1970-05-01 00:00:00')")
            ' Modifica Dati Utente: Mario picked, his password given, his name, surname and password changed, SALVA.
            Premi(principale, "ToolStripMenuItem50")
            Dim modifica As Form = Modulo(z & "ModificaUtente")
            Attendi(Function() modifica.Visible)
            Dim utenti As ComboBox = Casella(modifica, "ComboBox2")
            utenti.SelectedIndex = utenti.Items.IndexOf("Mario")
            Casella(modifica, "TextBox9").Text = "prova1"
            Clic(modifica, "Button2")
            Casella(modifica, "TextBox1").Text = "Marco"
            Casella(modifica, "TextBox2").Text = "Bianchi"
            Casella(modifica, "TextBox3").Text = "marco123"
            Casella(modifica, "TextBox4").Text = "marco123"
            Clic(modifica, "Button1")
            Assert.AreEqual("Dati Modificati", Casella(modifica, "TextBox8").Text, String.Join(" / ", messaggi))
            modifica.Close()
            ' A lavorazione from the client's card: saved, picked in the list, its note changed and modified.
            Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo(z & "AnagraficaClienti")
            Attendi(Function() registro.Visible)
            Clic(registro, "Button4")
            Clic(registro, "Button5")
            Dim scheda As Form = Modulo(z & "SchedaCliente")
            Attendi(Function() scheda.Visible)
            Clic(scheda, "Button26")
            Dim lavori As Form = Modulo(z & "LavorazioniOrdinazioni")
            Attendi(Function() lavori.Visible)
            Clic(lavori, "Button1")
            Casella(lavori, "ComboBox1").Text = "Lavorazione"
            Casella(lavori, "TextBox9").Text = "Lenti progressive"
            Clic(lavori, "Button2")
            Dim elenco As DataGridView = Casella(lavori, "DataGridView4")
            elenco.CurrentCell = elenco.Rows(0).Cells(1)
            Solleva(elenco, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Casella(lavori, "TextBox9").Text = "Lenti progressive pronte"
            Clic(lavori, "Button2")
            Assert.AreEqual({"La rata è stata inserita.", "La scadenza è stata modificata."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Marco|Bianchi", LeggiSu(remota, "SELECT Nome,Cognome FROM Utente WHERE Ruolo='Amministratore'"))
        Assert.AreEqual("Marco", Sqlite("Database.mdb", "SELECT Nome FROM Utente2"))
        Assert.AreEqual("Marco|Lenti progressive pronte", LeggiSu(remota, "SELECT Campo1,Nota1 FROM Scadenzario"))
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

End Class
