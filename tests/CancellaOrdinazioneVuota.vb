Imports NUnit.Framework

' Cancella Ordinazione (DelOrdinazione, and zDelOrdinazione on MariaDB after the switch) opened from
' its menu item on an order of Documenti.
<TestFixture>
Public Class CancellaOrdinazioneVuota

    <Test>
    Public Sub CancellaOrdinazioneSenzaRighe()
        SenzaRighe(False)
    End Sub

    <Test>
    Public Sub zCancellaOrdinazioneSenzaRighe()
        SenzaRighe(True)
    End Sub

    ' An order whose rows are all gone opens with an empty grid and no error, and is deleted.
    Private Shared Sub SenzaRighe(ByVal remota As Boolean)
        Documenti.Prova(remota, Sub(principale, messaggi)
                                    Documenti.Emesso(principale, messaggi, "Ordinazione", remota)
                                    EseguiSu(remota, "DELETE FROM ContenutoOrdinazione")
                                    Premi(principale, "ToolStripMenuItem59")
                                    Dim ordine As Form = Documenti.Carica(If(remota, "zDelOrdinazione", "DelOrdinazione"))
                                    Assert.AreEqual(0, CType(Casella(ordine, "DataGridView1"), DataGridView).RowCount)
                                    Clic(ordine, "Button6")
                                    Assert.AreEqual({"Eliminare l'ordinazione N°1 dell'anno " & Now.Year & " ?", "Ordinazione eliminata"}, messaggi.ToArray())
                                End Sub)
        Assert.AreEqual("0", LeggiSu(remota, "SELECT count(*) FROM Ordinazioni"))
    End Sub

End Class
