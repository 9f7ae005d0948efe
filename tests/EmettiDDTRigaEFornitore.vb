Imports NUnit.Framework

' Emetti DDT opened from its menu item with the administrator logged in, on the Access files and,
' for the z twin, on MariaDB after the switch through ServerRemoto: a row that cannot be computed,
' and a supplier gone from the register.
<TestFixture>
Public Class EmettiDDTRigaEFornitore

    ' A quantity typed as a lone comma, then Inserisci riga: one error is shown and no half-filled
    ' row stays in the grid.
    <Test>
    Public Sub InsDDTRigaNonCalcolabileTolta()
        RigaNonCalcolabile(False)
    End Sub

    <Test>
    Public Sub zInsDDTRigaNonCalcolabileTolta()
        RigaNonCalcolabile(True)
    End Sub

    ' On MariaDB, the first supplier of the list deleted (as from another workstation) after the form
    ' was opened, then picked: one error. The other supplier picked next: its data shown, with no
    ' further error.
    <Test>
    Public Sub zInsDDTFornitoreTolto()
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Try
            Dim form As Form = Apertura(principale, True)
            EseguiSu(True, "DELETE FROM Fornitori WHERE Cognome='Bianchi'")
            messaggi.Clear()
            Scegli(form, "ComboBox1", 0)
            Assert.AreEqual(1, messaggi.Count)
            Scegli(form, "ComboBox1", 1)
            Assert.AreEqual("Rossi", Casella(form, "TextBox19").Text)
            Assert.AreEqual(1, messaggi.Count)
        Finally
            Esci(principale)
        End Try
    End Sub

    Private Shared Sub RigaNonCalcolabile(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            Dim form As Form = Apertura(principale, remota)
            messaggi.Clear()
            Scegli(form, "ComboBox2", 0)
            Casella(form, "TextBox10").Text = ","
            Casella(form, "TextBox11").Text = "Montatura"
            Casella(form, "TextBox12").Text = "10,00"
            Clic(form, "Button5")
            Assert.AreEqual(1, messaggi.Count)
            Assert.AreEqual(0, CType(Casella(form, "DataGridView1"), DataGridView).RowCount)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' Two suppliers, a unit and the shop's DDT header stored, then Emetti DDT opened from its menu item.
    Private Shared Function Apertura(ByVal principale As Form, ByVal remota As Boolean) As Form
        EseguiSu(remota, "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome) VALUES ('Lenti Srl','Bianchi','Mario');" &
            "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome) VALUES ('Montature Spa','Rossi','Luca');" &
            "INSERT INTO Misura (Nome) VALUES ('pz');" &
            "INSERT INTO DatiDDT (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');")
        Premi(principale, "EmettiToolStripMenuItem")
        Dim form As Form = Modulo(If(remota, "zInsDDT", "InsDDT"))
        Attendi(Function() form.Visible)
        Return form
    End Function

End Class
