Imports NUnit.Framework

' Carico Semplice: goods loaded one after another in one open window, each with the supplier its
' box shows, as a user works them from Principale's menu, logged in, on the Access files and, for
' the z twin, on MariaDB.
<TestFixture>
Public Class CaricoSemplice

    ' Three new items, with Luxottica, with the box emptied by the next barcode, with Bausch: they
    ' carry 1, -1 and 2 with those names, and Statistiche Merce (the Access files only) counts them so.
    <Test>
    Public Sub CaricoSempliceFornitoreDellaCasella()
        FornitoreDellaCasella(False)
    End Sub

    <Test>
    Public Sub CaricoSempliceFornitoreDellaCasellaSuMySql()
        FornitoreDellaCasella(True)
    End Sub

    Private Shared Sub FornitoreDellaCasella(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim statistiche As String() = Nothing
        Try
            If remota Then PassaAMySql(principale)
            EseguiSu(remota, "INSERT INTO Magazzino (Nome) VALUES ('Centrale');" &
                     "INSERT INTO Fornitori (ID,RagioneSociale,Cognome,Nome,NomeMerce) VALUES (1,'Luxottica','','','Luxottica'),(2,'Bausch','','','Bausch')")
            Premi(principale, "ToolStripMenuItem1")
            messaggi.Clear()
            Dim carico As Form
            If remota Then
                carico = Modulo("zCaricoMerce")
                Attendi(Function() carico.Visible)
            Else
                carico = Apri("CaricoMerce") ' behind the module check, as in Magazzino's tests
            End If
            Dim fornitori As ComboBox = Casella(carico, "ComboBox2")
            For Each voce As String() In {New String() {"8001234567897", "Luxottica", "3"}, New String() {"8001234567903", "", "4"}, New String() {"8001234567910", "Bausch", "5"}}
                Casella(carico, "TextBox1").Text = voce(0)
                Casella(carico, "TextBox3").Text = "Montatura"
                If voce(1) <> "" Then Scegli(carico, "ComboBox2", fornitori.Items.IndexOf(voce(1)))
                Scegli(carico, "ComboBox1", 0)
                Casella(carico, "TextBox13").Text = voce(2)
                Clic(carico, "Button1")
            Next
            Assert.AreEqual(3, messaggi.Where(Function(m) m = "La merce è stata caricata.").Count(), String.Join(" / ", messaggi))
            If Not remota Then
                Premi(principale, "StatisticheMerceToolStripMenuItem")
                Dim griglia As Form = Modulo("StatisticheMerce")
                Clic(griglia, "Button1")
                statistiche = CType(Casella(griglia, "DataGridView1"), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", r.Cells(1).Value, r.Cells(2).Value)).ToArray()
            End If
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("8001234567897|1|Luxottica" & vbLf & "8001234567903|-1|" & vbLf & "8001234567910|2|Bausch", LeggiSu(remota, "SELECT CODBAR,FornitoreID,FornitoreNome FROM Merce ORDER BY ID"))
        If Not remota Then Assert.AreEqual({"Luxottica|3", "Bausch|5"}, statistiche)
    End Sub

End Class
