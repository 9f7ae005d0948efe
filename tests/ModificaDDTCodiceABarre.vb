Imports NUnit.Framework

' Modifica DDT (Contabilità > DDT > Modifica) on the Access files: a code typed in the bar code box.
<TestFixture>
Public Class ModificaDDTCodiceABarre

    ' On the DDT just emitted, opened in Modifica, a price typed by mistake in the bar code box
    ' (12 characters with a decimal comma): nothing is looked up, no error is shown or logged.
    <Test>
    Public Sub CodiceConLaVirgolaNonFermaLaModifica()
        Documenti.Prova(False, Sub(principale, messaggi)
                                   Documenti.Emesso(principale, messaggi, "DDT", False)
                                   Premi(principale, "ModificaToolStripMenuItem")
                                   Dim ddt As Form = Documenti.Carica("ModDDT")
                                   Casella(ddt, "TextBox11").Text = ""
                                   Casella(ddt, "ComboBox5").Text = "1234567890,5"
                                   Assert.AreEqual("", Casella(ddt, "TextBox11").Text)
                                   Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                               End Sub, DialogResult.No)
    End Sub

End Class
