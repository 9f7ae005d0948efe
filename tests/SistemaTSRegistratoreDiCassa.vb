Imports System.IO
Imports System.Reflection
Imports NUnit.Framework

' Contabilità > Sistema TS > Invio da Registratore di Cassa, with the owner's Sistema TS data saved:
' the CSV of a Nettuna 700 imported, the list searched and the outcomes of its sendings requested.
<TestFixture>
Public Class SistemaTSRegistratoreDiCassa

    ' Two receipts of yesterday: 21 (45,50 and 4,25, with a blank line between its lines) and 22 (30,00).
    ' Both are stored; CERCA with the amount 49,75 finds receipt 21.
    <Test>
    Public Sub Nettuna700ConUnaRigaVuotaImportaECercaPerImporto()
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim dialoghi As Timer = Nothing
        Try
            Dim cassa As Form = Importa(principale, dialoghi)
            StringAssert.StartsWith("Totale Scontrini Inseriti  : 2", messaggi.LastOrDefault())
            CercaIl21(cassa, messaggi)
        Finally
            If dialoghi IsNot Nothing Then dialoghi.Stop()
            Esci(principale)
        End Try
    End Sub

    ' XML Multiplo: receipt 21 of yesterday with two expense lines after the tax code (45.50 and
    ' 4.25) is stored with their sum; CERCA with the amount 49,75 finds it.
    <Test>
    Public Sub XMLMultiploConDueVociSalvaLaSomma()
        Dim ieri As String = Date.Today.AddDays(-1).ToString("yyyy-MM-dd")
        Dim xml As String = Path.Combine(Application.StartupPath, "multiplo.xml")
        File.WriteAllText(xml, "<precompilata><proprietario><codiceRegione>120</codiceRegione><codiceAsl>201</codiceAsl><codiceSSA>654321</codiceSSA><cfProprietario>VRDGPP70C15F205N</cfProprietario></proprietario><documentoSpesa><idSpesa>" &
            "<pIva>01234567890</pIva><dataEmissione>" & ieri & "</dataEmissione><numDocumentoFiscale><dispositivo>1</dispositivo><numDocumento>21</numDocumento></numDocumentoFiscale></idSpesa>" &
            "<dataPagamento>" & ieri & "</dataPagamento><flagOperazione>V</flagOperazione><cfCittadino>VRDLGU75B12H501Y</cfCittadino>" &
            "<voceSpesa><tipoSpesa>AD</tipoSpesa><importo>45.50</importo></voceSpesa><voceSpesa><tipoSpesa>AD</tipoSpesa><importo>4.25</importo></voceSpesa></documentoSpesa></precompilata>")
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim dialoghi As Timer = Nothing
        Try
            Dim cassa As Form = Importa(principale, dialoghi, "RadioButton26", xml) ' XML Multiplo
            StringAssert.StartsWith("Totale Scontrini Inseriti  : 1", messaggi.LastOrDefault())
            CercaIl21(cassa, messaggi)
        Finally
            If dialoghi IsNot Nothing Then dialoghi.Stop()
            Esci(principale)
        End Try
    End Sub

    ' Both receipts sent (what INVIA TUTTI runs behind the demo check), each with its own protocol;
    ' RICHIEDI TUTTI GLI ESITI then reads the outcome of each protocol again: accepted, no error.
    <Test>
    Public Sub RichiediTuttiGliEsitiRileggeLEsitoDiOgniProtocollo()
        Dim servizio As Process = GetType(SistemaTS).GetMethod("AvviaServizio", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(New SistemaTS, Nothing)
        Dim messaggi As New List(Of String)
        Dim principale As Form = Accedi(messaggi)
        Dim dialoghi As Timer = Nothing
        Try
            Dim cassa As Form = Importa(principale, dialoghi)
            CType(Casella(cassa, "Button25"), Button).PerformClick()
            cassa.GetType().GetMethod("InvioMultiploDaListaCassa", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cassa, Nothing)
            CType(Casella(cassa, "Button25"), Button).PerformClick()
            CType(Casella(cassa, "Button68"), Button).PerformClick() ' RICHIEDI TUTTI GLI ESITI
        Finally
            If dialoghi IsNot Nothing Then dialoghi.Stop()
            Esci(principale)
            servizio.Kill()
        End Try
        Assert.AreEqual("21|1|" & vbLf & "22|1|", Sqlite("Database.mdb", "SELECT NumeroDocumento,Protocollo<>'',CodEsito FROM StoricoTempNettuna700 ORDER BY NumeroDocumento"))
    End Sub

    ' CERCA with the amount 49,75: one document, receipt 21.
    Private Shared Sub CercaIl21(ByVal cassa As Form, ByVal messaggi As List(Of String))
        CType(Casella(cassa, "NumericUpDown7"), NumericUpDown).Value = 49.75D
        CType(Casella(cassa, "Button25"), Button).PerformClick() ' CERCA / AGGIORNA ELENCO
        Assert.AreEqual("Documenti trovati : 1", messaggi.Last())
        Assert.AreEqual("21", CType(Casella(cassa, "DataGridView6"), DataGridView).Rows(0).Cells(3).Value.ToString())
    End Sub

    ' The owner's data saved, the form opened from its menu item, Nettuna 700 chosen (or the
    ' register of the radio button registratore clicked) and the CSV (or the file percorso)
    ' selected (SELEZIONA FILE) and imported (IMPORTA I DATI DAL FILE).
    Private Shared Function Importa(ByVal principale As Form, ByRef dialoghi As Timer, Optional ByVal registratore As String = Nothing, Optional ByVal percorso As String = Nothing) As Form
        Dim ieri As String = Date.Today.AddDays(-1).ToString("dd/MM/yyyy")
        Dim csv As String = Path.Combine(Application.StartupPath, "nettuna700.csv")
        File.WriteAllText(csv, "Matricola;Prezzo;Descrizione;Codice Fiscale;Data;Ora;Num.Scontrino" & vbCrLf &
            "99001234;45,50;LENTI;VRDLGU75B12H501Y;" & ieri & ";10:30:00;21" & vbCrLf & vbCrLf &
            "99001234;4,25;PANNO;VRDLGU75B12H501Y;" & ieri & ";10:30:00;21" & vbCrLf &
            "99001234;30,00;LENTI;BNCLRA85M41F205C;" & ieri & ";11:00:00;22" & vbCrLf)
        Sqlite("Database.mdb", "INSERT INTO SistemaTSdati (CodiceFiscale,PartitaIVA,CodiceRegione,CodiceASL,CodiceSSA,SistemaTSusername,SistemaTSpassword,PinCode) VALUES ('VRDGPP70C15F205N','01234567890','120','201','654321','UTENTE1','Parola1','1234567890')")
        If percorso Is Nothing Then percorso = csv
        dialoghi = RispondiDialoghi(Function() percorso)
        Premi(principale, "InfioDaRegistratoreDiCassaToolStripMenuItem")
        Dim cassa As Form = Modulo("SistemaTSRegistratoreCassa")
        Attendi(Function() cassa.Visible)
        If registratore Is Nothing Then
            CType(Casella(cassa, "ComboBox4"), ComboBox).SelectedItem = "Nettuna 700"
        Else
            CType(Casella(cassa, registratore), RadioButton).Checked = True
        End If
        CType(Casella(cassa, "Button22"), Button).PerformClick() ' SELEZIONA FILE
        CType(Casella(cassa, "Button24"), Button).PerformClick() ' IMPORTA I DATI DAL FILE
        AttendiLavoro(Casella(cassa, "BackgroundWorker1"), 600)
        Return cassa
    End Function

End Class
