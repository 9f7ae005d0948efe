Imports NUnit.Framework

' Revisione Ordinazione on the order that Documenti emits (2 Montatura at 50,00 and 22%, 1 Astuccio
' at 5,00 and 4%), opened from its menu item and picked as the user picks it: on the Access files
' and, z, on MariaDB after the switch.
<TestFixture>
Public Class RevisioneOrdinazione

    ' The second surcharge box left empty, then the preview printed: the order's total, 127,20, is
    ' printed, and no error.
    <Test>
    Public Sub RevOrdinazioneStampaConMaggiorazioneVuota()
        MaggiorazioneVuota(False)
    End Sub

    <Test>
    Public Sub zRevOrdinazioneStampaConMaggiorazioneVuota()
        MaggiorazioneVuota(True)
    End Sub

    Private Shared Sub MaggiorazioneVuota(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Dim ordine As Form = Apri(principale, messaggi, remota)
                                    Casella(ordine, "TextBox16").Text = ""
                                    Dim testo As String = String.Join(vbLf, StampaPdf(Sub() Clic(ordine, "Button7")).Select(AddressOf TestoPdf))
                                    Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                                    StringAssert.IsMatch("(^|\s)127,20(\s|$)", testo)
                                End Sub, DialogResult.No)
    End Sub

    ' A row of 2 × 10 with a discount of 15 typed before its VAT rate (22) is chosen, and the unit
    ' picked again: Inserisci riga stays enabled (15 is below 2 × 10), and the row is added with a
    ' total of 6,10.
    <Test>
    Public Sub RevOrdinazioneScontoPrimaDellAliquota()
        ScontoPrimaDellAliquota(False)
    End Sub

    <Test>
    Public Sub zRevOrdinazioneScontoPrimaDellAliquota()
        ScontoPrimaDellAliquota(True)
    End Sub

    Private Shared Sub ScontoPrimaDellAliquota(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Dim ordine As Form = Apri(principale, messaggi, remota)
                                    Dim inserisci As Button = Casella(ordine, "Button5")
                                    Scegli(ordine, "ComboBox2", 0)
                                    Casella(ordine, "TextBox10").Text = "2"
                                    Casella(ordine, "TextBox11").Text = "Lenti"
                                    Casella(ordine, "TextBox12").Text = "10"
                                    Casella(ordine, "TextBox14").Text = "15"
                                    Fatture.Scegli(ordine, "ComboBox3", "22")
                                    Assert.IsTrue(inserisci.Enabled, "after the VAT rate")
                                    Scegli(ordine, "ComboBox2", 0)
                                    Assert.IsTrue(inserisci.Enabled, "after the unit")
                                    Clic(ordine, "Button5")
                                    Dim righe As DataGridView = Casella(ordine, "DataGridView1")
                                    Assert.AreEqual(3, righe.RowCount)
                                    Assert.AreEqual(6.1, CDbl(righe.Rows(2).Cells(8).Value), 0.001)
                                    Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                                End Sub, DialogResult.No)
    End Sub

    ' The order emitted, then opened in Revisione Ordinazione (first year, month and number).
    Private Shared Function Apri(ByVal principale As Form, ByVal messaggi As List(Of String), ByVal remota As Boolean) As Form
        Documenti.Emesso(principale, messaggi, "Ordinazione", remota)
        Premi(principale, "ToolStripMenuItem58")
        Return Documenti.Carica(If(remota, "zRevOrdinazione", "RevOrdinazione"))
    End Function

End Class
