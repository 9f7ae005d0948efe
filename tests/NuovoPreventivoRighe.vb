Imports NUnit.Framework

' Nuovo Preventivo (InsPreventivo) opened from its menu item with the clients of Documenti, its rows
' typed and changed through the form's own boxes, on the Access files and, for the z twin, on
' MariaDB after the switch.
<TestFixture>
Public Class NuovoPreventivoRighe

    ' A row of 1 Lenti at 12,35 and 22%, picked again, its quantity set to 2 and its discount typed
    ' as 0, then Modifica riga: no error is shown and the row's total with VAT is 2 x 15,07 = 30,14.
    <Test>
    Public Sub PreventivoRigaModificataConScontoZero()
        Documenti.Prova(False, Sub(principale, messaggi)
                                   Dim preventivo As Form = Nuovo(principale, False)
                                   Riga(preventivo, "1", "Lenti", "12,35", "22", "0")
                                   Dim righe As DataGridView = Casella(preventivo, "DataGridView1")
                                   righe.CurrentCell = righe.Rows(0).Cells(3)
                                   Fatture.Invoca(righe, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
                                   Casella(preventivo, "TextBox10").Text = "2"
                                   Casella(preventivo, "TextBox14").Text = "0"
                                   Clic(preventivo, "Button10")
                                   Assert.IsEmpty(messaggi, String.Join(" / ", messaggi))
                                   Assert.AreEqual(30.14, CDbl(righe.Rows(0).Cells(8).Value), 0.001)
                               End Sub)
    End Sub

    <Test>
    Public Sub PreventivoUnitaSceltaDopoLoSconto()
        UnitaPerUltima(False)
    End Sub

    <Test>
    Public Sub zPreventivoUnitaSceltaDopoLoSconto()
        UnitaPerUltima(True)
    End Sub

    ' 3 Lenti at 10,00 and 22% with a discount of 20, above the unit price but not above price
    ' times quantity, the unit of measure picked last: Inserisci riga can be pressed, and the row's
    ' total with VAT is (30 - 20) x 1,22 = 12,20.
    Private Shared Sub UnitaPerUltima(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Dim preventivo As Form = Nuovo(principale, remota)
                                    Casella(preventivo, "TextBox10").Text = "3"
                                    Casella(preventivo, "TextBox11").Text = "Lenti"
                                    Casella(preventivo, "TextBox12").Text = "10,00"
                                    Dim aliquote As ComboBox = Casella(preventivo, "ComboBox3")
                                    aliquote.SelectedIndex = aliquote.Items.Cast(Of Object).Select(Function(v) v.ToString()).ToList().IndexOf("22")
                                    Casella(preventivo, "TextBox14").Text = "20"
                                    Scegli(preventivo, "ComboBox2", 0)
                                    Clic(preventivo, "Button5")
                                    Assert.IsEmpty(messaggi, String.Join(" / ", messaggi))
                                    Assert.AreEqual(12.2, CDbl(CType(Casella(preventivo, "DataGridView1"), DataGridView).Rows(0).Cells(8).Value), 0.001)
                                End Sub)
    End Sub

    ' Nuovo preventivo opened from its menu item.
    Private Shared Function Nuovo(ByVal principale As Form, ByVal remota As Boolean) As Form
        Premi(principale, "ToolStripMenuItem42")
        Return Modulo(If(remota, "zInsPreventivo", "InsPreventivo"))
    End Function

End Class
