Imports NUnit.Framework

' Modifica Fattura Ricevuta, on the Access files and, for its z twin, on MariaDB: received invoice 1
' of March 2025 (5 × 40,00 at 22 %) picked, then rows added or changed with a price with decimals, a
' discount below one euro, or a discount above the unit price but within the row's amount.
<TestFixture>
Public Class ModificaFatturaRicevutaImporti

    ' Inserisci riga: 2 × 12,50 at 22 % with no discount (30,50) and 2 × 10,00 at 22 % less 0,50
    ' ((20,00 - 0,50) × 1,22 = 23,79); the 22 % row of the VAT summary and the invoice's total take them.
    <Test>
    Public Sub ModFatturaRAggiungeRigheConDecimaliEScontoSottoUnEuro()
        AggiungiRighe(False)
    End Sub

    <Test>
    Public Sub zModFatturaRAggiungeRigheConDecimaliEScontoSottoUnEuro()
        AggiungiRighe(True)
    End Sub

    Private Shared Sub AggiungiRighe(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Apri(principale, remoto, messaggi)
            Riga(form, "2", "Montatura", "12,5", "22", "0")
            Riga(form, "2", "Astuccio", "10", "22", "0,5")
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            Assert.AreEqual("30,50|23,79", righe.Rows(1).Cells(8).Value & "|" & righe.Rows(2).Cells(8).Value)
            Assert.AreEqual("245,00|0,50|298,29|298,29", Totali(form))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    ' Modifica riga on the invoice's row: 5 × 12,50 with no discount (76,25), then the same less 0,50
    ' ((62,50 - 0,50) × 1,22 = 75,64), then MODIFICA: the row is stored with its new price and discount.
    <Test>
    Public Sub ModFatturaRModificaRigaConDecimaliEScontoSottoUnEuro()
        ModificaRiga(False)
    End Sub

    <Test>
    Public Sub zModFatturaRModificaRigaConDecimaliEScontoSottoUnEuro()
        ModificaRiga(True)
    End Sub

    Private Shared Sub ModificaRiga(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim voci As New List(Of String)
        Try
            Dim form As Form = Apri(principale, remoto, messaggi)
            Dim righe As DataGridView = Casella(form, "DataGridView1")
            For Each sconto As String In {"0", "0,5"}
                righe.CurrentCell = righe.Rows(0).Cells(3)
                Solleva(righe, "OnCellClick", New DataGridViewCellEventArgs(3, 0))
                Casella(form, "TextBox12").Text = "12,5"
                Casella(form, "TextBox14").Text = sconto
                Clic(form, "Button2") ' Modifica riga
                voci.Add(righe.Rows(0).Cells(8).Value)
            Next
            voci.Add(Totali(form))
            Assert.AreEqual("76,25|75,64|62,50|0,50|75,64|75,64", String.Join("|", voci))
            Scegli(form, "ComboBox4", 0)
            Clic(form, "Button6") ' MODIFICA
            Assert.Contains("Fattura modificata", messaggi)
            Assert.IsFalse(messaggi.Any(Function(m) m.StartsWith("Unexpected error")), String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
        Assert.AreEqual("Lenti|5|12.5|0.5", LeggiSu(remoto, "SELECT Descrizione,Quantità,PrezzoUni,Sconto FROM ContenutoFatturaR").Replace(",", "."))
    End Sub

    ' A row of 10 × 60,00 less 100,00 (within its 600,00): Inserisci riga stays enabled when the VAT
    ' rate is picked last, and the row is added, (600,00 - 100,00) × 1,22 = 610,00.
    <Test>
    Public Sub ModFatturaRScontoOltreIlPrezzoUnitarioEntroLImporto()
        ScontoEntroLImporto(False)
    End Sub

    <Test>
    Public Sub zModFatturaRScontoOltreIlPrezzoUnitarioEntroLImporto()
        ScontoEntroLImporto(True)
    End Sub

    Private Shared Sub ScontoEntroLImporto(ByVal remoto As Boolean)
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = Apri(principale, remoto, messaggi)
            Scegli(form, "ComboBox2", 0)
            Casella(form, "TextBox10").Text = "10"
            Casella(form, "TextBox11").Text = "Lenti a contatto"
            Casella(form, "TextBox12").Text = "60"
            Casella(form, "TextBox14").Text = "100"
            Dim aliquote As ComboBox = Casella(form, "ComboBox3")
            aliquote.SelectedIndex = aliquote.Items.Cast(Of Object).Select(Function(v) v.ToString()).ToList().IndexOf("22")
            Clic(form, "Button5") ' Inserisci riga
            Assert.AreEqual("610,00", CType(Casella(form, "DataGridView1"), DataGridView).Rows(1).Cells(8).Value)
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Sub

    ' ANTEPRIMA printed with the Plus module bought, in the layout that wraps a description over lines of
    ' 35 characters: a 71-character description is printed down to its last character.
    <Test>
    Public Sub ModFatturaRStampaUnaDescrizioneDi71Caratteri()
        StampaDescrizione(False)
    End Sub

    <Test>
    Public Sub zModFatturaRStampaUnaDescrizioneDi71Caratteri()
        StampaDescrizione(True)
    End Sub

    Private Shared Sub StampaDescrizione(ByVal remoto As Boolean)
        Const descrizione As String = "Lenti progressive in policarbonato con trattamento per la luce blu e UV"
        Dim testo As String
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim fattura As String = Fatture.UnaFatturaRicevuta.Replace("(1,'Lenti','pz',5,40,0.22,0,'',40)", "(1,'" & descrizione & "','pz',1,12.34,0.22,0,'',12.34)")
            Dim form As Form = Fatture.ApriLavoro(principale, remoto, messaggi, Fatture.DatiSocietari & Fatture.DueFornitori & Fatture.Tabelle & fattura, "ToolStripMenuItem13", "ModFatturaR")
            form.Close()
            Casella(principale, "TextBox7").Text = "SI"
            Premi(principale, "ToolStripMenuItem13")
            form = Modulo(If(remoto, "z", "") & "ModFatturaR")
            Attendi(Function() form.Visible)
            Fatture.ScegliDocumento(form)
            Dim pdf As String() = StampaPdf(Sub() Clic(form, "Button7")) ' ANTEPRIMA, then its Stampa
            Assert.GreaterOrEqual(pdf.Length, 1, "PDF")
            testo = TestoPdf(pdf(0))
            Assert.AreEqual(0, messaggi.Count, String.Join(" / ", messaggi))
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
        StringAssert.Contains(descrizione.Replace(" ", ""), Text.RegularExpressions.Regex.Replace(testo, "\s", ""))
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
