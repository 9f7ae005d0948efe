Imports NUnit.Framework

' Modifica Ricevuta Fiscale, the amounts of its rows as the user types them: receipt 1 of March 2025
' picked, then rows added or modified, on the Access files and, z, on MariaDB after the switch.
<TestFixture>
Public Class ModificaRicevutaImporti

    ' A row of 1 × 12,50 at 22 % with no discount: its amount with VAT is 15,25, and no error.
    <Test>
    Public Sub ModRicevutaFiscalePrezzoConDecimaliSenzaSconto()
        PrezzoConDecimali(False)
    End Sub

    <Test>
    Public Sub zModRicevutaFiscalePrezzoConDecimaliSenzaSconto()
        PrezzoConDecimali(True)
    End Sub

    Private Sub PrezzoConDecimali(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & Fatture.UnaRicevuta, "ToolStripMenuItem19", "ModRicevutaFiscale")
            Fatture.ScegliDocumento(form)
            Fatture.Riga(form, "1", "Astuccio", "12,50", "22", "0")
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual(2, righe.RowCount)
            Assert.AreEqual("15,25", CStr(righe.Rows(1).Cells(8).Value))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    ' A discount of 0,50 on 2 pieces at 22 % comes off the line once and out of the taxable amount, the
    ' same when the row is read back, added and modified: 2 × 100 gives (100 + 99,75 × 22 %) × 2 - 0,50
    ' = 243,39, and 2 × 10 gives 23,79.
    <Test>
    Public Sub ModRicevutaFiscaleScontoSottoUnEuro()
        ScontoSottoUnEuro(False)
    End Sub

    <Test>
    Public Sub zModRicevutaFiscaleScontoSottoUnEuro()
        ScontoSottoUnEuro(True)
    End Sub

    Private Sub ScontoSottoUnEuro(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim ricevuta As String = Fatture.UnaRicevuta.Replace("1,'Montatura','pz',2,100,0.22,0,'',100", "1,'Montatura','pz',2,100,0.22,0.5,'',100")
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & ricevuta, "ToolStripMenuItem19", "ModRicevutaFiscale")
            Fatture.ScegliDocumento(form)
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("243,39", CStr(righe.Rows(0).Cells(8).Value), "read back")
            Fatture.Riga(form, "2", "Astuccio", "10", "22", "0,5")
            Assert.AreEqual("23,79", CStr(righe.Rows(1).Cells(8).Value), "added")
            righe.CurrentCell = righe.Rows(0).Cells(3)
            Fatture.Invoca(righe, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
            Fatture.Clic(form, "Button2") ' Modifica riga
            Assert.AreEqual("243,39", CStr(righe.Rows(0).Cells(8).Value), "modified")
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    ' Quantity 2, price 10 and a discount of 15 typed before the VAT rate is chosen: the rate's choice
    ' leaves Inserisci riga enabled (15 is below 2 × 10) and the row is added.
    <Test>
    Public Sub ModRicevutaFiscaleScontoPrimaDellAliquota()
        ScontoPrimaDellAliquota(False)
    End Sub

    <Test>
    Public Sub zModRicevutaFiscaleScontoPrimaDellAliquota()
        ScontoPrimaDellAliquota(True)
    End Sub

    Private Sub ScontoPrimaDellAliquota(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueClienti & Fatture.Tabelle & Fatture.UnaRicevuta, "ToolStripMenuItem19", "ModRicevutaFiscale")
            Fatture.ScegliDocumento(form)
            CType(Casella(form, "ComboBox2"), ComboBox).SelectedIndex = 0
            Casella(form, "TextBox10").Text = "2"
            Casella(form, "TextBox11").Text = "Lenti"
            Casella(form, "TextBox12").Text = "10"
            Casella(form, "TextBox14").Text = "15"
            Fatture.Scegli(form, "ComboBox3", "22")
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
            Assert.IsTrue(CType(Casella(form, "Button5"), Button).Enabled, "Inserisci riga")
            Fatture.Clic(form, "Button5")
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("Lenti|2", righe.Rows(1).Cells(3).Value & "|" & righe.Rows(1).Cells(1).Value)
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

End Class
