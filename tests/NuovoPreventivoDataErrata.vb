Imports NUnit.Framework

' Nuovo Preventivo (InsPreventivo) opened from its menu item, with a client, a unit, a payment and
' the shop's header on the Access files.
<TestFixture>
Public Class NuovoPreventivoDataErrata

    ' A row of 1 Montatura at 50,00 and 22% for the first client, the date typed as 31 November,
    ' then EMETTI: the save stops on the date, so the quote is not said to be issued, nothing is
    ' written, and the row stays on the form to be sent again.
    <Test>
    Public Sub PreventivoConDataErrataNonEmesso()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi, DialogResult.No)
        Try
            EseguiSu(False, "INSERT INTO Anagrafica (RagioneSociale,Cognome,Nome) VALUES ('','Rossi','Anna');" &
                     "INSERT INTO Misura (Nome) VALUES ('Pz'); INSERT INTO Pagamento (Nome) VALUES ('Contanti');" &
                     "INSERT INTO DatiPreventivi (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','');")
            Premi(principale, "ToolStripMenuItem42")
            Dim preventivo As Form = Modulo("InsPreventivo")
            Scegli(preventivo, "ComboBox1", 0)
            Scegli(preventivo, "ComboBox4", 0)
            Riga(preventivo, "1", "Montatura", "50,00", "22")
            Casella(preventivo, "TextBox2").Text = "31/11/" & Now.Year
            messaggi.Clear()
            Clic(preventivo, "Button6")
            Assert.IsFalse(messaggi.Contains("Preventivo emesso"), String.Join(" / ", messaggi))
            Assert.AreEqual("0", LeggiSu(False, "SELECT count(*) FROM Preventivi"))
            Assert.AreEqual(1, CType(Casella(preventivo, "DataGridView1"), DataGridView).RowCount)
        Finally
            Esci(principale)
        End Try
    End Sub

End Class
