Imports System.IO
Imports MySql.Data.MySqlClient
Imports NUnit.Framework

' The switch to the MySQL mode through Opzioni > Server Remoto (ServerRemoto), with Table19's iNet row
' pointing at the MariaDB of the tests (127.0.0.1, contabilita, ottica/ottica), then a z form on it,
' opened from its menu item. The licence stays locked and the internet check stays "0" (the maker's
' site and database fail here), so ATTIVA would refuse; MODIFICA is the way the code leaves.
<TestFixture>
Public Class ModoMySql

    Private Const Server As String = "Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;"

    <Test>
    Public Sub ServerRemotoPassaAMySqlEzAnagraficaClientiLeggeMariaDB()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim riga As DataGridViewRow
        Try
            Assert.AreEqual("0", Casella(principale, "TextBoxInternetCheck").Text)
            PassaAMySql(principale)
            ' On a database never switched to, the upgrade asks (its options table is new) about birthday reminders.
            Assert.AreEqual(3, messaggi.Count, String.Join(" / ", messaggi))
            Assert.AreEqual("Il servizio è già attivo. Modificare i parametri?", messaggi(0))
            StringAssert.Contains("compleanni", messaggi(1))
            Assert.AreEqual("Operazione Eseguita", messaggi(2))
            Assert.AreEqual("127.0.0.1|contabilita|ottica|ottica", String.Join("|", {"TextBoxiIndirizzo", "TextBoxiDatabase", "TextBoxiUser", "TextBoxiPassword"}.Select(Function(n) Casella(principale, n).Text)))
            For Each nome As String In {"TextBoxiSystem", "TextBoxiAnagrafica", "TextBoxiMerce", "TextBoxiPreventivi", "TextBoxiContabilità", "TextBoxiScadenzario", "TextBoxiAccount"}
                Assert.AreEqual("1", Casella(principale, nome).Text, nome)
            Next
            Assert.AreEqual("ON|SI|SI|SI|SI|SI|SI", Sqlite("Database.mdb", "SELECT CampoA1,CampoA6,CampoA7,CampoA8,CampoA9,CampoA10,CampoA11 FROM Table19 WHERE CODICE='iNet'"))
            ' AggiornaDBINTERNET ran on MariaDB (it made SetPointFidelity, with its four rows); MODIFICA logged.
            Assert.AreEqual(4, Leggi("SELECT count(*) FROM SetPointFidelity", ""))
            Assert.Greater(Leggi("SELECT count(*) FROM Operazioni WHERE Testo='MODIFICATO SISTEMA iNet' AND Utente=@valore", "Mario"), 0)

            ' A client written on MariaDB is listed by zAnagraficaClienti, opened from Anagrafiche > Anagrafica Clienti.
            Dim cognome As String = "Prova" & DateTime.Now.Ticks
            Using cn As New MySqlConnection(Server)
                cn.Open()
                Dim cmd As New MySqlCommand("INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,Tel1) VALUES ('',@Cognome,'Mario','0123456')", cn)
                cmd.Parameters.AddWithValue("@Cognome", cognome)
                cmd.ExecuteNonQuery()
            End Using
            Premi(principale, "ClientiToolStripMenuItem1")
            Dim clienti As Form = Modulo("zAnagraficaClienti")
            Attendi(Function() clienti.Visible)
            Dim griglia As DataGridView = Casella(clienti, "DataGridView1")
            riga = griglia.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) cognome.Equals(r.Cells(2).Value))
            Assert.AreEqual(3, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Assert.IsNotNull(riga, "row in the grid")
        Assert.AreEqual("Mario", riga.Cells(3).Value)
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    Private Shared Function Leggi(ByVal sql As String, ByVal valore As String) As Integer
        Using cn As New MySqlConnection(Server)
            cn.Open()
            Dim cmd As New MySqlCommand(sql, cn)
            cmd.Parameters.AddWithValue("@valore", valore)
            Return CInt(If(cmd.ExecuteScalar(), 0))
        End Using
    End Function

End Class
