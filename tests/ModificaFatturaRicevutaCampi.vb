Imports NUnit.Framework

' Modifica Fattura Ricevuta on the Access files and, for its z twin, on MariaDB: received invoice 1 of March 2025 (5 × 40,00 at 22 %)
' picked, then a row changed with its quantity emptied, a row typed with its unit of measure picked
' last, and a day typed before a month is picked.
<TestFixture>
Public Class ModificaFatturaRicevutaCampi

    ' Modifica riga with the quantity box emptied: the change fails, and the row and the VAT summary
    ' and invoice totals stay as they were.
    <Test>
    Public Sub ModFatturaRModificaRigaSenzaQuantitaLasciaRigaETotali()
        RigaSenzaQuantita(False)
    End Sub

    <Test>
    Public Sub zModFatturaRModificaRigaSenzaQuantitaLasciaRigaETotali()
        RigaSenzaQuantita(True)
    End Sub

    Private Shared Sub RigaSenzaQuantita(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Apri(principale, remoto, messaggi)
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Dim prima As String = Totali(form)
            righe.CurrentCell = righe.Rows(0).Cells(3)
            Solleva(righe, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
            Casella(form, "TextBox10").Text = ""
            Casella(form, "TextBox12").Text = "12,5"
            Clic(form, "Button2") ' Modifica riga
            Assert.AreEqual("5|40,00|244,00", righe.Rows(0).Cells(1).Value & "|" & righe.Rows(0).Cells(4).Value & "|" & righe.Rows(0).Cells(8).Value)
            Assert.AreEqual(prima, Totali(form))
        Finally
            Esci(principale)
        End Try
    End Sub

    ' A row of 10 × 60,00 less 100,00 (within its 600,00) with the unit of measure picked last:
    ' Inserisci riga is enabled and the row is added, (600,00 - 100,00) × 1,22 = 610,00.
    <Test>
    Public Sub ModFatturaRUnitaDiMisuraSceltaPerUltima()
        UnitaPerUltima(False)
    End Sub

    <Test>
    Public Sub zModFatturaRUnitaDiMisuraSceltaPerUltima()
        UnitaPerUltima(True)
    End Sub

    Private Shared Sub UnitaPerUltima(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Apri(principale, remoto, messaggi)
            Casella(form, "TextBox10").Text = "10"
            Casella(form, "TextBox11").Text = "Lenti a contatto"
            Casella(form, "TextBox12").Text = "60"
            Fatture.Scegli(form, "ComboBox3", "22")
            Casella(form, "TextBox14").Text = "100"
            Scegli(form, "ComboBox2", 0)
            Clic(form, "Button5") ' Inserisci riga
            Assert.AreEqual("610,00", CType(Casella(form, "DataGridView1"), DataGridView).Rows(1).Cells(8).Value)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    ' The year picked, then a day typed in the date box while the month list still asks for a month:
    ' the day stays as typed.
    <Test>
    Public Sub ModFatturaRGiornoPrimaDelMese()
        GiornoPrimaDelMese(False)
    End Sub

    <Test>
    Public Sub zModFatturaRGiornoPrimaDelMese()
        GiornoPrimaDelMese(True)
    End Sub

    Private Shared Sub GiornoPrimaDelMese(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueFornitori & Fatture.Tabelle & Fatture.UnaFatturaRicevuta, "ToolStripMenuItem13", "ModFatturaR")
            Fatture.Scegli(form, "ComboBox1", "2025")
            Casella(form, "TextBox1").Text = "5"
            Assert.AreEqual("5", Casella(form, "TextBox1").Text)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    ' The received invoice of Fatture.UnaFatturaRicevuta opened in Modifica Fattura Ricevuta.
    Private Shared Function Apri(ByVal principale As Form, ByVal remoto As Boolean, ByVal messaggi As List(Of String)) As Form
        Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueFornitori & Fatture.Tabelle & Fatture.UnaFatturaRicevuta, "ToolStripMenuItem13", "ModFatturaR")
        Fatture.ScegliDocumento(form)
        Return form
    End Function

    ' The 22 % row of the VAT summary (taxable, discount, total) and the invoice's total.
    Private Shared Function Totali(ByVal form As Form) As String
        Dim iva As DataGridViewRow = CType(Casella(form, "DataGridView2"), DataGridView).Rows(3)
        Return String.Join("|", {iva.Cells(0).Value, iva.Cells(2).Value, iva.Cells(3).Value, CType(Casella(form, "DataGridView3"), DataGridView).Rows(0).Cells(1).Value})
    End Function

End Class
