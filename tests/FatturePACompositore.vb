Imports NUnit.Framework

' The v1.1 e-invoice composer (Contabilità > Fatture > Fatture Elettroniche, behind the
' "Fatturazione Plus" check, which the test passes as the bought module does): its XML and plain
' views of an invoice with stamp duty, art. 73, a cassa previdenziale at 22% and lines at 22% and
' 10%; a payment overwritten with wrong bank codes.
<TestFixture>
Public Class FatturePACompositore

    ' The views refreshed (AGGIORNA): the XML loads, with art. 73 as its element and the fund only
    ' in its own rate's summary; the plain view heads the detail lines and sums the rates alike.
    <Test>
    Public Sub FatturePAVisteConArt73ECassaSuUnaSolaAliquota()
        StringAssert.Contains("<AliquotaIVA>22.00</AliquotaIVA><ImponibileImporto>416.00</ImponibileImporto><Imposta>91.52</Imposta>", Viste(False))
    End Sub

    ' The same on MariaDB, where the menu item opens zFatturePA.
    <Test>
    Public Sub zFatturePAVisteConArt73ECassaSuUnaSolaAliquota()
        Viste(True)
    End Sub

    ' The invoice composed (the fund 4% on 400.00, i.e. 16.00, at 22%; a line at 22%, one at 10%)
    ' and its views checked; the XML's text is given back.
    Private Function Viste(ByVal remota As Boolean) As String
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim xml, chiaro As String
        Try
            Dim fpa As Form = Composer(principale, remota)
            Generali(fpa)
            CType(Casella(fpa, "CheckBox10"), CheckBox).Checked = True
            Dim cassa As ComboBox = Casella(fpa, "ComboBox16")
            cassa.SelectedIndex = cassa.FindString("TC22")
            Casella(fpa, "TextBox82").Text = "4.00"
            Casella(fpa, "TextBox83").Text = "16.00"
            Casella(fpa, "TextBox81").Text = "400.00"
            Casella(fpa, "TextBox84").Text = "22.00"
            Clicca(fpa, "Button14")
            Linea(fpa, "Montatura Aurora", "400", "22.00")
            Linea(fpa, "Custodia", "100", "10.00")
            Clicca(fpa, "Button13")
            xml = Casella(fpa, "TextBox172").Text
            chiaro = Casella(fpa, "TextBox2").Text
        Finally
            Esci(principale)
        End Try

        Dim documento As New Xml.XmlDocument()
        documento.LoadXml(xml)
        StringAssert.Contains("<Art73>SI</Art73>", documento.OuterXml)
        StringAssert.Contains("<AliquotaIVA>10.00</AliquotaIVA><ImponibileImporto>100.00</ImponibileImporto><Imposta>10.00</Imposta>", documento.OuterXml)
        StringAssert.Contains("Dati relativi alle linee di dettaglio della fornitura", chiaro)
        StringAssert.Contains("Aliquota IVA (%): 10.00" & vbCrLf & "    Totale imponibile/importo: 100.00" & vbCrLf & "    Totale imposta: 10.00", chiaro)
        Return documento.OuterXml
    End Function

    ' The payment of the invoice given again with an ABI of four digits, the overwrite confirmed:
    ' the check refuses it and the payment given first stays.
    <Test>
    Public Sub FatturePAPagamentoSovrascrittoConDatiErratiResta()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim righe As Integer
        Dim visti As String()
        Try
            Dim fpa As Form = Composer(principale, False)
            Generali(fpa)
            CType(Casella(fpa, "CheckBox27"), CheckBox).Checked = True
            For Each abi As String In {"03069", "0306"}
                Dim condizioni As ComboBox = Casella(fpa, "ComboBox30")
                condizioni.SelectedIndex = -1
                condizioni.SelectedIndex = condizioni.FindString("TP02")
                Dim modalita As ComboBox = Casella(fpa, "ComboBox31")
                modalita.SelectedIndex = -1
                modalita.SelectedIndex = modalita.FindString("MP05")
                Casella(fpa, "TextBox190").Text = "122.00"
                Casella(fpa, "TextBox197").Text = abi
                Casella(fpa, "TextBox198").Text = "01600"
                Clicca(fpa, "Button21")
            Next
            righe = CType(Casella(fpa, "DataGridView21"), DataGridView).RowCount
            visti = messaggi.ToArray()
        Finally
            Esci(principale)
        End Try
        Assert.AreEqual({"Dati Inseriti.", "Dati Inseriti.", "I Dati della Fattura Principale della fattura 1 risultano già inseriti." & vbCrLf & "Sovrascrivere i dati?", "Attenzione! I dati non sono corretti, controllare e riprovare."}, visti)
        Assert.AreEqual(1, righe)
    End Sub

    ' The shop's data given (on MariaDB after the switch when remota), the composer opened from its
    ' menu item, document 1 of this year.
    Private Function Composer(ByVal principale As Form, ByVal remota As Boolean) As Form
        If remota Then PassaAMySql(principale)
        EseguiSu(remota, "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Provincia,Comune) VALUES (0,'Ottica Aurora Srl','Via Roma','10','00100','Roma (RM)','Italia','01234567890','01234567890','RM','Roma')")
        Casella(principale, "TextBox7").Text = "SI"
        Premi(principale, "VecchieFtPAV11ToolStripMenuItem")
        Dim fpa As Form = Modulo(If(remota, "zFatturePA", "FatturePA"))
        Attendi(Function() fpa.Visible)
        Casella(fpa, "TextBox57").Text = "1"
        Casella(fpa, "TextBox147").Text = Date.Today.Year.ToString()
        Return fpa
    End Function

    ' The invoice's general data: an invoice in euro of today, with stamp duty and art. 73.
    Private Sub Generali(ByVal fpa As Form)
        Casella(fpa, "ComboBox11").Text = "TD01"
        Casella(fpa, "ComboBox12").Text = "EUR"
        Casella(fpa, "TextBox74").Text = Date.Today.ToString("yyyy-MM-dd")
        CType(Casella(fpa, "CheckBox9"), CheckBox).Checked = True
        Casella(fpa, "TextBox79").Text = "2.00"
        CType(Casella(fpa, "CheckBox12"), CheckBox).Checked = True
        Clicca(fpa, "Button15")
    End Sub

    ' A line of one piece at the price and rate given, with its VAT summary.
    Private Sub Linea(ByVal fpa As Form, ByVal descrizione As String, ByVal prezzo As String, ByVal iva As String)
        Casella(fpa, "TextBox156").Text = descrizione
        Casella(fpa, "TextBox157").Text = "1.00"
        Casella(fpa, "TextBox158").Text = "PZ"
        Dim box As TextBox = Casella(fpa, "TextBox162")
        box.Text = prezzo
        Solleva(box, "OnLeave")
        Casella(fpa, "TextBox166").Text = iva
        Casella(fpa, "TextBox179").Text = iva
        Casella(fpa, "ComboBox29").Text = "I"
        Clicca(fpa, "Button12")
    End Sub

End Class
