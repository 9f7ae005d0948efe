Imports NUnit.Framework

' Revisione Ordinazione on the order that Documenti emits, opened from its menu item with its first
' year, month and number picked: on the Access files and, z, on MariaDB after the switch.
<TestFixture>
Public Class RevisioneOrdinazioneSconto

    ' A new row typed (the first unit, 3 Lenti at 20,00 and 22%) with a lone comma as its discount,
    ' which the discount box lets through: Inserisci riga stays off, and no error is shown or logged.
    <Test>
    Public Sub ScontoDiSolaVirgolaNonInserisceLaRiga()
        SolaVirgola(False)
    End Sub

    <Test>
    Public Sub zScontoDiSolaVirgolaNonInserisceLaRiga()
        SolaVirgola(True)
    End Sub

    Private Shared Sub SolaVirgola(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Documenti.Emesso(principale, messaggi, "Ordinazione", remota)
                                    Premi(principale, "ToolStripMenuItem58")
                                    Dim ordine As Form = Documenti.Carica(If(remota, "zRevOrdinazione", "RevOrdinazione"))
                                    Scegli(ordine, "ComboBox2", 0)
                                    Casella(ordine, "TextBox10").Text = "3"
                                    Casella(ordine, "TextBox11").Text = "Lenti"
                                    Casella(ordine, "TextBox12").Text = "20,00"
                                    Fatture.Scegli(ordine, "ComboBox3", "22")
                                    Casella(ordine, "TextBox14").Text = ","
                                    Assert.IsFalse(CType(Casella(ordine, "Button5"), Button).Enabled)
                                    Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                                End Sub, DialogResult.No)
    End Sub

End Class
