' Lists the invoices of the year chosen in the spinner, reading them from the Access file whose
' path sits in Principale.TextBox5, and hands the selected one's ID to FatturePAFast together with
' a kind string. The year spinner drives the list: it is set on load and every change reloads the
' grid. TipoTrasmissione is the one overridable point, so a derived screen changes the kind sent
' to the composer without touching the rest. Table creation is a separate path: each table is
' probed with a count query, made when the probe throws, and then the DT table is checked for its
' PEC column.
Imports System.Data.OleDb

' Fatture Elettroniche PA v1.2 (Contabilità > Fatture > Fatture Elettroniche): an invoice issued in
' the year picked becomes a 1.2 e-invoice for a public administration in the quick composer
' (FatturePAFast), which saves it and writes its XML. FatturePR12 is the same screen for private
' customers. TabFtPa12, run by the start-up upgrade, makes the tables of the 1.2 e-invoices.
Public Class FatturePA12

    ''' <summary>
    ''' The kind of the 1.2 e-invoices made here (PA12; PR12 in FatturePR12): the suffix of their
    ''' tables.
    ''' </summary>
    Protected Overridable ReadOnly Property TipoTrasmissione As String
        Get
            ' Button1_Click passes this value to FatturePAFast.CaricaFatturaEmessa. An override
            ' changes only that call, because TabFtPa12 passes its own literal to CreaTabelle.
            Return "PA12"
        End Get
    End Property

    Public Sub TabFtPa12()
        ' The literal is used rather than TipoTrasmissione, so calling this on an instance of a
        ' derived screen still makes the PA12 tables.
        CreaTabelle("PA12")
    End Sub

    ''' <summary>
    ''' The tables of the 1.1 e-invoices (Principale.TabFtPa) again for the 1.2 ones, with the kind
    ''' after FattureElettroniche (and DocFtPA), each made where it is missing; the 1.2 ones keep the
    ''' recipient's PEC and, for the customer, its permanent establishment and representative.
    ''' </summary>
    Protected Sub CreaTabelle(ByVal Tipo As String)
        ' Each entry is a table name followed by its column list, and {0} becomes the kind. With
        ' "PA12" the second entry names FattureElettronichePA12. The name must end at the first
        ' space, because the probe cuts it there.
        Dim Tabelle As String() = {
            "DocFtPA{0} (ID counter primary key, Numero int, Anno int)",
            "FattureElettroniche{0} (ID counter primary key, FattID int, Numero int, Anno int, Mese int, Giorno int, Numerazione text(255), Generata text(255), Firmata text(255), Spedita text(255), Archiviata text(255), DOC int, ModChiaro memo, ModXML memo, NomeFile text(255), FileFirmato memo, RifArchivio text(255), DataUltimoControllo integer DEFAULT 100000000, PdA integer DEFAULT 0)",
            "FattureElettroniche{0}IntestazioneSalvaDT (ID counter primary key, IDFattura int, IDPaese text(255), IDCodice text(255), ProgressivoInvio text(255), FormatoTrasmissione text(255), CodiceDestinatario text(255), Telefono text(255), Mail text(255), PEC text(255))",
            "FattureElettroniche{0}IntestazioneSalvaCP (ID counter primary key, IDFattura int, IDPaeseCP text(255), IDCodiceCP text(255), CodiceFiscaleCP text(255), PGCP text(255), DenominazioneCP text(255), NomeCP text(255), CognomeCP text(255), TitoloCP text(255), EoriCP text(255), AlboProf text(255), ProvProf text(255), NumProf text(255), DataProf text(255), RegFisc text(255), IndirizzoCP text(255), CivicoCP text(255), CAPCP text(255), ComuneCP text(255), ProvinciaCP text(255), NazioneCP text(255), SO text(255), IndirizzoSO text(255), CivicoSO text(255), CAPSO text(255), ComuneSO text(255), ProvSO text(255), REA text(255), UfficioREA text(255), NumREA text(255), SpA text(255), SApA text(255), Srl text(255), Capitale text(255), SU text(255), SL text(255), TelCP text(255), FaxCP text(255), MailCP text(255), RifAmCP text(255))",
            "FattureElettroniche{0}IntestazioneSalvaRF (ID counter primary key, IDFattura int, RF text(255), IDPaeseRF text(255), IDCodiceRF text(255), CodiceFiscaleRF text(255), PGRF text(255), DenominazioneRF text(255), NomeRF text(255), CognomeRF text(255), TitoloRF text(255), EoriRF text(255))",
            "FattureElettroniche{0}IntestazioneSalvaCC (ID counter primary key, IDFattura int, IDPaeseCC text(255), IDCodiceCC text(255), CodiceFiscaleCC text(255), PGCC text(255), DenominazioneCC text(255), NomeCC text(255), CognomeCC text(255), TitoloCC text(255), EoriCC text(255), IndirizzoCC text(255), CivicoCC text(255), CAPCC text(255), ComuneCC text(255), ProvCC text(255), NazioneCC text(255), StabOrg text(255), SOindirizzo text(255), SOnumciv text(255), SOCAP text(255), SOComune text(255), SOProvincia text(255), RaprFisc text(255), RFIDPaese text(255), RFIDCodice text(255), FRAnagrafica text(255), RFDenominazione text(255), RFNome text(255), RFCognime text(255))",
            "FattureElettroniche{0}IntestazioneSalvaTI (ID counter primary key, IDFattura int, TI text(255), IDPaeseTI text(255), IDCodiceTI text(255), CodiceFiscaleTI text(255), PGTI text(255), DenominazioneTI text(255), NomeTI text(255), CognomeTI text(255), TitoloTI text(255), EoriTI text(255), SoggettoEmittente text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiGeneraliDG (ID counter primary key, IDFattura int, IDFatt int, TipoDocumento text(255), Divisa text(255), Data text(255), Numero text(255), Numerazione text(255), Ritenuta text(255), ImportoRitenuta text(255), AliquotaRitenuta text(255), CausaleRitenuta text(255), Bollo text(255), ImportoTotDocumento text(255), Arrotondamento text(255), Causale text(255), Art73 text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiGeneraliSM (ID counter primary key, IDFattura int, IDFatt int, Tipo text(255), Percentuale text(255), Importo text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiGeneraliCP (ID counter primary key, IDFattura int, IDFatt int, Tipo text(255), Importo text(255), Aliquota text(255), Imponibile text(255), AliquotaIVA text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiBeniServiziDL (ID counter primary key, IDFattura int, IDFatt int, LineaID text(255), NumLinea text(255), Tipo text(255), Descrizione text(255), Qta text(255), UnMisura text(255), DataInizioPeriodo text(255), DataFinePeriodo text(255), PrezzoUnitario text(255), PrezzoTotale text(255), AliqIva text(255), Ritenuta text(255), Natura text(255), RifAmministrazione text(255), AliquotaIVA text(255), Natura2 text(255), SpeseAccessorie text(255), Arrotondamento text(255), ImponibileImporto text(255), Imposta text(255), EsigibilitaIVA text(255), RifNormativo text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiBeniServiziCA (ID counter primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), Valore text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiBeniServiziSM (ID counter primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), Percentuale text(255), Importo text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiBeniServiziDG (ID counter primary key, IDFattura int, IDFatt int, IDLinea text(255), Tipo text(255), RifTesto text(255), RifNumero text(255), RifData text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiRiferimentoOA (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiRiferimentoDCO (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiRiferimentoDCE (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiRiferimentoDR (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiRiferimentoDFC (ID counter primary key, IDFattura int, IDFatt int, NumLinea int, IDDoc text(255), Data text(255), NumItem text(255), CodCUP text(255), CodCIG text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiRiferimentoDSAL (ID counter primary key, IDFattura int, IDFatt int, RiferimentoFase text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiRiferimentoDV (ID counter primary key, IDFattura int, IDFatt int, Data text(255), TotPercorso text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiDDTDDT (ID counter primary key, IDFattura int, IDFatt int, DDTID int, NumDDT text(255), Data text(255), RifNumLinea text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiDDTDT (ID counter primary key, IDFattura int, IDFatt int, IDDDT int, IDPaese text(255), IDCodice text(255), CodiceFiscale text(255), Denominazione text(255), Nome text(255), Cognome text(255), Titolo text(255), CodEORI text(255), NumLicenzaGuida text(255), MezzoTrasporto text(255), CausaleTrasporto text(255), Numcolli text(255), Descriz text(255), PesoUM text(255), PesoLordo text(255), PesoNetto text(255), DataOraRitiro text(255), DataInizioTrasporto text(255), Resa text(255), Indirizzo text(255), Civico text(255), CAP text(255), Comune text(255), Provincia text(255), Nazione text(255), DataOraConsegna text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiDDTFP (ID counter primary key, IDFattura int, IDFatt int, Numero text(255), Data text(255))",
            "FattureElettroniche{0}CorpoSalvaDatiPagamento (ID counter primary key, IDFattura int, IDFatt int, CondizioniPagamento text(255), Beneficiario text(255), ModalitaPagamento text(255), DataRifTerminiPagamento text(255), GiorniTerminiPagamento text(255), DataScadenzaPagamento text(255), OmportoPagamento text(255), CodUfficioPostale text(255), CognomeQuietanza text(255), NomeQuietanza text(255), CFQuietanza text(255), TitoloQuietanza text(255), IstitutoFinanziario text(255), IBAN text(255), ABI text(255), CAB text(255), BIC text(255), ScontoPagamentoAnticipato text(255), DataLimitePagamentoAnticipato text(255), PenalitaPagamentoRitardato text(255), DataDecorrenzaPenale text(255), CodicePagamento text(255))",
            "FattureElettroniche{0}CorpoSalvaAllegati (ID counter primary key, IDFattura int, IDFatt int, Allegato memo, NomeAllegato text(255), AlgoritmoDiCompressione text(255), FormatoAllegato text(255), DescrizioneAllegato text(255))"}
        ' A single connection serves every probe, create and alter below, and it is closed only
        ' after the PEC check.
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
        cn.Open()
        For Each Tabella As String In Tabelle
            ' Format fills every {0} in the entry, the table name and any other place alike.
            Tabella = String.Format(Tabella, Tipo)
            ' As in the upgrade's other blocks, a table that the probe cannot read is made.
            Try
                ' The name is the text before the first space, so "DocFtPA{0} (ID counter..." with
                ' PA12 probes DocFtPA12. Any exception from this count, not just a missing table,
                ' sends control to the Catch.
                Dim Prova As New OleDbCommand("SELECT count(*) FROM " & Tabella.Substring(0, Tabella.IndexOf(" ")), cn)
                Prova.ExecuteScalar()
            Catch ex As Exception
                ' The whole formatted entry, name and column list, becomes the CREATE TABLE
                ' statement. ExecuteScalar only runs it and the result is ignored. An exception
                ' here is not caught, so it leaves the method with the connection still open.
                Dim Crea As New OleDbCommand("create table " & Tabella, cn)
                Crea.ExecuteScalar()
            End Try
        Next
        Try
            ' This second probe reads the PEC column alone, so a DT table made before PEC was in
            ' its column list gets the column added. On a table just made by the loop the count
            ' succeeds and nothing changes.
            Dim Prova As New OleDbCommand("SELECT count(PEC) FROM FattureElettroniche" & Tipo & "IntestazioneSalvaDT", cn)
            Prova.ExecuteScalar()
        Catch ex As Exception
            Dim Aggiungi As New OleDbCommand("alter table FattureElettroniche" & Tipo & "IntestazioneSalvaDT add column PEC text(255)", cn)
            Aggiungi.ExecuteScalar()
        End Try
        cn.Close()
    End Sub

    Private Sub FatturePA12_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The control's Minimum and Maximum must admit the current year or this assignment throws.
        ' When the year differs from the designer value, the assignment already raises
        ' ValueChanged and fills the grid. The explicit call below then fills it again, which also
        ' covers the case where the value did not change.
        NumericUpDown1.Value = Date.Today.Year
        RiempiFatture()
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        ' Every change of the year rereads the invoices from the database, with nothing cached
        ' between years.
        RiempiFatture()
    End Sub

    ''' <summary>
    ''' The invoices issued in the year: ID, number, date and customer.
    ''' </summary>
    Private Sub RiempiFatture()
        ' Rows of the previously shown year are removed before the new ones are added.
        DataGridView1.Rows.Clear()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
        cn.Open()
        ' The INNER JOIN keeps only invoices that have a ClienteFattura row, and an invoice with
        ' several such rows appears once per row. Sorting is by Numero only, whatever the
        ' Numerazione.
        Dim cmd As New OleDbCommand("SELECT Fatture.ID,Numero,Numerazione,Giorno,Mese,Anno,RagSociale,Cognome,Nome FROM Fatture INNER JOIN ClienteFattura ON Fatture.ID=ClienteFattura.Fattura WHERE Anno=? ORDER BY Numero", cn)
        ' Jet binds parameters by position, so the name "?" is only a label. CInt turns the
        ' control's Decimal value into the Integer compared with Anno.
        cmd.Parameters.AddWithValue("?", CInt(NumericUpDown1.Value))
        Dim rd As OleDbDataReader = cmd.ExecuteReader()
        While rd.Read()
            ' The first cell is the ID that Button1_Click reads back from column 0. Number and
            ' Numerazione are joined by a space and trimmed, so 12 with an empty Numerazione shows
            ' "12". The date is day/month/year with no zero padding, so day 5 and month 3 start
            ' "5/3/". Company name, surname and name are joined and trimmed, so an empty company
            ' name leaves just "surname name".
            DataGridView1.Rows.Add(rd(0), (rd(1) & " " & rd(2).ToString).Trim, rd(3) & "/" & rd(4) & "/" & rd(5), (rd(6) & " " & rd(7) & " " & rd(8)).Trim)
        End While
        rd.Close()
        cn.Close()
    End Sub

    ''' <summary>
    ''' The invoice selected goes into the quick composer as an e-invoice of this screen's kind.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' CurrentRow is Nothing when the grid has no rows, for example a year with no invoices, so
        ' this stops the click from indexing a row that is not there.
        If DataGridView1.CurrentRow Is Nothing Then
            MsgBox("Nessuna Fattura Selezionata.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' FatturePAFast is the form's default instance, so the same composer window is reused on
        ' later clicks. It is put under this form's MDI parent before it is shown.
        FatturePAFast.MdiParent = Me.MdiParent
        FatturePAFast.Show()
        ' Show comes first, so on the first showing the composer's Load has already run when the
        ' invoice is put into it. The value in column 0 is the Fatture.ID placed there by
        ' RiempiFatture.
        FatturePAFast.CaricaFatturaEmessa(DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value, TipoTrasmissione)
    End Sub

End Class
