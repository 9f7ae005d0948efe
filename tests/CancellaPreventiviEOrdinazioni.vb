Imports NUnit.Framework

' Cancella Preventivo (DelPreventivo, and zDelPreventivo on MariaDB after the switch) opened from its
' menu item on the quote of Documenti.
<TestFixture>
Public Class CancellaPreventiviEOrdinazioni

    <Test>
    Public Sub CancellaPreventivoMostraIlPrimoNumeroDelMese()
        PrimoNumero(False)
    End Sub

    <Test>
    Public Sub zCancellaPreventivoMostraIlPrimoNumeroDelMese()
        PrimoNumero(True)
    End Sub

    ' Only the year and the month picked: the list of numbers selects the month's first quote, which
    ' stays shown with its client and its two rows.
    Private Shared Sub PrimoNumero(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Documenti.Emesso(principale, messaggi, "Preventivo", remota)
                                    Premi(principale, "ToolStripMenuItem44")
                                    Dim preventivo As Form = Modulo(If(remota, "zDelPreventivo", "DelPreventivo"))
                                    Scegli(preventivo, "ComboBox1", 0)
                                    Scegli(preventivo, "ComboBox9", 0)
                                    Assert.AreEqual("1", CType(Casella(preventivo, "ComboBox7"), ComboBox).Text)
                                    Assert.AreEqual("Rossi", Casella(preventivo, "TextBox19").Text)
                                    Assert.AreEqual(2, CType(Casella(preventivo, "DataGridView1"), DataGridView).RowCount)
                                End Sub, DialogResult.No)
    End Sub

End Class
