Imports NUnit.Framework

' Lista Preventivi (Ordinazioni&Preventivi, VisualPreventivo on Access, zVisualPreventivo on MariaDB
' after the switch): the quote emitted to Rossi, as Documenti emits it, clicked in the list.
<TestFixture>
Public Class ListaPreventiviIncompleti

    ' The quote's lines have all been removed: it loads with an empty grid, and no error is shown
    ' or logged.
    <Test>
    Public Sub ListaPreventiviMostraUnPreventivoSenzaRighe()
        SenzaRighe(False)
    End Sub

    <Test>
    Public Sub zListaPreventiviMostraUnPreventivoSenzaRighe()
        SenzaRighe(True)
    End Sub

    Private Shared Sub SenzaRighe(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Documenti.Emesso(principale, messaggi, "Preventivo", remota)
                                    EseguiSu(remota, "DELETE FROM ContenutoPreventivo")
                                    Dim lista As Form = Apri(principale, remota)
                                    Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                                    Assert.AreEqual("Rossi", Casella(lista, "TextBox19").Text)
                                    Assert.AreEqual(0, CType(Casella(lista, "DataGridView1"), DataGridView).RowCount)
                                End Sub, DialogResult.No)
    End Sub

    ' On MariaDB, a quote kept with no VAT rates of its own (no IvaPreventivi row) loads with the
    ' default rates: its client and its two lines, and no error is shown or logged.
    <Test>
    Public Sub zListaPreventiviMostraUnPreventivoSenzaAliquoteProprie()
        Documenti.Prova(True, Sub(principale, messaggi)
                                  Documenti.Emesso(principale, messaggi, "Preventivo", True)
                                  EseguiSu(True, "DELETE FROM IvaPreventivi")
                                  Dim lista As Form = Apri(principale, True)
                                  Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                                  Assert.AreEqual("Rossi", Casella(lista, "TextBox19").Text)
                                  Assert.AreEqual(2, CType(Casella(lista, "DataGridView1"), DataGridView).RowCount)
                              End Sub, DialogResult.No)
    End Sub

    ' Lista Preventivi opened from its menu item, its one quote clicked in the list (DataGridView4)
    ' with the left button, as the user clicks it.
    Private Shared Function Apri(ByVal principale As Form, ByVal remota As Boolean) As Form
        Premi(principale, "ToolStripMenuItem45")
        Dim lista As Form = Modulo(If(remota, "zVisualPreventivo", "VisualPreventivo"))
        Dim griglia As DataGridView = Casella(lista, "DataGridView4")
        Assert.AreEqual(1, griglia.RowCount)
        griglia.CurrentCell = griglia.Rows(0).Cells(0)
        Solleva(griglia, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Return lista
    End Function

End Class
