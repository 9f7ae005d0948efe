Imports NUnit.Framework

' Lista Fatture (VisualFattura) on the Access files: invoice 1 of March 2025 clicked in the list, then
' Genera Fattura Elettronica.
<TestFixture>
Public Class ListaFattureGeneraElettronica

    ' A client whose surname holds an ampersand: the e-invoice shown is well-formed XML, with the name
    ' escaped.
    <Test>
    Public Sub VisualFatturaGeneraXmlBenFormatoConUnaEcommercialeNelNome()
        Dim xml As String = Genera(Fatture.UnaFattura.Replace("'Verdi','Anna'", "'Verdi & Figli','Anna'"))
        StringAssert.Contains("<Denominazione>Verdi &amp; Figli Anna</Denominazione>", xml)
        Assert.DoesNotThrow(Sub() Call New Xml.XmlDocument().LoadXml(xml))
    End Sub

    ' An e-invoice already generated for another invoice: the new one's general data link to its own
    ' document, as its lines do, not to the first.
    <Test>
    Public Sub VisualFatturaGeneraIDatiGeneraliSulProprioDocumento()
        Genera(Fatture.UnaFattura & "INSERT INTO DocFtPAPR12 (Numero,Anno) VALUES (9,2024);")
        Assert.AreEqual("2", Sqlite("Database.mdb", "SELECT max(ID) FROM DocFtPAPR12"))
        Assert.AreEqual("2", Sqlite("Database.mdb", "SELECT IDFatt FROM FattureElettronichePR12CorpoSalvaDatiBeniServiziDL"))
        Assert.AreEqual("2", Sqlite("Database.mdb", "SELECT IDFatt FROM FattureElettronichePR12CorpoSalvaDatiGeneraliDG"))
    End Sub

    ' The series changed after the invoice was clicked (number and year reset): Genera Fattura
    ' Elettronica asks for them and writes nothing, with no error.
    <Test>
    Public Sub VisualFatturaGeneraDopoUnCambioDiNumerazioneChiedeNumeroEAnno()
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ListaFattureMostraEStampa.Apri(principale, messaggi, Fatture.UnaFattura, False)
            Fatture.Scegli(form, "ComboBox11", "A")
            Fatture.Clic(form, "Button2")
            Assert.AreEqual({"Selezionare il numero e l'anno della fattura."}, messaggi.ToArray())
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
        Assert.AreEqual("0", Sqlite("Database.mdb", "SELECT count(*) FROM DocFtPAPR12"))
    End Sub

    ' The invoice generated, answered Yes; returns the XML shown.
    Private Function Genera(ByVal fattura As String) As String
        Dim messaggi As New List(Of String)
        Dim principale As Standard.Principale = Accedi(messaggi)
        Try
            Dim form As Form = ListaFattureMostraEStampa.Apri(principale, messaggi, fattura, False)
            Fatture.Clic(form, "Button2")
            Assert.AreEqual("La Fattura è stata Generata in formato Elettronico.", messaggi.LastOrDefault(), String.Join(" / ", messaggi))
            Genera = CType(Casella(form, "TextBox172"), TextBox).Text
        Finally
            Esci(principale)
        End Try
        Fatture.NessunErrore()
    End Function

End Class
