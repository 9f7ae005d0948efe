Imports System.IO
Imports MySql.Data.MySqlClient
Imports NUnit.Framework

' Invoices, received invoices, receipts and the numbers and dates of documents (Contabilità), each
' job opened from its menu item on the Access files, and its z twin on MariaDB after the switch made
' through ServerRemoto's own code.
<TestFixture>
Public Class Fatture

    Private Const Server As String = "Data Source=127.0.0.1;Database=contabilita;User=ottica;Password=ottica;"

    <Test>
    Public Sub InsFatturaElencaDueClientiEPrendeIlSecondo()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Sqlite("Database.mdb", DatiSocietari & "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale) VALUES ('','Rossi','Mario','RSSMRA'),('','Verdi','Anna','VRDNNA')")
            Premi(principale, "ToolStripMenuItem11")
            Dim form As Form = Modulo("InsFattura")
            Attendi(Function() form.Visible)
            Dim clienti As ComboBox = Casella(form, "ComboBox1")
            Assert.AreEqual({"Rossi Mario", "Verdi Anna"}, clienti.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
            clienti.SelectedIndex = 1
            Assert.AreEqual("Verdi|Anna|VRDNNA", String.Join("|", {"TextBox19", "TextBox21", "TextBox9"}.Select(Function(n) Casella(form, n).Text)))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

    <Test>
    Public Sub zInsFatturaElencaDueClientiEPrendeIlSecondo()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            PassaAMySql(principale)
            Mysql(DatiSocietari & "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome,CodiceFiscale) VALUES ('','Rossi','Mario','RSSMRA'),('','Verdi','Anna','VRDNNA')")
            messaggi.Clear()
            Premi(principale, "ToolStripMenuItem11")
            Dim form As Form = Modulo("zInsFattura")
            Attendi(Function() form.Visible)
            Dim clienti As ComboBox = Casella(form, "ComboBox1")
            Assert.AreEqual({"Rossi Mario", "Verdi Anna"}, clienti.Items.Cast(Of Object).Select(Function(o) o.ToString()).ToArray())
            clienti.SelectedIndex = 1
            Assert.AreEqual("Verdi|Anna|VRDNNA", String.Join("|", {"TextBox19", "TextBox21", "TextBox9"}.Select(Function(n) Casella(form, n).Text)))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' The shop's header (the company data) that the invoice forms ask for before they open.
    Private Const DatiSocietari As String = "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Provincia) VALUES (1,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','MI');"

    ' A statement run on the remote database (contabilita); the first column of its first row.
    Private Shared Function Mysql(ByVal sql As String) As Object
        Using cn As New MySqlConnection(Server)
            cn.Open()
            Return New MySqlCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

End Class
