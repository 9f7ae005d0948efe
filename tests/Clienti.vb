Imports System.IO
Imports NUnit.Framework

' The clients' jobs (Anagrafiche): the register, the client card, the envelopes, the phone book, as
' a user works them from Principale's menu, logged in, on the Access files and on MariaDB.
<TestFixture>
Public Class Clienti

    <Test>
    Public Sub AnagraficaClientiInserisceCercaModificaApreEdElimina()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Try
            Premi(principale, "ClientiToolStripMenuItem1")
            Dim registro As Form = Modulo("AnagraficaClienti")
            Attendi(Function() registro.Visible)
            ' New client: the register gives way to InsCliente, whose SALVA opens the new client's card.
            Premi(registro, "Button1")
            Dim nuovo As Form = Modulo("InsCliente")
            Attendi(Function() nuovo.Visible)
            Scrivi(nuovo, "TextBox2", "Rossi", "TextBox3", "Maria", "TextBox17", "Firenze", "TextBox23", "055123456", "TextBox8", "Prato")
            Premi(nuovo, "Button1")
            Dim scheda As Form = Modulo("SchedaCliente")
            Attendi(Function() scheda.Visible)
            Assert.AreEqual("Rossi|Maria|Firenze|055123456", String.Join("|", {"TextBox1", "TextBox2", "TextBox3", "TextBox5"}.Select(Function(n) Casella(scheda, n).Text)))
            ' SALVA on the card keeps the client and gives the client a fidelity card.
            Premi(scheda, "Button2")
            scheda.Close()
            registro = Modulo("AnagraficaClienti")
            Attendi(Function() registro.Visible)
            Sqlite("Database.mdb", "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,DataNascita) VALUES ('','Bianchi','Luca','1980-01-01 00:00:00')")
            CType(Casella(registro, "RadioButton2"), RadioButton).Checked = True ' Cognome
            Scrivi(registro, "TextBox1", "Ros")
            Premi(registro, "Button4")
            Dim griglia As DataGridView = Casella(registro, "DataGridView1")
            Assert.AreEqual("Rossi Maria 055123456 Firenze", String.Join(" ", {2, 3, 5, 8}.Select(Function(c) griglia.Rows(0).Cells(c).Value)), "one row")
            Assert.AreEqual(1, griglia.RowCount)
            ' Modify: ModCliente on the selected client; its SALVA writes and lists again.
            Premi(registro, "Button2")
            Dim modifica As Form = Modulo("ModCliente")
            Attendi(Function() modifica.Visible)
            Assert.AreEqual("Maria|Prato", Casella(modifica, "TextBox3").Text & "|" & Casella(modifica, "TextBox8").Text)
            Scrivi(modifica, "TextBox3", "Anna", "TextBox16", "anna@example.org")
            Premi(modifica, "Button1")
            Assert.AreEqual("Anna", griglia.Rows(0).Cells(3).Value)
            ' Open the card of the selected client, then back to the register.
            Premi(registro, "Button5")
            scheda = Modulo("SchedaCliente")
            Attendi(Function() scheda.Visible)
            Assert.AreEqual("Anna|anna@example.org", Casella(scheda, "TextBox2").Text & "|" & Casella(scheda, "TextBox34").Text)
            scheda.Close()
            registro = Modulo("AnagraficaClienti")
            Attendi(Function() registro.Visible)
            ' Delete, answered Yes: the client and the client's fidelity card go.
            CType(Casella(registro, "RadioButton2"), RadioButton).Checked = True
            Scrivi(registro, "TextBox1", "Ros")
            Premi(registro, "Button4")
            Premi(registro, "Button3")
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Bianchi", Sqlite("Database.mdb", "SELECT group_concat(Cognome) FROM Anagrafica"))
        Assert.AreEqual("0", Sqlite("Database.mdb", "SELECT count(*) FROM TessereFidelity"))
        Assert.AreEqual("Inserito il Cliente:  Rossi Maria|Modificati i dati del Cliente:  Rossi Anna|Eliminato il cliente  (Rossi Anna)",
                        Sqlite("Database.mdb", "SELECT group_concat(Testo,'|') FROM Operazioni WHERE Testo LIKE '%liente%' AND Testo NOT LIKE 'Aperta%' AND Testo NOT LIKE '%da scheda%'"))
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
        Dim b As Object = Casella(form, pulsante)
        If TypeOf b Is ToolStripMenuItem Then
            Programma.Premi(form, pulsante)
        Else
            CType(b, Button).PerformClick()
        End If
    End Sub

End Class
