Imports NUnit.Framework

' Emetti Fattura with no rows yet: its preview, then the preview's own Stampa. The preview ends with
' a page count of 0 for the empty grid; the print that follows must still stop after one page.
<TestFixture>
Public Class EmettiFatturaAnteprimaSenzaRighe

    <Test>
    Public Sub InsFatturaStampaUnaPaginaSenzaRigheDallAnteprima()
        StampaSenzaRighe(False)
    End Sub

    <Test>
    Public Sub zInsFatturaStampaUnaPaginaSenzaRigheDallAnteprima()
        StampaSenzaRighe(True)
    End Sub

    Private Sub StampaSenzaRighe(ByVal remoto As Boolean)
        Dim pdf As String() = {}
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle, "ToolStripMenuItem11", "InsFattura")
            Assert.AreEqual(0, CType(Casella(form, "DataGridView1"), DataGridView).RowCount)
            Dim pagine As Integer = 0
            For Each nome As String In {"PrintDocument1", "PrintDocument2"}
                AddHandler CType(Casella(form, nome), System.Drawing.Printing.PrintDocument).PrintPage,
                    Sub(s, e)
                        pagine = pagine + 1
                        If pagine >= 5 Then e.HasMorePages = False
                    End Sub
            Next
            pdf = StampaPdf(Sub() Fatture.Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual(1, pdf.Length, "PDF")
        Assert.AreEqual(1, TestoPdf(pdf(0)).Split(ControlChars.FormFeed).Length - 1, "pages")
    End Sub

End Class
