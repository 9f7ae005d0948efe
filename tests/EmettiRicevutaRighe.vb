Imports System.IO
Imports NUnit.Framework

' Emetti Ricevuta Fiscale opened from its menu item with the administrator logged in, on the Access
' files and, for the z twin, on MariaDB after the switch: a unit picked last, a discount box emptied
' and a row edited.
<TestFixture>
Public Class EmettiRicevutaRighe

    ' 2 pieces at 12,50, VAT 10 and a discount of 20,00, the unit picked last: Inserisci riga is
    ' enabled, and the line total is (25,00 - 20,00) × 1,10 = 5,50.
    <Test>
    Public Sub UnitaSceltaPerUltima()
        UnitaPerUltima(False)
    End Sub

    <Test>
    Public Sub zUnitaSceltaPerUltima()
        UnitaPerUltima(True)
    End Sub

    Private Shared Sub UnitaPerUltima(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            Dim form As Form = Apri(principale, remota, messaggi)
            Casella(form, "TextBox10").Text = "2"
            Casella(form, "TextBox11").Text = "Montatura"
            Casella(form, "TextBox12").Text = "12,50"
            Scegli(form, "ComboBox3", CType(Casella(form, "ComboBox3"), ComboBox).Items.IndexOf("10"))
            Casella(form, "TextBox14").Text = "20,00"
            Scegli(form, "ComboBox2", 0)
            Clic(form, "Button5")
            Assert.AreEqual("5,50", Convert.ToString(CType(Casella(form, "DataGridView1"), DataGridView).Rows(0).Cells(8).Value))
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' A discount of 10 typed, then the box emptied: Calcola % is off again.
    <Test>
    Public Sub ScontoSvuotato()
        Svuotato(False)
    End Sub

    <Test>
    Public Sub zScontoSvuotato()
        Svuotato(True)
    End Sub

    Private Shared Sub Svuotato(ByVal remota As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            Dim form As Form = Apri(principale, remota, messaggi)
            Dim calcola As Button = Casella(form, "Button9")
            Casella(form, "TextBox14").Text = "10"
            Assert.IsTrue(calcola.Enabled)
            Casella(form, "TextBox14").Text = ""
            Assert.IsFalse(calcola.Enabled)
        Finally
            Esci(principale)
        End Try
    End Sub

    ' A row of 2 × 10,00, VAT 10, no discount, picked and edited to a discount of 0,50 (Modifica
    ' riga): (20,00 - 0,50) × 1,10 = 21,45. On the z twin, a row of 2 × 15,00 edited to 15,5 with a
    ' discount typed as 0: (15,50 + 1,55) × 2 = 34,10.
    <Test>
    Public Sub RigaModificataConScontoSottoLUnita()
        RigaModificata(False, "10,00", "0,50", "21,45")
    End Sub

    <Test>
    Public Sub zRigaModificataConPrezzoConDecimali()
        RigaModificata(True, "15,5", "0", "34,10")
    End Sub

    Private Shared Sub RigaModificata(ByVal remota As Boolean, ByVal prezzo As String, ByVal sconto As String, ByVal totale As String)
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, remota)
        Try
            Dim form As Form = Apri(principale, remota, messaggi)
            Riga(form, "2", "Montatura", If(remota, "15,00", "10,00"), "10")
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Solleva(righe, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
            Casella(form, "TextBox12").Text = prezzo
            Casella(form, "TextBox14").Text = sconto
            Clic(form, "Button10") ' Modifica riga
            Assert.AreEqual(totale, Convert.ToString(righe.Rows(0).Cells(8).Value))
            Assert.IsEmpty(messaggi)
        Finally
            Esci(principale)
        End Try
        Assert.IsFalse(File.Exists(Path.Combine(Application.StartupPath, "Error.log")), "Error.log")
    End Sub

    ' The data put in the storage of the test, then Emetti Ricevuta Fiscale (its z twin when remota)
    ' opened from its menu item, the messages until then forgotten.
    Private Shared Function Apri(ByVal principale As Form, ByVal remota As Boolean, ByVal messaggi As List(Of String)) As Form
        EseguiSu(remota, Dati)
        messaggi.Clear()
        Premi(principale, "ToolStripMenuItem18")
        Dim form As Form = Modulo(If(remota, "z", "") & "InsRicevutaFiscale")
        Attendi(Function() form.Visible)
        Return form
    End Function

    ' A unit, a payment and the shop's header.
    Private Const Dati As String = "INSERT INTO Misura (Nome) VALUES ('pz'); INSERT INTO Pagamento (Nome) VALUES ('Contanti');" &
        "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (0,'Ottica Prova','Via Dante','3','20100','Milano','Italia','01234567890','01234567890','','');"

End Class
