Imports NUnit.Framework

' Opzioni > Opzioni Documenti > Misure and Tipo Pagamento on MariaDB (the z twins): a unit is not
' renamed to the name of another unit, and a payment type is renamed when its new name is typed
' before its row is picked.
<TestFixture>
Public Class MisureEPagamenti

    ' Two units saved, the second picked and renamed to the first's name: the rename is refused as
    ' the save refuses a name already there, and both units stay.
    <Test>
    Public Sub zMisureNonRinominaConUnNomeGiaPresente()
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Try
            MySqlEsegui("DELETE FROM Misura")
            Premi(principale, "ToolStripMenuItem31")
            Dim misure As Form = Modulo("zGestMisura")
            Attendi(Function() misure.Visible)
            For Each nome As String In {"PZ", "KG"}
                Casella(misure, "TextBox2").Text = nome
                CType(Casella(misure, "Button3"), Button).PerformClick()
            Next
            Dim griglia As DataGridView = Casella(misure, "DataGridView1")
            griglia.CurrentCell = griglia(0, 1)
            Solleva(griglia, "OnCellClick", New DataGridViewCellEventArgs(0, 1))
            Casella(misure, "TextBox2").Text = "PZ"
            CType(Casella(misure, "Button2"), Button).PerformClick()
            Assert.AreEqual({"Unità di misura salvata.", "Unità di misura salvata.", "L'unità di misura è già presente."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("PZ" & vbLf & "KG", MySqlLeggi("SELECT Nome FROM Misura ORDER BY ID"))
    End Sub

    ' A payment type saved; its new name typed first, then its row picked: Modifica renames it.
    <Test>
    Public Sub zTipoPagamentoRinominaConIlNomeScrittoPrimaDellaRiga()
        Dim messaggi As New List(Of String)
        Dim principale As Form = AccediSu(messaggi, True)
        Try
            MySqlEsegui("DELETE FROM Pagamento")
            Premi(principale, "ToolStripMenuItem32")
            Dim pagamenti As Form = Modulo("zGestPagamento")
            Attendi(Function() pagamenti.Visible)
            Casella(pagamenti, "TextBox2").Text = "Contanti"
            CType(Casella(pagamenti, "Button3"), Button).PerformClick()
            Casella(pagamenti, "TextBox2").Text = "Bonifico"
            Dim griglia As DataGridView = Casella(pagamenti, "DataGridView1")
            griglia.CurrentCell = griglia(0, 0)
            Solleva(griglia, "OnCellClick", New DataGridViewCellEventArgs(0, 0))
            CType(Casella(pagamenti, "Button2"), Button).PerformClick()
            Assert.AreEqual({"Pagamento salvato.", "Il pagamento è stato modificato."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual("Bonifico", MySqlLeggi("SELECT Nome FROM Pagamento"))
    End Sub

End Class
