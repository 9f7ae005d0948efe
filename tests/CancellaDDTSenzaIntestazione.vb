Imports System.IO
Imports NUnit.Framework

' Cancella DDT (Contabilità > DDT) of the z twin, opened from Principale's menu as the
' administrator, on MariaDB after the switch through ServerRemoto.
<TestFixture>
Public Class CancellaDDTSenzaIntestazione

    <Test>
    Public Sub zCancellaDDTDopoUnAnteprimaSenzaIntestazione()
        ' The note just emitted, the shop's DDT header (DatiDDT) since emptied: ANTEPRIMA (Button7)
        ' shows its error, as the page has no header to print, and the preview is closed. ELIMINA
        ' DDT, answered Yes, then still deletes the note.
        Documenti.Prova(True, Sub(principale, messaggi)
                                    Documenti.Emesso(principale, messaggi, "DDT", True)
                                    MySqlEsegui("DELETE FROM DatiDDT")
                                    Premi(principale, "CancellaToolStripMenuItem")
                                    Dim ddt As Form = Documenti.Carica("zDelDDT")
                                    ' The preview drawn (as it shows) and closed (its Chiudi).
                                    Dim timer As New Timer With {.Interval = 100}
                                    AddHandler timer.Tick, Sub()
                                                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                                   If f.GetType().Name = "PrintPreviewDialog" AndAlso f.Visible Then
                                                                       f.Refresh()
                                                                       Application.DoEvents()
                                                                       f.Controls.OfType(Of ToolStrip)().Single().Items("Chiudi").PerformClick()
                                                                   End If
                                                               Next
                                                           End Sub
                                    timer.Start()
                                    Try
                                        Clic(ddt, "Button7")
                                    Finally
                                        timer.Stop()
                                    End Try
                                    Assert.IsNotEmpty(messaggi)
                                    Assert.IsTrue(messaggi.All(Function(m) m.StartsWith("Unexpected error")), String.Join(" / ", messaggi))
                                    ' That error's line in Error.log dropped: nothing more is to be logged.
                                    File.Delete(Path.Combine(Application.StartupPath, "Error.log"))
                                    messaggi.Clear()
                                    Clic(ddt, "Button6")
                                    Assert.AreEqual({"Eliminare il DDT N°1 dell'anno " & Now.Year & " ?", "DDT eliminato"}, messaggi.ToArray())
                                End Sub)
        Assert.AreEqual("0", MySqlLeggi("SELECT count(*) FROM DDT"))
    End Sub

End Class
