' Turns the invoice form into FatturaPA XML text. VisualizzazioneXML writes the header once from
' the form's text boxes, combo-box values and check boxes. It then emits one
' FatturaElettronicaBody per row of DataGridView1, taking from the other grids only the rows whose
' column 1 equals that row's key. The tax summaries come from SQL: the DatiRiepilogoLinee table on
' objConnectionFTPA is emptied, refilled and grouped once per invoice, so its contents are
' replaced on every call. PrimaRigaDocumento lets the document-reference sections emit one block
' per document id, and the finished string is assigned to VARTextbox172.
Imports System.Data.OleDb

Partial Public Class zFatturePA
    Inherits Form

    ''' <summary>
    ''' Builds the whole FatturaPA XML from the form and the grids as a single string. The header is
    ''' written once, and each row of DataGridView1 adds a body. A blank RegimeFiscale raises a
    ''' warning, but the warning does not stop generation.
    ''' </summary>
    Private Sub VisualizzazioneXML()
        Dim I As Integer
        Dim CostantePrx As String
        Dim Prx1, Prx2, Prx3 As String
        Dim TestoDaVisualizzare As String = ""
        ' ValoreDouble carries the fund amount that lowers the summary tax. It is reset to zero
        ' for each invoice just before the summary block and reloaded from the fund grid for every
        ' detail line.
        Dim ValoreDouble As Double
        Dim Indice As Integer
        ' ValStr and CCImponibile hold the recomputed tax and taxable amount as text, ready to be
        ' pasted into the INSERT statement when a line discount has changed them.
        Dim ValStr As String
        Dim CCImponibile As String

        ' I2 serves two loops in turn: first over the detail rows that feed the INSERT statements,
        ' then over the distinct rates read back from DatiRiepilogoLinee. A and B index rows of
        ' the other grids, and C is a per-line discount flag.
        Dim I2 As Integer
        Dim A As Integer
        Dim B As Integer
        Dim C As Integer
        ' Cont receives the number of rows in DatiRiepilogoLinee after the inserts and decides
        ' whether any DatiRiepilogo is written for the invoice.
        Dim Cont As Integer
        Dim Cmd As OleDbCommand
        Dim Da As OleDbDataAdapter
        ' CartellaSql is declared as Object but is only ever given SQL text. Each statement
        ' overwrites the previous one before a new command is built from it.
        Dim CartellaSql As Object

        ' Indentation uses tabs: Prx1, Prx2 and Prx3 are one, two and three tabs, combined for
        ' deeper levels.
        CostantePrx = vbTab

        ' Chr(34) supplies each double quote around the attribute values, so the first line reads
        ' as a standard XML declaration followed by a line break.
        TestoDaVisualizzare = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>" & vbCrLf

        ' Only the root element carries the prefix p; every other element is written without a
        ' prefix.
        TestoDaVisualizzare &= "<p:FatturaElettronica versione=" & Chr(34) & "1.1" & Chr(34) & " xmlns:ds=" & Chr(34) & "http://www.w3.org/2000/09/xmldsig#" & Chr(34) & " xmlns:p=" & Chr(34) & "http://www.fatturapa.gov.it/sdi/fatturapa/v1.1" & Chr(34) & " xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & ">" & vbCrLf

        Prx1 = CostantePrx
        Prx2 = CostantePrx & CostantePrx
        Prx3 = CostantePrx & CostantePrx & CostantePrx

        ' Header depth grows by one tab per level: one for FatturaElettronicaHeader, Prx2 for its
        ' sections, Prx3 for their children, and one extra CostantePrx for each level below that.
        TestoDaVisualizzare &= CostantePrx & "<FatturaElettronicaHeader>" & vbCrLf
        TestoDaVisualizzare &= Prx2 & "<DatiTrasmissione>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & "<IdTrasmittente>" & vbCrLf
        ' IdPaese is taken directly from VARCombobox1 as a string, while IdCodice is TextBox3
        ' exactly as typed. Neither is checked for blanks.
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<IdPaese>" & VARCombobox1 & "</IdPaese>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<IdCodice>" & TextBox3.Text & "</IdCodice>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & "</IdTrasmittente>" & vbCrLf
        ' Removing the mask "NNNN-AAAA" means an untouched field yields an empty ProgressivoInvio.
        TestoDaVisualizzare &= Prx3 & "<ProgressivoInvio>" & TextBox4.Text.Replace("NNNN-AAAA", "") & "</ProgressivoInvio>" & vbCrLf
        ' FormatoTrasmissione and CodiceDestinatario are unconditional, so an empty text box
        ' produces an empty element rather than no element.
        TestoDaVisualizzare &= Prx3 & "<FormatoTrasmissione>" & TextBox5.Text & "</FormatoTrasmissione>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & "<CodiceDestinatario>" & TextBox6.Text & "</CodiceDestinatario>" & vbCrLf
        ' The contact block is written only when at least one of phone or e-mail is filled, so no
        ' empty child is emitted.
        If TextBox7.Text <> "" Or TextBox8.Text <> "" Then
            TestoDaVisualizzare &= Prx3 & "<ContattiTrasmittente>" & vbCrLf
            If TextBox7.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<Telefono>" & TextBox7.Text & "</Telefono>" & vbCrLf
            If TextBox8.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<Email>" & TextBox8.Text & "</Email>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & "</ContattiTrasmittente>" & vbCrLf
        End If

        TestoDaVisualizzare &= Prx2 & "</DatiTrasmissione>" & vbCrLf

        ' The seller block is unconditional. Its IdFiscaleIVA is always written, while
        ' CodiceFiscale appears only when TextBox12 has text.
        TestoDaVisualizzare &= Prx2 & "<CedentePrestatore>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & "<DatiAnagrafici>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<IdFiscaleIVA>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<IdPaese>" & VARCombobox2 & "</IdPaese>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<IdCodice>" & TextBox11.Text & "</IdCodice>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "</IdFiscaleIVA>" & vbCrLf
        If TextBox12.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<CodiceFiscale>" & TextBox12.Text & "</CodiceFiscale>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<Anagrafica>" & vbCrLf
        ' Denominazione and Nome/Cognome are exclusive and the radio button picks one. Titolo and
        ' CodEORI go only with a personal name.
        If RadioButton1.Checked = True Then
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox13.Text) & "</Denominazione>" & vbCrLf
        Else
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Nome>" & TextBox14.Text & "</Nome>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Cognome>" & TextBox15.Text & "</Cognome>" & vbCrLf
            If TextBox16.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Titolo>" & TextBox16.Text & "</Titolo>" & vbCrLf
            If TextBox17.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<CodEORI>" & TextBox17.Text & "</CodEORI>" & vbCrLf
        End If
        TestoDaVisualizzare &= Prx3 & CostantePrx & "</Anagrafica>" & vbCrLf

        ' The four register fields are tested one by one, so any subset of them can appear. No
        ' rule ties them together or requires the others when one is filled.
        If TextBox18.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<AlboProfessionale>" & TextBox18.Text & "</AlboProfessionale>" & vbCrLf
        If TextBox19.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<ProvinciaAlbo>" & TextBox19.Text & "</ProvinciaAlbo>" & vbCrLf
        If TextBox20.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<NumeroIscrizioneAlbo>" & TextBox20.Text & "</NumeroIscrizioneAlbo>" & vbCrLf
        ' Skipped both when empty and when still showing the date mask.
        If TextBox21.Text <> "" And TextBox21.Text <> "AAAA-MM-GG" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<DataIscrizioneAlbo>" & TextBox21.Text & "</DataIscrizioneAlbo>" & vbCrLf

        TestoDaVisualizzare &= Prx3 & CostantePrx & "<RegimeFiscale>" & TextBox22.Text & "</RegimeFiscale>" & vbCrLf

        ' The warning comes after the element is already written, so an empty RegimeFiscale still
        ' ends up in the text.
        If TextBox22.Text = "" Then
            ' MsgBox is modal, so generation pauses until the user closes the warning and then
            ' carries on with the rest of the document.
            MsgBox("Attenzione! Regime Fiscale non indicato!", MsgBoxStyle.Critical)
        End If

        TestoDaVisualizzare &= Prx3 & "</DatiAnagrafici>" & vbCrLf

        ' Sede is unconditional, and all four address children are written even when empty. Only
        ' Provincia depends on the country.
        TestoDaVisualizzare &= Prx3 & "<Sede>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<Indirizzo>" & TextBox23.Text & "</Indirizzo>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<NumeroCivico>" & TextBox24.Text & "</NumeroCivico>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<CAP>" & TextBox25.Text & "</CAP>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<Comune>" & TextBox26.Text & "</Comune>" & vbCrLf
        ' Provincia is written only for an Italian seat. Brackets are removed, so "(MI)" becomes
        ' "MI".
        If VARCombobox3 = "IT" Then
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<Provincia>" & TextBox27.Text.Replace("(", "").Replace(")", "") & "</Provincia>" & vbCrLf
        End If
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<Nazione>" & VARCombobox3 & "</Nazione>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & "</Sede>" & vbCrLf

        ' The permanent establishment takes its country from TextBox33 rather than a combo box,
        ' and always writes Provincia.
        If CheckBox4.Checked = True Then
            TestoDaVisualizzare &= Prx3 & "<StabileOrganizzazione>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<Indirizzo>" & TextBox28.Text & "</Indirizzo>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<NumeroCivico>" & TextBox29.Text & "</NumeroCivico>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<CAP>" & TextBox30.Text & "</CAP>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<Comune>" & TextBox31.Text & "</Comune>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<Provincia>" & TextBox32.Text.Replace("(", "").Replace(")", "") & "</Provincia>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<Nazione>" & TextBox33.Text & "</Nazione>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & "</StabileOrganizzazione>" & vbCrLf
        End If

        ' IscrizioneREA is written only with CheckBox5 ticked. Ufficio, NumeroREA and
        ' StatoLiquidazione then always appear inside it, whatever their text.
        If CheckBox5.Checked = True Then
            TestoDaVisualizzare &= Prx3 & "<IscrizioneREA>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<Ufficio>" & TextBox34.Text & "</Ufficio>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<NumeroREA>" & TextBox35.Text & "</NumeroREA>" & vbCrLf
            ' CapitaleSociale goes out when any of CheckBox6, 7 or 8 is ticked; SocioUnico also
            ' needs CheckBox8.
            If CheckBox6.Checked = True Or CheckBox7.Checked = True Or CheckBox8.Checked = True Then
                ' The capital amount from TextBox36 is written as typed, with no zero or blank
                ' test.
                TestoDaVisualizzare &= Prx3 & CostantePrx & "<CapitaleSociale>" & TextBox36.Text & "</CapitaleSociale>" & vbCrLf
            End If
            If CheckBox8.Checked = True Then
                TestoDaVisualizzare &= Prx3 & CostantePrx & "<SocioUnico>" & VARCombobox4 & "</SocioUnico>" & vbCrLf
            End If
            ' StatoLiquidazione comes from VARCombobox5 and is not tied to any of the capital
            ' check boxes.
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<StatoLiquidazione>" & VARCombobox5 & "</StatoLiquidazione>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & "</IscrizioneREA>" & vbCrLf
        End If

        ' Seller contacts follow the same pattern as ContattiTrasmittente. The wrapper appears
        ' when at least one of phone, fax or e-mail has text, and each child is skipped on its own
        ' when empty.
        If TextBox37.Text <> "" Or TextBox38.Text <> "" Or TextBox39.Text <> "" Then
            TestoDaVisualizzare &= Prx3 & "<Contatti>" & vbCrLf
            If TextBox37.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<Telefono>" & TextBox37.Text & "</Telefono>" & vbCrLf
            If TextBox38.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<Fax>" & TextBox38.Text & "</Fax>" & vbCrLf
            If TextBox39.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<Email>" & TextBox39.Text & "</Email>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & "</Contatti>" & vbCrLf
        End If
        ' RiferimentoAmministrazione sits directly under CedentePrestatore, after Contatti, and is
        ' written only when TextBox40 is not empty.
        If TextBox40.Text <> "" Then TestoDaVisualizzare &= Prx3 & "<RiferimentoAmministrazione>" & TextBox40.Text & "</RiferimentoAmministrazione>" & vbCrLf
        TestoDaVisualizzare &= Prx2 & "</CedentePrestatore>" & vbCrLf

        ' The fiscal representative block is written only with CheckBox1 ticked. It carries
        ' identity data only, with no Sede, and RadioButton3 chooses between Denominazione and a
        ' personal name the way RadioButton1 does for the seller.
        If CheckBox1.Checked = True Then
            TestoDaVisualizzare &= Prx2 & "<RappresentanteFiscale>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & "<DatiAnagrafici>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<IdFiscaleIVA>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<IdPaese>" & VARCombobox6 & "</IdPaese>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<IdCodice>" & TextBox43.Text & "</IdCodice>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "</IdFiscaleIVA>" & vbCrLf
            If TextBox44.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<CodiceFiscale>" & TextBox44.Text & "</CodiceFiscale>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<Anagrafica>" & vbCrLf
            If RadioButton3.Checked = True Then
                TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox45.Text) & "</Denominazione>" & vbCrLf
            Else
                TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Nome>" & TextBox46.Text & "</Nome>" & vbCrLf
                TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Cognome>" & TextBox47.Text & "</Cognome>" & vbCrLf
                If TextBox48.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Titolo>" & TextBox48.Text & "</Titolo>" & vbCrLf
                If TextBox49.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<CodEORI>" & TextBox49.Text & "</CodEORI>" & vbCrLf
            End If
            TestoDaVisualizzare &= Prx3 & CostantePrx & "</Anagrafica>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & "</DatiAnagrafici>" & vbCrLf
            TestoDaVisualizzare &= Prx2 & "</RappresentanteFiscale>" & vbCrLf
        End If

        ' The customer block is unconditional and always includes its Sede. The Anagrafica choice
        ' follows RadioButton5, and only Denominazione is escaped.
        TestoDaVisualizzare &= Prx2 & "<CessionarioCommittente>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & "<DatiAnagrafici>" & vbCrLf
        ' The customer is identified either by VAT id or by CodiceFiscale, never both: a filled
        ' TextBox55 suppresses IdFiscaleIVA.
        If TextBox55.Text = "" Then
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<IdFiscaleIVA>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<IdPaese>" & VARCombobox7 & "</IdPaese>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<IdCodice>" & TextBox56.Text & "</IdCodice>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "</IdFiscaleIVA>" & vbCrLf
        Else
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<CodiceFiscale>" & TextBox55.Text & "</CodiceFiscale>" & vbCrLf
        End If
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<Anagrafica>" & vbCrLf
        If RadioButton5.Checked = True Then
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox54.Text) & "</Denominazione>" & vbCrLf
        Else
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Nome>" & TextBox53.Text & "</Nome>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Cognome>" & TextBox52.Text & "</Cognome>" & vbCrLf
            If TextBox51.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Titolo>" & TextBox51.Text & "</Titolo>" & vbCrLf
            If TextBox50.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<CodEORI>" & TextBox50.Text & "</CodEORI>" & vbCrLf
        End If
        TestoDaVisualizzare &= Prx3 & CostantePrx & "</Anagrafica>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & "</DatiAnagrafici>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & "<Sede>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<Indirizzo>" & TextBox63.Text & "</Indirizzo>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<NumeroCivico>" & TextBox62.Text & "</NumeroCivico>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<CAP>" & TextBox61.Text & "</CAP>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<Comune>" & TextBox60.Text & "</Comune>" & vbCrLf
        ' As for the seller, the customer's Provincia is written only when VARCombobox8 is "IT",
        ' with any brackets removed.
        If VARCombobox8 = "IT" Then
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<Provincia>" & TextBox59.Text.Replace("(", "").Replace(")", "") & "</Provincia>" & vbCrLf
        End If
        TestoDaVisualizzare &= Prx3 & CostantePrx & "<Nazione>" & VARCombobox8 & "</Nazione>" & vbCrLf
        TestoDaVisualizzare &= Prx3 & "</Sede>" & vbCrLf
        TestoDaVisualizzare &= Prx2 & "</CessionarioCommittente>" & vbCrLf

        ' The third-party block is written only when CheckBox3 is ticked; SoggettoEmittente
        ' follows its personal data.
        If CheckBox3.Checked = True Then
            TestoDaVisualizzare &= Prx2 & "<TerzoIntermediarioOSoggettoEmittente>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & "<DatiAnagrafici>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<IdFiscaleIVA>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<IdPaese>" & VARCombobox9 & "</IdPaese>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<IdCodice>" & TextBox70.Text & "</IdCodice>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "</IdFiscaleIVA>" & vbCrLf
            If TextBox69.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & "<CodiceFiscale>" & TextBox69.Text & "</CodiceFiscale>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & CostantePrx & "<Anagrafica>" & vbCrLf
            If RadioButton7.Checked = True Then
                TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox68.Text) & "</Denominazione>" & vbCrLf
            Else
                TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Nome>" & TextBox67.Text & "</Nome>" & vbCrLf
                TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Cognome>" & TextBox66.Text & "</Cognome>" & vbCrLf
                If TextBox65.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<Titolo>" & TextBox65.Text & "</Titolo>" & vbCrLf
                If TextBox64.Text <> "" Then TestoDaVisualizzare &= Prx3 & CostantePrx & CostantePrx & "<CodEORI>" & TextBox64.Text & "</CodEORI>" & vbCrLf
            End If
            TestoDaVisualizzare &= Prx3 & CostantePrx & "</Anagrafica>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & "</DatiAnagrafici>" & vbCrLf
            ' SoggettoEmittente comes from VARCombobox10 and is written unconditionally inside
            ' this block, after the third party's personal data.
            TestoDaVisualizzare &= Prx3 & "<SoggettoEmittente>" & VARCombobox10 & "</SoggettoEmittente>" & vbCrLf
            TestoDaVisualizzare &= Prx2 & "</TerzoIntermediarioOSoggettoEmittente>" & vbCrLf
        End If

        ' The header closes here, before any body, so one header serves every invoice row that
        ' follows.
        TestoDaVisualizzare &= Prx1 & "</FatturaElettronicaHeader>" & vbCrLf

        Dim NumeroLinea As Integer
        NumeroLinea = 0
        ' One FatturaElettronicaBody per row of DataGridView1. Column 1 of that row is the key
        ' that every other grid matches in its own column 1 to pick the rows of this invoice.
        For I = 0 To DataGridView1.RowCount - 1

            NumeroLinea = 0
            ' Despite its name, NumeroLinea holds the invoice key from column 1 of DataGridView1.
            ' Every later "= NumeroLinea" test uses it to select the rows of this invoice. The
            ' assignment converts the cell value to Integer.
            NumeroLinea = DataGridView1.Item(1, I).Value
            Indice = I
            ' Each body opens at one tab, the same depth as the header, so bodies and header are
            ' siblings under the root element.
            TestoDaVisualizzare &= Prx1 & "<FatturaElettronicaBody>" & vbCrLf
            'Dati Generali
            TestoDaVisualizzare &= Prx2 & "<DatiGenerali>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & "<DatiGeneraliDocumento>" & vbCrLf
            ' Prx3 & Prx1 gives four tabs for the children of DatiGeneraliDocumento. TipoDocumento
            ' and Divisa come from columns 2 and 3 as they stand.
            TestoDaVisualizzare &= Prx3 & Prx1 & "<TipoDocumento>" & DataGridView1.Item(2, Indice).Value & "</TipoDocumento>" & vbCrLf
            TestoDaVisualizzare &= Prx3 & Prx1 & "<Divisa>" & DataGridView1.Item(3, Indice).Value & "</Divisa>" & vbCrLf
            ' The date mask "AAAA-MM-GG" is removed, so an untouched date cell writes an empty
            ' Data element.
            TestoDaVisualizzare &= Prx3 & Prx1 & "<Data>" & DataGridView1.Item(4, Indice).Value.ToString.Replace("AAAA-MM-GG", "") & "</Data>" & vbCrLf
            ' Numero is column 5, a slash, and the first four characters of the date column; a
            ' non-blank column 6 is appended after another slash. For example, 12, a date starting
            ' with its four-digit year, and suffix A give "12/<year>/A". A date shorter than four
            ' characters makes Substring throw.
            If DataGridView1.Item(6, Indice).Value = "" Or DataGridView1.Item(6, Indice).Value = " " Then
                TestoDaVisualizzare &= Prx3 & Prx1 & "<Numero>" & DataGridView1.Item(5, Indice).Value & "/" & DataGridView1.Item(4, Indice).Value.ToString.Substring(0, 4) & "</Numero>" & vbCrLf
            Else
                TestoDaVisualizzare &= Prx3 & Prx1 & "<Numero>" & DataGridView1.Item(5, Indice).Value & "/" & DataGridView1.Item(4, Indice).Value.ToString.Substring(0, 4) & "/" & DataGridView1.Item(6, Indice).Value & "</Numero>" & vbCrLf
            End If
            ' The withholding block depends on the type in column 7 alone. Amount, rate and reason
            ' are then written even when empty.
            If DataGridView1.Item(7, Indice).Value <> "" Then
                TestoDaVisualizzare &= Prx3 & Prx1 & "<DatiRitenuta>" & vbCrLf
                TestoDaVisualizzare &= Prx3 & Prx2 & "<TipoRitenuta>" & DataGridView1.Item(7, Indice).Value & "</TipoRitenuta>" & vbCrLf
                TestoDaVisualizzare &= Prx3 & Prx2 & "<ImportoRitenuta>" & DataGridView1.Item(8, Indice).Value & "</ImportoRitenuta>" & vbCrLf
                TestoDaVisualizzare &= Prx3 & Prx2 & "<AliquotaRitenuta>" & DataGridView1.Item(9, Indice).Value & "</AliquotaRitenuta>" & vbCrLf
                TestoDaVisualizzare &= Prx3 & Prx2 & "<CausalePagamento>" & DataGridView1.Item(10, Indice).Value & "</CausalePagamento>" & vbCrLf
                TestoDaVisualizzare &= Prx3 & Prx1 & "</DatiRitenuta>" & vbCrLf
            End If
            ' Bollo appears only when column 11 is non-empty, and ImportoBollo is then its only
            ' child.
            If DataGridView1.Item(11, Indice).Value <> "" Then
                TestoDaVisualizzare &= Prx3 & Prx1 & "<Bollo>" & vbCrLf
                TestoDaVisualizzare &= Prx3 & Prx2 & "<ImportoBollo>" & DataGridView1.Item(11, Indice).Value & "</ImportoBollo>" & vbCrLf
                TestoDaVisualizzare &= Prx3 & Prx1 & "</Bollo>" & vbCrLf
            End If
            'Dati Cassa Previdenziale
            For A = 0 To DataGridView5.RowCount - 1
                ' Every matching row produces its own DatiCassaPrevidenziale block. AlCassa
                ' (column 4) is written before ImportoContributoCassa (column 3), so the column
                ' order differs from the element order.
                If DataGridView5.Item(1, A).Value = NumeroLinea Then
                    TestoDaVisualizzare &= Prx3 & Prx1 & "<DatiCassaPrevidenziale>" & vbCrLf
                    TestoDaVisualizzare &= Prx3 & Prx2 & "<TipoCassa>" & DataGridView5.Item(2, A).Value & "</TipoCassa>" & vbCrLf
                    TestoDaVisualizzare &= Prx3 & Prx2 & "<AlCassa>" & DataGridView5.Item(4, A).Value & "</AlCassa>" & vbCrLf
                    TestoDaVisualizzare &= Prx3 & Prx2 & "<ImportoContributoCassa>" & DataGridView5.Item(3, A).Value & "</ImportoContributoCassa>" & vbCrLf
                    ' Zero tests throughout compare text, so only the exact string "0.00" counts
                    ' as zero; "0" or "0,00" would be written.
                    If DataGridView5.Item(5, A).Value <> "0.00" Then
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<ImponibileCassa>" & DataGridView5.Item(5, A).Value & "</ImponibileCassa>" & vbCrLf

                    End If
                    ' The fund's AliquotaIVA is unconditional; column 6 is written even when
                    ' empty.
                    TestoDaVisualizzare &= Prx3 & Prx2 & "<AliquotaIVA>" & DataGridView5.Item(6, A).Value & "</AliquotaIVA>" & vbCrLf

                    ' "NO" and an empty cell both mean no withholding, and the element is left
                    ' out.
                    If DataGridView5.Item(7, A).Value <> "NO" And DataGridView5.Item(7, A).Value <> "" Then
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<Ritenuta>" & DataGridView5.Item(7, A).Value & "</Ritenuta>" & vbCrLf
                    End If
                    ' Natura appears only when the rate text is exactly "0.00".
                    If DataGridView5.Item(6, A).Value = "0.00" Then
                        ' Natura is read from column 8 of the fund row.
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<Natura>" & DataGridView5.Item(8, A).Value & "</Natura>" & vbCrLf
                    End If
                    If DataGridView5.Item(9, A).Value <> "" Then
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoAmministrazione>" & DataGridView5.Item(9, A).Value & "</RiferimentoAmministrazione>" & vbCrLf
                    End If
                    TestoDaVisualizzare &= Prx3 & Prx1 & "</DatiCassaPrevidenziale>" & vbCrLf
                End If
            Next A

            ' Document-level discounts and surcharges: every DataGridView6 row of this invoice
            ' gives one ScontoMaggiorazione, with Tipo from column 2.
            For A = 0 To DataGridView6.RowCount - 1
                If DataGridView6.Item(1, A).Value = NumeroLinea Then
                    TestoDaVisualizzare &= Prx3 & Prx1 & "<ScontoMaggiorazione>" & vbCrLf
                    TestoDaVisualizzare &= Prx3 & Prx2 & "<Tipo>" & DataGridView6.Item(2, A).Value & "</Tipo>" & vbCrLf
                    ' Percentuale and Importo are each optional, so a row with both at "0.00"
                    ' writes only Tipo.
                    If DataGridView6.Item(3, A).Value <> "0.00" Then
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<Percentuale>" & DataGridView6.Item(3, A).Value & "</Percentuale>" & vbCrLf
                    End If
                    If DataGridView6.Item(4, A).Value <> "0.00" Then
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<Importo>" & DataGridView6.Item(4, A).Value & "</Importo>" & vbCrLf
                    End If

                    TestoDaVisualizzare &= Prx3 & Prx1 & "</ScontoMaggiorazione>" & vbCrLf
                End If
            Next A


            ' ImportoTotaleDocumento and Arrotondamento are skipped only when their text is
            ' exactly "0.00". Any other text, an empty cell included, is written.
            If DataGridView1.Item(12, Indice).Value <> "0.00" Then
                TestoDaVisualizzare &= Prx3 & Prx1 & "<ImportoTotaleDocumento>" & DataGridView1.Item(12, Indice).Value & "</ImportoTotaleDocumento>" & vbCrLf
            End If
            If DataGridView1.Item(13, Indice).Value <> "0.00" Then
                TestoDaVisualizzare &= Prx3 & Prx1 & "<Arrotondamento>" & DataGridView1.Item(13, Indice).Value & "</Arrotondamento>" & vbCrLf
            End If
            ' Causale and Art73 are skipped only when their cells are empty.
            If DataGridView1.Item(14, Indice).Value <> "" Then
                TestoDaVisualizzare &= Prx3 & Prx1 & "<Causale>" & DataGridView1.Item(14, Indice).Value & "</Causale>" & vbCrLf
            End If
            If DataGridView1.Item(15, Indice).Value <> "" Then
                ' Prx1 & Prx2 & Prx1 adds up to four tabs, the same depth as Prx3 & Prx1 above.
                ' The closing tag below uses three tabs, like Prx3.
                TestoDaVisualizzare &= Prx1 & Prx2 & Prx1 & "<Art73>" & DataGridView1.Item(15, Indice).Value & "</Art73>" & vbCrLf
            End If
            TestoDaVisualizzare &= Prx1 & Prx2 & "</DatiGeneraliDocumento>" & vbCrLf

            ' Purchase orders, contracts, agreements, receipts and linked invoices share one grid
            ' layout. Column 2 is the referenced line number, 3 the document id, 4 its date, 5
            ' NumItem, 6 CUP and 7 CIG.
            If DataGridView7.RowCount > 0 Then
                ' These locals live only inside this If block. That lets each of the following
                ' four sections declare the same names again.
                Dim IdDocumento As String = ""
                Dim Data As String = ""
                Dim NumItem As String = ""
                Dim CodiceCup As String = ""
                Dim CodiceCig As String = ""
                For A = 0 To DataGridView7.RowCount - 1
                    If DataGridView7.Item(1, A).Value = NumeroLinea And PrimaRigaDocumento(DataGridView7, A) Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<DatiOrdineAcquisto>" & vbCrLf
                        ' Date, NumItem, CUP and CIG come from the document's first row. The same
                        ' columns on its later rows are not read.
                        IdDocumento = DataGridView7.Item(3, A).Value
                        Data = DataGridView7.Item(4, A).Value
                        NumItem = DataGridView7.Item(5, A).Value
                        CodiceCup = DataGridView7.Item(6, A).Value
                        CodiceCig = DataGridView7.Item(7, A).Value
                        ' One block per document of this invoice: RiferimentoNumeroLinea is
                        ' collected from the invoice's rows whose column 3 equals this document id.
                        For B = 0 To DataGridView7.RowCount - 1
                            ' The scan restarts from row 0, so the reference list includes every
                            ' row of this document and keeps grid order.
                            If DataGridView7.Item(1, B).Value = NumeroLinea And DataGridView7.Item(3, B).Value = IdDocumento Then
                                TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoNumeroLinea>" & DataGridView7.Item(2, B).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                            End If
                        Next B
                        ' IdDocumento and Data are written even when empty. NumItem, CodiceCUP and
                        ' CodiceCIG are skipped when empty.
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<IdDocumento>" & IdDocumento & "</IdDocumento>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<Data>" & Data & "</Data>" & vbCrLf
                        If NumItem <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<NumItem>" & NumItem & "</NumItem>" & vbCrLf
                        End If
                        If CodiceCup <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceCUP>" & CodiceCup & "</CodiceCUP>" & vbCrLf
                        End If
                        If CodiceCig <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceCIG>" & CodiceCig & "</CodiceCIG>" & vbCrLf
                        End If
                        TestoDaVisualizzare &= Prx3 & Prx1 & "</DatiOrdineAcquisto>" & vbCrLf
                    End If
                Next A
            End If

            ' Same layout and rules as DatiOrdineAcquisto above.
            If DataGridView8.RowCount > 0 Then
                Dim IdDocumento As String = ""
                Dim Data As String = ""
                Dim NumItem As String = ""
                Dim CodiceCup As String = ""
                Dim CodiceCig As String = ""
                For A = 0 To DataGridView8.RowCount - 1
                    If DataGridView8.Item(1, A).Value = NumeroLinea And PrimaRigaDocumento(DataGridView8, A) Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<DatiContratto>" & vbCrLf
                        IdDocumento = DataGridView8.Item(3, A).Value
                        Data = DataGridView8.Item(4, A).Value
                        NumItem = DataGridView8.Item(5, A).Value
                        CodiceCup = DataGridView8.Item(6, A).Value
                        CodiceCig = DataGridView8.Item(7, A).Value
                        For B = 0 To DataGridView8.RowCount - 1
                            If DataGridView8.Item(1, B).Value = NumeroLinea And DataGridView8.Item(3, B).Value = IdDocumento Then
                                TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoNumeroLinea>" & DataGridView8.Item(2, B).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                            End If
                        Next B
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<IdDocumento>" & IdDocumento & "</IdDocumento>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<Data>" & Data & "</Data>" & vbCrLf
                        If NumItem <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<NumItem>" & NumItem & "</NumItem>" & vbCrLf
                        If CodiceCup <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceCUP>" & CodiceCup & "</CodiceCUP>" & vbCrLf
                        If CodiceCig <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceCIG>" & CodiceCig & "</CodiceCIG>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx1 & "</DatiContratto>" & vbCrLf
                    End If
                Next A
            End If

            ' Same layout and rules as DatiOrdineAcquisto above.
            If DataGridView9.RowCount > 0 Then
                Dim IdDocumento As String = ""
                Dim Data As String = ""
                Dim NumItem As String = ""
                Dim CodiceCup As String = ""
                Dim CodiceCig As String = ""
                For A = 0 To DataGridView9.RowCount - 1
                    If DataGridView9.Item(1, A).Value = NumeroLinea And PrimaRigaDocumento(DataGridView9, A) Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<DatiConvenzione>" & vbCrLf
                        IdDocumento = DataGridView9.Item(3, A).Value
                        Data = DataGridView9.Item(4, A).Value
                        NumItem = DataGridView9.Item(5, A).Value
                        CodiceCup = DataGridView9.Item(6, A).Value
                        CodiceCig = DataGridView9.Item(7, A).Value
                        For B = 0 To DataGridView9.RowCount - 1
                            If DataGridView9.Item(1, B).Value = NumeroLinea And DataGridView9.Item(3, B).Value = IdDocumento Then
                                TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoNumeroLinea>" & DataGridView9.Item(2, B).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                            End If
                        Next B
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<IdDocumento>" & IdDocumento & "</IdDocumento>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<Data>" & Data & "</Data>" & vbCrLf
                        If NumItem <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<NumItem>" & NumItem & "</NumItem>" & vbCrLf
                        If CodiceCup <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceCUP>" & CodiceCup & "</CodiceCUP>" & vbCrLf
                        If CodiceCig <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceCIG>" & CodiceCig & "</CodiceCIG>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx1 & "</DatiConvenzione>" & vbCrLf
                    End If
                Next A
            End If

            ' Same layout and rules as DatiOrdineAcquisto above.
            If DataGridView10.RowCount > 0 Then
                Dim IdDocumento As String = ""
                Dim Data As String = ""
                Dim NumItem As String = ""
                Dim CodiceCup As String = ""
                Dim CodiceCig As String = ""
                For A = 0 To DataGridView10.RowCount - 1
                    If DataGridView10.Item(1, A).Value = NumeroLinea And PrimaRigaDocumento(DataGridView10, A) Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<DatiRicezione>" & vbCrLf
                        IdDocumento = DataGridView10.Item(3, A).Value
                        Data = DataGridView10.Item(4, A).Value
                        NumItem = DataGridView10.Item(5, A).Value
                        CodiceCup = DataGridView10.Item(6, A).Value
                        CodiceCig = DataGridView10.Item(7, A).Value
                        For B = 0 To DataGridView10.RowCount - 1
                            If DataGridView10.Item(1, B).Value = NumeroLinea And DataGridView10.Item(3, B).Value = IdDocumento Then
                                TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoNumeroLinea>" & DataGridView10.Item(2, B).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                            End If
                        Next B
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<IdDocumento>" & IdDocumento & "</IdDocumento>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<Data>" & Data & "</Data>" & vbCrLf
                        If NumItem <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<NumItem>" & NumItem & "</NumItem>" & vbCrLf
                        If CodiceCup <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceCUP>" & CodiceCup & "</CodiceCUP>" & vbCrLf
                        If CodiceCig <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceCIG>" & CodiceCig & "</CodiceCIG>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx1 & "</DatiRicezione>" & vbCrLf
                    End If
                Next A
            End If

            ' Same layout and rules as DatiOrdineAcquisto above.
            If DataGridView11.RowCount > 0 Then
                Dim IdDocumento As String = ""
                Dim Data As String = ""
                Dim NumItem As String = ""
                Dim CodiceCup As String = ""
                Dim CodiceCig As String = ""
                For A = 0 To DataGridView11.RowCount - 1
                    If DataGridView11.Item(1, A).Value = NumeroLinea And PrimaRigaDocumento(DataGridView11, A) Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<DatiFattureCollegate>" & vbCrLf
                        IdDocumento = DataGridView11.Item(3, A).Value
                        Data = DataGridView11.Item(4, A).Value
                        NumItem = DataGridView11.Item(5, A).Value
                        CodiceCup = DataGridView11.Item(6, A).Value
                        CodiceCig = DataGridView11.Item(7, A).Value
                        For B = 0 To DataGridView11.RowCount - 1
                            If DataGridView11.Item(1, B).Value = NumeroLinea And DataGridView11.Item(3, B).Value = IdDocumento Then
                                TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoNumeroLinea>" & DataGridView11.Item(2, B).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                            End If
                        Next B
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<IdDocumento>" & IdDocumento & "</IdDocumento>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<Data>" & Data & "</Data>" & vbCrLf
                        If NumItem <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<NumItem>" & NumItem & "</NumItem>" & vbCrLf
                        If CodiceCup <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceCUP>" & CodiceCup & "</CodiceCUP>" & vbCrLf
                        If CodiceCig <> "" Then TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceCIG>" & CodiceCig & "</CodiceCIG>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx1 & "</DatiFattureCollegate>" & vbCrLf
                    End If
                Next A
            End If

            ' One DatiSAL per matching row, each carrying only the phase reference from column 2.
            If DataGridView12.RowCount > 0 Then
                For A = 0 To DataGridView12.RowCount - 1
                    If DataGridView12.Item(1, A).Value = NumeroLinea Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<DatiSAL>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoFase>" & DataGridView12.Item(2, A).Value & "</RiferimentoFase>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx1 & "</DatiSAL>" & vbCrLf
                    End If
                Next A
            End If

            ' Each matching row is one DatiDDT with a single line reference from column 5.
            If DataGridView13.RowCount > 0 Then
                For A = 0 To DataGridView13.RowCount - 1
                    If DataGridView13.Item(1, A).Value = NumeroLinea Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<DatiDDT>" & vbCrLf
                        ' NumeroDDT and DataDDT come from columns 3 and 4 without blank checks.
                        ' Rows with the same DDT number still produce separate blocks, since
                        ' nothing groups them.
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<NumeroDDT>" & DataGridView13.Item(3, A).Value & "</NumeroDDT>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<DataDDT>" & DataGridView13.Item(4, A).Value & "</DataDDT>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoNumeroLinea>" & DataGridView13.Item(5, A).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx1 & "</DatiDDT>" & vbCrLf
                    End If
                Next A
            End If

            ' One DatiTrasporto per matching row. A filled column 6 gives Denominazione for the
            ' carrier; otherwise Nome and Cognome come from columns 7 and 8.
            If DataGridView14.RowCount > 0 Then
                For A = 0 To DataGridView14.RowCount - 1
                    If DataGridView14.Item(1, A).Value = NumeroLinea Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<DatiTrasporto>" & vbCrLf

                        TestoDaVisualizzare &= Prx3 & Prx2 & "<DatiAnagraficiVettore>" & vbCrLf
                        ' Prx3 & Prx3 is six tabs, and the tax-id children get a seventh.
                        ' IdFiscaleIVA is always written for the carrier, even when columns 3 and
                        ' 4 are empty.
                        TestoDaVisualizzare &= Prx3 & Prx3 & "<IdFiscaleIVA>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx3 & Prx1 & "<IdPaese>" & DataGridView14.Item(3, A).Value & "</IdPaese>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx3 & Prx1 & "<IdCodice>" & DataGridView14.Item(4, A).Value & "</IdCodice>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx3 & "</IdFiscaleIVA>" & vbCrLf

                        If DataGridView14.Item(5, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<CodiceFiscale>" & DataGridView14.Item(5, A).Value & "</CodiceFiscale>" & vbCrLf
                        End If

                        TestoDaVisualizzare &= Prx3 & Prx3 & "<Anagrafica>" & vbCrLf
                        ' Only the company name goes through SecurityElement.Escape, which turns
                        ' characters such as & and < into entities. Nome and Cognome are written
                        ' as stored.
                        If DataGridView14.Item(6, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<Denominazione>" & System.Security.SecurityElement.Escape(DataGridView14.Item(6, A).Value) & "</Denominazione>" & vbCrLf
                        Else
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<Nome>" & DataGridView14.Item(7, A).Value & "</Nome>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<Cognome>" & DataGridView14.Item(8, A).Value & "</Cognome>" & vbCrLf
                        End If
                        ' Titolo and CodEORI are tested outside the name choice, so here they can
                        ' accompany Denominazione, unlike in the seller block.
                        If DataGridView14.Item(9, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<Titolo>" & DataGridView14.Item(9, A).Value & "</Titolo>" & vbCrLf
                        End If
                        If DataGridView14.Item(10, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<CodEORI>" & DataGridView14.Item(10, A).Value & "</CodEORI>" & vbCrLf
                        End If
                        TestoDaVisualizzare &= Prx3 & Prx3 & "</Anagrafica>" & vbCrLf
                        If DataGridView14.Item(11, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<NumeroLicenzaGuida>" & DataGridView14.Item(11, A).Value & "</NumeroLicenzaGuida>" & vbCrLf
                        End If
                        TestoDaVisualizzare &= Prx3 & Prx2 & "</DatiAnagraficiVettore>" & vbCrLf

                        ' Each optional transport field from column 12 to column 20 is tested on
                        ' its own and skipped only when its cell is empty.
                        If DataGridView14.Item(12, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<MezzoTrasporto>" & DataGridView14.Item(12, A).Value & "</MezzoTrasporto>" & vbCrLf
                        End If
                        If DataGridView14.Item(13, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<CausaleTrasporto>" & DataGridView14.Item(13, A).Value & "</CausaleTrasporto>" & vbCrLf
                        End If
                        If DataGridView14.Item(14, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<NumeroColli>" & DataGridView14.Item(14, A).Value & "</NumeroColli>" & vbCrLf
                        End If
                        If DataGridView14.Item(15, A).Value <> "" Then
                            ' Descrizione is escaped the same way as the carrier's Denominazione,
                            ' so free text containing & or < becomes entities.
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<Descrizione>" & System.Security.SecurityElement.Escape(DataGridView14.Item(15, A).Value) & "</Descrizione>" & vbCrLf
                        End If

                        If DataGridView14.Item(16, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<UnitaMisuraPeso>" & DataGridView14.Item(16, A).Value & "</UnitaMisuraPeso>" & vbCrLf
                        End If
                        If DataGridView14.Item(17, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<PesoLordo>" & DataGridView14.Item(17, A).Value & "</PesoLordo>" & vbCrLf
                        End If
                        If DataGridView14.Item(18, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<PesoNetto>" & DataGridView14.Item(18, A).Value & "</PesoNetto>" & vbCrLf
                        End If
                        If DataGridView14.Item(19, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<DataOraRitiro>" & DataGridView14.Item(19, A).Value & "</DataOraRitiro>" & vbCrLf
                        End If
                        If DataGridView14.Item(20, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<DataInizioTrasporto>" & DataGridView14.Item(20, A).Value & "</DataInizioTrasporto>" & vbCrLf
                        End If
                        ' IndirizzoResa and its six parts are written only together with TipoResa
                        ' from column 21. The address columns themselves are not checked for
                        ' blanks.
                        If DataGridView14.Item(21, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<TipoResa>" & DataGridView14.Item(21, A).Value & "</TipoResa>" & vbCrLf

                            TestoDaVisualizzare &= Prx3 & Prx2 & "<IndirizzoResa>"

                            ' The six address parts are written from columns 22 to 27, in that
                            ' order.
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<Indirizzo>" & DataGridView14.Item(22, A).Value & "</Indirizzo>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<NumeroCivico>" & DataGridView14.Item(23, A).Value & "</NumeroCivico>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<CAP>" & DataGridView14.Item(24, A).Value & "</CAP>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<Comune>" & DataGridView14.Item(25, A).Value & "</Comune>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<Provincia>" & DataGridView14.Item(26, A).Value & "</Provincia>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx3 & "<Nazione>" & DataGridView14.Item(27, A).Value & "</Nazione>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx2 & "</IndirizzoResa>"

                        End If
                        ' DataOraConsegna comes after the delivery terms and is independent of
                        ' TipoResa.
                        If DataGridView14.Item(28, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<DataOraConsegna>" & DataGridView14.Item(28, A).Value & "</DataOraConsegna>" & vbCrLf
                        End If
                        TestoDaVisualizzare &= Prx3 & Prx1 & "</DatiTrasporto>" & vbCrLf
                    End If
                Next A
            End If

            ' Exit For keeps only the first matching row, so there is at most one
            ' FatturaPrincipale per invoice.
            If DataGridView15.RowCount > 0 Then
                For A = 0 To DataGridView15.RowCount - 1
                    ' The main invoice's number and date come from columns 2 and 3, and neither is
                    ' checked for blanks.
                    If DataGridView15.Item(1, A).Value = NumeroLinea Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<FatturaPrincipale>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<NumeroFatturaPrincipale>" & DataGridView15.Item(2, A).Value & "</NumeroFatturaPrincipale>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx2 & "<DataFatturaPrincipale>" & DataGridView15.Item(3, A).Value & "</DataFatturaPrincipale>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & Prx1 & "</FatturaPrincipale>" & vbCrLf
                        Exit For
                    End If
                Next A
            End If
            ' DatiGenerali closes after all the reference sections, and the detail lines follow
            ' inside DatiBeniServizi.
            TestoDaVisualizzare &= Prx2 & "</DatiGenerali>" & vbCrLf
            TestoDaVisualizzare &= Prx2 & "<DatiBeniServizi>" & vbCrLf
            ' Detail lines of this invoice. Column 3 is the line number; DataGridView3,
            ' DataGridView16 and DataGridView18 are joined on both the invoice key and this line
            ' number.
            For A = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Item(1, A).Value = NumeroLinea Then
                    TestoDaVisualizzare &= Prx3 & "<DettaglioLinee>" & vbCrLf
                    ' The line number in column 3 labels the element and is also the key matched
                    ' against column 2 of DataGridView3, DataGridView16 and DataGridView18.
                    TestoDaVisualizzare &= Prx3 & Prx1 & "<NumeroLinea>" & DataGridView2.Item(3, A).Value & "</NumeroLinea>" & vbCrLf
                    ' Prefixing "" turns a Nothing cell into an empty string before Replace runs.
                    ' Ampersands are replaced first; doing that after the angle brackets would
                    ' turn "&lt;" into "&amp;lt;".
                    TestoDaVisualizzare &= Prx3 & Prx1 & "<Descrizione>" & ("" & DataGridView2.Item(5, A).Value).Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</Descrizione>" & vbCrLf

                    ' Every article code of this line becomes its own CodiceArticolo block, in
                    ' grid order, written before Quantita.
                    For B = 0 To DataGridView3.RowCount - 1
                        If DataGridView3.Item(1, B).Value = NumeroLinea And DataGridView3.Item(2, B).Value = DataGridView2.Item(3, A).Value Then
                            TestoDaVisualizzare &= Prx3 & Prx1 & "<CodiceArticolo>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceTipo>" & DataGridView3.Item(3, B).Value & "</CodiceTipo>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<CodiceValore>" & DataGridView3.Item(4, B).Value & "</CodiceValore>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx1 & "</CodiceArticolo>" & vbCrLf
                        End If
                    Next B
                    ' UnitaMisura can only appear together with Quantita, so a quantity of "0.00"
                    ' drops both.
                    If DataGridView2.Item(6, A).Value <> "0.00" Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<Quantita>" & DataGridView2.Item(6, A).Value & "</Quantita>" & vbCrLf
                        If DataGridView2.Item(7, A).Value <> "" Then TestoDaVisualizzare &= Prx3 & Prx1 & "<UnitaMisura>" & DataGridView2.Item(7, A).Value & "</UnitaMisura>" & vbCrLf
                    End If
                    ' Period dates still showing the mask are left out.
                    If DataGridView2.Item(8, A).Value <> "AAAA-MM-GG" Then TestoDaVisualizzare &= Prx3 & Prx1 & "<DataInizioPeriodo>" & DataGridView2.Item(8, A).Value & "</DataInizioPeriodo>" & vbCrLf
                    If DataGridView2.Item(9, A).Value <> "AAAA-MM-GG" Then TestoDaVisualizzare &= Prx3 & Prx1 & "<DataFinePeriodo>" & DataGridView2.Item(9, A).Value & "</DataFinePeriodo>" & vbCrLf
                    ' PrezzoUnitario is written as stored, with no zero test.
                    TestoDaVisualizzare &= Prx3 & Prx1 & "<PrezzoUnitario>" & DataGridView2.Item(10, A).Value & "</PrezzoUnitario>" & vbCrLf
                    UNO = 0
                    ' ValoreTemp starts from the line amount in column 11. Dots become commas
                    ' before CDbl parses the text, which assumes the current culture uses a comma
                    ' as decimal separator.
                    ValoreTemp = DataGridView2.Item(11, A).Value.ToString.Replace(".", ",")
                    ' Line discounts are joined like the article codes. Each matching
                    ' DataGridView16 row writes its Percentuale and Importo as stored, with no
                    ' "0.00" test, unlike the document-level discounts.
                    For B = 0 To DataGridView16.RowCount - 1
                        If DataGridView16.Item(1, B).Value = NumeroLinea And DataGridView16.Item(2, B).Value = DataGridView2.Item(3, A).Value Then
                            TestoDaVisualizzare &= Prx3 & Prx1 & "<ScontoMaggiorazione>" & vbCrLf
                            UNO = 1
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<Tipo>" & DataGridView16.Item(3, B).Value & "</Tipo>" & vbCrLf
                            TestoDaVisualizzare &= Prx3 & Prx2 & "<Percentuale>" & DataGridView16.Item(4, B).Value & "</Percentuale>" & vbCrLf

                            TestoDaVisualizzare &= Prx3 & Prx2 & "<Importo>" & DataGridView16.Item(5, B).Value & "</Importo>" & vbCrLf
                            ' An "SC" row lowers PrezzoTotale by its Importo and any other type
                            ' raises it: 100.00 with SC 10.00 and MG 5.00 gives 95.00. Percentuale
                            ' is written but not applied to the total.
                            If DataGridView16.Item(3, B).Value = "SC" Then
                                ValoreTemp = CDbl(ValoreTemp.ToString.Replace(".", ",")) - CDbl(DataGridView16.Item(5, B).Value.ToString.Replace(".", ",")) * 1
                            Else
                                ValoreTemp = CDbl(ValoreTemp.ToString.Replace(".", ",")) + CDbl(DataGridView16.Item(5, B).Value.ToString.Replace(".", ",")) * 1
                            End If

                            TestoDaVisualizzare &= Prx3 & Prx1 & "</ScontoMaggiorazione>" & vbCrLf

                        End If
                    Next B
                    UNO = 0
                    ValoreTemp = ValoreTemp
                    ' The culture-formatted number gets its comma turned back into a dot for the
                    ' XML.
                    TestoDaVisualizzare &= Prx3 & Prx1 & "<PrezzoTotale>" & NumeroConDecimali(ValoreTemp.ToString).ToString.Replace(",", ".") & "</PrezzoTotale>" & vbCrLf
                    ' The line's AliquotaIVA is column 12, while the summary below groups lines by
                    ' the value stored from column 16.
                    TestoDaVisualizzare &= Prx3 & Prx1 & "<AliquotaIVA>" & DataGridView2.Item(12, A).Value & "</AliquotaIVA>" & vbCrLf
                    ' On a detail line, Ritenuta is written whenever column 13 has text. There is
                    ' no special case for "NO" as there is for the fund rows.
                    If DataGridView2.Item(13, A).Value <> "" Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<Ritenuta>" & DataGridView2.Item(13, A).Value & "</Ritenuta>" & vbCrLf
                    End If
                    ' Same rule as for the fund rows: Natura is written only with a rate text of
                    ' "0.00".
                    If DataGridView2.Item(12, A).Value = "0.00" Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<Natura>" & DataGridView2.Item(14, A).Value & "</Natura>" & vbCrLf
                    End If
                    ' The line-level RiferimentoAmministrazione appears only when column 15 has
                    ' text.
                    If DataGridView2.Item(15, A).Value <> "" Then
                        TestoDaVisualizzare &= Prx3 & Prx1 & "<RiferimentoAmministrazione>" & DataGridView2.Item(15, A).Value & "</RiferimentoAmministrazione>" & vbCrLf
                    End If
                    ' AltriDatiGestionali rows for this line. RiferimentoNumero is dropped at
                    ' "0.00" and RiferimentoData while it shows the mask.
                    If DataGridView18.RowCount > 0 Then
                        For B = 0 To DataGridView18.RowCount - 1
                            If DataGridView18.Item(1, B).Value = NumeroLinea And DataGridView18.Item(2, B).Value = DataGridView2.Item(3, A).Value Then
                                TestoDaVisualizzare &= Prx3 & Prx1 & "<AltriDatiGestionali>" & vbCrLf
                                ' TipoDato is unconditional in each AltriDatiGestionali block; the
                                ' other three children are optional.
                                TestoDaVisualizzare &= Prx3 & Prx2 & "<TipoDato>" & DataGridView18.Item(3, B).Value & "</TipoDato>" & vbCrLf
                                If DataGridView18.Item(4, B).Value <> "" Then
                                    TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoTesto>" & DataGridView18.Item(4, B).Value & "</RiferimentoTesto>" & vbCrLf
                                End If
                                If DataGridView18.Item(5, B).Value <> "0.00" Then
                                    TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoNumero>" & DataGridView18.Item(5, B).Value & "</RiferimentoNumero>" & vbCrLf
                                End If
                                If DataGridView18.Item(6, B).Value <> "AAAA-MM-GG" Then
                                    TestoDaVisualizzare &= Prx3 & Prx2 & "<RiferimentoData>" & DataGridView18.Item(6, B).Value & "</RiferimentoData>" & vbCrLf
                                End If
                                TestoDaVisualizzare &= Prx3 & Prx1 & "</AltriDatiGestionali>" & vbCrLf
                            End If
                        Next B
                    End If
                    ' Closing here keeps the article codes, discounts, totals and management data
                    ' all inside this line's element.
                    TestoDaVisualizzare &= Prx3 & "</DettaglioLinee>" & vbCrLf
                End If
            Next A

            ' Reset per invoice so a fund amount from the previous body does not carry over.
            ValoreDouble = 0.0
            ' AliqCassa holds the rate text of the last fund row read for this invoice. It starts
            ' empty, so Val gives 0, and when the invoice has no fund row no non-zero rate group
            ' can match it.
            Dim AliqCassa As String = ""

            ' The summary goes through the DatiRiepilogoLinee table. It is emptied first, then
            ' filled with one row per detail line of this invoice, then grouped by rate, so each
            ' body's summaries cover only its own lines.
            If DataGridView2.RowCount > 0 Then
                ' The connection is opened here and closed at the end of this block, so it opens
                ' and closes once per invoice row.
                If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
                ' DELETE * FROM is Access SQL syntax. Clearing the whole table means the later
                ' counts and sums see only the rows inserted for this invoice.
                CartellaSql = "DELETE * FROM DatiRiepilogoLinee"
                Dim Cmd1 As New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)
                ' ExecuteScalar is used here only to run the statement. The table has to be empty
                ' before the inserts start.
                Dim xxx As OleDbDataAdapter = Cmd1.ExecuteScalar()
                ' One INSERT per detail line whose column 1 matches NumeroLinea. Lines of other
                ' invoices are skipped, but C is still reset for them.
                For I2 = 0 To DataGridView2.RowCount - 1
                    ' C records whether a line discount touched this line: 0 for none, 1 if the
                    ' last match was "SC", 2 otherwise. Only zero versus non-zero is tested below.
                    C = 0
                    If DataGridView2.Item(1, I2).Value = NumeroLinea Then
                        Dim ScontoLinea As Double = 0
                        ' Column 20 is the stored taxable amount of the line. Matching
                        ' DataGridView16 discounts are applied to it: "SC" subtracts Importo and
                        ' any other type adds it. For example, 100.00 with an SC of 10.00 gives
                        ' 90.00.
                        Dim ValoreLinea As Double = CDbl(DataGridView2.Item(20, I2).Value.ToString.Replace(".", ","))
                        Dim ImportoScontoLinea As Double = 0
                        For B = 0 To DataGridView16.RowCount - 1
                            ' The discount join uses the invoice key (column 1) and the line
                            ' number (column 3) against columns 1 and 2 of DataGridView16, the
                            ' same join used when the detail lines were written.
                            If DataGridView2.Item(1, I2).Value = DataGridView16.Item(1, B).Value And DataGridView2.Item(3, I2).Value = DataGridView16.Item(2, B).Value Then
                                ' Each match reads Importo into ScontoLinea. Rows SC 10.00 and MG
                                ' 4.00 on a line of 100.00 give ValoreLinea 94.00, and C ends at 2
                                ' because the last match sets it.
                                ScontoLinea = CDbl(DataGridView16.Item(5, B).Value.ToString.Replace(".", ","))
                                If DataGridView16.Item(3, B).Value = "SC" Then
                                    C = 1
                                    ValoreLinea = ValoreLinea - ScontoLinea
                                Else
                                    C = 2
                                    ValoreLinea = ValoreLinea + ScontoLinea
                                End If
                            End If
                        Next B
                        ' ValoreDouble ends up with column 3 of the last DataGridView5 row for
                        ' this invoice; several matching rows are not summed. It keeps its earlier
                        ' value when no row matches.
                        For B = 0 To DataGridView5.RowCount - 1
                            ' Fund rows are matched on the invoice key only, not per line, so
                            ' every detail line of the invoice sees the same fund values.
                            ' ValoreDouble is reloaded for each line before the division below, so
                            ' with a match it is divided once. With no match it stays at the 0 set
                            ' for the invoice.
                            If DataGridView2.Item(1, I2).Value = DataGridView5.Item(1, B).Value Then
                                ValoreDouble = DataGridView5.Item(3, B).Value
                                AliqCassa = Convert.ToString(DataGridView5.Item(6, B).Value)
                            End If
                        Next B

                        ' ValoreDouble is scaled down by 100 here and again by 100 times the rate
                        ' when the tax is written. A column 3 of 40 becomes 0.4, and at rate 22
                        ' the summary tax is lowered by 0.4 / 100 * 22 = 0.088.
                        ValoreDouble = ValoreDouble / 100

                        ' Columns map in order: ID_Riga from grid column 0, ID_Fattura 1, NumLinea
                        ' 3, IVA 16, Natura 17, SpeseAccessorie 18, Arrotondamento 19, Imponibile
                        ' 20, Imposta 21, EsigibilitaIVA 22 and RifNormativa 23. The discounted
                        ' case swaps in the recomputed Imponibile and Imposta.
                        CartellaSql = "INSERT INTO DatiRiepilogoLinee (ID_Riga,ID_Fattura,NumLinea,IVA,Natura,SpeseAccessorie,Arrotondamento,Imponibile,Imposta,EsigibilitaIVA,RifNormativa) VALUES "
                        ' With a discount, the taxable amount and the tax are recomputed from
                        ' ValoreLinea: 95.00 at rate 22 gives 95 / 100 * 22 = 20.90. Without one,
                        ' columns 20 and 21 are stored as they stand.
                        If C <> 0 Then
                            ' Commas become dots because the number turns into an SQL literal,
                            ' where a comma would split the value into two columns.
                            CCImponibile = NumeroConDecimali(ValoreLinea.ToString.Replace(",", "."))
                            ' The tax uses the line rate from column 12, not the column 16 value
                            ' stored as IVA. For example, 94.00 at 22 gives 94 / 100 * 22 = 20.68.
                            ImportoScontoLinea = ValoreLinea / 100 * CDbl(DataGridView2.Item(12, I2).Value.ToString.Replace(".", ","))
                            ValStr = NumeroConDecimali(ImportoScontoLinea.ToString.Replace(",", "."))
                            ' Numeric columns go into the statement as raw text and must already
                            ' use a dot as the decimal separator. Text columns have single quotes
                            ' doubled so they stay inside their SQL string.
                            CartellaSql &= "(" & _
                                DataGridView2.Item(0, I2).Value & "," & _
                                DataGridView2.Item(1, I2).Value & "," & _
                                DataGridView2.Item(3, I2).Value & "," & _
                                DataGridView2.Item(16, I2).Value & ",'" & _
                                DataGridView2.Item(17, I2).Value.ToString.Replace("'", "''") & "'," & _
                                DataGridView2.Item(18, I2).Value & "," & _
                                DataGridView2.Item(19, I2).Value & "," & _
                                CCImponibile & "," & _
                                ValStr & ",'" & _
                                DataGridView2.Item(22, I2).Value.ToString.Replace("'", "''") & "','" & _
                                DataGridView2.Item(23, I2).Value.ToString.Replace("'", "''") & "')"
                        Else
                            ' Without a discount, columns 20 and 21 are pasted in as their cell
                            ' text, with no conversion.
                            CartellaSql &= "(" & _
                                DataGridView2.Item(0, I2).Value & "," & _
                                DataGridView2.Item(1, I2).Value & "," & _
                                DataGridView2.Item(3, I2).Value & "," & _
                                DataGridView2.Item(16, I2).Value & ",'" & _
                                DataGridView2.Item(17, I2).Value.ToString.Replace("'", "''") & "'," & _
                                DataGridView2.Item(18, I2).Value & "," & _
                                DataGridView2.Item(19, I2).Value & "," & _
                                DataGridView2.Item(20, I2).Value & "," & _
                                DataGridView2.Item(21, I2).Value & ",'" & _
                                DataGridView2.Item(22, I2).Value.ToString.Replace("'", "''") & "','" & _
                                DataGridView2.Item(23, I2).Value.ToString.Replace("'", "''") & "')"
                        End If

                        ' One INSERT runs per detail line of this invoice, each as a new command
                        ' on the shared connection.
                        Cmd = New OleDbCommand(CartellaSql, objConnectionFTPA)
                        Da = Cmd.ExecuteScalar
                        C = 0
                    End If
                Next I2
                ' With no inserted row, meaning no detail line for this invoice, no DatiRiepilogo
                ' is written at all.
                CartellaSql = "SELECT count(*) FROM DatiRiepilogoLinee"
                Dim cmd10 As New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)

                Dim Ds As OleDbDataReader
                Ds = cmd10.ExecuteReader()
                ' A count query returns exactly one row, so one Read positions the reader on it
                ' before the value is taken.
                Ds.Read()

                Cont = Ds(0)

                Ds.Close()
                If Cont > 0 Then
                    'Quanti tipi di aliquote diverse
                    CartellaSql = "SELECT count(*) FROM (Select distinct(IVA) FROM DatiRiepilogoLinee)"
                    Dim cmd_count_da_loop As New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)
                    Dim Dr_count_da_loop As OleDbDataReader
                    Dr_count_da_loop = cmd_count_da_loop.ExecuteReader()
                    Dr_count_da_loop.Read()

                    Dim CountDaLoop As Integer = Dr_count_da_loop(0)
                    Dr_count_da_loop.Close()


                    ' Count_Natura_0 only gates the zero-rate branch; the split by Natura is
                    ' counted again inside it.
                    CartellaSql = "SELECT count(*) FROM DatiRiepilogoLinee WHERE IVA=0"
                    Dim cmd1_0 As New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)
                    Dim Dr1_0 As OleDbDataReader
                    Dr1_0 = cmd1_0.ExecuteReader()
                    Dr1_0.Read()

                    ' Count_Natura_0 is the number of inserted rows whose IVA is zero.
                    Dim Count_Natura_0 As Integer = Dr1_0(0)
                    Dr1_0.Close()

                    CartellaSql = "SELECT distinct(IVA) FROM DatiRiepilogoLinee"
                    ' cmd1 is the same variable as Cmd1 above, since Visual Basic names ignore
                    ' case. It is reused here for the distinct-rate query.
                    cmd1 = New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)
                    Dim Dr1 As OleDbDataReader
                    ' The distinct-rate reader stays open for the whole loop and advances once per
                    ' pass. The sums and field lookups use separate commands and readers.
                    Dr1 = cmd1.ExecuteReader()
                    ' One DatiRiepilogo opens per distinct non-zero rate and per Natura at rate
                    ' zero. A non-zero rate gets one set of totals.
                    For I2 = 0 To CountDaLoop - 1
                        ' The element opens before the rate is read, and its close comes after
                        ' both branches, so each pass yields at least one DatiRiepilogo.
                        TestoDaVisualizzare &= Prx3 & "<DatiRiepilogo>" & vbCrLf
                        Dr1.Read()
                        ' A non-zero rate takes the summed branch. Rate 0 goes to the branch
                        ' below, where zero-rate rows are grouped further by Natura.
                        If Dr1(0) <> 0 Then

                            ' The rate read back from the table goes into the WHERE clause, so the
                            ' sums cover every row of this invoice at that rate.
                            CartellaSql = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=" & Dr1(0)

                            Dim cmd2 As New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)
                            Dim Dr2 As OleDbDataReader
                            Dr2 = cmd2.ExecuteReader()
                            Dr2.Read()

                            ' AliquotaIVA echoes the group's rate, formatted through
                            ' NumeroConDecimali like the sums below.
                            TestoDaVisualizzare &= Prx3 & Prx1 & "<AliquotaIVA>" & NumeroConDecimali(Dr1(0)) & "</AliquotaIVA>" & vbCrLf
                            ' SpeseAccessorie and Arrotondamento are left out when their formatted
                            ' sum is "0.00". ImponibileImporto is always written.
                            If NumeroConDecimali(Dr2(0)) <> "0.00" Then
                                TestoDaVisualizzare &= Prx3 & Prx1 & "<SpeseAccessorie>" & NumeroConDecimali(Dr2(0)) & "</SpeseAccessorie>" & vbCrLf
                            End If
                            If NumeroConDecimali(Dr2(1)) <> "0.00" Then
                                TestoDaVisualizzare &= Prx3 & Prx1 & "<Arrotondamento>" & NumeroConDecimali(Dr2(1)) & "</Arrotondamento>" & vbCrLf
                            End If
                            TestoDaVisualizzare &= Prx3 & Prx1 & "<ImponibileImporto>" & NumeroConDecimali(Dr2(2)) & "</ImponibileImporto>" & vbCrLf
                            ' The summed tax is reduced by the fund share derived from
                            ' ValoreDouble, at the fund's own rate only; see its scaling above.
                            Dim QuotaCassa As Double = 0
                            ' Val reads the leading number of the fund rate text, so "22.00" gives
                            ' 22 and matches the group at rate 22. Every other rate group uses a
                            ' QuotaCassa of 0 and keeps its summed tax unchanged.
                            If Val(AliqCassa) = Dr1(0) Then QuotaCassa = ValoreDouble
                            ' With a summed tax of 22.00, ValoreDouble 0.4 and rate 22, Imposta is
                            ' 22.00 - 0.4 / 100 * 22 = 21.912 before NumeroConDecimali formats it.
                            TestoDaVisualizzare &= Prx3 & Prx1 & "<Imposta>" & NumeroConDecimali(Dr2(3) - (QuotaCassa / 100 * Dr1(0))) & "</Imposta>" & vbCrLf

                            ' Only the first row read for this rate supplies EsigibilitaIVA and
                            ' RiferimentoNormativo. Differing values on other rows with the same
                            ' rate are not written.
                            CartellaSql = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=" & Dr1(0)

                            Dim cmd3 As New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)
                            Dim Dr3 As OleDbDataReader
                            Dr3 = cmd3.ExecuteReader()
                            Dr3.Read()

                            ' Each of the two fields is written only when the first row's value is
                            ' not empty.
                            If Dr3(0) <> "" Then
                                TestoDaVisualizzare &= Prx3 & Prx1 & "<EsigibilitaIVA>" & Dr3(0) & "</EsigibilitaIVA>" & vbCrLf
                            End If
                            If Dr3(1) <> "" Then
                                TestoDaVisualizzare &= Prx3 & Prx1 & "<RiferimentoNormativo>" & Dr3(1) & "</RiferimentoNormativo>" & vbCrLf
                            End If

                            ' Both readers are closed before the next pass opens new ones on the
                            ' same connection.
                            Dr3.Close()
                            Dr2.Close()

                        Else
                            ' The Natura split runs only when at least one inserted row has IVA 0.
                            If Count_Natura_0 > 0 Then

                                ' Counted separately so the loop below reads the distinct-Natura
                                ' reader exactly that many times.
                                CartellaSql = "SELECT count(*) FROM (Select distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0)"
                                Dim cmd1_00 As New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)
                                Dim Dr1_00 As OleDbDataReader
                                Dr1_00 = cmd1_00.ExecuteReader()
                                Dr1_00.Read()
                                ' Count_Natura_Distinct is how many different Natura values occur
                                ' among the zero-rate rows.
                                Dim Count_Natura_Distinct As Integer = Dr1_00(0)
                                Dr1_00.Close()

                                CartellaSql = "SELECT distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0"
                                Dim cmd1_0_pre_loop As New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)
                                Dim Dr1_0_pre_loop As OleDbDataReader
                                Dr1_0_pre_loop = cmd1_0_pre_loop.ExecuteReader()

                                For I10 = 0 To Count_Natura_Distinct - 1
                                    Dr1_0_pre_loop.Read()
                                    ' The first Natura reuses the element opened at the top of the
                                    ' pass. Each further Natura closes it and opens a new one, and
                                    ' the final close comes after the branch, so Natura values N2
                                    ' and N4 give two DatiRiepilogo elements.
                                    If I10 > 0 Then TestoDaVisualizzare &= Prx3 & "</DatiRiepilogo>" & vbCrLf & Prx3 & "<DatiRiepilogo>" & vbCrLf

                                    ' Natura values have single quotes doubled before going into
                                    ' the SQL string.
                                    CartellaSql = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" & Dr1_0_pre_loop(0).ToString.Replace("'", "''") & "'"


                                    Dim cmd1_0_sum As New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)
                                    Dim Dr1_0_sum As OleDbDataReader
                                    Dr1_0_sum = cmd1_0_sum.ExecuteReader()
                                    Dr1_0_sum.Read()

                                    ' The rate is written as the literal "0.00" rather than read
                                    ' from the table.
                                    TestoDaVisualizzare &= Prx3 & Prx1 & "<AliquotaIVA>0.00</AliquotaIVA>" & vbCrLf

                                    ' Natura is written as returned by the distinct query, which
                                    ' is also the value used in the WHERE clauses of this pass.
                                    TestoDaVisualizzare &= Prx3 & Prx1 & "<Natura>" & Dr1_0_pre_loop(0) & "</Natura>" & vbCrLf
                                    If NumeroConDecimali(Dr1_0_sum(0)) <> "0.00" Then
                                        TestoDaVisualizzare &= Prx3 & Prx1 & "<SpeseAccessorie>" & NumeroConDecimali(Dr1_0_sum(0)) & "</SpeseAccessorie>" & vbCrLf
                                    End If
                                    If NumeroConDecimali(Dr1_0_sum(1)) <> "0.00" Then
                                        TestoDaVisualizzare &= Prx3 & Prx1 & "<Arrotondamento>" & NumeroConDecimali(Dr1_0_sum(1)) & "</Arrotondamento>" & vbCrLf
                                    End If
                                    ' ImponibileImporto is the formatted sum of Imponibile for
                                    ' this Natura only.
                                    TestoDaVisualizzare &= Prx3 & Prx1 & "<ImponibileImporto>" & NumeroConDecimali(Dr1_0_sum(2)) & "</ImponibileImporto>" & vbCrLf
                                    ' Dr1(0) is zero in this branch, so the ValoreDouble term adds
                                    ' nothing here.
                                    TestoDaVisualizzare &= Prx3 & Prx1 & "<Imposta>" & NumeroConDecimali((Dr1_0_sum(3) - ValoreDouble / 100 * Dr1(0)) / 10000) & "</Imposta>" & vbCrLf

                                    ' As for non-zero rates, the first row for each Natura
                                    ' supplies the two optional fields.
                                    CartellaSql = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" & Dr1_0_pre_loop(0).ToString.Replace("'", "''") & "'"

                                    Dim cmd1_0_3 As New OleDb.OleDbCommand(CartellaSql, objConnectionFTPA)
                                    Dim Dr1_0_3 As OleDbDataReader
                                    Dr1_0_3 = cmd1_0_3.ExecuteReader()
                                    Dr1_0_3.Read()
                                    If Dr1_0_3(0) <> "" Then
                                        TestoDaVisualizzare &= Prx3 & Prx1 & "<EsigibilitaIVA>" & Dr1_0_3(0) & "</EsigibilitaIVA>" & vbCrLf
                                    End If
                                    If Dr1_0_3(1) <> "" Then
                                        TestoDaVisualizzare &= Prx3 & Prx1 & "<RiferimentoNormativo>" & Dr1_0_3(1) & "</RiferimentoNormativo>" & vbCrLf
                                    End If
                                    Dr1_0_3.Close()
                                    Dr1_0_sum.Close()

                                Next I10
                                ' The Natura reader closes after its loop, while the distinct-rate
                                ' reader stays open for the next rate.
                                Dr1_0_pre_loop.Close()

                            End If
                        End If
                        TestoDaVisualizzare &= Prx3 & "</DatiRiepilogo>" & vbCrLf
                    Next I2
                    ' The distinct-rate reader is closed only after all of its rows have been
                    ' read.
                    Dr1.Close()
                End If
                ' Closed after each invoice; the next iteration reopens it at the top of this
                ' block.
                If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
            End If

            ' DatiBeniServizi closes after the summaries, so each body holds its own lines and
            ' totals.
            TestoDaVisualizzare &= Prx2 & "</DatiBeniServizi>" & vbCrLf

            'Box FTP 136 DatiVeicoli
            If DataGridView19.RowCount > 0 Then
                ' Each matching DataGridView19 row adds a DatiVeicoli element, with date and
                ' distance written as stored.
                For A = 0 To DataGridView19.RowCount - 1
                    If DataGridView19.Item(1, A).Value = NumeroLinea Then
                        TestoDaVisualizzare &= Prx2 & "<DatiVeicoli>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & "<Data>" & DataGridView19.Item(2, A).Value & "</Data>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & "<TotalePercorso>" & DataGridView19.Item(3, A).Value & "</TotalePercorso>" & vbCrLf
                        TestoDaVisualizzare &= Prx2 & "</DatiVeicoli>" & vbCrLf
                    End If
                Next A
            End If
            'Box FTP 142 Rate pagamento
            If DataGridView21.RowCount > 0 Then
                ' Exit For keeps only the first matching payment row, giving one DatiPagamento
                ' with one DettaglioPagamento per invoice.
                For A = 0 To DataGridView21.RowCount - 1
                    If DataGridView21.Item(1, A).Value = NumeroLinea Then
                        TestoDaVisualizzare &= Prx2 & "<DatiPagamento>" & vbCrLf
                        ' CondizioniPagamento is always written from column 2 of the first
                        ' matching payment row.
                        TestoDaVisualizzare &= Prx3 & "<CondizioniPagamento>" & DataGridView21.Item(2, A).Value & "</CondizioniPagamento>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & "<DettaglioPagamento>" & vbCrLf
                        If DataGridView21.Item(3, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & Prx1 & "<Beneficiario>" & DataGridView21.Item(3, A).Value & "</Beneficiario>" & vbCrLf
                        End If
                        ' ModalitaPagamento, from column 4, is always written. It also decides
                        ' whether the receipt fields below are considered.
                        TestoDaVisualizzare &= Prx3 & "<ModalitaPagamento>" & DataGridView21.Item(4, A).Value & "</ModalitaPagamento>" & vbCrLf
                        If DataGridView21.Item(5, A).Value <> "AAAA-MM-GG" Then
                            TestoDaVisualizzare &= Prx3 & "<DataRiferimentoTerminiPagamento>" & DataGridView21.Item(5, A).Value & "</DataRiferimentoTerminiPagamento>" & vbCrLf
                        End If
                        ' A value of "0" days means no term, and the element is left out.
                        If DataGridView21.Item(6, A).Value <> "0" Then
                            TestoDaVisualizzare &= Prx3 & "<GiorniTerminiPagamento>" & DataGridView21.Item(6, A).Value & "</GiorniTerminiPagamento>" & vbCrLf
                        End If
                        ' The mask is removed before the test, so both an empty cell and the
                        ' untouched mask skip the element.
                        If DataGridView21.Item(7, A).Value.ToString.Replace("AAAA-MM-GG", "") <> "" Then
                            TestoDaVisualizzare &= Prx3 & "<DataScadenzaPagamento>" & DataGridView21.Item(7, A).Value & "</DataScadenzaPagamento>" & vbCrLf
                        End If
                        ' The amount goes out with a dot even if the grid shows a comma.
                        TestoDaVisualizzare &= Prx3 & "<ImportoPagamento>" & DataGridView21.Item(8, A).Value.ToString.Replace(",", ".") & "</ImportoPagamento>" & vbCrLf
                        If DataGridView21.Item(9, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & "<CodUfficioPostale>" & DataGridView21.Item(9, A).Value & "</CodUfficioPostale>" & vbCrLf
                        End If
                        ' The four Quietanza fields are skipped entirely for modes MP01 and MP16,
                        ' whatever the columns hold. For any other mode, each is written when not
                        ' empty.
                        If DataGridView21.Item(4, A).Value <> "MP01" And DataGridView21.Item(4, A).Value <> "MP16" Then
                            If DataGridView21.Item(10, A).Value <> "" Then
                                TestoDaVisualizzare &= Prx3 & "<CognomeQuietanza>" & DataGridView21.Item(10, A).Value & "</CognomeQuietanza>" & vbCrLf
                            End If
                            If DataGridView21.Item(11, A).Value <> "" Then
                                TestoDaVisualizzare &= Prx3 & "<NomeQuietanza>" & DataGridView21.Item(11, A).Value & "</NomeQuietanza>" & vbCrLf
                            End If
                            If DataGridView21.Item(12, A).Value <> "" Then
                                TestoDaVisualizzare &= Prx3 & "<CFQuietanza>" & DataGridView21.Item(12, A).Value & "</CFQuietanza>" & vbCrLf
                            End If
                            If DataGridView21.Item(13, A).Value <> "" Then
                                TestoDaVisualizzare &= Prx3 & "<TitoloQuietanza>" & DataGridView21.Item(13, A).Value & "</TitoloQuietanza>" & vbCrLf
                            End If
                        End If
                        ' The bank details in columns 14 to 18 are each optional and tested only
                        ' for an empty cell.
                        If DataGridView21.Item(14, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & "<IstitutoFinanziario>" & DataGridView21.Item(14, A).Value & "</IstitutoFinanziario>" & vbCrLf
                        End If
                        If DataGridView21.Item(15, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & "<IBAN>" & DataGridView21.Item(15, A).Value & "</IBAN>" & vbCrLf
                        End If
                        If DataGridView21.Item(16, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & "<ABI>" & DataGridView21.Item(16, A).Value & "</ABI>" & vbCrLf
                        End If
                        If DataGridView21.Item(17, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & "<CAB>" & DataGridView21.Item(17, A).Value & "</CAB>" & vbCrLf
                        End If
                        If DataGridView21.Item(18, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & "<BIC>" & DataGridView21.Item(18, A).Value & "</BIC>" & vbCrLf
                        End If
                        ' The early-payment discount and late-payment penalty follow the
                        ' conventions used elsewhere: an amount of "0.00" or a date still showing
                        ' the mask is left out.
                        If DataGridView21.Item(19, A).Value <> "0.00" Then
                            TestoDaVisualizzare &= Prx3 & "<ScontoPagamentoAnticipato>" & DataGridView21.Item(19, A).Value & "</ScontoPagamentoAnticipato>" & vbCrLf
                        End If
                        If DataGridView21.Item(20, A).Value <> "AAAA-MM-GG" Then
                            TestoDaVisualizzare &= Prx3 & "<DataLimitePagamentoAnticipato>" & DataGridView21.Item(20, A).Value & "</DataLimitePagamentoAnticipato>" & vbCrLf
                        End If
                        If DataGridView21.Item(21, A).Value <> "0.00" Then
                            TestoDaVisualizzare &= Prx3 & "<PenalitaPagamentiRitardati>" & DataGridView21.Item(21, A).Value & "</PenalitaPagamentiRitardati>" & vbCrLf
                        End If
                        If DataGridView21.Item(22, A).Value <> "AAAA-MM-GG" Then
                            TestoDaVisualizzare &= Prx3 & "<DataDecorrenzaPenale>" & DataGridView21.Item(22, A).Value & "</DataDecorrenzaPenale>" & vbCrLf
                        End If
                        ' CodicePagamento is the last optional child, and the payment detail
                        ' closes right after it.
                        If DataGridView21.Item(23, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & "<CodicePagamento>" & DataGridView21.Item(23, A).Value & "</CodicePagamento>" & vbCrLf
                        End If
                        TestoDaVisualizzare &= Prx3 & "</DettaglioPagamento>" & vbCrLf

                        TestoDaVisualizzare &= Prx2 & "</DatiPagamento>" & vbCrLf
                        Exit For
                    End If
                Next A
            End If
            If DataGridView22.RowCount > 0 Then
                For A = 0 To DataGridView22.RowCount - 1
                    If DataGridView22.Item(1, A).Value = NumeroLinea Then
                        ' One Allegati per matching row. The attachment content from column 2 is
                        ' written last and inserted as it stands.
                        TestoDaVisualizzare &= Prx2 & "<Allegati>" & vbCrLf
                        ' NomeAttachment and AlgoritmoCompressione are always written,
                        ' FormatoAttachment and DescrizioneAttachment only when not empty.
                        TestoDaVisualizzare &= Prx3 & "<NomeAttachment>" & DataGridView22.Item(3, A).Value & "</NomeAttachment>" & vbCrLf
                        TestoDaVisualizzare &= Prx3 & "<AlgoritmoCompressione>" & DataGridView22.Item(4, A).Value & "</AlgoritmoCompressione>" & vbCrLf
                        If DataGridView22.Item(5, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & "<FormatoAttachment>" & DataGridView22.Item(5, A).Value & "</FormatoAttachment>" & vbCrLf
                        End If
                        If DataGridView22.Item(6, A).Value <> "" Then
                            TestoDaVisualizzare &= Prx3 & "<DescrizioneAttachment>" & DataGridView22.Item(6, A).Value & "</DescrizioneAttachment>" & vbCrLf
                        End If
                        TestoDaVisualizzare &= Prx3 & "<Attachment>" & DataGridView22.Item(2, A).Value & "</Attachment>" & vbCrLf
                        TestoDaVisualizzare &= Prx2 & "</Allegati>" & vbCrLf
                    End If
                Next A
            End If
            ' The body closes after its attachments. The next DataGridView1 row starts a new body
            ' with NumeroLinea reloaded.
            TestoDaVisualizzare &= Prx1 & "</FatturaElettronicaBody>" & vbCrLf

        Next I

        ' The root closes once after all bodies, so every invoice row ends up in the same
        ' document.
        TestoDaVisualizzare &= "</p:FatturaElettronica>" & vbCrLf

        ' The text is only handed to VARTextbox172 for review; nothing is saved here.
        VARTextbox172 = TestoDaVisualizzare
    End Sub

    ''' <summary>
    ''' Returns True when no earlier row of Griglia has the same column 1 (invoice key) and column 3
    ''' (document id) as row Riga. Row 0 always returns True because the loop is empty. For rows (5,
    ''' ORD1), (5, ORD2), (5, ORD1), rows 0 and 1 return True and row 2 returns False. Each call
    ''' rescans from the top, so a full pass over n rows costs about n squared comparisons.
    ''' </summary>
    Private Function PrimaRigaDocumento(ByVal Griglia As DataGridView, ByVal Riga As Integer) As Boolean
        For k As Integer = 0 To Riga - 1
            If Griglia.Item(1, k).Value = Griglia.Item(1, Riga).Value And Griglia.Item(3, k).Value = Griglia.Item(3, Riga).Value Then
                Return False
            End If
        Next
        ' Reached only when the scan found no earlier row with the same invoice key and document
        ' id.
        Return True
    End Function

End Class
