Imports NUnit.Framework

' Modifica Fattura (Contabilità): invoice 1 of March 2025 previewed twice (ANTEPRIMA, then the
' preview closed each time), on the Access files and, for the z twin, on MariaDB: the first preview
' window is released when the second is made.
<TestFixture>
Public Class ModificaFatturaAnteprima

    <Test>
    Public Sub ModFatturaAnteprimaDueVolteRilasciaLaPrima()
        AnteprimaDueVolte(False)
    End Sub

    <Test>
    Public Sub zModFatturaAnteprimaDueVolteRilasciaLaPrima()
        AnteprimaDueVolte(True)
    End Sub

    Private Sub AnteprimaDueVolte(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & Fatture.UnaFattura, "ToolStripMenuItem3", "ModFattura")
            Fatture.ScegliDocumento(form)
            Dim prima As Form = Nothing
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                           If f.GetType().Name = "PrintPreviewDialog" AndAlso f.Visible Then f.Controls.OfType(Of ToolStrip)().Single().Items("Chiudi").PerformClick()
                                       Next
                                   End Sub
            timer.Start()
            Try
                Clic(form, "Button7") ' ANTEPRIMA
                prima = Casella(form, "PrintPreviewDialog1")
                Clic(form, "Button7")
            Finally
                timer.Stop()
            End Try
            Assert.IsTrue(prima.IsDisposed, "first preview released")
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

End Class
