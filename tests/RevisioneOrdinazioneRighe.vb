Imports NUnit.Framework

' Revisione Ordinazione on the order that Documenti emits (2 Montatura at 50,00 and 22%, 1 Astuccio
' at 5,00 and 4%, 127,20 in all), opened from its menu item with its first year, month and number
' picked: on the Access files and, z, on MariaDB after the switch.
<TestFixture>
Public Class RevisioneOrdinazioneRighe

    ' The Montatura row picked, its quantity changed to 0 and a discount of 5 typed, then Modifica
    ' riga: the row is worth (0 × 50 - 5) × 1,22 = -6,10, and the order's total 5,20 - 6,10; saved
    ' and opened again, the row shows the same.
    <Test>
    Public Sub RigaModificataAQuantitaZeroConSconto()
        QuantitaZero(False)
    End Sub

    <Test>
    Public Sub zRigaModificataAQuantitaZeroConSconto()
        QuantitaZero(True)
    End Sub

    Private Shared Sub QuantitaZero(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Dim ordine As Form = Apri(principale, messaggi, remota)
                                    Dim righe As DataGridView = Casella(ordine, "DataGridView1")
                                    righe.CurrentCell = righe.Rows(0).Cells(3)
                                    Solleva(righe, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
                                    Casella(ordine, "TextBox10").Text = "0"
                                    Casella(ordine, "TextBox14").Text = "5"
                                    Clic(ordine, "Button2")
                                    Assert.AreEqual("-6,10", Convert.ToString(righe.Rows(0).Cells(8).Value))
                                    Assert.AreEqual(-0.9, CDbl(CType(Casella(ordine, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value), 0.001)
                                    Clic(ordine, "Button6")
                                    Assert.AreEqual("Ordinazione modificata", messaggi.Last(), String.Join(" / ", messaggi))
                                    messaggi.Clear()
                                    righe = Casella(Apri(principale, messaggi, remota, False), "DataGridView1")
                                    Assert.AreEqual("-6,10", Convert.ToString(righe.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(3).Value.ToString() = "Montatura").Cells(8).Value))
                                    Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                                End Sub, DialogResult.No)
    End Sub

    ' The VAT rate 0 chosen for a row, and an exemption code of the shop's list taken off the list
    ' meanwhile (as Gestione Articoli Iva or another workstation takes it off), then picked: its
    ' text stays empty, and no error.
    <Test>
    Public Sub CodiceEsenzioneTolto()
        CodiceTolto(False)
    End Sub

    <Test>
    Public Sub zCodiceEsenzioneTolto()
        CodiceTolto(True)
    End Sub

    Private Shared Sub CodiceTolto(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    EseguiSu(remota, "INSERT INTO ARTIVA (ARTIVA,CONTENUTO) VALUES ('N4','Esente art. 10')")
                                    Dim ordine As Form = Apri(principale, messaggi, remota)
                                    Fatture.Scegli(ordine, "ComboBox3", "0")
                                    Assert.IsTrue(CType(Casella(ordine, "ComboBox6"), ComboBox).Visible)
                                    EseguiSu(remota, "DELETE FROM ARTIVA WHERE ARTIVA='N4'")
                                    Scegli(ordine, "ComboBox6", 0)
                                    Assert.AreEqual("", Casella(ordine, "TextBox13").Text)
                                    Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
                                End Sub, DialogResult.No)
    End Sub

    ' The order emitted (unless emetti is False), then opened in Revisione Ordinazione (first year,
    ' month and number).
    Private Shared Function Apri(ByVal principale As Form, ByVal messaggi As List(Of String), ByVal remota As Boolean, Optional ByVal emetti As Boolean = True) As Form
        If emetti Then Documenti.Emesso(principale, messaggi, "Ordinazione", remota)
        Premi(principale, "ToolStripMenuItem58")
        Return Documenti.Carica(If(remota, "zRevOrdinazione", "RevOrdinazione"))
    End Function

End Class
