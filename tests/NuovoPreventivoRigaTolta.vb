Imports NUnit.Framework

' Nuovo Preventivo (InsPreventivo, and zInsPreventivo on MariaDB after the switch) opened from its
' menu item with the clients of Documenti, its rows typed through the form's own boxes.
<TestFixture>
Public Class NuovoPreventivoRigaTolta

    <Test>
    Public Sub PreventivoRigaToltaDallaSuaAliquota()
        RigaTolta(False)
    End Sub

    <Test>
    Public Sub zPreventivoRigaToltaDallaSuaAliquota()
        RigaTolta(True)
    End Sub

    ' 2 Montatura at 50,00 and 22%, then 1 Astuccio at 5,00 and 4%; the first row taken off with
    ' the right button: the taxable totals by rate (0, 4, 10, 22%) are 0, 5, 0 and 0.
    Private Shared Sub RigaTolta(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Premi(principale, "ToolStripMenuItem42")
                                    Dim preventivo As Form = Modulo(If(remota, "zInsPreventivo", "InsPreventivo"))
                                    Riga(preventivo, "2", "Montatura", "50,00", "22")
                                    Riga(preventivo, "1", "Astuccio", "5,00", "4")
                                    Dim righe As DataGridView = Casella(preventivo, "DataGridView1")
                                    Documenti.TogliRiga(righe, 0, messaggi)
                                    Assert.AreEqual(1, righe.RowCount)
                                    Dim totali As DataGridView = Casella(preventivo, "DataGridView2")
                                    Assert.AreEqual({0.0, 5.0, 0.0, 0.0}, totali.Rows.Cast(Of DataGridViewRow).Select(Function(r) CDbl(r.Cells(0).Value)).ToArray())
                                End Sub)
    End Sub

End Class
