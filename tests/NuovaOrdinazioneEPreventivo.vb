Imports NUnit.Framework

' Nuova Ordinazione (InsOrdinazione) and Nuovo Preventivo (InsPreventivo), each opened from its menu
' item with the suppliers and clients of Documenti, on the Access files and, for the z twins, on
' MariaDB after the switch.
<TestFixture>
Public Class NuovaOrdinazioneEPreventivo

    <Test>
    Public Sub OrdinazioneConScontoZeroStampaICentesimi()
        ScontoZero(False)
    End Sub

    <Test>
    Public Sub zOrdinazioneConScontoZeroStampaICentesimi()
        ScontoZero(True)
    End Sub

    ' An order to Bianchi of 1 Lenti at 12,35 and 22% with the discount typed as 0: the row's total
    ' with VAT is 15,07 and no error is shown; its preview, printed, shows the taxable 12,35 with
    ' two decimals, never 12,350.
    Private Shared Sub ScontoZero(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Dim ordine As Form = Nuova(principale, remota)
                                    Riga(ordine, "1", "Lenti", "12,35", "22", "0")
                                    Assert.IsEmpty(messaggi, String.Join(" / ", messaggi))
                                    Assert.AreEqual(15.07, CDbl(CType(Casella(ordine, "DataGridView1"), DataGridView).Rows(0).Cells(8).Value), 0.001)
                                    Dim testo As String = StampaPdf(Sub() Clic(ordine, "Button7")).Select(AddressOf TestoPdf).Single(Function(t) t.Contains("12,35"))
                                    StringAssert.DoesNotContain("12,350", testo)
                                End Sub)
    End Sub

    <Test>
    Public Sub OrdinazioneTogliLaRigaDalleSueAliquote()
        TogliRiga(False)
    End Sub

    <Test>
    Public Sub zOrdinazioneTogliLaRigaDalleSueAliquote()
        TogliRiga(True)
    End Sub

    ' Lenti at 12,35 and 22% and Astuccio at 5,00 and 4%; the Lenti row taken off with the right
    ' button: the 22% row of the VAT totals goes back to 0, the exempt one stays at 0 and the 4%
    ' one keeps its 5,00.
    Private Shared Sub TogliRiga(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Dim ordine As Form = Nuova(principale, remota)
                                    Riga(ordine, "1", "Lenti", "12,35", "22")
                                    Riga(ordine, "1", "Astuccio", "5,00", "4")
                                    Dim righe As DataGridView = Casella(ordine, "DataGridView1")
                                    Documenti.TogliRiga(righe, 0, messaggi)
                                    Assert.AreEqual(1, righe.RowCount)
                                    Dim aliquote As DataGridView = Casella(ordine, "DataGridView2")
                                    Assert.AreEqual({0.0, 5.0, 0.0, 0.0}, Enumerable.Range(0, 4).Select(Function(r) Math.Round(CDbl(aliquote.Rows(r).Cells(0).Value), 2)).ToArray())
                                End Sub)
    End Sub

    <Test>
    Public Sub PreventivoRefreshSenzaCliente()
        Refresh(False)
    End Sub

    <Test>
    Public Sub zPreventivoRefreshSenzaCliente()
        Refresh(True)
    End Sub

    ' Nuovo preventivo: Refresh ticked before a client is picked shows no error, and a client
    ' picked afterwards fills the boxes.
    Private Shared Sub Refresh(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Premi(principale, "ToolStripMenuItem42")
                                    Dim preventivo As Form = Modulo(If(remota, "zInsPreventivo", "InsPreventivo"))
                                    CType(Casella(preventivo, "CheckBox1"), CheckBox).Checked = True
                                    Assert.IsEmpty(messaggi, String.Join(" / ", messaggi))
                                    Scegli(preventivo, "ComboBox1", 1)
                                    Assert.AreEqual("Rossi", Casella(preventivo, "TextBox19").Text)
                                End Sub)
    End Sub

    ' Nuova ordinazione opened from its menu item, with the second supplier of the list and the
    ' first payment picked.
    Private Shared Function Nuova(ByVal principale As Form, ByVal remota As Boolean) As Form
        Premi(principale, "NuovaOrdinazioneToolStripMenuItem")
        Dim ordine As Form = Modulo(If(remota, "zInsOrdinazione", "InsOrdinazione"))
        Scegli(ordine, "ComboBox1", 1)
        Scegli(ordine, "ComboBox4", 0)
        Return ordine
    End Function

End Class
