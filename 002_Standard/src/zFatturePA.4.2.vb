' Builds the full text of a FatturaPA electronic invoice XML document from the values in this
' form's text boxes, check boxes, radio buttons, combo variables and data grids. The header is
' written once from single controls. Each row of DataGridView1 then becomes one
' FatturaElettronicaBody, and its id in column 1 selects the matching rows of every other grid
' through their own column 1. The per-rate VAT summaries are worked out by emptying and refilling
' the DatiRiepilogoLinee table over objConnectionFTPA and reading grouped sums back.
' PrimaRigaDocumento lets the document-reference sections write one block per distinct document
' id, and the finished string is handed to VARTextbox172.
Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Produces the whole document by string concatenation, in a fixed order that follows the
    ''' FatturaPA element sequence: header parties first, then for each invoice its general data,
    ''' line details, summaries, vehicles, payment and attachments. Moving a block changes the
    ''' element order in the output. Unused optional fields are recognised by comparing text with ""
    ''' or with placeholder texts such as "AAAA-MM-GG", "NNNN-AAAA" and "0.00". Grid cells must
    ''' therefore hold those exact strings when they are unused: a cell reading "0,00" or "0" is
    ''' written wherever the test is against "0.00".
    ''' </summary>
    Private Sub VisualizzazioneXML()

        ' i holds the id of the invoice whose body is being written. Every child grid is filtered
        ' by comparing its column 1 with it, so i is the join key for the entire body section.
        Dim i, VARIVA As Integer
        Dim indice, i1, i2, i3, i4, i5, i6, i7, TotaleDovuto As Integer
        Dim ValoreAliquota As Double

        Dim StringaTemp As String

        Dim VARIndent As String

        ' Four spaces per nesting level. Each line repeats VARIndent once per depth, so moving an
        ' element to another parent means changing how many times it is concatenated. Getting that
        ' count wrong only affects the visual layout, not the element structure.
        VARIndent = "    "

        ' The declaration names UTF-8, but the value built here is an in-memory .NET string. The
        ' declaration holds only if whatever later writes this text out encodes it as UTF-8.
        StringaTemp = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbCrLf
        ' The root carries the "p" prefix, the version attribute and three namespace declarations.
        ' All the elements below are written without a prefix, so they belong to no namespace.
        StringaTemp = StringaTemp & "<p:FatturaElettronica versione=""1.1"" xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" xmlns:p=""http://www.fatturapa.gov.it/sdi/fatturapa/v1.1"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & "<FatturaElettronicaHeader>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & "<DatiTrasmissione>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<IdTrasmittente>" & vbCrLf
        ' IdPaese comes from VARCombobox1, a string variable, while the neighbouring values are
        ' read straight from the Text of their boxes. The variable's value at call time is what
        ' gets written.
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<IdPaese>" & VARCombobox1 & "</IdPaese>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<IdCodice>" & TextBox3.Text & "</IdCodice>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</IdTrasmittente>" & vbCrLf
        ' Strips the placeholder "NNNN-AAAA", so an untouched box yields an empty ProgressivoInvio
        ' element instead of the mask. Any other text passes through unchanged, for example
        ' "00012" stays "00012".
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<ProgressivoInvio>" & TextBox4.Text.Replace("NNNN-AAAA", "") & "</ProgressivoInvio>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<FormatoTrasmissione>" & TextBox5.Text & "</FormatoTrasmissione>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<CodiceDestinatario>" & TextBox6.Text & "</CodiceDestinatario>" & vbCrLf
        ' ContattiTrasmittente is written only when at least one of phone (TextBox7) or e-mail
        ' (TextBox8) has text, so the wrapper never appears empty. Each child is then added on its
        ' own test.
        If TextBox7.Text <> "" Or TextBox8.Text <> "" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<ContattiTrasmittente>" & vbCrLf
            If TextBox7.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Telefono>" & TextBox7.Text & "</Telefono>" & vbCrLf
            End If
            If TextBox8.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Email>" & TextBox8.Text & "</Email>" & vbCrLf
            End If
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</ContattiTrasmittente>" & vbCrLf
        End If
        StringaTemp = StringaTemp & VARIndent & VARIndent & "</DatiTrasmissione>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & "<CedentePrestatore>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DatiAnagrafici>" & vbCrLf
        ' The seller's IdFiscaleIVA is written unconditionally, even with empty boxes.
        ' CodiceFiscale below is the optional addition.
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<IdFiscaleIVA>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdPaese>" & VARCombobox2 & "</IdPaese>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdCodice>" & TextBox11.Text & "</IdCodice>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</IdFiscaleIVA>" & vbCrLf
        If TextBox12.Text <> "" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceFiscale>" & TextBox12.Text & "</CodiceFiscale>" & vbCrLf
        End If
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Anagrafica>" & vbCrLf
        ' Company versus person. With RadioButton1 checked only Denominazione is written;
        ' otherwise Nome and Cognome, plus Titolo and CodiceEORI when filled. Only Denominazione
        ' passes through SecurityElement.Escape, which turns &, <, >, quote and apostrophe into
        ' entities, so "A & B" becomes "A &amp; B". Nome, Cognome and the other fields are
        ' inserted as typed.
        If RadioButton1.Checked = True Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox13.Text) & "</Denominazione>" & vbCrLf
        Else
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Nome>" & TextBox14.Text & "</Nome>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Cognome>" & TextBox15.Text & "</Cognome>" & vbCrLf
            If TextBox16.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Titolo>" & TextBox16.Text & "</Titolo>" & vbCrLf
            End If
            If TextBox17.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceEORI>" & TextBox17.Text & "</CodiceEORI>" & vbCrLf
            End If
        End If
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</Anagrafica>" & vbCrLf
        ' The professional-register fields are independent of each other, so any subset of them
        ' can appear, each written only when its box has text.
        If TextBox18.Text <> "" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<AlboProfessionale>" & TextBox18.Text & "</AlboProfessionale>" & vbCrLf
        End If
        If TextBox19.Text <> "" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<ProvinciaAlbo>" & TextBox19.Text & "</ProvinciaAlbo>" & vbCrLf
        End If
        If TextBox20.Text <> "" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroIscrizioneAlbo>" & TextBox20.Text & "</NumeroIscrizioneAlbo>" & vbCrLf
        End If
        ' Both string tests must pass: the date is skipped when the box is empty and also when it
        ' still shows the "AAAA-MM-GG" input mask.
        If TextBox21.Text <> "" And TextBox21.Text <> "AAAA-MM-GG" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DataIscrizionealbo>" & TextBox21.Text & "</DataIscrizionealbo>" & vbCrLf
        End If
        ' RegimeFiscale is written even when TextBox22 is empty. The following message box only
        ' warns, the method carries on, and the resulting XML then contains an empty RegimeFiscale
        ' element.
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<RegimeFiscale>" & TextBox22.Text & "</RegimeFiscale>" & vbCrLf
        If TextBox22.Text = "" Then
            MsgBox("Attenzione! Regime Fiscale non indicato!", MsgBoxStyle.Critical)
        End If
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</DatiAnagrafici>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<Sede>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Indirizzo>" & TextBox23.Text & "</Indirizzo>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroCivico>" & TextBox24.Text & "</NumeroCivico>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<CAP>" & TextBox25.Text & "</CAP>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Comune>" & TextBox26.Text & "</Comune>" & vbCrLf
        ' Provincia is written only when the seat's nation VARCombobox3 is "IT", with round
        ' brackets removed, so "(XX)" becomes "XX". For any other nation the element is left out,
        ' while Nazione is written in both cases.
        If VARCombobox3 = "IT" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Provincia>" & TextBox27.Text.Replace("(", "").Replace(")", "") & "</Provincia>" & vbCrLf
        End If
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Nazione>" & VARCombobox3 & "</Nazione>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</Sede>" & vbCrLf
        ' CheckBox4 gates the whole StabileOrganizzazione block. Unlike Sede, its Provincia is
        ' written whatever the nation, and its Nazione comes from TextBox33 rather than a combo
        ' variable.
        If CheckBox4.Checked = True Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<StabileOrganizzazione>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Indirizzo>" & TextBox28.Text & "</Indirizzo>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroCivico>" & TextBox29.Text & "</NumeroCivico>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<CAP>" & TextBox30.Text & "</CAP>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Comune>" & TextBox31.Text & "</Comune>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Provincia>" & TextBox32.Text.Replace("(", "").Replace(")", "") & "</Provincia>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Nazione>" & TextBox33.Text & "</Nazione>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</StabileOrganizzazione>" & vbCrLf
        End If
        ' REA block under CheckBox5. Ufficio, NumeroREA and StatoLiquidazione are written whenever
        ' the block is. CapitaleSociale needs any of CheckBox6, 7 or 8, and SocioUnico needs
        ' CheckBox8, so checking CheckBox8 alone yields both. With CheckBox5 unchecked, the three
        ' inner check boxes have no effect.
        If CheckBox5.Checked = True Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<IscrizioneREA>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Ufficio>" & TextBox34.Text & "</Ufficio>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroREA>" & TextBox35.Text & "</NumeroREA>" & vbCrLf
            If CheckBox6.Checked = True Or CheckBox7.Checked = True Or CheckBox8.Checked = True Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<CapitaleSociale>" & TextBox36.Text & "</CapitaleSociale>" & vbCrLf
            End If
            If CheckBox8.Checked = True Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<SocioUnico>" & VARCombobox4 & "</SocioUnico>" & vbCrLf
            End If
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<StatoLiquidazione>" & VARCombobox5 & "</StatoLiquidazione>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</IscrizioneREA>" & vbCrLf
        End If
        ' The Contatti wrapper appears only when phone, fax or e-mail has text. Inside it each
        ' child follows its own box, so a fax alone gives a Contatti holding just Fax.
        If TextBox37.Text <> "" Or TextBox38.Text <> "" Or TextBox39.Text <> "" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<Contatti>" & vbCrLf
            If TextBox37.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Telefono>" & TextBox37.Text & "</Telefono>" & vbCrLf
            End If
            If TextBox38.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Fax>" & TextBox38.Text & "</Fax>" & vbCrLf
            End If
            If TextBox39.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Email>" & TextBox39.Text & "</Email>" & vbCrLf
            End If
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</Contatti>" & vbCrLf
        End If
        ' Optional reference that closes the seller block. It is omitted when TextBox40 is empty.
        If TextBox40.Text <> "" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<RiferimentoAmministrazione>" & TextBox40.Text & "</RiferimentoAmministrazione>" & vbCrLf
        End If
        StringaTemp = StringaTemp & VARIndent & VARIndent & "</CedentePrestatore>" & vbCrLf
        ' The fiscal representative is optional as a whole (CheckBox1) and has no Sede part. Its
        ' identity uses the same company/person split as the seller, chosen by RadioButton3, with
        ' IdFiscaleIVA always written inside it.
        If CheckBox1.Checked = True Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & "<RappresentanteFiscale>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DatiAnagrafici>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<IdFiscaleIVA>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdPaese>" & VARCombobox6 & "</IdPaese>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdCodice>" & TextBox43.Text & "</IdCodice>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</IdFiscaleIVA>" & vbCrLf
            If TextBox44.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceFiscale>" & TextBox44.Text & "</CodiceFiscale>" & vbCrLf
            End If
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Anagrafica>" & vbCrLf
            If RadioButton3.Checked = True Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox45.Text) & "</Denominazione>" & vbCrLf
            Else
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Nome>" & TextBox46.Text & "</Nome>" & vbCrLf
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Cognome>" & TextBox47.Text & "</Cognome>" & vbCrLf
                If TextBox48.Text <> "" Then
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Titolo>" & TextBox48.Text & "</Titolo>" & vbCrLf
                End If
                If TextBox49.Text <> "" Then
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceEORI>" & TextBox49.Text & "</CodiceEORI>" & vbCrLf
                End If
            End If
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</Anagrafica>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</DatiAnagrafici>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & "</RappresentanteFiscale>" & vbCrLf
        End If
        ' The buyer block is always present, unlike the representative and third-party blocks,
        ' which depend on check boxes.
        StringaTemp = StringaTemp & VARIndent & VARIndent & "<CessionarioCommittente>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DatiAnagrafici>" & vbCrLf
        ' Buyer identification is one or the other. An empty TextBox55 writes IdFiscaleIVA from
        ' VARCombobox7 and TextBox56; any text in TextBox55 writes only CodiceFiscale and ignores
        ' the VAT fields entirely.
        If TextBox55.Text = "" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<IdFiscaleIVA>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdPaese>" & VARCombobox7 & "</IdPaese>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdCodice>" & TextBox56.Text & "</IdCodice>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</IdFiscaleIVA>" & vbCrLf
        Else
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceFiscale>" & TextBox55.Text & "</CodiceFiscale>" & vbCrLf
        End If
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Anagrafica>" & vbCrLf
        ' Same company/person split as the seller, with RadioButton5 choosing Denominazione. The
        ' person fields are read from TextBox53 down to TextBox50, in reverse numbering compared
        ' with the seller's boxes.
        If RadioButton5.Checked = True Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox54.Text) & "</Denominazione>" & vbCrLf
        Else
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Nome>" & TextBox53.Text & "</Nome>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Cognome>" & TextBox52.Text & "</Cognome>" & vbCrLf
            If TextBox51.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Titolo>" & TextBox51.Text & "</Titolo>" & vbCrLf
            End If
            If TextBox50.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceEORI>" & TextBox50.Text & "</CodiceEORI>" & vbCrLf
            End If
        End If
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</Anagrafica>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</DatiAnagrafici>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<Sede>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Indirizzo>" & TextBox63.Text & "</Indirizzo>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroCivico>" & TextBox62.Text & "</NumeroCivico>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<CAP>" & TextBox61.Text & "</CAP>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Comune>" & TextBox60.Text & "</Comune>" & vbCrLf
        ' As for the seller, Provincia is written only when the buyer's nation VARCombobox8 is
        ' "IT", and brackets are stripped the same way.
        If VARCombobox8 = "IT" Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Provincia>" & TextBox59.Text.Replace("(", "").Replace(")", "") & "</Provincia>" & vbCrLf
        End If
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Nazione>" & VARCombobox8 & "</Nazione>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</Sede>" & vbCrLf
        StringaTemp = StringaTemp & VARIndent & VARIndent & "</CessionarioCommittente>" & vbCrLf
        ' Optional third-party block under CheckBox3, using RadioButton7 for the company/person
        ' split. SoggettoEmittente comes from VARCombobox10 and is written after the identity
        ' data, still inside this block.
        If CheckBox3.Checked = True Then
            StringaTemp = StringaTemp & VARIndent & VARIndent & "<TerzoIntermediarioOSoggettoEmittente>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DatiAnagrafici>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<IdFiscaleIVA>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdPaese>" & VARCombobox9 & "</IdPaese>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdCodice>" & TextBox70.Text & "</IdCodice>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</IdFiscaleIVA>" & vbCrLf
            If TextBox69.Text <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceFiscale>" & TextBox69.Text & "</CodiceFiscale>" & vbCrLf
            End If
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Anagrafica>" & vbCrLf
            If RadioButton7.Checked = True Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox68.Text) & "</Denominazione>" & vbCrLf
            Else
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Nome>" & TextBox67.Text & "</Nome>" & vbCrLf
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Cognome>" & TextBox66.Text & "</Cognome>" & vbCrLf
                If TextBox65.Text <> "" Then
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Titolo>" & TextBox65.Text & "</Titolo>" & vbCrLf
                End If
                If TextBox64.Text <> "" Then
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceEORI>" & TextBox64.Text & "</CodiceEORI>" & vbCrLf
                End If
            End If
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</Anagrafica>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</DatiAnagrafici>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<SoggettoEmittente>" & VARCombobox10 & "</SoggettoEmittente>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & "</TerzoIntermediarioOSoggettoEmittente>" & vbCrLf

        End If
        ' The header is closed exactly once. Every body below shares it, however many invoice rows
        ' DataGridView1 holds.
        StringaTemp = StringaTemp & VARIndent & "</FatturaElettronicaHeader>" & vbCrLf

        'CORPO *************************************************************
        i = 0
        ' One FatturaElettronicaBody per row of DataGridView1, so a grid with three rows produces
        ' three bodies under the single header. indice is only the grid position; the id used to
        ' join the other grids is read from column 1.
        For indice = 0 To DataGridView1.RowCount - 1
            i = 0
            ' The cell is converted implicitly to Integer, so a non-numeric cell throws here and
            ' the document is not built. Child rows link to this invoice by holding the same id in
            ' their column 1; for example, id 4 pulls only rows whose column 1 equals 4.
            i = DataGridView1.Item(1, indice).Value

            'DATI GENERALI
            i1 = indice

            StringaTemp = StringaTemp & VARIndent & "<FatturaElettronicaBody>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & "<DatiGenerali>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DatiGeneraliDocumento>" & vbCrLf
            ' Columns 2 to 6 of DataGridView1 feed TipoDocumento, Divisa, Data and the two parts
            ' of Numero. Values are written as the cells hold them, without escaping.
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<TipoDocumento>" & DataGridView1.Item(2, i1).Value & "</TipoDocumento>" & vbCrLf
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Divisa>" & DataGridView1.Item(3, i1).Value & "</Divisa>" & vbCrLf
            ' The date mask "AAAA-MM-GG" is replaced by nothing, so an unfilled date gives an
            ' empty Data element instead of the mask text.
            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Data>" & DataGridView1.Item(4, i1).Value.ToString.Replace("AAAA-MM-GG", "") & "</Data>" & vbCrLf
            ' Numero is column 5, a slash, and the first four characters of the date in column 4.
            ' Column 6 is appended after a second slash when it is neither "" nor " ". For
            ' example, number "15", a date starting "YYYY" and column 6 "A" give "15/YYYY/A"; with
            ' column 6 blank they give "15/YYYY". Substring(0, 4) throws when the date cell has
            ' fewer than four characters, and an untouched mask yields "AAAA".
            If DataGridView1.Item(6, i1).Value = "" Or DataGridView1.Item(6, i1).Value = " " Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Numero>" & DataGridView1.Item(5, i1).Value & "/" & DataGridView1.Item(4, i1).Value.ToString.Substring(0, 4) & "</Numero>" & vbCrLf
            Else
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Numero>" & DataGridView1.Item(5, i1).Value & "/" & DataGridView1.Item(4, i1).Value.ToString.Substring(0, 4) & "/" & DataGridView1.Item(6, i1).Value & "</Numero>" & vbCrLf
            End If

            ' DatiRitenuta is written when column 7 has text. Columns 8 to 10 are then copied
            ' without their own checks, so an empty cell produces an empty element.
            If DataGridView1.Item(7, i1).Value <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiRitenuta>" & vbCrLf
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<TipoRitenuta>" & DataGridView1.Item(7, i1).Value & "</TipoRitenuta>" & vbCrLf
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<ImportoRitenuta>" & DataGridView1.Item(8, i1).Value & "</ImportoRitenuta>" & vbCrLf
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<AliquotaRitenuta>" & DataGridView1.Item(9, i1).Value & "</AliquotaRitenuta>" & vbCrLf
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CausalePagamento>" & DataGridView1.Item(10, i1).Value & "</CausalePagamento>" & vbCrLf
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiRitenuta>" & vbCrLf
            End If

            ' Column 11 serves both as the gate and as the ImportoBollo value; an empty cell drops
            ' the whole Bollo block.
            If DataGridView1.Item(11, i1).Value <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Bollo>" & vbCrLf
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<ImportoBollo>" & DataGridView1.Item(11, i1).Value & "</ImportoBollo>" & vbCrLf
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</Bollo>" & vbCrLf
            End If

            'CASSA PREVIDENZIALE
            For i2 = 0 To DataGridView5.RowCount - 1
                ' Each DataGridView5 row of this invoice yields its own DatiCassaPrevidenziale.
                ' Column 4 feeds AlCassa and column 3 feeds ImportoContributoCassa, so the column
                ' order differs from the element order.
                If DataGridView5.Item(1, i2).Value = i Then
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiCassaPrevidenziale>" & vbCrLf
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<TipoCassa>" & DataGridView5.Item(2, i2).Value & "</TipoCassa>" & vbCrLf
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<AlCassa>" & DataGridView5.Item(4, i2).Value & "</AlCassa>" & vbCrLf
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<ImportoContributoCassa>" & DataGridView5.Item(3, i2).Value & "</ImportoContributoCassa>" & vbCrLf

                    ' Optional children are chosen by text comparison. ImponibileCassa is dropped
                    ' when it reads "0.00", Ritenuta when it reads "NO" or is empty, and Natura is
                    ' added only when the rate reads exactly "0.00".
                    If DataGridView5.Item(5, i2).Value <> "0.00" Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<ImponibileCassa>" & DataGridView5.Item(5, i2).Value & "</ImponibileCassa>" & vbCrLf
                    End If

                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<AliquotaIVA>" & DataGridView5.Item(6, i2).Value & "</AliquotaIVA>" & vbCrLf
                    If DataGridView5.Item(7, i2).Value <> "NO" And DataGridView5.Item(7, i2).Value <> "" Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Ritenuta>" & DataGridView5.Item(7, i2).Value & "</Ritenuta>" & vbCrLf
                    End If
                    If DataGridView5.Item(6, i2).Value = "0.00" Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Natura>" & DataGridView5.Item(8, i2).Value & "</Natura>" & vbCrLf
                    End If
                    If DataGridView5.Item(9, i2).Value <> "" Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoAmministrazione>" & DataGridView5.Item(9, i2).Value & "</RiferimentoAmministrazione>" & vbCrLf
                    End If
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiCassaPrevidenziale>" & vbCrLf
                End If
            Next

            ' DESCONTO MAGGIORAZIONE
            For i3 = 0 To DataGridView6.RowCount - 1
                ' Document-level discounts and surcharges from DataGridView6, one block per
                ' matching row. Percentuale and Importo are each dropped when they read "0.00", so
                ' a row with both at zero keeps only Tipo.
                If DataGridView6.Item(1, i3).Value = i Then
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<ScontoMaggiorazione>" & vbCrLf
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Tipo>" & DataGridView6.Item(2, i3).Value & "</Tipo>" & vbCrLf
                    If DataGridView6.Item(3, i3).Value <> "0.00" Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Percentuale>" & DataGridView6.Item(3, i3).Value & "</Percentuale>" & vbCrLf
                    End If
                    If DataGridView6.Item(4, i3).Value <> "0.00" Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Importo>" & DataGridView6.Item(4, i3).Value & "</Importo>" & vbCrLf
                    End If
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</ScontoMaggiorazione>" & vbCrLf
                End If
            Next

            ' ImportoTotaleDocumento and Arrotondamento are omitted when they read "0.00"; Causale
            ' and Art73 are omitted when empty.
            If DataGridView1.Item(12, i1).Value <> "0.00" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<ImportoTotaleDocumento>" & DataGridView1.Item(12, i1).Value & "</ImportoTotaleDocumento>" & vbCrLf
            End If
            If DataGridView1.Item(13, i1).Value <> "0.00" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Arrotondamento>" & DataGridView1.Item(13, i1).Value & "</Arrotondamento>" & vbCrLf
            End If
            If DataGridView1.Item(14, i1).Value <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Causale>" & DataGridView1.Item(14, i1).Value & "</Causale>" & vbCrLf
            End If

            If DataGridView1.Item(15, i1).Value <> "" Then
                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Art73>" & DataGridView1.Item(15, i1).Value & "</Art73>" & vbCrLf
            End If

            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</DatiGeneraliDocumento>" & vbCrLf

            'ORDINI ACQUISTO
            If DataGridView7.RowCount > 0 Then
                Dim VARNumDocumento, VARData, VARNumItem, VARCUP, VARCIG As String
                VARNumDocumento = ""
                VARData = ""
                VARNumItem = ""
                VARCUP = ""
                VARCIG = ""
                For i4 = 0 To DataGridView7.RowCount - 1
                    If DataGridView7.Item(1, i4).Value = i AndAlso PrimaRigaDocumento(DataGridView7, i4) Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiOrdineAcquisto>" & vbCrLf
                        VARNumDocumento = DataGridView7.Item(3, i4).Value
                        VARData = DataGridView7.Item(4, i4).Value
                        VARNumItem = DataGridView7.Item(5, i4).Value
                        VARCUP = DataGridView7.Item(6, i4).Value
                        VARCIG = DataGridView7.Item(7, i4).Value

                        ' This collects the line number of every row of this invoice whose document
                        ' id equals this one.
                        For i5 = 0 To DataGridView7.RowCount - 1
                            If DataGridView7.Item(3, i5).Value = VARNumDocumento And DataGridView7.Item(1, i5).Value = i Then
                                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoNumeroLinea>" & DataGridView7.Item(2, i5).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                            End If
                        Next

                        ' IdDocumento and Data are written even when empty. NumItem, CodiceCup and
                        ' CodiceCIG are written only when the first row of the group has them.
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdDocumento>" & VARNumDocumento & "</IdDocumento>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Data>" & VARData & "</Data>" & vbCrLf
                        If VARNumItem <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<NumItem>" & VARNumItem & "</NumItem>" & vbCrLf
                        If VARCUP <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceCup>" & VARCUP & "</CodiceCup>" & vbCrLf
                        If VARCIG <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceCIG>" & VARCIG & "</CodiceCIG>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiOrdineAcquisto>" & vbCrLf

                    End If

                Next

            End If

            'CONTRATTI
            If DataGridView8.RowCount > 0 Then
                ' Contracts use the same first-row grouping and the same column layout as purchase
                ' orders, read from DataGridView8.
                Dim VARNumDocumento, VARData, VARNumItem, VARCUP, VARCIG As String
                VARNumDocumento = ""
                VARData = ""
                VARNumItem = ""
                VARCUP = ""
                VARCIG = ""
                For i4 = 0 To DataGridView8.RowCount - 1
                    If DataGridView8.Item(1, i4).Value = i AndAlso PrimaRigaDocumento(DataGridView8, i4) Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiContratto>" & vbCrLf
                        VARNumDocumento = DataGridView8.Item(3, i4).Value
                        VARData = DataGridView8.Item(4, i4).Value
                        VARNumItem = DataGridView8.Item(5, i4).Value
                        VARCUP = DataGridView8.Item(6, i4).Value
                        VARCIG = DataGridView8.Item(7, i4).Value

                        For i5 = 0 To DataGridView8.RowCount - 1
                            If DataGridView8.Item(3, i5).Value = VARNumDocumento And DataGridView8.Item(1, i5).Value = i Then
                                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoNumeroLinea>" & DataGridView8.Item(2, i5).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                            End If
                        Next

                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdDocumento>" & VARNumDocumento & "</IdDocumento>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Data>" & VARData & "</Data>" & vbCrLf
                        If VARNumItem <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<NumItem>" & VARNumItem & "</NumItem>" & vbCrLf
                        If VARCUP <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceCup>" & VARCUP & "</CodiceCup>" & vbCrLf
                        If VARCIG <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceCIG>" & VARCIG & "</CodiceCIG>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiContratto>" & vbCrLf

                    End If

                Next

            End If

            'CONVENZIONI
            If DataGridView9.RowCount > 0 Then
                ' Conventions repeat the grouping scheme on DataGridView9, with the same columns 1
                ' to 7.
                Dim VARNumDocumento, VARData, VARNumItem, VARCUP, VARCIG As String
                VARNumDocumento = ""
                VARData = ""
                VARNumItem = ""
                VARCUP = ""
                VARCIG = ""
                For i4 = 0 To DataGridView9.RowCount - 1
                    If DataGridView9.Item(1, i4).Value = i AndAlso PrimaRigaDocumento(DataGridView9, i4) Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiConvenzione>" & vbCrLf
                        VARNumDocumento = DataGridView9.Item(3, i4).Value
                        VARData = DataGridView9.Item(4, i4).Value
                        VARNumItem = DataGridView9.Item(5, i4).Value
                        VARCUP = DataGridView9.Item(6, i4).Value
                        VARCIG = DataGridView9.Item(7, i4).Value

                        For i5 = 0 To DataGridView9.RowCount - 1
                            If DataGridView9.Item(3, i5).Value = VARNumDocumento And DataGridView9.Item(1, i5).Value = i Then
                                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoNumeroLinea>" & DataGridView9.Item(2, i5).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                            End If
                        Next

                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdDocumento>" & VARNumDocumento & "</IdDocumento>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Data>" & VARData & "</Data>" & vbCrLf
                        If VARNumItem <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<NumItem>" & VARNumItem & "</NumItem>" & vbCrLf
                        If VARCUP <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceCup>" & VARCUP & "</CodiceCup>" & vbCrLf
                        If VARCIG <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceCIG>" & VARCIG & "</CodiceCIG>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiConvenzione>" & vbCrLf

                    End If

                Next

            End If

            'RICEZIONE
            If DataGridView10.RowCount > 0 Then
                ' Receipts repeat the grouping scheme on DataGridView10.
                Dim VARNumDocumento, VARData, VARNumItem, VARCUP, VARCIG As String
                VARNumDocumento = ""
                VARData = ""
                VARNumItem = ""
                VARCUP = ""
                VARCIG = ""
                For i4 = 0 To DataGridView10.RowCount - 1
                    If DataGridView10.Item(1, i4).Value = i AndAlso PrimaRigaDocumento(DataGridView10, i4) Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiRicezione>" & vbCrLf
                        VARNumDocumento = DataGridView10.Item(3, i4).Value
                        VARData = DataGridView10.Item(4, i4).Value
                        VARNumItem = DataGridView10.Item(5, i4).Value
                        VARCUP = DataGridView10.Item(6, i4).Value
                        VARCIG = DataGridView10.Item(7, i4).Value

                        For i5 = 0 To DataGridView10.RowCount - 1
                            If DataGridView10.Item(3, i5).Value = VARNumDocumento And DataGridView10.Item(1, i5).Value = i Then
                                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoNumeroLinea>" & DataGridView10.Item(2, i5).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                            End If
                        Next

                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdDocumento>" & VARNumDocumento & "</IdDocumento>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Data>" & VARData & "</Data>" & vbCrLf
                        If VARNumItem <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<NumItem>" & VARNumItem & "</NumItem>" & vbCrLf
                        If VARCUP <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceCup>" & VARCUP & "</CodiceCup>" & vbCrLf
                        If VARCIG <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceCIG>" & VARCIG & "</CodiceCIG>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiRicezione>" & vbCrLf

                    End If

                Next

            End If

            'FATTURE COLLEGATE
            If DataGridView11.RowCount > 0 Then
                ' Linked invoices repeat the grouping scheme on DataGridView11, so several lines
                ' referring to the same invoice share one DatiFattureCollegate.
                Dim VARNumDocumento, VARData, VARNumItem, VARCUP, VARCIG As String
                VARNumDocumento = ""
                VARData = ""
                VARNumItem = ""
                VARCUP = ""
                VARCIG = ""
                For i4 = 0 To DataGridView11.RowCount - 1
                    If DataGridView11.Item(1, i4).Value = i AndAlso PrimaRigaDocumento(DataGridView11, i4) Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiFattureCollegate>" & vbCrLf
                        VARNumDocumento = DataGridView11.Item(3, i4).Value
                        VARData = DataGridView11.Item(4, i4).Value
                        VARNumItem = DataGridView11.Item(5, i4).Value
                        VARCUP = DataGridView11.Item(6, i4).Value
                        VARCIG = DataGridView11.Item(7, i4).Value

                        For i5 = 0 To DataGridView11.RowCount - 1
                            If DataGridView11.Item(3, i5).Value = VARNumDocumento And DataGridView11.Item(1, i5).Value = i Then
                                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoNumeroLinea>" & DataGridView11.Item(2, i5).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                            End If
                        Next

                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdDocumento>" & VARNumDocumento & "</IdDocumento>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Data>" & VARData & "</Data>" & vbCrLf
                        If VARNumItem <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<NumItem>" & VARNumItem & "</NumItem>" & vbCrLf
                        If VARCUP <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceCup>" & VARCUP & "</CodiceCup>" & vbCrLf
                        If VARCIG <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceCIG>" & VARCIG & "</CodiceCIG>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiFattureCollegate>" & vbCrLf

                    End If

                Next

            End If

            'SAL
            If DataGridView12.RowCount > 0 Then
                ' SAL rows are not grouped: each matching row writes its own DatiSAL with one
                ' RiferimentoFase from column 2.
                For i4 = 0 To DataGridView12.RowCount - 1
                    If DataGridView12.Item(1, i4).Value = i Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiSAL>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoFase>" & DataGridView12.Item(2, i4).Value & "</RiferimentoFase>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiSAL>" & vbCrLf

                    End If

                Next

            End If

            'DDT
            If DataGridView13.RowCount > 0 Then
                ' DDT rows are not grouped either. Each matching row becomes one DatiDDT carrying
                ' a single RiferimentoNumeroLinea from column 5, so a DDT that covers two lines
                ' appears as two blocks with the same number and date.
                For i4 = 0 To DataGridView13.RowCount - 1
                    If DataGridView13.Item(1, i4).Value = i Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiDDT>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroDDT>" & DataGridView13.Item(3, i4).Value & "</NumeroDDT>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<DataDDT>" & DataGridView13.Item(4, i4).Value & "</DataDDT>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoNumeroLinea>" & DataGridView13.Item(5, i4).Value & "</RiferimentoNumeroLinea>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiDDT>" & vbCrLf

                    End If

                Next

            End If

            'TRASPORTO
            If DataGridView14.RowCount > 0 Then
                ' One DatiTrasporto per matching row. Carrier identity comes from columns 3 to 11,
                ' transport details from 12 to 20, delivery terms and address from 21 to 27, and
                ' delivery time from 28.
                For i4 = 0 To DataGridView14.RowCount - 1
                    If DataGridView14.Item(1, i4).Value = i Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiTrasporto>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<DatiAnagraficiVettore>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdFiscaleIVA>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdPaese>" & DataGridView14.Item(3, i4).Value & "</IdPaese>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IdCodice>" & DataGridView14.Item(4, i4).Value & "</IdCodice>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "</IdFiscaleIVA>" & vbCrLf
                        If DataGridView14.Item(5, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceFiscale>" & DataGridView14.Item(5, i4).Value & "</CodiceFiscale>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Anagrafica>" & vbCrLf
                        ' Denominazione, escaped, is used when column 6 has text; otherwise Nome
                        ' and Cognome come from columns 7 and 8. Titolo and CodEORI are then
                        ' tested separately in both cases.
                        If DataGridView14.Item(6, i4).Value <> "" Then
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Denominazione>" & System.Security.SecurityElement.Escape(DataGridView14.Item(6, i4).Value) & "</Denominazione>" & vbCrLf
                        Else
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Nome>" & DataGridView14.Item(7, i4).Value & "</Nome>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Cognome>" & DataGridView14.Item(8, i4).Value & "</Cognome>" & vbCrLf
                        End If
                        If DataGridView14.Item(9, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Titolo>" & DataGridView14.Item(9, i4).Value & "</Titolo>" & vbCrLf
                        If DataGridView14.Item(10, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodEORI>" & DataGridView14.Item(10, i4).Value & "</CodEORI>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "</Anagrafica>" & vbCrLf
                        If DataGridView14.Item(11, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroLicenzaGuida>" & DataGridView14.Item(11, i4).Value & "</NumeroLicenzaGuida>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiAnagraficiVettore>" & vbCrLf

                        If DataGridView14.Item(12, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<MezzoTrasporto>" & DataGridView14.Item(12, i4).Value & "</MezzoTrasporto>" & vbCrLf
                        If DataGridView14.Item(13, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CausaleTrasporto>" & DataGridView14.Item(13, i4).Value & "</CausaleTrasporto>" & vbCrLf
                        If DataGridView14.Item(14, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroColli>" & DataGridView14.Item(14, i4).Value & "</NumeroColli>" & vbCrLf
                        ' Descrizione is escaped like Denominazione; the other transport values
                        ' are inserted as the cells hold them.
                        If DataGridView14.Item(15, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Descrizione>" & System.Security.SecurityElement.Escape(DataGridView14.Item(15, i4).Value) & "</Descrizione>" & vbCrLf
                        If DataGridView14.Item(16, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<UnitaMisuraPeso>" & DataGridView14.Item(16, i4).Value & "</UnitaMisuraPeso>" & vbCrLf
                        If DataGridView14.Item(17, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<PesoLordo>" & DataGridView14.Item(17, i4).Value & "</PesoLordo>" & vbCrLf
                        If DataGridView14.Item(18, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<PesoNetto>" & DataGridView14.Item(18, i4).Value & "</PesoNetto>" & vbCrLf
                        If DataGridView14.Item(19, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<DataOraRitiro>" & DataGridView14.Item(19, i4).Value & "</DataOraRitiro>" & vbCrLf
                        If DataGridView14.Item(20, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<DataInizioTrasporto>" & DataGridView14.Item(20, i4).Value & "</DataInizioTrasporto>" & vbCrLf

                        ' The IndirizzoResa block exists only when TipoResa (column 21) has text.
                        ' In that case all six address columns are written, even when empty.
                        If DataGridView14.Item(21, i4).Value <> "" Then
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<TipoResa>" & DataGridView14.Item(21, i4).Value & "</TipoResa>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<IndirizzoResa>"
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Indirizzo>" & DataGridView14.Item(22, i4).Value & "</Indirizzo>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroCivico>" & DataGridView14.Item(23, i4).Value & "</NumeroCivico>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CAP>" & DataGridView14.Item(24, i4).Value & "</CAP>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Comune>" & DataGridView14.Item(25, i4).Value & "</Comune>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Provincia>" & DataGridView14.Item(26, i4).Value & "</Provincia>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Nazione>" & DataGridView14.Item(27, i4).Value & "</Nazione>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "</IndirizzoResa>"
                        End If
                        If DataGridView14.Item(28, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<DataOraConsegna>" & DataGridView14.Item(28, i4).Value & "</DataOraConsegna>" & vbCrLf

                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</DatiTrasporto>" & vbCrLf

                    End If

                Next

            End If

            'ALTRE FATTURE
            If DataGridView15.RowCount > 0 Then
                ' Only the first matching row is used: Exit For stops after one FatturaPrincipale,
                ' and any later rows with the same invoice id are ignored.
                For i4 = 0 To DataGridView15.RowCount - 1
                    If DataGridView15.Item(1, i4).Value = i Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<FatturaPrincipale>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroFatturaPrincipale>" & DataGridView15.Item(2, i4).Value & "</NumeroFatturaPrincipale>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<DataFatturaPrincipale>" & DataGridView15.Item(3, i4).Value & "</DataFatturaPrincipale>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</FatturaPrincipale>" & vbCrLf
                        Exit For
                    End If

                Next

            End If

            ' Closes the general data. Every optional block above must be added before this line,
            ' or it would end up outside DatiGenerali.
            StringaTemp = StringaTemp & VARIndent & VARIndent & "</DatiGenerali>" & vbCrLf

            'DATI BENI SERVIZI - DETTAGLIO
            StringaTemp = StringaTemp & VARIndent & VARIndent & "<DatiBeniServizi>" & vbCrLf
            ' Each DataGridView2 row of this invoice becomes a DettaglioLinee. Column 3 is the
            ' line number; together with the invoice id it is the key joining article codes
            ' (DataGridView3), line discounts (DataGridView16) and management data
            ' (DataGridView18).
            For i4 = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Item(1, i4).Value = i Then

                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DettaglioLinee>" & vbCrLf
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<NumeroLinea>" & DataGridView2.Item(3, i4).Value & "</NumeroLinea>" & vbCrLf
                    ' The description is escaped, so characters such as & or < in the text of a
                    ' line do not break the XML.
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Descrizione>" & System.Security.SecurityElement.Escape(DataGridView2.Item(5, i4).Value) & "</Descrizione>" & vbCrLf

                    ' Every matching code row adds a CodiceArticolo, so a single line can carry
                    ' several codes, in grid order.
                    For i5 = 0 To DataGridView3.RowCount - 1
                        If DataGridView3.Item(1, i5).Value = i And DataGridView3.Item(2, i5).Value = DataGridView2.Item(3, i4).Value Then
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceArticolo>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceTipo>" & DataGridView3.Item(3, i5).Value & "</CodiceTipo>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<CodiceValore>" & DataGridView3.Item(4, i5).Value & "</CodiceValore>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</CodiceArticolo>" & vbCrLf
                        End If

                    Next

                    ' Quantita is left out when it reads "0.00", and UnitaMisura is tested only
                    ' inside that branch, so a unit cannot appear without a quantity.
                    If DataGridView2.Item(6, i4).Value <> "0.00" Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Quantita>" & DataGridView2.Item(6, i4).Value & "</Quantita>" & vbCrLf
                        If DataGridView2.Item(7, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<UnitaMisura>" & DataGridView2.Item(7, i4).Value & "</UnitaMisura>" & vbCrLf
                    End If
                    ' Period start and end are dropped when their cells still hold the
                    ' "AAAA-MM-GG" mask.
                    If DataGridView2.Item(8, i4).Value <> "AAAA-MM-GG" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DataInizioPeriodo>" & DataGridView2.Item(8, i4).Value & "</DataInizioPeriodo>" & vbCrLf
                    If DataGridView2.Item(9, i4).Value <> "AAAA-MM-GG" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<DataFinePeriodo>" & DataGridView2.Item(9, i4).Value & "</DataFinePeriodo>" & vbCrLf

                    ' PrezzoUnitario is copied as stored. The PrezzoTotale that follows is derived
                    ' from column 11 instead, not from price times quantity.
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<PrezzoUnitario>" & DataGridView2.Item(10, i4).Value & "</PrezzoUnitario>" & vbCrLf

                    ' CALCOLO PREZZO TOTALE
                    UNO = 0
                    ' The total-price calculation works on text. Dots become commas, and VB's
                    ' implicit string-to-number conversion in the following lines then parses with
                    ' the current culture, so this arithmetic expects a culture whose decimal
                    ' separator is the comma.
                    ValoreTemp = DataGridView2.Item(11, i4).Value.ToString.Replace(".", ",")

                    For i5 = 0 To DataGridView16.RowCount - 1
                        ' Each matching line discount adds a ScontoMaggiorazione with Tipo,
                        ' Percentuale and Importo, and adjusts the running amount: "SC" subtracts
                        ' Importo and any other Tipo adds it. Percentuale is written but never
                        ' applied. For example, a base of 100.00 with SC 10.00 and MG 5.00 gives
                        ' 100 - 10 + 5 = 95.
                        If DataGridView16.Item(1, i5).Value = i And DataGridView16.Item(2, i5).Value = DataGridView2.Item(3, i4).Value Then

                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<ScontoMaggiorazione>" & vbCrLf
                            UNO = 1

                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Tipo>" & DataGridView16.Item(3, i5).Value & "</Tipo>" & vbCrLf

                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Percentuale>" & DataGridView16.Item(4, i5).Value & "</Percentuale>" & vbCrLf

                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<Importo>" & DataGridView16.Item(5, i5).Value & "</Importo>" & vbCrLf

                            'TOTALE IMPONIBILITA'
                            If DataGridView16.Item(3, i5).Value = "SC" Then
                                ' Multiplying by 1 forces the comma text of the discount to a
                                ' number, and subtracting it from the comma text of the running
                                ' amount forces that to a number too. The numeric result is stored
                                ' back into ValoreTemp for the next matching row.
                                ValoreTemp = ValoreTemp.ToString.Replace(".", ",") - (DataGridView16.Item(5, i5).Value.ToString.Replace(".", ",") * 1)
                            Else
                                ValoreTemp = ValoreTemp.ToString.Replace(".", ",") + (DataGridView16.Item(5, i5).Value.ToString.Replace(".", ",") * 1)
                            End If

                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</ScontoMaggiorazione>" & vbCrLf
                        End If

                    Next

                    UNO = 0
                    ValoreTemp = ValoreTemp
                    ' The adjusted amount goes through NumeroConDecimali, then commas turn back
                    ' into dots for the XML. A line with no matching discount keeps column 11 as
                    ' its PrezzoTotale.
                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<PrezzoTotale>" & NumeroConDecimali(ValoreTemp.ToString).ToString.Replace(",", ".") & "</PrezzoTotale>" & vbCrLf

                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<AliquotaIVA>" & DataGridView2.Item(12, i4).Value & "</AliquotaIVA>" & vbCrLf

                    If DataGridView2.Item(13, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Ritenuta>" & DataGridView2.Item(13, i4).Value & "</Ritenuta>" & vbCrLf
                    ' Ritenuta and RiferimentoAmministrazione are dropped when empty. Natura is
                    ' added only when the rate text is exactly "0.00", so a rate stored as "0"
                    ' gets no Natura.
                    If DataGridView2.Item(12, i4).Value = "0.00" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Natura>" & DataGridView2.Item(14, i4).Value & "</Natura>" & vbCrLf
                    If DataGridView2.Item(15, i4).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoAmministrazione>" & DataGridView2.Item(15, i4).Value & "</RiferimentoAmministrazione>" & vbCrLf

                    'ALTRI DATI GESTIONALI
                    If DataGridView18.RowCount > 0 Then
                        For i5 = 0 To DataGridView18.RowCount - 1
                            If DataGridView18.Item(1, i5).Value = i And DataGridView18.Item(2, i5).Value = DataGridView2.Item(3, i4).Value Then
                                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<AltriDatiGestionali>" & vbCrLf
                                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<TipoDato>" & DataGridView18.Item(3, i5).Value & "</TipoDato>" & vbCrLf
                                If DataGridView18.Item(4, i5).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoTesto>" & DataGridView18.Item(4, i5).Value & "</RiferimentoTesto>" & vbCrLf
                                If DataGridView18.Item(5, i5).Value <> "0.00" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoNumero>" & DataGridView18.Item(5, i5).Value & "</RiferimentoNumero>" & vbCrLf
                                If DataGridView18.Item(6, i5).Value <> "AAAA-MM-GG" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoData>" & DataGridView18.Item(6, i5).Value & "</RiferimentoData>" & vbCrLf
                                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "</AltriDatiGestionali>" & vbCrLf
                            End If
                        Next
                    End If

                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</DettaglioLinee>" & vbCrLf
                End If

            Next
            'FINE DETTAGLIO *********************

            'DATI RIEPILOGO LINEE
            '7 - RIEPILOGO LINEE
            ValoreAliquota = 0
            ' The gate checks whether DataGridView2 has any row at all, not rows of this invoice;
            ' rows of other invoices are filtered inside the loop. The connection is opened only
            ' when closed, and it is closed again at the end of each body, so every invoice
            ' reopens it.
            If DataGridView2.RowCount > 0 Then
                If objConnectionFTPA.State = ConnectionState.Closed Then
                    objConnectionFTPA.Open()
                End If
                Dim objCommandFTPA As System.Data.OleDb.OleDbCommand
                Dim objDataAdapterFTPA As System.Data.OleDb.OleDbDataAdapter
                Dim strSQL As Object

                ' DatiRiepilogoLinee serves as a scratch table. Emptying it first means the sums
                ' read back below cover only the lines of the current invoice; without the delete,
                ' rows from earlier bodies would be added into this invoice's totals.
                strSQL = "DELETE * FROM DatiRiepilogoLinee"
                objCommandFTPA = New System.Data.OleDb.OleDbCommand(strSQL, objConnectionFTPA)
                objDataAdapterFTPA = objCommandFTPA.ExecuteScalar()

                ' Inserts one scratch row per detail line of this invoice. The rate, Natura,
                ' accessory costs, rounding, exigibility and legal reference come from columns 16
                ' to 19 and 22 to 23 of DataGridView2.
                For indiceRiga As Integer = 0 To DataGridView2.RowCount - 1
                    Dim UNO As Integer
                    UNO = 0
                    If DataGridView2.Item(1, indiceRiga).Value = i Then
                        '7.1
                        Dim ImportoScontoMaggiorazione As Double
                        Dim ValoreScontoMaggiorazione As Double
                        Dim ImportoTotale As Double

                        ImportoScontoMaggiorazione = 0
                        ' Column 20 is parsed with the invariant culture, so it must use a dot as
                        ' decimal separator. A value such as "200.00" reads as 200, while "200,00"
                        ' is taken as a thousands grouping and reads as 20000.
                        ImportoTotale = Double.Parse(DataGridView2.Item(20, indiceRiga).Value.ToString(), System.Globalization.CultureInfo.InvariantCulture)
                        ValoreScontoMaggiorazione = 0
                        ' Repeats the line-discount pass from the detail section, this time on a
                        ' Double. "SC" subtracts and any other Tipo adds, and UNO records that at
                        ' least one adjustment applied: 1 or 2, depending on the last Tipo seen.
                        For i3 = 0 To DataGridView16.RowCount - 1
                            If DataGridView2.Item(1, indiceRiga).Value = DataGridView16.Item(1, i3).Value And DataGridView2.Item(3, indiceRiga).Value = DataGridView16.Item(2, i3).Value Then

                                'SCONTO    MAGGIORAZIONE
                                ImportoScontoMaggiorazione = Double.Parse(DataGridView16.Item(5, i3).Value.ToString(), System.Globalization.CultureInfo.InvariantCulture)
                                If DataGridView16.Item(3, i3).Value = "SC" Then
                                    UNO = 1
                                    ImportoTotale = ImportoTotale - ImportoScontoMaggiorazione
                                Else
                                    UNO = 2
                                    ImportoTotale = ImportoTotale + ImportoScontoMaggiorazione
                                End If
                            End If
                        Next

                        ' ValoreAliquota ends up holding column 3 of the last DataGridView5 row of
                        ' this invoice, the column written as ImportoContributoCassa above,
                        ' divided by 100. It is read only in the zero-rate Imposta expression
                        ' further down.
                        For i2 = 0 To DataGridView5.RowCount - 1
                            If DataGridView2.Item(1, indiceRiga).Value = DataGridView5.Item(1, i2).Value Then
                                ValoreAliquota = DataGridView5.Item(3, i2).Value
                            End If
                        Next
                        ValoreAliquota = ValoreAliquota / 100

                        ' Values are concatenated into the SQL text, so numeric cells must already
                        ' be in the dot format the database accepts. Text cells are wrapped in
                        ' quotes with embedded apostrophes doubled; for example, l'art becomes
                        ' 'l''art'.
                        strSQL = "INSERT INTO DatiRiepilogoLinee " & _
                        "(ID_Riga,ID_Fattura,NumLinea,IVA,Natura,SpeseAccessorie,Arrotondamento,Imponibile,Imposta,EsigibilitaIVA,RifNormativa) " & _
                        "VALUES "

                        ' When an adjustment applied, Imponibile and Imposta are recomputed from
                        ' the adjusted amount, with Imposta = amount / 100 × rate. For example,
                        ' 200.00 with SC 20.00 at rate 22.00 gives 180 and 180 / 100 × 22 = 39.6.
                        ' With no adjustment, columns 20 and 21 are inserted as stored.
                        If UNO <> 0 Then
                            Dim ImponibileNetto As String
                            Dim Imposta As Double
                            Dim ImpostaStringa As String
                            ' ToString follows the current culture, so the comma is swapped for a
                            ' dot before the value reaches NumeroConDecimali and the SQL text.
                            ImponibileNetto = NumeroConDecimali(ImportoTotale.ToString.Replace(",", "."))
                            Imposta = (ImportoTotale / 100) * Double.Parse(DataGridView2.Item(12, indiceRiga).Value.ToString(), System.Globalization.CultureInfo.InvariantCulture)
                            ImpostaStringa = NumeroConDecimali(Imposta.ToString.Replace(",", "."))
                            strSQL = strSQL & _
                            "(" & _
                            DataGridView2.Item(0, indiceRiga).Value & "," & _
                            DataGridView2.Item(1, indiceRiga).Value & "," & _
                            DataGridView2.Item(3, indiceRiga).Value & "," & _
                            DataGridView2.Item(16, indiceRiga).Value & "," & _
                            "'" & DataGridView2.Item(17, indiceRiga).Value.ToString.Replace("'", "''") & "'," & _
                            DataGridView2.Item(18, indiceRiga).Value & "," & _
                            DataGridView2.Item(19, indiceRiga).Value & "," & _
                            ImponibileNetto & "," & _
                            ImpostaStringa & "," & _
                            "'" & DataGridView2.Item(22, indiceRiga).Value.ToString.Replace("'", "''") & "'," & _
                            "'" & DataGridView2.Item(23, indiceRiga).Value.ToString.Replace("'", "''") & "')"

                        Else

                            strSQL = strSQL & _
                            "(" & _
                            DataGridView2.Item(0, indiceRiga).Value & "," & _
                            DataGridView2.Item(1, indiceRiga).Value & "," & _
                            DataGridView2.Item(3, indiceRiga).Value & "," & _
                            DataGridView2.Item(16, indiceRiga).Value & "," & _
                            "'" & DataGridView2.Item(17, indiceRiga).Value.ToString.Replace("'", "''") & "'," & _
                            DataGridView2.Item(18, indiceRiga).Value & "," & _
                            DataGridView2.Item(19, indiceRiga).Value & "," & _
                            DataGridView2.Item(20, indiceRiga).Value & "," & _
                            DataGridView2.Item(21, indiceRiga).Value & "," & _
                            "'" & DataGridView2.Item(22, indiceRiga).Value.ToString.Replace("'", "''") & "'," & _
                            "'" & DataGridView2.Item(23, indiceRiga).Value.ToString.Replace("'", "''") & "')"

                        End If

                        Dim objCommandFTPA2 As System.Data.OleDb.OleDbCommand
                        Dim objDataAdapterFTPA2 As System.Data.OleDb.OleDbDataAdapter

                        ' Each insert runs as its own command on the shared connection, one
                        ' statement per detail line.
                        objCommandFTPA2 = New System.Data.OleDb.OleDbCommand(strSQL, objConnectionFTPA)
                        objDataAdapterFTPA2 = objCommandFTPA2.ExecuteScalar()

                        UNO = 0

                    End If
                Next

                Dim objCmd As System.Data.OleDb.OleDbCommand
                Dim obRec As System.Data.OleDb.OleDbDataReader
                Dim TotaleRecordNumber As Integer

                ' Counts the scratch rows. With none, meaning this invoice has no detail lines, no
                ' DatiRiepilogo is written at all.
                strSQL = "SELECT count(*) FROM DatiRiepilogoLinee"
                objCmd = New System.Data.OleDb.OleDbCommand(strSQL, objConnectionFTPA)

                obRec = objCmd.ExecuteReader()

                obRec.Read()
                TotaleRecordNumber = obRec.Item(0)
                obRec.Close()

                If TotaleRecordNumber > 0 Then

                    Dim NumeroAliquoteRiepilogoNonImponibile_Imponibile As Integer
                    Dim NumeroRecordRiepilogoNonImponibile As Integer
                    ' The number of distinct rates fixes how many passes the summary loop makes.
                    ' The count of zero-rate rows then decides whether the Natura split can run.
                    strSQL = "SELECT count(*) FROM (Select distinct(IVA) FROM DatiRiepilogoLinee)"
                    Dim objCmd5 As System.Data.OleDb.OleDbCommand
                    Dim obRec5 As System.Data.OleDb.OleDbDataReader
                    objCmd5 = New System.Data.OleDb.OleDbCommand(strSQL, objConnectionFTPA)

                    obRec5 = objCmd5.ExecuteReader()

                    obRec5.Read()
                    NumeroAliquoteRiepilogoNonImponibile_Imponibile = obRec5.Item(0)
                    obRec5.Close()

                    strSQL = "SELECT count(*) FROM DatiRiepilogoLinee WHERE IVA=0"
                    Dim objCmd23 As System.Data.OleDb.OleDbCommand
                    Dim obRec23 As System.Data.OleDb.OleDbDataReader
                    objCmd23 = New System.Data.OleDb.OleDbCommand(strSQL, objConnectionFTPA)

                    obRec23 = objCmd23.ExecuteReader()

                    obRec23.Read()
                    NumeroRecordRiepilogoNonImponibile = obRec23.Item(0)
                    obRec23.Close()

                    ' The reader over the distinct rates advances one row per pass and stays open
                    ' while the nested commands run on the same connection, until it is closed
                    ' after the loop. With no ORDER BY, the order of the summaries depends on the
                    ' database.
                    strSQL = "SELECT distinct(IVA) FROM DatiRiepilogoLinee"
                    Dim objCmd3 As System.Data.OleDb.OleDbCommand
                    Dim obRec3 As System.Data.OleDb.OleDbDataReader
                    objCmd3 = New System.Data.OleDb.OleDbCommand(strSQL, objConnectionFTPA)

                    obRec3 = objCmd3.ExecuteReader()

                    ' Each pass writes one DatiRiepilogo wrapper (one per Natura for rate 0) and
                    ' advances the distinct-rate reader by exactly one row.
                    For i14 = 0 To NumeroAliquoteRiepilogoNonImponibile_Imponibile - 1

                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DatiRiepilogo>" & vbCrLf

                        ' The loop count comes from a separate query, so the reader is expected to
                        ' yield exactly that many rows. Each Read here moves to the rate that the
                        ' current pass summarises.
                        obRec3.Read()

                        ' For a non-zero rate, one summary holds the sums over all scratch rows
                        ' with that rate. For example, two lines at 22 with Imponibile 100 and 50
                        ' and Imposta 22 and 11 give ImponibileImporto 150 and Imposta 33.
                        If obRec3.Item(0) <> 0 Then

                            Dim strSQL2 As Object

                            strSQL2 = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=" & obRec3.Item(0)

                            Dim objCmd2 As System.Data.OleDb.OleDbCommand
                            Dim obRec2 As System.Data.OleDb.OleDbDataReader
                            objCmd2 = New System.Data.OleDb.OleDbCommand(strSQL2, objConnectionFTPA)

                            obRec2 = objCmd2.ExecuteReader()
                            obRec2.Read()

                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<AliquotaIVA>" & NumeroConDecimali(obRec3.Item(0)) & "</AliquotaIVA>" & vbCrLf

                            ' SpeseAccessorie and Arrotondamento are omitted when their formatted
                            ' sum equals "0.00". ImponibileImporto and Imposta are always written
                            ' for a non-zero rate.
                            If NumeroConDecimali(obRec2.Item(0)) <> "0.00" Then
                                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<SpeseAccessorie>" & NumeroConDecimali(obRec2.Item(0)) & "</SpeseAccessorie>" & vbCrLf
                            End If

                            If NumeroConDecimali(obRec2.Item(1)) <> "0.00" Then
                                StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Arrotondamento>" & NumeroConDecimali(obRec2.Item(1)) & "</Arrotondamento>" & vbCrLf
                            End If

                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<ImponibileImporto>" & NumeroConDecimali(obRec2.Item(2)) & "</ImponibileImporto>" & vbCrLf
                            StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Imposta>" & NumeroConDecimali(obRec2.Item(3)) & "</Imposta>" & vbCrLf

                            'ESIGIBILITA' E RIFERIMENTO NORMATIVO

                            strSQL = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=" & obRec3.Item(0)

                            Dim objCmd21 As System.Data.OleDb.OleDbCommand
                            Dim obRec21 As System.Data.OleDb.OleDbDataReader
                            objCmd21 = New System.Data.OleDb.OleDbCommand(strSQL, objConnectionFTPA)

                            obRec21 = objCmd21.ExecuteReader()
                            ' Only the first row returned for the rate is read. If lines with the
                            ' same rate differ in EsigibilitaIVA or RifNormativa, one of them
                            ' wins, and which one depends on the database's row order.
                            obRec21.Read()

                            If obRec21.Item(0) <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<EsigibilitaIVA>" & obRec21.Item(0) & "</EsigibilitaIVA>" & vbCrLf
                            If obRec21.Item(1) <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoNormativo>" & obRec21.Item(1) & "</RiferimentoNormativo>" & vbCrLf
                            obRec21.Close()
                            obRec2.Close()

                        Else


                            ' For the zero rate, one summary is written per distinct Natura rather
                            ' than one for the whole rate. The count is fetched first because the
                            ' reader loop below reads a fixed number of rows.
                            If NumeroRecordRiepilogoNonImponibile > 0 Then
                                Dim strSQL27 As Object
                                Dim objCmd27 As System.Data.OleDb.OleDbCommand
                                Dim obRec27 As System.Data.OleDb.OleDbDataReader
                                Dim NumeroRecordNonImponibile As Integer

                                strSQL27 = "SELECT count(*) FROM (Select distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0)"
                                objCmd27 = New System.Data.OleDb.OleDbCommand(strSQL27, objConnectionFTPA)
                                obRec27 = objCmd27.ExecuteReader()
                                obRec27.Read()
                                NumeroRecordNonImponibile = obRec27.Item(0)
                                obRec27.Close()

                                Dim strSQL3 As Object

                                strSQL3 = "SELECT distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0"
                                Dim objCmd3I As System.Data.OleDb.OleDbCommand
                                Dim obRec3I As System.Data.OleDb.OleDbDataReader
                                objCmd3I = New System.Data.OleDb.OleDbCommand(strSQL3, objConnectionFTPA)

                                obRec3I = objCmd3I.ExecuteReader()

                                For i5 = 0 To NumeroRecordNonImponibile - 1
                                    obRec3I.Read()
                                    ' The first Natura uses the wrapper opened at the start of the
                                    ' pass. Before each further Natura, the current wrapper is
                                    ' closed and a new one opened, and the final close comes after
                                    ' the branch. Two natures X and Y thus give two complete
                                    ' DatiRiepilogo blocks.
                                    If i5 > 0 Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</DatiRiepilogo>" & vbCrLf & VARIndent & VARIndent & VARIndent & "<DatiRiepilogo>" & vbCrLf
                                    Dim strSQL2 As Object

                                    ' Sums only the zero-rate rows of this Natura. The nature text
                                    ' is quoted with its apostrophes doubled, in the same way as
                                    ' the inserts.
                                    strSQL2 = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" & obRec3I.Item(0).ToString.Replace("'", "''") & "'"

                                    Dim objCmd2 As System.Data.OleDb.OleDbCommand
                                    Dim obRec2 As System.Data.OleDb.OleDbDataReader
                                    objCmd2 = New System.Data.OleDb.OleDbCommand(strSQL2, objConnectionFTPA)

                                    obRec2 = objCmd2.ExecuteReader()
                                    obRec2.Read()

                                    ' AliquotaIVA is the literal "0.00" and Natura is written as
                                    ' read. SpeseAccessorie and Arrotondamento follow the same
                                    ' omit-when-"0.00" rule as in the non-zero branch.
                                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<AliquotaIVA>0.00</AliquotaIVA>" & vbCrLf
                                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Natura>" & obRec3I.Item(0) & "</Natura>" & vbCrLf
                                    If NumeroConDecimali(obRec2.Item(0)) <> "0.00" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<SpeseAccessorie>" & NumeroConDecimali(obRec2.Item(0)) & "</SpeseAccessorie>" & vbCrLf
                                    If NumeroConDecimali(obRec2.Item(1)) <> "0.00" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Arrotondamento>" & NumeroConDecimali(obRec2.Item(1)) & "</Arrotondamento>" & vbCrLf

                                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<ImponibileImporto>" & NumeroConDecimali(obRec2.Item(2)) & "</ImponibileImporto>" & vbCrLf
                                    StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Imposta>" & NumeroConDecimali(((obRec2.Item(3) - ((ValoreAliquota / 100) * obRec3.Item(0)))) / 10000) & "</Imposta>" & vbCrLf

                                    'ESIGIBILITA' E RIFERIMENTO NORMATIVO
                                    strSQL = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" & obRec3I.Item(0).ToString.Replace("'", "''") & "'"

                                    Dim objCmd21 As System.Data.OleDb.OleDbCommand
                                    Dim obRec21 As System.Data.OleDb.OleDbDataReader
                                    objCmd21 = New System.Data.OleDb.OleDbCommand(strSQL, objConnectionFTPA)

                                    obRec21 = objCmd21.ExecuteReader()
                                    ' As for non-zero rates, exigibility and legal reference come
                                    ' from the first row returned for this rate and Natura.
                                    obRec21.Read()

                                    If obRec21.Item(0) <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<EsigibilitaIVA>" & obRec21.Item(0) & "</EsigibilitaIVA>" & vbCrLf
                                    If obRec21.Item(1) <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<RiferimentoNormativo>" & obRec21.Item(1) & "</RiferimentoNormativo>" & vbCrLf
                                    obRec21.Close()
                                    obRec2.Close()
                                Next
                                obRec3I.Close()
                            End If


                        End If
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</DatiRiepilogo>" & vbCrLf
                    Next
                    obRec3.Close()

                End If
                ' Closing here, once per invoice, is why the open check at the start of the
                ' summary section runs again for the next body.
                If objConnectionFTPA.State = ConnectionState.Open Then
                    objConnectionFTPA.Close()
                End If

            End If

            ' DatiBeniServizi is closed even when the summary section was skipped, so the details
            ' and summaries stay inside it.
            StringaTemp = StringaTemp & VARIndent & VARIndent & "</DatiBeniServizi>" & vbCrLf

            ' One DatiVeicoli per matching row of DataGridView19, placed after DatiBeniServizi and
            ' before payment data.
            If DataGridView19.RowCount > 0 Then
                For i5 = 0 To DataGridView19.RowCount - 1
                    If DataGridView19.Item(1, i5).Value = i Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & "<DatiVeicoli>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<Data>" & DataGridView19.Item(2, i5).Value & "</Data>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<TotalePercorso>" & DataGridView19.Item(3, i5).Value & "</TotalePercorso>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & "</DatiVeicoli>" & vbCrLf
                    End If
                Next

            End If

            ' For payment, only the first matching row is used (Exit For). It produces one
            ' DatiPagamento containing a single DettaglioPagamento; further payment rows of the
            ' same invoice are ignored.
            If DataGridView21.RowCount > 0 Then
                For i6 = 0 To DataGridView21.RowCount - 1
                    If DataGridView21.Item(1, i6).Value = i Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & "<DatiPagamento>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<CondizioniPagamento>" & DataGridView21.Item(2, i6).Value & "</CondizioniPagamento>" & vbCrLf

                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DettaglioPagamento>" & vbCrLf
                        If DataGridView21.Item(3, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & VARIndent & "<Beneficiario>" & DataGridView21.Item(3, i6).Value & "</Beneficiario>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<ModalitaPagamento>" & DataGridView21.Item(4, i6).Value & "</ModalitaPagamento>" & vbCrLf
                        If DataGridView21.Item(5, i6).Value <> "AAAA-MM-GG" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DataRiferimentoTerminiPagamento>" & DataGridView21.Item(5, i6).Value & "</DataRiferimentoTerminiPagamento>" & vbCrLf
                        ' GiorniTerminiPagamento is dropped when the cell reads "0".
                        ' DataScadenzaPagamento is dropped when the cell is empty or holds only
                        ' the mask, since removing the mask then leaves "".
                        If DataGridView21.Item(6, i6).Value <> "0" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<GiorniTerminiPagamento>" & DataGridView21.Item(6, i6).Value & "</GiorniTerminiPagamento>" & vbCrLf
                        If DataGridView21.Item(7, i6).Value.ToString.Replace("AAAA-MM-GG", "") <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DataScadenzaPagamento>" & DataGridView21.Item(7, i6).Value & "</DataScadenzaPagamento>" & vbCrLf

                        ' The amount's commas become dots; for example, "1250,50" becomes
                        ' "1250.50". The neighbouring amounts are written as stored.
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<ImportoPagamento>" & DataGridView21.Item(8, i6).Value.ToString.Replace(",", ".") & "</ImportoPagamento>" & vbCrLf
                        If DataGridView21.Item(9, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<CodUfficioPostale>" & DataGridView21.Item(9, i6).Value & "</CodUfficioPostale>" & vbCrLf
                        ' Quietanza fields are never written for the modes "MP01" and "MP16", even
                        ' when filled. For other modes, each field is added when it is not empty.
                        If DataGridView21.Item(4, i6).Value <> "MP01" And DataGridView21.Item(4, i6).Value <> "MP16" Then
                            If DataGridView21.Item(10, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<CognomeQuietanza>" & DataGridView21.Item(10, i6).Value & "</CognomeQuietanza>" & vbCrLf
                            If DataGridView21.Item(11, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<NomeQuietanza>" & DataGridView21.Item(11, i6).Value & "</NomeQuietanza>" & vbCrLf
                            If DataGridView21.Item(12, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<CFquietanza>" & DataGridView21.Item(12, i6).Value & "</CFquietanza>" & vbCrLf
                            If DataGridView21.Item(13, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<TitoloQuietanza>" & DataGridView21.Item(13, i6).Value & "</TitoloQuietanza>" & vbCrLf
                        End If

                        ' Bank details are independent optional elements, each written only when
                        ' its cell has text.
                        If DataGridView21.Item(14, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<IstitutoFinanziario>" & DataGridView21.Item(14, i6).Value & "</IstitutoFinanziario>" & vbCrLf
                        If DataGridView21.Item(15, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<IBAN>" & DataGridView21.Item(15, i6).Value & "</IBAN>" & vbCrLf
                        If DataGridView21.Item(16, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<ABI>" & DataGridView21.Item(16, i6).Value & "</ABI>" & vbCrLf
                        If DataGridView21.Item(17, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<CAB>" & DataGridView21.Item(17, i6).Value & "</CAB>" & vbCrLf
                        If DataGridView21.Item(18, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<BIC>" & DataGridView21.Item(18, i6).Value & "</BIC>" & vbCrLf

                        ' ScontoPagamentoAnticipato and PenalitaPagamentiRitardati are dropped
                        ' when they read "0.00", and their dates while they still hold the mask.
                        If DataGridView21.Item(19, i6).Value <> "0.00" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<ScontoPagamentoAnticipato>" & DataGridView21.Item(19, i6).Value & "</ScontoPagamentoAnticipato>" & vbCrLf
                        If DataGridView21.Item(20, i6).Value <> "AAAA-MM-GG" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DataLimitePagamentoAnticipato>" & DataGridView21.Item(20, i6).Value & "</DataLimitePagamentoAnticipato>" & vbCrLf
                        If DataGridView21.Item(21, i6).Value <> "0.00" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<PenalitaPagamentiRitardati>" & DataGridView21.Item(21, i6).Value & "</PenalitaPagamentiRitardati>" & vbCrLf
                        If DataGridView21.Item(22, i6).Value <> "AAAA-MM-GG" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DataDecorrenzaPenale>" & DataGridView21.Item(22, i6).Value & "</DataDecorrenzaPenale>" & vbCrLf
                        If DataGridView21.Item(23, i6).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<CodicePagamento>" & DataGridView21.Item(23, i6).Value & "</CodicePagamento>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "</DettaglioPagamento>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & "</DatiPagamento>" & vbCrLf
                        Exit For
                    End If

                Next
            End If

            'ALLEGATI
            If DataGridView22.RowCount > 0 Then
                ' One Allegati per matching row. The attachment content in column 2 is inserted as
                ' it stands, after the name, compression and optional format and description.
                For i7 = 0 To DataGridView22.RowCount - 1
                    If DataGridView22.Item(1, i7).Value = i Then
                        StringaTemp = StringaTemp & VARIndent & VARIndent & "<Allegati>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<NomeAttachment>" & DataGridView22.Item(3, i7).Value & "</NomeAttachment>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<AlgoritmoCompressione>" & DataGridView22.Item(4, i7).Value & "</AlgoritmoCompressione>" & vbCrLf
                        If DataGridView22.Item(5, i7).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<FormatoAttachment>" & DataGridView22.Item(5, i7).Value & "</FormatoAttachment>" & vbCrLf
                        If DataGridView22.Item(6, i7).Value <> "" Then StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<DescrizioneAttachment>" & DataGridView22.Item(6, i7).Value & "</DescrizioneAttachment>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & VARIndent & "<Attachment>" & DataGridView22.Item(2, i7).Value & "</Attachment>" & vbCrLf
                        StringaTemp = StringaTemp & VARIndent & VARIndent & "</Allegati>" & vbCrLf
                    End If

                Next

            End If
            ' Closes this invoice's body, so each pass of the outer loop appends one complete body
            ' before the next invoice starts.
            StringaTemp = StringaTemp & VARIndent & "</FatturaElettronicaBody>" & vbCrLf

        Next

        ' The root is closed after the last body. The finished string then goes to VARTextbox172,
        ' the only result this method leaves behind.
        StringaTemp = StringaTemp & "</p:FatturaElettronica>" & vbCrLf

        'Inserimento stringa in TextBox
        VARTextbox172 = StringaTemp


    End Sub

    ''' <summary>
    ''' Tells whether row Riga is the first in Griglia to carry its pair of values in column 1
    ''' (invoice id) and column 3 (document id). It scans rows 0 to Riga - 1 and returns False at
    ''' the first earlier match, so row 0 always gets True. For example, rows (1,"A"), (1,"B"),
    ''' (1,"A") give True, True, False. Each call is linear, so checking every row of an n-row grid
    ''' costs on the order of n² comparisons.
    ''' </summary>
    Private Function PrimaRigaDocumento(ByVal Griglia As System.Windows.Forms.DataGridView, ByVal Riga As Integer) As Boolean
        For r As Integer = 0 To Riga - 1
            ' Cell values are compared as Object with =, so VB's late-bound comparison decides
            ' equality between them. And evaluates both sides before the result is tested.
            If Griglia.Item(1, r).Value = Griglia.Item(1, Riga).Value And Griglia.Item(3, r).Value = Griglia.Item(3, Riga).Value Then Return False
        Next
        Return True
    End Function

End Class
