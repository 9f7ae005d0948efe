' Drives Registra Fattura and Modifica DDT through two shared routines, each run by a pair of
' tests: once with remota False and once with True, the z-prefixed test. The remota flag picks the
' z form names and is passed on to EseguiSu, which seeds the data. Each routine seeds its rows,
' opens the form from a menu item, works its controls and asserts. It then closes the main form in
' Finally and checks that no Error.log was written.
Imports System.IO
Imports NUnit.Framework

' Registra Fattura (InsFatturaR) and Modifica DDT (ModDDT) opened from their menu items: on the
' Access files and, for the z twins, on MariaDB after the switch.
<TestFixture>
Public Class RegistraFatturaEModificaDDT

    ' Registra Fattura: a row of 4 × 25,00 at 4 %, then the invoice's date moved back a day; the row
    ' keeps its rate and its total, and so does the invoice.
    <Test>
    Public Sub RegistraFatturaNuovaDataTieneLAliquota()
        NuovaData(False)
    End Sub

    <Test>
    Public Sub zRegistraFatturaNuovaDataTieneLAliquota()
        NuovaData(True)
    End Sub

    ''' <summary>
    ''' The switch comes through AccediSu itself, so the inserts below already follow it.
    ''' </summary>
    Private Shared Sub NuovaData(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            EseguiSu(remota, "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');" &
                     "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,Piva) VALUES ('Lenti Srl','','','01111111111');" &
                     "INSERT INTO Pagamento (Nome) VALUES ('Contanti');INSERT INTO Misura (Nome) VALUES ('pz');")
            Premi(principale, "ToolStripMenuItem12")
            Dim registra As Form = Modulo(If(remota, "zInsFatturaR", "InsFatturaR"))
            Attendi(Function() registra.Visible)
            Riga(registra, "4", "Astuccio", "25", "4")
            ' The date moves back after the row exists, so the assertions check that the row keeps
            ' its rate and total across the date change.
            CType(Casella(registra, "DateTimePicker1"), DateTimePicker).Value = Date.Today.AddDays(-1)
            Dim voce As DataGridViewRow = CType(Casella(registra, "DataGridView1"), DataGridView).Rows(0)
            Dim totale As Object = CType(Casella(registra, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value
            ' Cell 6 holds the rate and cell 8 the row total. With 4 × 25,00 = 100,00 at 4 %, the
            ' expected string is "4|104,00|104,00", and the invoice total in DataGridView3 must
            ' match the row.
            Assert.AreEqual("4|104,00|104,00", voce.Cells(6).Value & "|" & voce.Cells(8).Value & "|" & totale)
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        ' This check runs after Finally, so anything logged while Esci closes the forms also fails
        ' the test.
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' Modifica DDT: on a DDT of 2 × 150,00 and 1 × 100,00, a row of 2 × 12,50 with an amount of
    ' 20,00, its VAT picked last, is inserted.
    <Test>
    Public Sub ModificaDDTAliquotaSceltaPerUltima()
        AliquotaPerUltima(False)
    End Sub

    <Test>
    Public Sub zModificaDDTAliquotaSceltaPerUltima()
        AliquotaPerUltima(True)
    End Sub

    Private Shared Sub AliquotaPerUltima(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi, DialogResult.No)
        Try
            ' The switch must happen before EseguiSu, because the seeding and every form opened
            ' below depend on remota.
            If remota Then PassaAMySql(principale)
            EseguiSu(remota, "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome) VALUES ('Lenti Srl','Bianchi','Mario');" &
                     "INSERT INTO Misura (Nome) VALUES ('Pz'); INSERT INTO Pagamento (Nome) VALUES ('Contanti');" &
                     "INSERT INTO DatiDDT (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Roma','1','00100','Roma','Italia','01234567890','','','')")
            ' A DDT with two rows is first emitted through InsDDT, so ModDDT has one to pick at
            ' index 0.
            Premi(principale, "EmettiToolStripMenuItem")
            Dim nuovo As Form = Modulo(If(remota, "zInsDDT", "InsDDT"))
            Scegli(nuovo, "ComboBox1", 0)
            Scegli(nuovo, "ComboBox4", 0)
            Riga(nuovo, "2", "Montatura", "150,00", "0")
            Riga(nuovo, "1", "Astuccio", "100,00", "0")
            Casella(nuovo, "TextBox23").Text = "Riparazione"
            Clic(nuovo, "Button6")
            Premi(principale, "ModificaToolStripMenuItem")
            Dim ddt As Form = Modulo(If(remota, "zModDDT", "ModDDT"))
            Scegli(ddt, "ComboBox1", 0)
            Scegli(ddt, "ComboBox9", 0)
            Scegli(ddt, "ComboBox2", 0)
            Casella(ddt, "TextBox10").Text = "2"
            Casella(ddt, "TextBox11").Text = "Lente"
            Casella(ddt, "TextBox12").Text = "12,50"
            Casella(ddt, "TextBox14").Text = "20,00"
            ' The VAT rate is set only after quantity, description, price and amount, which is the
            ' order under test.
            CType(Casella(ddt, "ComboBox3"), ComboBox).SelectedItem = "10"
            Clic(ddt, "Button5")
            ' Three rows means the two emitted rows plus the inserted one.
            Assert.AreEqual(3, CType(Casella(ddt, "DataGridView1"), DataGridView).Rows.Count)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

End Class
