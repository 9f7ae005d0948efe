Imports NUnit.Framework

' The e-invoice composer on MariaDB (Contabilità > Fatture > Fatture Elettroniche opens zFatturePA):
' a line with a discount of its own summed in the XML's VAT summary, and a saved document loaded back.
<TestFixture>
Public Class FatturePASuMySql

    ' A line of 100.00 at 22% with a discount (SC) of 10.00 on it: the views refreshed (AGGIORNA),
    ' the XML's summary holds the discounted 90.00 and its tax 19.80.
    <Test>
    Public Sub zFatturePAScontoDiLineaNelRiepilogo()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim xml As String
        Try
            Dim fpa As Form = UnaRiga(principale)
            CType(Casella(fpa, "CheckBox22"), CheckBox).Checked = True
            Casella(fpa, "ComboBox27").Text = "1"
            Casella(fpa, "ComboBox21").Text = "SC"
            Casella(fpa, "TextBox164").Text = "10.00"
            Casella(fpa, "TextBox163").Text = "10.00"
            Clicca(fpa, "Button10")
            Clicca(fpa, "Button13")
            xml = Casella(fpa, "TextBox172").Text
        Finally
            Esci(principale)
        End Try
        Dim documento As New Xml.XmlDocument()
        documento.LoadXml(xml)
        StringAssert.Contains("<AliquotaIVA>22.00</AliquotaIVA><ImponibileImporto>90.00</ImponibileImporto><Imposta>19.80</Imposta>", documento.OuterXml, String.Join(" / ", messaggi))
    End Sub

    ' A document of one line saved (SALVA DOCUMENTO, answered Yes), then double clicked in the list of
    ' saved documents: it loads back, its XML view the one saved.
    <Test>
    Public Sub zFatturePADocumentoSalvatoSiRicarica()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Dim salvato, caricato As String
        Try
            Dim fpa As Form = UnaRiga(principale)
            Clicca(fpa, "Button51")
            salvato = Casella(fpa, "TextBox172").Text
            Casella(fpa, "TextBox172").Text = ""
            Dim elenco As DataGridView = Casella(fpa, "DataGridView20")
            elenco.CurrentCell = elenco.Item(1, 0)
            Solleva(elenco, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
            caricato = Casella(fpa, "TextBox172").Text
        Finally
            Esci(principale)
        End Try
        StringAssert.Contains("<Descrizione>Montatura Aurora</Descrizione>", salvato, String.Join(" / ", messaggi))
        Assert.AreEqual(salvato, caricato, String.Join(" / ", messaggi))
    End Sub

    ' The composer opened from its menu item after the switch to MariaDB, with the shop's data, invoice
    ' 1 of this year and one line: 1 PZ "Montatura Aurora" at 100 and 22%.
    Private Shared Function UnaRiga(ByVal principale As Standard.Principale) As Form
        PassaAMySql(principale)
        EseguiSu(True, "INSERT INTO DatiFatture (ID,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Provincia,Comune) VALUES (0,'Ottica Aurora Srl','Via Roma','10','00100','Roma (RM)','Italia','01234567890','01234567890','RM','Roma')")
        Casella(principale, "TextBox7").Text = "SI"
        Premi(principale, "VecchieFtPAV11ToolStripMenuItem")
        Dim fpa As Form = Modulo("zFatturePA")
        Attendi(Function() fpa.Visible)
        Casella(fpa, "TextBox57").Text = "1"
        Casella(fpa, "TextBox147").Text = Date.Today.Year.ToString()
        Casella(fpa, "ComboBox11").Text = "TD01"
        Casella(fpa, "ComboBox12").Text = "EUR"
        Casella(fpa, "TextBox74").Text = Date.Today.ToString("yyyy-MM-dd")
        Clicca(fpa, "Button15")
        Casella(fpa, "TextBox156").Text = "Montatura Aurora"
        Casella(fpa, "TextBox157").Text = "1.00"
        Casella(fpa, "TextBox158").Text = "PZ"
        Dim prezzo As TextBox = Casella(fpa, "TextBox162")
        prezzo.Text = "100"
        Solleva(prezzo, "OnLeave")
        Casella(fpa, "TextBox166").Text = "22.00"
        Casella(fpa, "TextBox179").Text = "22.00"
        Casella(fpa, "ComboBox29").Text = "I"
        Clicca(fpa, "Button12")
        Return fpa
    End Function

End Class
