' Builds the text of a FatturaPA 1.1 electronic-invoice XML by joining tags around values read
' straight from the form's text boxes, combo-box variables and grids, and stores the result in
' VARTextbox172. The header is filled once from text boxes and check boxes. Each row of
' DataGridView1 then yields one FatturaElettronicaBody, and every detail grid contributes only the
' rows whose column 1 equals column 1 of that invoice row. For the VAT summary, the body's lines
' are written to the DatiRiepilogoLinee table over objConnectionFTPA and then grouped back with
' SQL. PrimaRigaDocumento keeps the reference-document blocks to one per distinct document.
Imports System.Data.OleDb

Partial Public Class FatturePA
    Inherits System.Windows.Forms.Form

    'XML
    Private Sub VisualizzazioneXML()
        ' CTRGenerale holds the whole document as one growing string, and every later statement
        ' appends to it. The order of the statements below is therefore exactly the order of
        ' elements in the output. Identato is one indentation level and is repeated once per
        ' nesting depth, so five copies mean a tag nested five levels below the root.
        Dim CTRGenerale, Identato As String

        Identato = "    "
        CTRGenerale = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbNewLine
        ' Only the root element carries the p prefix bound to the version 1.1 namespace. All child
        ' tags below are written without a prefix, so they are in no namespace.
        CTRGenerale = CTRGenerale & "<p:FatturaElettronica versione=""1.1"" xmlns:ds=""http://www.w3.org/2000/09/xmldsig#"" xmlns:p=""http://www.fatturapa.gov.it/sdi/fatturapa/v1.1"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">" & vbNewLine

        ' The header depends only on form controls and combo variables, so it is written once and
        ' is the same whatever rows the grids hold.
        CTRGenerale = CTRGenerale & Identato & "<FatturaElettronicaHeader>" & vbNewLine
        ' DatiTrasmissione is always written. Its IdTrasmittente, ProgressivoInvio,
        ' FormatoTrasmissione and CodiceDestinatario children appear even when their boxes are
        ' empty.
        CTRGenerale = CTRGenerale & Identato & Identato & "<DatiTrasmissione>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<IdTrasmittente>" & vbNewLine
        ' IdPaese in this block and in the other party blocks comes from VARCombobox variables,
        ' not from a control's Text. Those variables must already hold the selected country when
        ' this method runs, or an empty or stale value is written.
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<IdPaese>" & VARCombobox1 & "</IdPaese>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<IdCodice>" & TextBox3.Text & "</IdCodice>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</IdTrasmittente>" & vbNewLine
        ' Replace removes the mask text NNNN-AAAA, so an untouched box yields an empty
        ' ProgressivoInvio instead of the mask. Any other text is copied unchanged, so "00001"
        ' stays "00001".
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<ProgressivoInvio>" & TextBox4.Text.Replace("NNNN-AAAA", "") & "</ProgressivoInvio>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<FormatoTrasmissione>" & TextBox5.Text & "</FormatoTrasmissione>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<CodiceDestinatario>" & TextBox6.Text & "</CodiceDestinatario>" & vbNewLine
        ' ContattiTrasmittente is opened only when at least one of TextBox7 and TextBox8 has text,
        ' and each child is written only when its own box is filled, so the wrapper is never
        ' written empty.
        If TextBox7.Text <> "" Or TextBox8.Text <> "" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<ContattiTrasmittente>" & vbNewLine
            If TextBox7.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Telefono>" & TextBox7.Text & "</Telefono>" & vbNewLine
            End If
            If TextBox8.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Email>" & TextBox8.Text & "</Email>" & vbNewLine
            End If
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</ContattiTrasmittente>" & vbNewLine
        End If
        CTRGenerale = CTRGenerale & Identato & Identato & "</DatiTrasmissione>" & vbNewLine

        ' The seller block always appears. It draws on TextBox11 to TextBox40 and on VARCombobox2
        ' to VARCombobox5.
        CTRGenerale = CTRGenerale & Identato & Identato & "<CedentePrestatore>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<DatiAnagrafici>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<IdFiscaleIVA>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdPaese>" & VARCombobox2 & "</IdPaese>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdCodice>" & TextBox11.Text & "</IdCodice>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</IdFiscaleIVA>" & vbNewLine
        ' Optional elements throughout this method are gated on Text being exactly empty. A box
        ' that holds only spaces still produces the element, with the spaces inside it.
        If TextBox12.Text <> "" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CodiceFiscale>" & TextBox12.Text & "</CodiceFiscale>" & vbNewLine
        End If
        ' Anagrafica always gets either Denominazione or the Nome/Cognome pair, never both,
        ' depending on RadioButton1.
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Anagrafica>" & vbNewLine
        ' Only Denominazione goes through SecurityElement.Escape, which turns &, <, >, quotes and
        ' apostrophes into entities, so "A & B" becomes "A &amp; B". Nome and Cognome are
        ' concatenated as typed.
        If RadioButton1.Checked = True Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox13.Text) & "</Denominazione>" & vbNewLine
        Else
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Nome>" & TextBox14.Text & "</Nome>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Cognome>" & TextBox15.Text & "</Cognome>" & vbNewLine
            ' Titolo and CodEORI are written only in the person branch. In the company branch
            ' TextBox16 and TextBox17 are ignored even if filled.
            If TextBox16.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Titolo>" & TextBox16.Text & "</Titolo>" & vbNewLine
            End If
            If TextBox17.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodEORI>" & TextBox17.Text & "</CodEORI>" & vbNewLine
            End If
        End If
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</Anagrafica>" & vbNewLine
        ' The three Albo fields below are independent: each is written on its own when its box is
        ' filled, with no check that the others are present.
        If TextBox18.Text <> "" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<AlboProfessionale>" & TextBox18.Text & "</AlboProfessionale>" & vbNewLine
        End If
        If TextBox19.Text <> "" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<ProvinciaAlbo>" & TextBox19.Text & "</ProvinciaAlbo>" & vbNewLine
        End If
        If TextBox20.Text <> "" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<NumeroIscrizioneAlbo>" & TextBox20.Text & "</NumeroIscrizioneAlbo>" & vbNewLine
        End If
        ' The date is written only when the box is neither empty nor still showing the AAAA-MM-GG
        ' placeholder text. The same placeholder test is used for the optional dates later in the
        ' body.
        If TextBox21.Text <> "" And TextBox21.Text <> "AAAA-MM-GG" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DataIscrizioneAlbo>" & TextBox21.Text & "</DataIscrizioneAlbo>" & vbNewLine
        End If
        ' RegimeFiscale is always written, even when empty. The message box that follows only
        ' warns the user and does not stop the build, so processing continues to the end of the
        ' method in both cases.
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<RegimeFiscale>" & TextBox22.Text & "</RegimeFiscale>" & vbNewLine
        If TextBox22.Text = "" Then
            MsgBox("Attenzione! Regime Fiscale non indicato!", MsgBoxStyle.Critical)
        End If
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</DatiAnagrafici>" & vbNewLine

        ' Sede always appears, with Indirizzo, CAP, Comune and Nazione written even when empty.
        ' NumeroCivico and Provincia are the conditional children.
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<Sede>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Indirizzo>" & TextBox23.Text & "</Indirizzo>" & vbNewLine
        If TextBox24.Text <> "" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<NumeroCivico>" & TextBox24.Text & "</NumeroCivico>" & vbNewLine
        End If
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CAP>" & TextBox25.Text & "</CAP>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Comune>" & TextBox26.Text & "</Comune>" & vbNewLine
        ' Provincia is written only when VARCombobox3 is exactly "IT". The Replace calls strip
        ' parentheses, so a box showing "(AB)" yields "AB".
        If VARCombobox3 = "IT" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Provincia>" & TextBox27.Text.Replace("(", "").Replace(")", "") & "</Provincia>" & vbNewLine
        End If
        ' Nazione repeats the same VARCombobox3 value that chose whether Provincia was written.
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Nazione>" & VARCombobox3 & "</Nazione>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</Sede>" & vbNewLine

        ' CheckBox4 turns on the StabileOrganizzazione block. Unlike Sede, its Provincia is
        ' written whatever the country, and its Nazione comes from TextBox33 instead of a combo
        ' variable.
        If CheckBox4.Checked = True Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<StabileOrganizzazione>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Indirizzo>" & TextBox28.Text & "</Indirizzo>" & vbNewLine
            If TextBox29.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<NumeroCivico>" & TextBox29.Text & "</NumeroCivico>" & vbNewLine
            End If
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CAP>" & TextBox30.Text & "</CAP>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Comune>" & TextBox31.Text & "</Comune>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Provincia>" & TextBox32.Text.Replace("(", "").Replace(")", "") & "</Provincia>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Nazione>" & TextBox33.Text & "</Nazione>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</StabileOrganizzazione>" & vbNewLine
        End If

        ' CheckBox5 turns on IscrizioneREA. CapitaleSociale is added when any of CheckBox6,
        ' CheckBox7 or CheckBox8 is checked, SocioUnico only with CheckBox8, and StatoLiquidazione
        ' is always written inside the block.
        If CheckBox5.Checked = True Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<IscrizioneREA>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Ufficio>" & TextBox34.Text & "</Ufficio>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<NumeroREA>" & TextBox35.Text & "</NumeroREA>" & vbNewLine
            If CheckBox6.Checked = True Or CheckBox7.Checked = True Or CheckBox8.Checked = True Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CapitaleSociale>" & TextBox36.Text & "</CapitaleSociale>" & vbNewLine
            End If
            If CheckBox8.Checked = True Then
                ' SocioUnico and StatoLiquidazione take their values from VARCombobox4 and
                ' VARCombobox5, which must hold the current selection when this method runs.
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<SocioUnico>" & VARCombobox4 & "</SocioUnico>" & vbNewLine
            End If
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<StatoLiquidazione>" & VARCombobox5 & "</StatoLiquidazione>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</IscrizioneREA>" & vbNewLine
        End If

        ' Contatti follows the same rule as ContattiTrasmittente. It is opened only when at least
        ' one of the three boxes has text, and each child depends on its own box.
        If TextBox37.Text <> "" Or TextBox38.Text <> "" Or TextBox39.Text <> "" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<Contatti>" & vbNewLine
            If TextBox37.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Telefono>" & TextBox37.Text & "</Telefono>" & vbNewLine
            End If
            If TextBox38.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Fax>" & TextBox38.Text & "</Fax>" & vbNewLine
            End If
            If TextBox39.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Email>" & TextBox39.Text & "</Email>" & vbNewLine
            End If
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</Contatti>" & vbNewLine
        End If

        If TextBox40.Text <> "" Then
            ' RiferimentoAmministrazione is the last child of the seller and is written only when
            ' TextBox40 has text.
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<RiferimentoAmministrazione>" & TextBox40.Text & "</RiferimentoAmministrazione>" & vbNewLine
        End If
        CTRGenerale = CTRGenerale & Identato & Identato & "</CedentePrestatore>" & vbNewLine

        ' CheckBox1 adds RappresentanteFiscale. Its DatiAnagrafici mirror the seller's, using
        ' RadioButton3, VARCombobox6 and TextBox43 to TextBox49, but the block has no Sede, Albo
        ' or RegimeFiscale.
        If CheckBox1.Checked = True Then
            CTRGenerale = CTRGenerale & Identato & Identato & "<RappresentanteFiscale>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<DatiAnagrafici>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<IdFiscaleIVA>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdPaese>" & VARCombobox6 & "</IdPaese>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdCodice>" & TextBox43.Text & "</IdCodice>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</IdFiscaleIVA>" & vbNewLine
            If TextBox44.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CodiceFiscale>" & TextBox44.Text & "</CodiceFiscale>" & vbNewLine
            End If
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Anagrafica>" & vbNewLine
            ' This uses the same split as the seller. Denominazione is escaped, and the person
            ' fields Titolo and CodEORI are written only in the Else branch.
            If RadioButton3.Checked = True Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox45.Text) & "</Denominazione>" & vbNewLine
            Else
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Nome>" & TextBox46.Text & "</Nome>" & vbNewLine
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Cognome>" & TextBox47.Text & "</Cognome>" & vbNewLine
                If TextBox48.Text <> "" Then
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Titolo>" & TextBox48.Text & "</Titolo>" & vbNewLine
                End If
                If TextBox49.Text <> "" Then
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodEORI>" & TextBox49.Text & "</CodEORI>" & vbNewLine
                End If
            End If
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</Anagrafica>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</DatiAnagrafici>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & "</RappresentanteFiscale>" & vbNewLine
        End If

        ' The buyer block is always written, whatever the check boxes say.
        CTRGenerale = CTRGenerale & Identato & Identato & "<CessionarioCommittente>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<DatiAnagrafici>" & vbNewLine
        ' The buyer's identifier is a choice. When TextBox55 is empty the IdFiscaleIVA pair from
        ' VARCombobox7 and TextBox56 is written. When TextBox55 has text, only CodiceFiscale is
        ' written and the IVA fields are ignored, so the two are never written together.
        If TextBox55.Text = "" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<IdFiscaleIVA>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdPaese>" & VARCombobox7 & "</IdPaese>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdCodice>" & TextBox56.Text & "</IdCodice>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</IdFiscaleIVA>" & vbNewLine
        Else
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CodiceFiscale>" & TextBox55.Text & "</CodiceFiscale>" & vbNewLine
        End If
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Anagrafica>" & vbNewLine
        ' RadioButton5 picks company or person as for the seller. Here the person fields run in
        ' descending box numbers: TextBox53 is Nome, TextBox52 is Cognome, TextBox51 is Titolo and
        ' TextBox50 is CodEORI.
        If RadioButton5.Checked = True Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox54.Text) & "</Denominazione>" & vbNewLine
        Else
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Nome>" & TextBox53.Text & "</Nome>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Cognome>" & TextBox52.Text & "</Cognome>" & vbNewLine
            If TextBox51.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Titolo>" & TextBox51.Text & "</Titolo>" & vbNewLine
            End If
            If TextBox50.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodEORI>" & TextBox50.Text & "</CodEORI>" & vbNewLine
            End If
        End If
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</Anagrafica>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</DatiAnagrafici>" & vbNewLine

        ' The buyer's Sede uses TextBox59 to TextBox63 in descending order, with the same optional
        ' NumeroCivico.
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<Sede>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Indirizzo>" & TextBox63.Text & "</Indirizzo>" & vbNewLine
        If TextBox62.Text <> "" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<NumeroCivico>" & TextBox62.Text & "</NumeroCivico>" & vbNewLine
        End If
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CAP>" & TextBox61.Text & "</CAP>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Comune>" & TextBox60.Text & "</Comune>" & vbNewLine
        ' The buyer follows the same rule as the seller's Sede: Provincia appears only when
        ' VARCombobox8 is exactly "IT", and parentheses are stripped from it.
        If VARCombobox8 = "IT" Then
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Provincia>" & TextBox59.Text.Replace("(", "").Replace(")", "") & "</Provincia>" & vbNewLine
        End If
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Nazione>" & VARCombobox8 & "</Nazione>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</Sede>" & vbNewLine
        CTRGenerale = CTRGenerale & Identato & Identato & "</CessionarioCommittente>" & vbNewLine

        ' CheckBox3 adds TerzoIntermediarioOSoggettoEmittente. Its IdFiscaleIVA is always written
        ' inside it, whereas the buyer's block offers an alternative.
        If CheckBox3.Checked = True Then
            CTRGenerale = CTRGenerale & Identato & Identato & "<TerzoIntermediarioOSoggettoEmittente>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<DatiAnagrafici>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<IdFiscaleIVA>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdPaese>" & VARCombobox9 & "</IdPaese>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdCodice>" & TextBox70.Text & "</IdCodice>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</IdFiscaleIVA>" & vbNewLine
            If TextBox69.Text <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CodiceFiscale>" & TextBox69.Text & "</CodiceFiscale>" & vbNewLine
            End If
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Anagrafica>" & vbNewLine
            ' RadioButton7 with TextBox64 to TextBox68 gives the same company/person split as the
            ' other parties.
            If RadioButton7.Checked = True Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Denominazione>" & System.Security.SecurityElement.Escape(TextBox68.Text) & "</Denominazione>" & vbNewLine
            Else
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Nome>" & TextBox67.Text & "</Nome>" & vbNewLine
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Cognome>" & TextBox66.Text & "</Cognome>" & vbNewLine
                If TextBox65.Text <> "" Then
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Titolo>" & TextBox65.Text & "</Titolo>" & vbNewLine
                End If
                If TextBox64.Text <> "" Then
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodEORI>" & TextBox64.Text & "</CodEORI>" & vbNewLine
                End If
            End If
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</Anagrafica>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</DatiAnagrafici>" & vbNewLine

            ' SoggettoEmittente from VARCombobox10 comes after DatiAnagrafici, inside this block,
            ' and is written even when empty.
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<SoggettoEmittente>" & VARCombobox10 & "</SoggettoEmittente>" & vbNewLine

            CTRGenerale = CTRGenerale & Identato & Identato & "</TerzoIntermediarioOSoggettoEmittente>" & vbNewLine
        End If
        ' The header is closed here. Everything from here to the closing of the root is repeated
        ' once per row of DataGridView1.
        CTRGenerale = CTRGenerale & Identato & "</FatturaElettronicaHeader>" & vbNewLine

        ' ContINICIALE walks DataGridView1, and j is only a copy of it used as the row index
        ' inside the body. tempLinea is the key that ties the detail grids to the current invoice.
        Dim ContINICIALE, j As Integer
        Dim tempLinea As Integer = 0

        For ContINICIALE = 0 To DataGridView1.RowCount - 1
            tempLinea = 0
            ' The invoice key is column 1 of the row, converted to Integer. A value that cannot be
            ' converted throws and ends the whole build. Detail grids compare their column 1
            ' against this Integer with late-bound =, so a detail cell holding "7" matches key 7.
            tempLinea = CType(DataGridView1.Item(1, ContINICIALE).Value, Integer)
            j = ContINICIALE

            '------------------------------------------------
            'CORPO
            '------------------------------------------------
            CTRGenerale = CTRGenerale & Identato & "<FatturaElettronicaBody>" & vbNewLine
            ' DatiGenerali comes first in the body. DataGridView1 columns 2 to 15 supply the
            ' document fields: 2 TipoDocumento, 3 Divisa, 4 date, 5 number, 6 suffix, 7 to 10
            ' withholding, 11 stamp, 12 total, 13 rounding, 14 Causale and 15 Art73.
            CTRGenerale = CTRGenerale & Identato & Identato & "<DatiGenerali>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<DatiGeneraliDocumento>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<TipoDocumento>" & DataGridView1.Item(2, j).Value & "</TipoDocumento>" & vbNewLine
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Divisa>" & DataGridView1.Item(3, j).Value & "</Divisa>" & vbNewLine
            ' The placeholder is erased here, so an unset date yields an empty Data element. The
            ' Numero below still takes its year from the raw cell.
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Data>" & DataGridView1.Item(4, j).Value.ToString.Replace("AAAA-MM-GG", "") & "</Data>" & vbNewLine
            ' Numero is built as number/year or number/year/suffix, where year is the first four
            ' characters of the date cell. For example, number 12 with suffix B gives "12/" plus
            ' those four characters plus "/B". The suffix counts as blank when it is "" or a
            ' single space, and a date cell shorter than four characters makes Substring throw.
            If DataGridView1.Item(6, j).Value = "" Or DataGridView1.Item(6, j).Value = " " Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Numero>" & DataGridView1.Item(5, j).Value & "/" & DataGridView1.Item(4, j).Value.ToString.Substring(0, 4) & "</Numero>" & vbNewLine
            Else
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Numero>" & DataGridView1.Item(5, j).Value & "/" & DataGridView1.Item(4, j).Value.ToString.Substring(0, 4) & "/" & DataGridView1.Item(6, j).Value & "</Numero>" & vbNewLine
            End If
            ' DatiRitenuta is written only when the type cell (column 7) is non-empty. The amount,
            ' rate and payment reason in columns 8 to 10 are then copied without any check.
            If DataGridView1.Item(7, j).Value <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DatiRitenuta>" & vbNewLine
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<TipoRitenuta>" & DataGridView1.Item(7, j).Value & "</TipoRitenuta>" & vbNewLine
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<ImportoRitenuta>" & DataGridView1.Item(8, j).Value & "</ImportoRitenuta>" & vbNewLine
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<AliquotaRitenuta>" & DataGridView1.Item(9, j).Value & "</AliquotaRitenuta>" & vbNewLine
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CausalePagamento>" & DataGridView1.Item(10, j).Value & "</CausalePagamento>" & vbNewLine
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</DatiRitenuta>" & vbNewLine
            End If

            ' Bollo depends on the amount cell itself: any non-empty text, including "0.00",
            ' produces the element.
            If DataGridView1.Item(11, j).Value <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Bollo>" & vbNewLine
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<ImportoBollo>" & DataGridView1.Item(11, j).Value & "</ImportoBollo>" & vbNewLine
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</Bollo>" & vbNewLine
            End If

            ' Every DataGridView5 row with this invoice's key yields one DatiCassaPrevidenziale,
            ' in grid order. Column 4 is written as AlCassa and column 3 as
            ' ImportoContributoCassa.
            For i As Integer = 0 To DataGridView5.RowCount - 1
                If DataGridView5.Item(1, i).Value = tempLinea Then
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DatiCassaPrevidenziale>" & vbNewLine
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<TipoCassa>" & DataGridView5.Item(2, i).Value & "</TipoCassa>" & vbNewLine
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<AlCassa>" & DataGridView5.Item(4, i).Value & "</AlCassa>" & vbNewLine
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<ImportoContributoCassa>" & DataGridView5.Item(3, i).Value & "</ImportoContributoCassa>" & vbNewLine
                    ' Zero tests throughout compare the cell with the literal text "0.00". A cell
                    ' holding "0" or "0,00" is not treated as zero and is written.
                    If DataGridView5.Item(5, i).Value <> "0.00" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<ImponibileCassa>" & DataGridView5.Item(5, i).Value & "</ImponibileCassa>" & vbNewLine
                    End If
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<AliquotaIVA>" & DataGridView5.Item(6, i).Value & "</AliquotaIVA>" & vbNewLine
                    ' Ritenuta is written for any text other than "NO" or empty.
                    If DataGridView5.Item(7, i).Value <> "NO" And DataGridView5.Item(7, i).Value <> "" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Ritenuta>" & DataGridView5.Item(7, i).Value & "</Ritenuta>" & vbNewLine
                    End If
                    ' Natura is added only when the rate text is exactly "0.00", using the same
                    ' literal matching as the amounts.
                    If DataGridView5.Item(6, i).Value = "0.00" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Natura>" & DataGridView5.Item(8, i).Value & "</Natura>" & vbNewLine
                    End If
                    If DataGridView5.Item(9, i).Value <> "" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoAmministrazione>" & DataGridView5.Item(9, i).Value & "</RiferimentoAmministrazione>" & vbNewLine
                    End If
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</DatiCassaPrevidenziale>" & vbNewLine
                End If
            Next
            ' Document-level ScontoMaggiorazione rows come from DataGridView6. Percentuale and
            ' Importo are each dropped at "0.00", so a row with both at zero writes only Tipo.
            For i As Integer = 0 To DataGridView6.RowCount - 1
                If DataGridView6.Item(1, i).Value = tempLinea Then
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<ScontoMaggiorazione>" & vbNewLine
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Tipo>" & DataGridView6.Item(2, i).Value & "</Tipo>" & vbNewLine
                    If DataGridView6.Item(3, i).Value <> "0.00" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Percentuale>" & DataGridView6.Item(3, i).Value & "</Percentuale>" & vbNewLine
                    End If
                    If DataGridView6.Item(4, i).Value <> "0.00" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Importo>" & DataGridView6.Item(4, i).Value & "</Importo>" & vbNewLine
                    End If
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</ScontoMaggiorazione>" & vbNewLine
                End If
            Next

            ' ImportoTotaleDocumento and Arrotondamento are left out when the cell is exactly
            ' "0.00". Causale and Art73 are left out when empty.
            If DataGridView1.Item(12, j).Value <> "0.00" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<ImportoTotaleDocumento>" & DataGridView1.Item(12, j).Value & "</ImportoTotaleDocumento>" & vbNewLine
            End If
            If DataGridView1.Item(13, j).Value <> "0.00" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Arrotondamento>" & DataGridView1.Item(13, j).Value & "</Arrotondamento>" & vbNewLine
            End If
            If DataGridView1.Item(14, j).Value <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Causale>" & DataGridView1.Item(14, j).Value & "</Causale>" & vbNewLine
            End If
            If DataGridView1.Item(15, j).Value <> "" Then
                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Art73>" & DataGridView1.Item(15, j).Value & "</Art73>" & vbNewLine
            End If

            ' DatiGeneraliDocumento is closed here. The reference blocks that follow are siblings
            ' of it inside DatiGenerali.
            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</DatiGeneraliDocumento>" & vbNewLine

            ' DataGridView7 to DataGridView11 share one column layout: 1 invoice key, 2 referenced
            ' line number, 3 IdDocumento, 4 Data, 5 NumItem, 6 CodiceCUP and 7 CodiceCIG. Each of
            ' the five blocks below repeats the same grouping.
            If DataGridView7.RowCount > 0 Then
                'ordine di acquisto
                Dim tempIdDocumento, tempdata, tempcUP, tempcodCom, tempIdCodice As String
                ' The temporary values are cleared only once per grid. Each is overwritten
                ' whenever a first row is found, so no value carries over from one document to the
                ' next.
                tempIdDocumento = ""
                tempdata = ""
                tempcodCom = ""
                tempcUP = ""
                tempIdCodice = ""

                For i As Integer = 0 To DataGridView7.RowCount - 1
                    ' A DatiOrdineAcquisto block is opened for the first row of each document of
                    ' this invoice.
                    If DataGridView7.Item(1, i).Value = tempLinea And PrimaRigaDocumento(DataGridView7, i) Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DatiOrdineAcquisto>" & vbNewLine

                        ' The document-level values (Data, NumItem, CUP and CIG) come from the
                        ' first row of the document only. Later rows of the same document
                        ' contribute only their line numbers.
                        tempIdDocumento = DataGridView7.Item(3, i).Value
                        tempdata = DataGridView7.Item(4, i).Value
                        tempcodCom = DataGridView7.Item(5, i).Value
                        tempcUP = DataGridView7.Item(6, i).Value
                        tempIdCodice = DataGridView7.Item(7, i).Value

                        ' The RiferimentoNumeroLinea list is gathered in grid order from every row
                        ' of this invoice with the same IdDocumento, so one document can point at
                        ' several invoice lines.
                        For k As Integer = 0 To DataGridView7.RowCount - 1
                            If DataGridView7.Item(1, k).Value = tempLinea And DataGridView7.Item(3, k).Value = tempIdDocumento Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoNumeroLinea>" & DataGridView7.Item(2, k).Value & "</RiferimentoNumeroLinea>" & vbNewLine
                            End If
                        Next

                        ' IdDocumento and Data are always written, even when empty. The three
                        ' codes below are written only when non-empty.
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdDocumento>" & tempIdDocumento & "</IdDocumento>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Data>" & tempdata & "</Data>" & vbNewLine
                        If tempcodCom <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<NumItem>" & tempcodCom & "</NumItem>" & vbNewLine
                        End If
                        If tempcUP <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceCUP>" & tempcUP & "</CodiceCUP>" & vbNewLine
                        End If
                        If tempIdCodice <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceCIG>" & tempIdCodice & "</CodiceCIG>" & vbNewLine
                        End If

                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</DatiOrdineAcquisto>" & vbNewLine
                    End If
                Next
            End If

            ' DatiContratto from DataGridView8 is built exactly as DatiOrdineAcquisto is: one
            ' block per distinct IdDocumento for this invoice, listing every referenced line.
            If DataGridView8.RowCount > 0 Then
                'contratto
                Dim tempIdDocumento, tempdata, tempcodCom, tempcUP, tempIdCodice As String
                tempIdDocumento = ""
                tempdata = ""
                tempcodCom = ""
                tempcUP = ""
                tempIdCodice = ""

                For i As Integer = 0 To DataGridView8.RowCount - 1
                    If DataGridView8.Item(1, i).Value = tempLinea And PrimaRigaDocumento(DataGridView8, i) Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DatiContratto>" & vbNewLine

                        ' As above, the values of the document's first row are used for the whole
                        ' block.
                        tempIdDocumento = DataGridView8.Item(3, i).Value
                        tempdata = DataGridView8.Item(4, i).Value
                        tempcodCom = DataGridView8.Item(5, i).Value
                        tempcUP = DataGridView8.Item(6, i).Value
                        tempIdCodice = DataGridView8.Item(7, i).Value

                        For k As Integer = 0 To DataGridView8.RowCount - 1
                            If DataGridView8.Item(1, k).Value = tempLinea And DataGridView8.Item(3, k).Value = tempIdDocumento Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoNumeroLinea>" & DataGridView8.Item(2, k).Value & "</RiferimentoNumeroLinea>" & vbNewLine
                            End If
                        Next

                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdDocumento>" & tempIdDocumento & "</IdDocumento>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Data>" & tempdata & "</Data>" & vbNewLine
                        If tempcodCom <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<NumItem>" & tempcodCom & "</NumItem>" & vbNewLine
                        End If
                        If tempcUP <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceCUP>" & tempcUP & "</CodiceCUP>" & vbNewLine
                        End If
                        If tempIdCodice <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceCIG>" & tempIdCodice & "</CodiceCIG>" & vbNewLine
                        End If

                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</DatiContratto>" & vbNewLine
                    End If
                Next
            End If

            ' DatiConvenzione from DataGridView9 uses the same one-block-per-document grouping and
            ' the same column layout.
            If DataGridView9.RowCount > 0 Then
                'convenzione
                Dim tempIdDocumento, tempdata, tempcodCom, tempcUP, tempIdCodice As String
                tempIdDocumento = ""
                tempdata = ""
                tempcodCom = ""
                tempcUP = ""
                tempIdCodice = ""

                For i As Integer = 0 To DataGridView9.RowCount - 1
                    If DataGridView9.Item(1, i).Value = tempLinea And PrimaRigaDocumento(DataGridView9, i) Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DatiConvenzione>" & vbNewLine

                        tempIdDocumento = DataGridView9.Item(3, i).Value
                        tempdata = DataGridView9.Item(4, i).Value
                        tempcodCom = DataGridView9.Item(5, i).Value
                        tempcUP = DataGridView9.Item(6, i).Value
                        tempIdCodice = DataGridView9.Item(7, i).Value

                        ' This collects the RiferimentoNumeroLinea values of every DataGridView9
                        ' row sharing this invoice key and IdDocumento, in grid order.
                        For k As Integer = 0 To DataGridView9.RowCount - 1
                            If DataGridView9.Item(1, k).Value = tempLinea And DataGridView9.Item(3, k).Value = tempIdDocumento Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoNumeroLinea>" & DataGridView9.Item(2, k).Value & "</RiferimentoNumeroLinea>" & vbNewLine
                            End If
                        Next

                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdDocumento>" & tempIdDocumento & "</IdDocumento>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Data>" & tempdata & "</Data>" & vbNewLine
                        If tempcodCom <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<NumItem>" & tempcodCom & "</NumItem>" & vbNewLine
                        End If
                        If tempcUP <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceCUP>" & tempcUP & "</CodiceCUP>" & vbNewLine
                        End If
                        If tempIdCodice <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceCIG>" & tempIdCodice & "</CodiceCIG>" & vbNewLine
                        End If

                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</DatiConvenzione>" & vbNewLine
                    End If
                Next
            End If

            ' DatiRicezione from DataGridView10 uses the same grouping and columns.
            If DataGridView10.RowCount > 0 Then
                'ricezione
                Dim tempIdDocumento, tempdata, tempcodCom, tempcUP, tempIdCodice As String
                tempIdDocumento = ""
                tempdata = ""
                tempcodCom = ""
                tempcUP = ""
                tempIdCodice = ""

                For i As Integer = 0 To DataGridView10.RowCount - 1
                    If DataGridView10.Item(1, i).Value = tempLinea And PrimaRigaDocumento(DataGridView10, i) Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DatiRicezione>" & vbNewLine

                        tempIdDocumento = DataGridView10.Item(3, i).Value
                        tempdata = DataGridView10.Item(4, i).Value
                        tempcodCom = DataGridView10.Item(5, i).Value
                        tempcUP = DataGridView10.Item(6, i).Value
                        tempIdCodice = DataGridView10.Item(7, i).Value

                        ' This collects the line references for this received document, in grid
                        ' order.
                        For k As Integer = 0 To DataGridView10.RowCount - 1
                            If DataGridView10.Item(1, k).Value = tempLinea And DataGridView10.Item(3, k).Value = tempIdDocumento Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoNumeroLinea>" & DataGridView10.Item(2, k).Value & "</RiferimentoNumeroLinea>" & vbNewLine
                            End If
                        Next

                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdDocumento>" & tempIdDocumento & "</IdDocumento>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Data>" & tempdata & "</Data>" & vbNewLine
                        If tempcodCom <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<NumItem>" & tempcodCom & "</NumItem>" & vbNewLine
                        End If
                        If tempcUP <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceCUP>" & tempcUP & "</CodiceCUP>" & vbNewLine
                        End If
                        If tempIdCodice <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceCIG>" & tempIdCodice & "</CodiceCIG>" & vbNewLine
                        End If

                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</DatiRicezione>" & vbNewLine
                    End If
                Next
            End If

            ' DatiFattureCollegate from DataGridView11 uses the same grouping and columns.
            If DataGridView11.RowCount > 0 Then
                'fattura collegata
                Dim tempIdDocumento, tempdata, tempcodCom, tempcUP, tempIdCodice As String
                tempIdDocumento = ""
                tempdata = ""
                tempcodCom = ""
                tempcUP = ""
                tempIdCodice = ""

                For i As Integer = 0 To DataGridView11.RowCount - 1
                    If DataGridView11.Item(1, i).Value = tempLinea And PrimaRigaDocumento(DataGridView11, i) Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DatiFattureCollegate>" & vbNewLine

                        tempIdDocumento = DataGridView11.Item(3, i).Value
                        tempdata = DataGridView11.Item(4, i).Value
                        tempcodCom = DataGridView11.Item(5, i).Value
                        tempcUP = DataGridView11.Item(6, i).Value
                        tempIdCodice = DataGridView11.Item(7, i).Value

                        ' This collects the line references for this linked invoice, in grid
                        ' order.
                        For k As Integer = 0 To DataGridView11.RowCount - 1
                            If DataGridView11.Item(1, k).Value = tempLinea And DataGridView11.Item(3, k).Value = tempIdDocumento Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoNumeroLinea>" & DataGridView11.Item(2, k).Value & "</RiferimentoNumeroLinea>" & vbNewLine
                            End If
                        Next

                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IdDocumento>" & tempIdDocumento & "</IdDocumento>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Data>" & tempdata & "</Data>" & vbNewLine
                        If tempcodCom <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<NumItem>" & tempcodCom & "</NumItem>" & vbNewLine
                        End If
                        If tempcUP <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceCUP>" & tempcUP & "</CodiceCUP>" & vbNewLine
                        End If
                        If tempIdCodice <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceCIG>" & tempIdCodice & "</CodiceCIG>" & vbNewLine
                        End If

                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</DatiFattureCollegate>" & vbNewLine
                    End If
                Next
            End If

            ' DatiSAL writes one element per matching row, with no grouping, and only column 2 is
            ' used.
            If DataGridView12.RowCount > 0 Then
                For i As Integer = 0 To DataGridView12.RowCount - 1
                    If DataGridView12.Item(1, i).Value = tempLinea Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DatiSAL>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoFase>" & DataGridView12.Item(2, i).Value & "</RiferimentoFase>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</DatiSAL>" & vbNewLine
                    End If
                Next
            End If

            ' DatiDDT gives one block per matching row. Each row carries a single
            ' RiferimentoNumeroLinea and rows are not grouped by NumeroDDT, so one DDT that covers
            ' two lines is written as two blocks.
            If DataGridView13.RowCount > 0 Then
                For i As Integer = 0 To DataGridView13.RowCount - 1
                    If DataGridView13.Item(1, i).Value = tempLinea Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DatiDDT>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<NumeroDDT>" & DataGridView13.Item(3, i).Value & "</NumeroDDT>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<DataDDT>" & DataGridView13.Item(4, i).Value & "</DataDDT>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoNumeroLinea>" & DataGridView13.Item(5, i).Value & "</RiferimentoNumeroLinea>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</DatiDDT>" & vbNewLine
                    End If
                Next
            End If

            ' DatiTrasporto is written once per matching DataGridView14 row, using columns 3 to
            ' 28. The carrier's IdFiscaleIVA (columns 3 and 4) is always written.
            If DataGridView14.RowCount > 0 Then
                For i As Integer = 0 To DataGridView14.RowCount - 1
                    If DataGridView14.Item(1, i).Value = tempLinea Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DatiTrasporto>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<DatiAnagraficiVettore>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<IdFiscaleIVA>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & Identato & "<IdPaese>" & DataGridView14.Item(3, i).Value & "</IdPaese>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & Identato & "<IdCodice>" & DataGridView14.Item(4, i).Value & "</IdCodice>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "</IdFiscaleIVA>" & vbNewLine
                        If DataGridView14.Item(5, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<CodiceFiscale>" & DataGridView14.Item(5, i).Value & "</CodiceFiscale>" & vbNewLine
                        End If
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<Anagrafica>" & vbNewLine
                        ' The carrier counts as a company when column 6 has text, and
                        ' Denominazione is then escaped. Otherwise the person pair from columns 7
                        ' and 8 is written.
                        If DataGridView14.Item(6, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<Denominazione>" & System.Security.SecurityElement.Escape(DataGridView14.Item(6, i).Value) & "</Denominazione>" & vbNewLine
                        Else
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<Nome>" & DataGridView14.Item(7, i).Value & "</Nome>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<Cognome>" & DataGridView14.Item(8, i).Value & "</Cognome>" & vbNewLine
                        End If
                        ' Unlike the header parties, Titolo and CodEORI here are written in
                        ' both branches when filled.
                        If DataGridView14.Item(9, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<Titolo>" & DataGridView14.Item(9, i).Value & "</Titolo>" & vbNewLine
                        End If
                        If DataGridView14.Item(10, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<CodEORI>" & DataGridView14.Item(10, i).Value & "</CodEORI>" & vbNewLine
                        End If
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "</Anagrafica>" & vbNewLine
                        ' NumeroLicenzaGuida belongs to the carrier and is written inside
                        ' DatiAnagraficiVettore, before it closes.
                        If DataGridView14.Item(11, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<NumeroLicenzaGuida>" & DataGridView14.Item(11, i).Value & "</NumeroLicenzaGuida>" & vbNewLine
                        End If
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "</DatiAnagraficiVettore>" & vbNewLine
                        ' The transport fields from column 12 to column 20 are each independent
                        ' and are dropped when their cell is empty. Only Descrizione is escaped.
                        If DataGridView14.Item(12, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<MezzoTrasporto>" & DataGridView14.Item(12, i).Value & "</MezzoTrasporto>" & vbNewLine
                        End If
                        If DataGridView14.Item(13, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CausaleTrasporto>" & DataGridView14.Item(13, i).Value & "</CausaleTrasporto>" & vbNewLine
                        End If
                        If DataGridView14.Item(14, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<NumeroColli>" & DataGridView14.Item(14, i).Value & "</NumeroColli>" & vbNewLine
                        End If
                        If DataGridView14.Item(15, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Descrizione>" & System.Security.SecurityElement.Escape(DataGridView14.Item(15, i).Value) & "</Descrizione>" & vbNewLine
                        End If
                        If DataGridView14.Item(16, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<UnitaMisuraPeso>" & DataGridView14.Item(16, i).Value & "</UnitaMisuraPeso>" & vbNewLine
                        End If
                        If DataGridView14.Item(17, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<PesoLordo>" & DataGridView14.Item(17, i).Value & "</PesoLordo>" & vbNewLine
                        End If
                        If DataGridView14.Item(18, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<PesoNetto>" & DataGridView14.Item(18, i).Value & "</PesoNetto>" & vbNewLine
                        End If
                        If DataGridView14.Item(19, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<DataOraRitiro>" & DataGridView14.Item(19, i).Value & "</DataOraRitiro>" & vbNewLine
                        End If
                        If DataGridView14.Item(20, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<DataInizioTrasporto>" & DataGridView14.Item(20, i).Value & "</DataInizioTrasporto>" & vbNewLine
                        End If
                        ' TipoResa in column 21 controls the whole IndirizzoResa group from
                        ' columns 22 to 27. When TipoResa is empty, those address cells are
                        ' ignored even if filled.
                        If DataGridView14.Item(21, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<TipoResa>" & DataGridView14.Item(21, i).Value & "</TipoResa>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<IndirizzoResa>"
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<Indirizzo>" & DataGridView14.Item(22, i).Value & "</Indirizzo>" & vbNewLine
                            If DataGridView14.Item(23, i).Value <> "" Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<NumeroCivico>" & DataGridView14.Item(23, i).Value & "</NumeroCivico>" & vbNewLine
                            End If
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<CAP>" & DataGridView14.Item(24, i).Value & "</CAP>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<Comune>" & DataGridView14.Item(25, i).Value & "</Comune>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<Provincia>" & DataGridView14.Item(26, i).Value & "</Provincia>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & Identato & "<Nazione>" & DataGridView14.Item(27, i).Value & "</Nazione>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "</IndirizzoResa>"
                        End If
                        If DataGridView14.Item(28, i).Value <> "" Then
                            ' DataOraConsegna is the last optional child, taken from column 28.
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<DataOraConsegna>" & DataGridView14.Item(28, i).Value & "</DataOraConsegna>" & vbNewLine
                        End If
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</DatiTrasporto>" & vbNewLine
                    End If
                Next
            End If

            ' For FatturaPrincipale only the first matching DataGridView15 row is used. Exit For
            ' stops the scan, so later rows for the same invoice are ignored.
            If DataGridView15.RowCount > 0 Then
                For i As Integer = 0 To DataGridView15.RowCount - 1
                    If DataGridView15.Item(1, i).Value = tempLinea Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<FatturaPrincipale>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<NumeroFatturaPrincipale>" & DataGridView15.Item(2, i).Value & "</NumeroFatturaPrincipale>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<DataFatturaPrincipale>" & DataGridView15.Item(3, i).Value & "</DataFatturaPrincipale>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</FatturaPrincipale>" & vbNewLine
                        Exit For
                    End If
                Next
            End If

            CTRGenerale = CTRGenerale & Identato & Identato & "</DatiGenerali>" & vbNewLine

            ' DatiBeniServizi holds one DettaglioLinee per DataGridView2 row with this key, in
            ' grid order. Column 3 is the line number, and together with tempLinea it is the key
            ' for the per-line grids DataGridView3, DataGridView16 and DataGridView18.
            CTRGenerale = CTRGenerale & Identato & Identato & "<DatiBeniServizi>" & vbNewLine
            For i As Integer = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Item(1, i).Value = tempLinea Then
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<DettaglioLinee>" & vbNewLine

                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<NumeroLinea>" & DataGridView2.Item(3, i).Value & "</NumeroLinea>" & vbNewLine
                    ' Prefixing "" turns a Nothing cell into an empty string before Replace. &
                    ' must be replaced first, or the & inside &lt; would be escaped again. For
                    ' example, "a<b & c" becomes "a&lt;b &amp; c".
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Descrizione>" & ("" & DataGridView2.Item(5, i).Value).Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;") & "</Descrizione>" & vbNewLine

                    ' Each DataGridView3 row that matches both the key and the line number becomes
                    ' its own CodiceArticolo, so one line can carry several codes.
                    For k As Integer = 0 To DataGridView3.RowCount - 1
                        If DataGridView3.Item(1, k).Value = tempLinea And DataGridView3.Item(2, k).Value = DataGridView2.Item(3, i).Value Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CodiceArticolo>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceTipo>" & DataGridView3.Item(3, k).Value & "</CodiceTipo>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<CodiceValore>" & DataGridView3.Item(4, k).Value & "</CodiceValore>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</CodiceArticolo>" & vbNewLine
                        End If
                    Next

                    ' Quantita is skipped at "0.00", and UnitaMisura is considered only when a
                    ' quantity is written, so a unit without a quantity is dropped.
                    If DataGridView2.Item(6, i).Value <> "0.00" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Quantita>" & DataGridView2.Item(6, i).Value & "</Quantita>" & vbNewLine
                        If DataGridView2.Item(7, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<UnitaMisura>" & DataGridView2.Item(7, i).Value & "</UnitaMisura>" & vbNewLine
                        End If
                    End If
                    ' The period dates are written whenever the cell differs from the placeholder,
                    ' so an empty cell still yields an empty element.
                    If DataGridView2.Item(8, i).Value <> "AAAA-MM-GG" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DataInizioPeriodo>" & DataGridView2.Item(8, i).Value & "</DataInizioPeriodo>" & vbNewLine
                    End If
                    If DataGridView2.Item(9, i).Value <> "AAAA-MM-GG" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DataFinePeriodo>" & DataGridView2.Item(9, i).Value & "</DataFinePeriodo>" & vbNewLine
                    End If

                    ' PrezzoUnitario is copied as text. PrezzoTotale below is instead computed
                    ' from column 11 and the line's discounts.
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<PrezzoUnitario>" & DataGridView2.Item(10, i).Value & "</PrezzoUnitario>" & vbNewLine

                    UNO = 0
                    ' The line amount has its dots turned into commas, so the implicit conversion
                    ' in the arithmetic below reads it as a number under a culture that uses comma
                    ' decimals.
                    ValoreTemp = DataGridView2.Item(11, i).Value.ToString.Replace(".", ",")
                    For k As Integer = 0 To DataGridView16.RowCount - 1
                        ' Line-level ScontoMaggiorazione rows from DataGridView16 match on the key
                        ' and the line number. Tipo, Percentuale and Importo are all written
                        ' unconditionally.
                        If DataGridView16.Item(1, k).Value = tempLinea And DataGridView16.Item(2, k).Value = DataGridView2.Item(3, i).Value Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<ScontoMaggiorazione>" & vbNewLine
                            UNO = 1
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Tipo>" & DataGridView16.Item(3, k).Value & "</Tipo>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Percentuale>" & DataGridView16.Item(4, k).Value & "</Percentuale>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<Importo>" & DataGridView16.Item(5, k).Value & "</Importo>" & vbNewLine

                            ' Type "SC" subtracts the column 5 amount from the running total, and
                            ' any other type adds it. The "* 1" makes the right operand numeric,
                            ' so + adds instead of joining strings. For example, 100 with an SC of
                            ' 10 and another type of 5 gives 100 − 10 + 5 = 95.
                            If DataGridView16.Item(3, k).Value = "SC" Then
                                ValoreTemp = ValoreTemp.ToString.Replace(".", ",") - DataGridView16.Item(5, k).Value.ToString.Replace(".", ",") * 1
                            Else
                                ValoreTemp = ValoreTemp.ToString.Replace(".", ",") + DataGridView16.Item(5, k).Value.ToString.Replace(".", ",") * 1
                            End If

                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</ScontoMaggiorazione>" & vbNewLine

                        End If
                    Next

                    ' The accumulated total is passed to NumeroConDecimali, and commas in its
                    ' result are turned back into dots, so PrezzoTotale is written with a dot
                    ' decimal.
                    UNO = 0
                    ValoreTemp = ValoreTemp
                    'cerco lo sconto o maggiorazione e lo aggiungo

                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<PrezzoTotale>" & NumeroConDecimali(ValoreTemp.ToString).ToString.Replace(",", ".") & "</PrezzoTotale>" & vbNewLine

                    ' AliquotaIVA is copied as text. Natura follows only when that text is exactly
                    ' "0.00", and RiferimentoAmministrazione only when column 15 is non-empty.
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<AliquotaIVA>" & DataGridView2.Item(12, i).Value & "</AliquotaIVA>" & vbNewLine
                    If DataGridView2.Item(13, i).Value <> "" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Ritenuta>" & DataGridView2.Item(13, i).Value & "</Ritenuta>" & vbNewLine
                    End If
                    If DataGridView2.Item(12, i).Value = "0.00" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Natura>" & DataGridView2.Item(14, i).Value & "</Natura>" & vbNewLine
                    End If
                    If DataGridView2.Item(15, i).Value <> "" Then
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<RiferimentoAmministrazione>" & DataGridView2.Item(15, i).Value & "</RiferimentoAmministrazione>" & vbNewLine
                    End If

                    ' Each DataGridView18 row matching the key and the line number yields an
                    ' AltriDatiGestionali. RiferimentoNumero is dropped at "0.00" and
                    ' RiferimentoData at the placeholder.
                    If DataGridView18.RowCount > 0 Then
                        'dati gestionali
                        For k As Integer = 0 To DataGridView18.RowCount - 1
                            If DataGridView18.Item(1, k).Value = tempLinea And DataGridView18.Item(2, k).Value = DataGridView2.Item(3, i).Value Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<AltriDatiGestionali>" & vbNewLine
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<TipoDato>" & DataGridView18.Item(3, k).Value & "</TipoDato>" & vbNewLine
                                If DataGridView18.Item(4, k).Value <> "" Then
                                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoTesto>" & DataGridView18.Item(4, k).Value & "</RiferimentoTesto>" & vbNewLine
                                End If
                                If DataGridView18.Item(5, k).Value <> "0.00" Then
                                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoNumero>" & DataGridView18.Item(5, k).Value & "</RiferimentoNumero>" & vbNewLine
                                End If
                                If DataGridView18.Item(6, k).Value <> "AAAA-MM-GG" Then
                                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & Identato & "<RiferimentoData>" & DataGridView18.Item(6, k).Value & "</RiferimentoData>" & vbNewLine
                                End If
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "</AltriDatiGestionali>" & vbNewLine
                            End If
                        Next

                    End If
                    ' DettaglioLinee is closed here, after the optional management data, so its
                    ' children follow the fixed order written above.
                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</DettaglioLinee>" & vbNewLine

                End If
            Next

            ' SpeseAccessorie and AliquotaCassa carry the cassa amount and rate from the line loop
            ' below into the summary. They are reset once per invoice, not once per line.
            Dim SpeseAccessorie As Double
            Dim AliquotaCassa As String = ""

            SpeseAccessorie = 0

            ' The summary is computed through the DatiRiepilogoLinee table. It is emptied, filled
            ' with this invoice's lines, then queried for distinct rates and natures. With no rows
            ' in DataGridView2, no summary is written and the table is left untouched.
            If DataGridView2.RowCount > 0 Then
                Dim cmdFatturaPA As Object
                Dim objCMDFatturaPA, objCMDInserimento, objCMDConteggio As OleDbCommand
                Dim objDAFatturaPA, objDAInserimento As OleDbDataAdapter
                Dim objReadConteggio As OleDbDataReader

                ' The connection is opened only if closed and is closed again at the end of this
                ' block, so each body opens and closes it once.
                If objConnectionFTPA.State = ConnectionState.Closed Then
                    objConnectionFTPA.Open()
                End If
                ' Emptying the table first limits the totals to the current invoice. Without this,
                ' rows left by the previous body would be summed into this one's DatiRiepilogo.
                cmdFatturaPA = "DELETE * FROM DatiRiepilogoLinee"
                objCMDFatturaPA = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                objDAFatturaPA = CType(objCMDFatturaPA.ExecuteScalar, OleDbDataAdapter)
                Dim SpeseLinea As Integer
                ' One summary row is inserted for each line of this invoice, and lines of other
                ' invoices are skipped by the key test.
                For i As Integer = 0 To DataGridView2.RowCount - 1
                    SpeseLinea = 0
                    If DataGridView2.Item(1, i).Value = tempLinea Then
                        Dim Arrotondamento, ImponibileImporto, Imposta As Double
                        Arrotondamento = 0
                        ' The taxable amount starts from column 20, with dots turned into commas
                        ' for the implicit conversion to Double.
                        ImponibileImporto = DataGridView2.Item(20, i).Value.ToString.Replace(".", ",")
                        Imposta = 0
                        ' Each DataGridView16 row for this line adjusts the taxable amount,
                        ' subtracting for SC and adding otherwise. It also sets SpeseLinea, so the
                        ' insert uses the recomputed figures instead of columns 20 and 21.
                        ' Arrotondamento here only holds each discount amount and is not what goes
                        ' into the Arrotondamento column.
                        For k As Integer = 0 To DataGridView16.RowCount - 1
                            If DataGridView2.Item(1, i).Value = DataGridView16.Item(1, k).Value And DataGridView2.Item(3, i).Value = DataGridView16.Item(2, k).Value Then
                                Arrotondamento = DataGridView16.Item(5, k).Value.ToString.Replace(".", ",")
                                If DataGridView16.Item(3, k).Value = "SC" Then
                                    SpeseLinea = 1
                                    ImponibileImporto = ImponibileImporto - Arrotondamento
                                Else
                                    SpeseLinea = 2
                                    ImponibileImporto = ImponibileImporto + Arrotondamento
                                End If
                            End If
                        Next

                        ' When DataGridView5 rows share the line's key, the last of them sets
                        ' SpeseAccessorie from column 3 and AliquotaCassa from column 6. The value
                        ' is then converted to Double and divided by 100.
                        For k As Integer = 0 To DataGridView5.RowCount - 1
                            If DataGridView2.Item(1, i).Value = DataGridView5.Item(1, k).Value Then
                                SpeseAccessorie = DataGridView5.Item(3, k).Value
                                AliquotaCassa = Convert.ToString(DataGridView5.Item(6, k).Value)
                            End If
                        Next
                        SpeseAccessorie = SpeseAccessorie / 100
                        ' The inserted columns map as follows: ID_Riga from column 0, ID_Fattura
                        ' from 1, NumLinea from 3, IVA from 16, Natura from 17, SpeseAccessorie
                        ' from 18, Arrotondamento from 19, and Imponibile and Imposta from 20 and
                        ' 21 or recomputed. Text values are quoted with apostrophes doubled.
                        ' Numbers are joined unquoted, so they must already be valid SQL number
                        ' text.
                        cmdFatturaPA = "INSERT INTO DatiRiepilogoLinee (ID_Riga,ID_Fattura,NumLinea,IVA,Natura,SpeseAccessorie,Arrotondamento,Imponibile,Imposta,EsigibilitaIVA,RifNormativa) VALUES "

                        ' With discounts, the taxable amount and tax are recalculated as tax =
                        ' taxable / 100 × the rate in column 12. For example, 95 at rate 22 gives
                        ' 0.95 × 22 = 20.9. Commas are turned into dots before each value is
                        ' passed to NumeroConDecimali.
                        If SpeseLinea <> 0 Then
                            Dim ArroRR As String = NumeroConDecimali(ImponibileImporto.ToString.Replace(",", "."))
                            Imposta = ((ImponibileImporto / 100) * DataGridView2.Item(12, i).Value.ToString.Replace(".", ","))
                            Dim Impost_ As String = NumeroConDecimali(Imposta.ToString.Replace(",", "."))

                            cmdFatturaPA = cmdFatturaPA & "(" & DataGridView2.Item(0, i).Value & "," & DataGridView2.Item(1, i).Value & "," & DataGridView2.Item(3, i).Value & "," & DataGridView2.Item(16, i).Value & ",'" & DataGridView2.Item(17, i).Value.ToString.Replace("'", "''") & "'," & DataGridView2.Item(18, i).Value & "," & DataGridView2.Item(19, i).Value & "," & ArroRR & "," & Impost_ & ",'" & DataGridView2.Item(22, i).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(23, i).Value.ToString.Replace("'", "''") & "')"
                        Else
                            ' Without discounts, the stored Imponibile and Imposta come straight
                            ' from columns 20 and 21 of the grid.
                            cmdFatturaPA = cmdFatturaPA & "(" & DataGridView2.Item(0, i).Value & "," & DataGridView2.Item(1, i).Value & "," & DataGridView2.Item(3, i).Value & "," & DataGridView2.Item(16, i).Value & ",'" & DataGridView2.Item(17, i).Value.ToString.Replace("'", "''") & "'," & DataGridView2.Item(18, i).Value & "," & DataGridView2.Item(19, i).Value & "," & DataGridView2.Item(20, i).Value & "," & DataGridView2.Item(21, i).Value & ",'" & DataGridView2.Item(22, i).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(23, i).Value.ToString.Replace("'", "''") & "')"
                        End If

                        ' Each insert runs at once, one statement per line, on the same connection
                        ' that the summary queries read back below.
                        objCMDInserimento = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                        objDAInserimento = CType(objCMDInserimento.ExecuteScalar, OleDbDataAdapter)
                        SpeseLinea = 0
                    End If
                Next

                'ho riempito la tabella, adesso mi raggruppo gli IVA
                Dim ESISTENEW As Integer = 0

                ' This count decides whether any DatiRiepilogo is written. With zero rows,
                ' DatiBeniServizi contains only the line details.
                cmdFatturaPA = "SELECT count(*) FROM DatiRiepilogoLinee"
                objCMDConteggio = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                objReadConteggio = objCMDConteggio.ExecuteReader
                objReadConteggio.Read()
                'TROVO L'ESISTENZA DEL RECORD - SE ESISTE E' 1
                ESISTENEW = objReadConteggio(0)
                objReadConteggio.Close()

                If ESISTENEW > 0 Then
                    Dim NUMEROIVA, NUMEROZERO, ZGENERALE As Integer
                    Dim objCMDNumeroIVA, objCMDNumeroZero, objCMDAliquote As OleDbCommand
                    Dim objReadNumeroIVA, objReadNumeroZero, objReadAliquote As OleDbDataReader

                    ' NUMEROIVA is the number of distinct rates and sets how many times the rates
                    ' reader is advanced below. Both come from queries on the same table, which is
                    ' not changed between them, so they agree.
                    cmdFatturaPA = "SELECT count(*) FROM (Select distinct(IVA) FROM DatiRiepilogoLinee)"
                    objCMDNumeroIVA = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                    objReadNumeroIVA = objCMDNumeroIVA.ExecuteReader
                    objReadNumeroIVA.Read()
                    NUMEROIVA = objReadNumeroIVA(0)
                    objReadNumeroIVA.Close()

                    ' NUMEROZERO counts the lines at rate 0. It only decides whether the
                    ' per-Natura breakdown runs.
                    cmdFatturaPA = "SELECT count(*) FROM DatiRiepilogoLinee WHERE IVA=0"
                    objCMDNumeroZero = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                    objReadNumeroZero = objCMDNumeroZero.ExecuteReader
                    objReadNumeroZero.Read()
                    NUMEROZERO = objReadNumeroZero(0)
                    objReadNumeroZero.Close()
                    cmdFatturaPA = "SELECT distinct(IVA) FROM DatiRiepilogoLinee"
                    objCMDAliquote = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                    objReadAliquote = objCMDAliquote.ExecuteReader

                    ' One DatiRiepilogo is written per distinct non-zero rate and per Natura at rate
                    ' zero, in the order the database returns them.
                    For ZGENERALE = 0 To NUMEROIVA - 1
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<DatiRiepilogo>" & vbNewLine
                        ' The reader advances exactly once per pass, in step with ZGENERALE, so
                        ' each distinct rate is visited once.
                        objReadAliquote.Read()
                        ' Rate 0 is handled separately because it splits further into one summary
                        ' per Natura.
                        If objReadAliquote(0) <> 0 Then
                            Dim objCMD1FatturaPA, objCMDEsigibilita As OleDbCommand
                            Dim objRead1FatturaPA, objReadEsigibilita As OleDbDataReader

                            ' These are the totals for one rate. The rate is joined into the SQL
                            ' from the reader's own value, so its text form is what the database
                            ' compares against.
                            cmdFatturaPA = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=" & objReadAliquote(0)
                            objCMD1FatturaPA = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                            objRead1FatturaPA = objCMD1FatturaPA.ExecuteReader
                            objRead1FatturaPA.Read()

                            ' AliquotaIVA is formatted by NumeroConDecimali from the numeric rate,
                            ' not copied from a grid cell.
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<AliquotaIVA>" & NumeroConDecimali(objReadAliquote(0)) & "</AliquotaIVA>" & vbNewLine
                            ' SpeseAccessorie and Arrotondamento are dropped when their formatted
                            ' sum equals "0.00".
                            If NumeroConDecimali(objRead1FatturaPA(0)) <> "0.00" Then 'SPESE ACCESSORIE
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<SpeseAccessorie>" & NumeroConDecimali(objRead1FatturaPA(0)) & "</SpeseAccessorie>" & vbNewLine
                            End If
                            If NumeroConDecimali(objRead1FatturaPA(1)) <> "0.00" Then 'Arrotondamento
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Arrotondamento>" & NumeroConDecimali(objRead1FatturaPA(1)) & "</Arrotondamento>" & vbNewLine
                            End If
                            ' The summary does not use SUM(Imposta). The tax is recomputed from
                            ' the summed taxable amount plus SpeseAccessorie when this is the
                            ' fund's rate. For example, lines
                            ' of 60 and 40 at rate 10, with SpeseAccessorie at 0, give (100 / 100)
                            ' * 10 = 10, whatever the stored per-line taxes add up to.
                            Dim SpeseAliquota As Double = 0
                            ' Val reads the leading number of AliquotaCassa with a dot decimal,
                            ' whatever the culture. The cassa amount is added to this rate's
                            ' taxable amount only when the two rates are equal, so AliquotaCassa
                            ' "22.00" matches rate 22.
                            If Val(AliquotaCassa) = objReadAliquote(0) Then SpeseAliquota = SpeseAccessorie
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<ImponibileImporto>" & NumeroConDecimali(objRead1FatturaPA(2) + SpeseAliquota) & "</ImponibileImporto>" & vbNewLine
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Imposta>" & NumeroConDecimali(((objRead1FatturaPA(2) + SpeseAliquota) / 100) * objReadAliquote(0)) & "</Imposta>" & vbNewLine

                            ' EsigibilitaIVA and RiferimentoNormativo come from the first row the
                            ' database returns for this rate. Other lines at the same rate with
                            ' different values do not affect the output.
                            cmdFatturaPA = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=" & objReadAliquote(0)
                            objCMDEsigibilita = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                            objReadEsigibilita = objCMDEsigibilita.ExecuteReader
                            objReadEsigibilita.Read()

                            If objReadEsigibilita(0) <> "" Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<EsigibilitaIVA>" & objReadEsigibilita(0) & "</EsigibilitaIVA>" & vbNewLine
                            End If
                            If objReadEsigibilita(1) <> "" Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<RiferimentoNormativo>" & objReadEsigibilita(1) & "</RiferimentoNormativo>" & vbNewLine
                            End If

                            ' Both readers for this rate are closed before the next pass, so only
                            ' the rates reader stays open across the loop.
                            objReadEsigibilita.Close()
                            objRead1FatturaPA.Close()
                            'CHIUDO
                        Else
                            ' IVA E' 0
                            If NUMEROZERO > 0 Then
                                ' At rate 0, each distinct Natura gets its own DatiRiepilogo. The
                                ' outer pass has already opened one, so every Natura after the
                                ' first closes the current element and opens a new one, and the
                                ' close at the end of the outer pass closes the last. For example,
                                ' two natures X and Y give two elements.
                                Dim NUMERONATURA, GGG As Integer
                                Dim objCMDNumeroNatura, objCMDNature As OleDbCommand
                                Dim objReadNumeroNatura, objReadNature As OleDbDataReader

                                ' NUMERONATURA bounds how many times the natures reader is
                                ' advanced, following the same pattern as NUMEROIVA.
                                cmdFatturaPA = "SELECT count(*) FROM (Select distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0)"
                                objCMDNumeroNatura = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                                objReadNumeroNatura = objCMDNumeroNatura.ExecuteReader
                                objReadNumeroNatura.Read()
                                NUMERONATURA = objReadNumeroNatura(0)
                                objReadNumeroNatura.Close()

                                cmdFatturaPA = "SELECT distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0"
                                objCMDNature = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                                objReadNature = objCMDNature.ExecuteReader

                                For GGG = 0 To NUMERONATURA - 1
                                    Dim objCMD1Natura, objCMDEsigibilitaNatura As OleDbCommand
                                    Dim objRead1Natura, objReadEsigibilitaNatura As OleDbDataReader

                                    ' The natures reader advances once per pass, in step with GGG.
                                    objReadNature.Read()
                                    If GGG > 0 Then CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</DatiRiepilogo>" & vbNewLine & Identato & Identato & Identato & "<DatiRiepilogo>" & vbNewLine

                                    ' Natura is quoted as an SQL literal, with its apostrophes
                                    ' doubled.
                                    cmdFatturaPA = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" & objReadNature(0).ToString.Replace("'", "''") & "'"
                                    objCMD1Natura = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                                    objRead1Natura = objCMD1Natura.ExecuteReader
                                    objRead1Natura.Read()

                                    ' The rate is written as the fixed text "0.00" in this branch,
                                    ' followed by the Natura taken from the reader.
                                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<AliquotaIVA>0.00</AliquotaIVA>" & vbNewLine
                                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Natura>" & objReadNature(0) & "</Natura>" & vbNewLine
                                    If NumeroConDecimali(objRead1Natura(0)) <> "0.00" Then 'SPESE ACCESSORIE
                                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<SpeseAccessorie>" & NumeroConDecimali(objRead1Natura(0)) & "</SpeseAccessorie>" & vbNewLine
                                    End If
                                    If NumeroConDecimali(objRead1Natura(1)) <> "0.00" Then 'Arrotondamento
                                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Arrotondamento>" & NumeroConDecimali(objRead1Natura(1)) & "</Arrotondamento>" & vbNewLine
                                    End If
                                    ' ImponibileImporto is the summed taxable amount for this rate
                                    ' and nature. No cassa amount is added here, unlike in the
                                    ' non-zero branch.
                                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<ImponibileImporto>" & NumeroConDecimali(objRead1Natura(2)) & "</ImponibileImporto>" & vbNewLine
                                    CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Imposta>" & NumeroConDecimali((objRead1Natura(3) - ((SpeseAccessorie / 100) * objReadAliquote(0))) / 10000) & "</Imposta>" & vbNewLine

                                    ' As in the non-zero branch, the exigibility and normative
                                    ' reference come from the first returned row for this nature.
                                    cmdFatturaPA = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" & objReadNature(0).ToString.Replace("'", "''") & "'"
                                    objCMDEsigibilitaNatura = New OleDbCommand(CStr(cmdFatturaPA), objConnectionFTPA)
                                    objReadEsigibilitaNatura = objCMDEsigibilitaNatura.ExecuteReader
                                    objReadEsigibilitaNatura.Read()

                                    If objReadEsigibilitaNatura(0) <> "" Then
                                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<EsigibilitaIVA>" & objReadEsigibilitaNatura(0) & "</EsigibilitaIVA>" & vbNewLine
                                    End If
                                    If objReadEsigibilitaNatura(1) <> "" Then
                                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<RiferimentoNormativo>" & objReadEsigibilitaNatura(1) & "</RiferimentoNormativo>" & vbNewLine
                                    End If

                                    ' The per-Natura readers are closed on every pass, and the
                                    ' natures reader once after the loop.
                                    objReadEsigibilitaNatura.Close()
                                    objRead1Natura.Close()
                                Next
                                objReadNature.Close()
                            End If

                        End If
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</DatiRiepilogo>" & vbNewLine
                    Next
                    ' All readers are closed before the connection itself is closed below.
                    objReadAliquote.Close()
                End If

                If objConnectionFTPA.State = ConnectionState.Open Then
                    objConnectionFTPA.Close()
                End If

            End If
            ' DatiBeniServizi is closed here, so the summaries above sit after every
            ' DettaglioLinee, as the order of appends dictates.
            CTRGenerale = CTRGenerale & Identato & Identato & "</DatiBeniServizi>" & vbNewLine

            '-------------------------------------
            'Datii veicoli
            '-------------------------------------
            If DataGridView19.RowCount > 0 Then
                ' DatiVeicoli is written once per matching DataGridView19 row, after
                ' DatiBeniServizi and at the same depth.
                For i As Integer = 0 To DataGridView19.RowCount - 1
                    If DataGridView19.Item(1, i).Value = tempLinea Then
                        CTRGenerale = CTRGenerale & Identato & Identato & "<DatiVeicoli>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<Data>" & DataGridView19.Item(2, i).Value & "</Data>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<TotalePercorso>" & DataGridView19.Item(3, i).Value & "</TotalePercorso>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & "</DatiVeicoli>" & vbNewLine
                    End If
                Next
            End If

            '-------------------------------------
            'DATI PAGAMENTO
            '-------------------------------------
            If DataGridView21.RowCount > 0 Then
                ' For DatiPagamento only the first DataGridView21 row for this invoice is used,
                ' and Exit For skips the rest. It yields exactly one DettaglioPagamento.
                For i As Integer = 0 To DataGridView21.RowCount - 1
                    If DataGridView21.Item(1, i).Value = tempLinea Then
                        CTRGenerale = CTRGenerale & Identato & Identato & "<DatiPagamento>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<CondizioniPagamento>" & DataGridView21.Item(2, i).Value & "</CondizioniPagamento>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<DettaglioPagamento>" & vbNewLine
                        If DataGridView21.Item(3, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<Beneficiario>" & DataGridView21.Item(3, i).Value & "</Beneficiario>" & vbNewLine
                        End If
                        ' ModalitaPagamento is always written. The same column is tested again
                        ' further down to decide whether the Quietanza fields apply.
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<ModalitaPagamento>" & DataGridView21.Item(4, i).Value & "</ModalitaPagamento>" & vbNewLine
                        ' The placeholder test on column 5 still writes the element when the cell
                        ' is empty. Column 7 has the placeholder removed before its test, so both
                        ' an empty cell and the placeholder skip DataScadenzaPagamento.
                        If DataGridView21.Item(5, i).Value <> "AAAA-MM-GG" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<DataRiferimentoTerminiPagamento>" & DataGridView21.Item(5, i).Value & "</DataRiferimentoTerminiPagamento>" & vbNewLine
                        End If
                        ' GiorniTerminiPagamento is skipped only for the exact text "0".
                        If DataGridView21.Item(6, i).Value <> "0" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<GiorniTerminiPagamento>" & DataGridView21.Item(6, i).Value & "</GiorniTerminiPagamento>" & vbNewLine
                        End If
                        If DataGridView21.Item(7, i).Value.ToString.Replace("AAAA-MM-GG", "") <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DataScadenzaPagamento>" & DataGridView21.Item(7, i).Value & "</DataScadenzaPagamento>" & vbNewLine
                        End If
                        ' ImportoPagamento is always written, with commas turned into dots so the
                        ' amount uses a dot decimal.
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<ImportoPagamento>" & DataGridView21.Item(8, i).Value.ToString.Replace(",", ".") & "</ImportoPagamento>" & vbNewLine
                        If DataGridView21.Item(9, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CodUfficioPostale>" & DataGridView21.Item(9, i).Value & "</CodUfficioPostale>" & vbNewLine
                        End If
                        ' The four Quietanza fields are considered only when ModalitaPagamento is
                        ' neither MP01 nor MP16. For those two values, columns 10 to 13 are
                        ' ignored even when filled.
                        If DataGridView21.Item(4, i).Value <> "MP01" And DataGridView21.Item(4, i).Value <> "MP16" Then
                            If DataGridView21.Item(10, i).Value <> "" Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CognomeQuietanza>" & DataGridView21.Item(10, i).Value & "</CognomeQuietanza>" & vbNewLine
                            End If
                            If DataGridView21.Item(11, i).Value <> "" Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<NomeQuietanza>" & DataGridView21.Item(11, i).Value & "</NomeQuietanza>" & vbNewLine
                            End If
                            If DataGridView21.Item(12, i).Value <> "" Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CFQuietanza>" & DataGridView21.Item(12, i).Value & "</CFQuietanza>" & vbNewLine
                            End If
                            If DataGridView21.Item(13, i).Value <> "" Then
                                CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<TitoloQuietanza>" & DataGridView21.Item(13, i).Value & "</TitoloQuietanza>" & vbNewLine
                            End If
                        End If
                        ' The bank fields in columns 14 to 18 are each independent and are dropped
                        ' when empty.
                        If DataGridView21.Item(14, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<IstitutoFinanziario>" & DataGridView21.Item(14, i).Value & "</IstitutoFinanziario>" & vbNewLine
                        End If
                        If DataGridView21.Item(15, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<IBAN>" & DataGridView21.Item(15, i).Value & "</IBAN>" & vbNewLine
                        End If
                        If DataGridView21.Item(16, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<ABI>" & DataGridView21.Item(16, i).Value & "</ABI>" & vbNewLine
                        End If
                        If DataGridView21.Item(17, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CAB>" & DataGridView21.Item(17, i).Value & "</CAB>" & vbNewLine
                        End If
                        If DataGridView21.Item(18, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<BIC>" & DataGridView21.Item(18, i).Value & "</BIC>" & vbNewLine
                        End If
                        ' Amount fields here are skipped at exactly "0.00", and date fields at the
                        ' placeholder, as in the rest of the body.
                        If DataGridView21.Item(19, i).Value <> "0.00" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<ScontoPagamentoAnticipato>" & DataGridView21.Item(19, i).Value & "</ScontoPagamentoAnticipato>" & vbNewLine
                        End If
                        If DataGridView21.Item(20, i).Value <> "AAAA-MM-GG" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DataLimitePagamentoAnticipato>" & DataGridView21.Item(20, i).Value & "</DataLimitePagamentoAnticipato>" & vbNewLine
                        End If
                        If DataGridView21.Item(21, i).Value <> "0.00" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<PenalitaPagamentiRitardati>" & DataGridView21.Item(21, i).Value & "</PenalitaPagamentiRitardati>" & vbNewLine
                        End If
                        If DataGridView21.Item(22, i).Value <> "AAAA-MM-GG" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<DataDecorrenzaPenale>" & DataGridView21.Item(22, i).Value & "</DataDecorrenzaPenale>" & vbNewLine
                        End If
                        If DataGridView21.Item(23, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & Identato & "<CodicePagamento>" & DataGridView21.Item(23, i).Value & "</CodicePagamento>" & vbNewLine
                        End If
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "</DettaglioPagamento>" & vbNewLine

                        ' DatiPagamento closes right after its single DettaglioPagamento, and the
                        ' loop then ends.
                        CTRGenerale = CTRGenerale & Identato & Identato & "</DatiPagamento>" & vbNewLine
                        Exit For
                    End If
                Next
            End If

            '------------------------------------
            'GESTIONE ALLEGATO
            '------------------------------------
            If DataGridView22.RowCount > 0 Then
                ' Allegati is written once per matching DataGridView22 row. NomeAttachment and
                ' AlgoritmoCompressione from columns 3 and 4 are always written, and the
                ' Attachment content from column 2 comes last, as stored.
                For i As Integer = 0 To DataGridView22.RowCount - 1
                    If DataGridView22.Item(1, i).Value = tempLinea Then
                        CTRGenerale = CTRGenerale & Identato & Identato & "<Allegati>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<NomeAttachment>" & DataGridView22.Item(3, i).Value & "</NomeAttachment>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<AlgoritmoCompressione>" & DataGridView22.Item(4, i).Value & "</AlgoritmoCompressione>" & vbNewLine
                        If DataGridView22.Item(5, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<FormatoAttachment>" & DataGridView22.Item(5, i).Value & "</FormatoAttachment>" & vbNewLine
                        End If
                        If DataGridView22.Item(6, i).Value <> "" Then
                            CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<DescrizioneAttachment>" & DataGridView22.Item(6, i).Value & "</DescrizioneAttachment>" & vbNewLine
                        End If
                        CTRGenerale = CTRGenerale & Identato & Identato & Identato & "<Attachment>" & DataGridView22.Item(2, i).Value & "</Attachment>" & vbNewLine
                        CTRGenerale = CTRGenerale & Identato & Identato & "</Allegati>" & vbNewLine
                    End If
                Next
            End If

            ' This closes the current invoice's body, and the loop moves to the next row of
            ' DataGridView1.
            CTRGenerale = CTRGenerale & Identato & "</FatturaElettronicaBody>" & vbNewLine
        Next

        ' The root closes after the last body. With no rows in DataGridView1, the document holds
        ' only the header.
        CTRGenerale = CTRGenerale & "</p:FatturaElettronica>" & vbNewLine
        ' Unless Principale's TextBox7 reads exactly "SI", the built XML is discarded and replaced
        ' by a notice text. VARTextbox172 therefore gets either the full document or that message.
        ' The DatiRiepilogoLinee writes above have already run in both cases.
        If My.Forms.Principale.TextBox7.Text <> "SI" Then
            CTRGenerale = "Funzione possibile solo con" & vbNewLine & "l'acquisto del modulo" & vbNewLine & """Fatturazione Plus""."
        End If
        ' VARTextbox172 is the method's only output, since the Sub returns nothing.
        VARTextbox172 = CTRGenerale
    End Sub

    ''' <summary>
    ''' Returns True when row Riga is the first row of Griglia with its pair of values in column 1
    ''' (the invoice key) and column 3 (the document id). It checks only the rows above Riga. For
    ''' example, the rows (7, A), (7, B), (7, A) give True, True, False, and row 0 is always True
    ''' because the loop runs zero times.
    ''' </summary>
    Private Function PrimaRigaDocumento(ByVal Griglia As System.Windows.Forms.DataGridView, ByVal Riga As Integer) As Boolean
        For k As Integer = 0 To Riga - 1
            ' The late-bound = compares the cell values, so "7" and 7 count as the same key. And
            ' evaluates both comparisons on every row.
            If Griglia.Item(1, k).Value = Griglia.Item(1, Riga).Value And Griglia.Item(3, k).Value = Griglia.Item(3, Riga).Value Then
                Return False
            End If
        Next
        ' No earlier row shares the key and document id, so this row opens the document's block.
        Return True
    End Function

End Class
