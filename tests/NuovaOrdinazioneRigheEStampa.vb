Imports System.IO
Imports NUnit.Framework

' Nuova Ordinazione (InsOrdinazione, and zInsOrdinazione on MariaDB after the switch) opened from its
' menu item with the suppliers of Documenti.
<TestFixture>
Public Class NuovaOrdinazioneRigheEStampa

    ' A row of 2 Lenti at 12,35 and 22% (2 x 15,07 = 30,14 with VAT), picked again and saved with
    ' Modifica riga, its discount typed as 0: no error is shown and the row keeps its 30,14.
    <Test>
    Public Sub zOrdinazioneRigaModificataConScontoZero()
        Documenti.Prova(True, Sub(principale, messaggi)
                                  Dim ordine As Form = Nuova(principale, True)
                                  Scegli(ordine, "ComboBox1", 1)
                                  Riga(ordine, "2", "Lenti", "12,35", "22", "0")
                                  Dim righe As DataGridView = Casella(ordine, "DataGridView1")
                                  righe.CurrentCell = righe.Rows(0).Cells(3)
                                  Solleva(righe, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
                                  Casella(ordine, "TextBox14").Text = "0"
                                  Clic(ordine, "Button10")
                                  Assert.IsEmpty(messaggi, String.Join(" / ", messaggi))
                                  Assert.AreEqual(30.14, CDbl(righe.Rows(0).Cells(8).Value), 0.001)
                              End Sub)
    End Sub

    <Test>
    Public Sub OrdinazioneStampataDopoUnErrore()
        StampaDopoUnErrore(False)
    End Sub

    <Test>
    Public Sub zOrdinazioneStampataDopoUnErrore()
        StampaDopoUnErrore(True)
    End Sub

    ' An order to Bianchi of 1 Montatura, its transport cost box clicked and left empty, emitted
    ' and printed in two copies: the empty box is reported as an error on each copy, and each copy
    ' still has the row.
    Private Shared Sub StampaDopoUnErrore(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Dim ordine As Form = Nuova(principale, remota)
                                    Scegli(ordine, "ComboBox1", 1)
                                    Riga(ordine, "1", "Montatura", "50,00", "22")
                                    Solleva(Casella(ordine, "TextBox15"), "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
                                    Dim copie As String() = StampaPdf(Sub() Clic(ordine, "Button6"), 2).Select(AddressOf TestoPdf).ToArray()
                                    Assert.AreEqual(2, copie.Length)
                                    Assert.IsTrue(copie.All(Function(t) t.Contains("Montatura")), String.Join(vbLf, copie))
                                    StringAssert.StartsWith("Unexpected error", messaggi.Last())
                                    File.Delete(Path.Combine(Application.StartupPath, "Error.log"))
                                End Sub)
    End Sub

    <Test>
    Public Sub OrdinazioneImmediataAUnaDitta()
        ImmediataAUnaDitta(False)
    End Sub

    <Test>
    Public Sub zOrdinazioneImmediataAUnaDitta()
        ImmediataAUnaDitta(True)
    End Sub

    ' An order to Occhi Spa typed by hand, no supplier picked, emitted with IMMEDIATA: no warning
    ' that the supplier's data were removed, and the order is headed to the company (R).
    Private Shared Sub ImmediataAUnaDitta(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Dim ordine As Form = Nuova(principale, remota)
                                    Casella(ordine, "TextBox20").Text = "Occhi Spa"
                                    Riga(ordine, "1", "Lenti", "10,00", "22")
                                    Clic(ordine, "Button2")
                                    Assert.AreEqual({"Ordinazione emessa", "Si desidera stampare 2 copie dell'ordinazione appena emessa?"}, messaggi.ToArray())
                                End Sub, DialogResult.No)
        Assert.AreEqual("Occhi Spa|R", LeggiSu(remota, "SELECT RagSociale,Intestazione FROM ClienteOrdinazione"))
    End Sub

    <Test>
    Public Sub OrdinazioneNonSalvataNonLasciaRighe()
        NonSalvata(False, 3)
    End Sub

    <Test>
    Public Sub zOrdinazioneNonSalvataNonLasciaRighe()
        NonSalvata(True, 1)
    End Sub

    ' An order to Occhi Spa typed by hand, its one row's cella then emptied (the quantity on
    ' MariaDB, the description on Access: the save stops on it), emitted with IMMEDIATA: it is not
    ' said to be emitted, and neither the order nor its supplier's row stays in the database.
    Private Shared Sub NonSalvata(ByVal remota As Boolean, ByVal cella As Integer)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Dim ordine As Form = Nuova(principale, remota)
                                    Casella(ordine, "TextBox20").Text = "Occhi Spa"
                                    Riga(ordine, "1", "Lenti", "10,00", "22")
                                    CType(Casella(ordine, "DataGridView1"), DataGridView).Rows(0).Cells(cella).Value = Nothing
                                    Clic(ordine, "Button2")
                                    Assert.IsFalse(messaggi.Contains("Ordinazione emessa"), String.Join(" / ", messaggi))
                                    File.Delete(Path.Combine(Application.StartupPath, "Error.log"))
                                End Sub, DialogResult.No)
        Assert.AreEqual("0|0", LeggiSu(remota, "SELECT (SELECT count(*) FROM Ordinazioni),(SELECT count(*) FROM ClienteOrdinazione)"))
    End Sub

    ' Nuova ordinazione opened from its menu item, with the first payment picked.
    Private Shared Function Nuova(ByVal principale As Form, ByVal remota As Boolean) As Form
        Premi(principale, "NuovaOrdinazioneToolStripMenuItem")
        Dim ordine As Form = Modulo(If(remota, "zInsOrdinazione", "InsOrdinazione"))
        Scegli(ordine, "ComboBox4", 0)
        Return ordine
    End Function

End Class
