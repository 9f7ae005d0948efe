' Renders the electronic-invoice data entered on the form as an indented plain-text report and
' leaves it in VARTextbox2. The header parties come first, read from text boxes, check boxes,
' radio buttons and the VARCombobox values. Then each row of DataGridView1 is treated as one
' document: its key in column 1 selects the matching rows of every other grid, which all carry
' that key in their own column 1. The VAT summary is produced by emptying and refilling the
' DatiRiepilogoLinee table over objConnectionFTPA for each document and aggregating it with SQL.
' UNO, ValoreTemp and TamponeTempEsigibilita are reused throughout as scratch flags and values.
Imports System.Data.OleDb

Partial Public Class zFatturePA
    Inherits Form

    ''' <summary>
    ''' Builds the whole report in one local string and assigns it only at the very end. If a
    ''' grid-cell conversion or a query throws partway through, VARTextbox2 keeps its previous
    ''' contents.
    ''' </summary>
    Private Sub VisualizzazioneCiaro()
        Dim Senso As String

        ' NumeroOmaggio holds the current document's key from DataGridView1 column 1. Each child
        ' grid is filtered by comparing its own column 1 with this number.
        Dim NumeroOmaggio As Integer
        ' Abbuono counts how many lines of the totals block were printed, so that block is closed
        ' with a blank line only when it is not empty.
        Dim Abbuono As Integer
        ' Riga3 mirrors the outer loop index riga, and the document-header cells are read through
        ' it.
        Dim Riga3 As Integer

        ' Tamponee accumulates the entire report; every section appends to it and ends each line
        ' with vbCrLf.
        Dim Tamponee As String
        ' TamponeTempEsigibilita is a scratch suffix reused for several code-to-label
        ' translations: number of partners, liquidation state, discount type and VAT
        ' chargeability. It holds whatever was assigned last until it is reassigned.
        Dim TamponeTempEsigibilita As String

        ' Senso is one indentation step of four spaces. Nested fields repeat it, so a field two
        ' levels deep starts with eight spaces and an article-code detail starts with twelve.
        Senso = "    "
        TamponeTempEsigibilita = ""
        ' Transmission section. Section headings carry no indentation, and their fields are
        ' indented one step.
        Tamponee = "Dati relativi alla trasmissione" & vbCrLf
        ' The VARCombobox1 value and the TextBox3 text are joined with no separator, so they print
        ' as a single identifier string.
        Tamponee = Tamponee & Senso & "Identificativo del trasmittente: " & VARCombobox1 & TextBox3.Text & vbCrLf
        ' Removing the literal NNNN-AAAA means a box still showing that mask prints an empty value
        ' instead of the mask text.
        Tamponee = Tamponee & Senso & "Progressivo di invio: " & TextBox4.Text.Replace("NNNN-AAAA", "") & vbCrLf
        Tamponee = Tamponee & Senso & "Formato trasmissione: " & TextBox5.Text & vbCrLf
        Tamponee = Tamponee & Senso & "Codice Amministrazione desatinataria: " & TextBox6.Text & vbCrLf
        ' Optional contacts are emitted only for non-empty boxes. An empty box drops the whole
        ' line rather than printing a bare label.
        If TextBox7.Text <> "" Then
            Tamponee = Tamponee & Senso & "Contatto telefonico del trasmittente: " & TextBox7.Text & vbCrLf
        End If
        If TextBox8.Text <> "" Then
            Tamponee = Tamponee & Senso & "Contatto e-mail del trasmittente: " & TextBox8.Text & vbCrLf
        End If

        'CEDENTE/PRESTATORE
        Tamponee = Tamponee & vbCrLf
        ' Supplier section. Its identity fields sit two indentation steps deep under the Dati
        ' Anagrafici subheading.
        Tamponee = Tamponee & "Dati del cedente/prestatore" & vbCrLf
        Tamponee = Tamponee & Senso & "Dati Anagrafici" & vbCrLf
        Tamponee = Tamponee & Senso & Senso & "Identificativo fiscale ai fini IVA: " & VARCombobox2 & TextBox11.Text & vbCrLf
        If TextBox12.Text <> "" Then
            Tamponee = Tamponee & Senso & Senso & "Codice fiscale: " & TextBox12.Text & vbCrLf
        End If
        ' RadioButton1 chooses between a single organisation name and a person's first name,
        ' surname, optional title and optional codEORI. The representative, customer and
        ' intermediary blocks use the same switch with RadioButton3, RadioButton5 and
        ' RadioButton7.
        If RadioButton1.Checked Then
            Tamponee = Tamponee & Senso & Senso & "Denominazione: " & TextBox13.Text & vbCrLf
        Else
            Tamponee = Tamponee & Senso & Senso & "Nome: " & TextBox14.Text & vbCrLf
            Tamponee = Tamponee & Senso & Senso & "Cognome: " & TextBox15.Text & vbCrLf
            If TextBox16.Text <> "" Then
                Tamponee = Tamponee & Senso & Senso & "Titolo: " & TextBox16.Text & vbCrLf
            End If
            If TextBox17.Text <> "" Then
                Tamponee = Tamponee & Senso & Senso & "codEORI: " & TextBox17.Text & vbCrLf
            End If
        End If
        If TextBox18.Text <> "" Then
            Tamponee = Tamponee & Senso & Senso & "Albo professionale: " & TextBox18.Text & vbCrLf
        End If
        If TextBox19.Text <> "" Then
            Tamponee = Tamponee & Senso & Senso & "Provincia albo: " & TextBox19.Text & vbCrLf
        End If
        If TextBox20.Text <> "" Then
            Tamponee = Tamponee & Senso & Senso & "Numero iscrizione albo: " & TextBox20.Text & vbCrLf
        End If
        ' The register date is shown only when the box is neither empty nor still the AAAA-MM-GG
        ' mask. The same mask literal is treated as "no date" throughout the method.
        If (TextBox21.Text <> "" And TextBox21.Text <> "AAAA-MM-GG") Then
            Tamponee = Tamponee & Senso & Senso & "Data iscrizione albo: " & TextBox21.Text & vbCrLf
        End If
        Tamponee = Tamponee & Senso & Senso & "Regime fiscale: " & TextBox22.Text & vbCrLf

        Tamponee = Tamponee & Senso & "Dati della sede" & vbCrLf
        ' Street and house number are joined with a bare comma, so an empty house number still
        ' leaves a trailing comma after the street.
        Tamponee = Tamponee & Senso & Senso & "Indirizzo: " & TextBox23.Text & "," & TextBox24.Text & vbCrLf
        Tamponee = Tamponee & Senso & Senso & "CAP: " & TextBox25.Text & vbCrLf
        Tamponee = Tamponee & Senso & Senso & "Comune: " & TextBox26.Text & vbCrLf
        ' Provincia is printed only when the nation value is exactly IT; for any other nation only
        ' the nation line appears.
        If VARCombobox3 = "IT" Then
            Tamponee = Tamponee & Senso & Senso & "Provincia: " & TextBox27.Text & vbCrLf
        End If
        Tamponee = Tamponee & Senso & Senso & "Nazione: " & VARCombobox3 & vbCrLf

        ' CheckBox4 switches on the permanent-establishment block. Unlike the main address, its
        ' province line is printed whatever the nation is.
        If CheckBox4.Checked = True Then
            Tamponee = Tamponee & Senso & "Dati Stabile Organizzazione" & vbCrLf
            Tamponee = Tamponee & Senso & Senso & "Indirizzo: " & TextBox28.Text & "," & TextBox29.Text & vbCrLf
            Tamponee = Tamponee & Senso & Senso & "CAP: " & TextBox30.Text & vbCrLf
            Tamponee = Tamponee & Senso & Senso & "Comune: " & TextBox31.Text & vbCrLf
            Tamponee = Tamponee & Senso & Senso & "Provincia: " & TextBox32.Text & vbCrLf
            Tamponee = Tamponee & Senso & Senso & "Nazione: " & TextBox33.Text & vbCrLf
        End If

        ' CheckBox5 switches on the REA block. Inside it, capital is printed when any of
        ' CheckBox6, CheckBox7 or CheckBox8 is checked, and the partner count only when CheckBox8
        ' is checked.
        If CheckBox5.Checked = True Then
            Tamponee = Tamponee & Senso & "Dati Iscrizione REA" & vbCrLf
            Tamponee = Tamponee & Senso & Senso & "Provincia ufficio registro imprese: " & TextBox34.Text & vbCrLf
            Tamponee = Tamponee & Senso & Senso & "Numero di iscrizione: " & TextBox35.Text & vbCrLf
            If CheckBox6.Checked = True Or CheckBox7.Checked = True Or CheckBox8.Checked = True Then
                Tamponee = Tamponee & Senso & Senso & "Capitale sociale: " & TextBox36.Text & vbCrLf
            End If
            If CheckBox8.Checked = True Then
                ' Only the code SC gets the single-partner label. Any other value, including an
                ' empty one, is labelled as multi-partner.
                If VARCombobox4 = "SC" Then
                    TamponeTempEsigibilita = " (socio unico)"
                Else
                    TamponeTempEsigibilita = " (società pluripersonale)"
                End If
                Tamponee = Tamponee & Senso & Senso & "Numero soci: " & VARCombobox4 & TamponeTempEsigibilita & vbCrLf
            End If
            ' Only LN is labelled as not in liquidation. Every other value, including an empty
            ' one, is labelled as in liquidation, and this line is printed whenever the REA block
            ' is.
            If VARCombobox5 = "LN" Then
                TamponeTempEsigibilita = " (non in liquidazione)"
            Else
                TamponeTempEsigibilita = " (in stato di liquidazione)"
            End If
            Tamponee = Tamponee & Senso & Senso & "Stato di liquidazione: " & VARCombobox5 & TamponeTempEsigibilita & vbCrLf
        End If

        ' Supplier contacts and the administration reference are printed one step deep, outside
        ' the address subheadings, and only when non-empty.
        If TextBox37.Text <> "" Then
            Tamponee = Tamponee & Senso & "Contatto telefonico Sede: " & TextBox37.Text & vbCrLf
        End If
        If TextBox38.Text <> "" Then
            Tamponee = Tamponee & Senso & "Contatto fax Sede: " & TextBox38.Text & vbCrLf
        End If
        If TextBox39.Text <> "" Then
            Tamponee = Tamponee & Senso & "Contatto e-mail Sede: " & TextBox39.Text & vbCrLf
        End If
        If TextBox40.Text <> "" Then
            Tamponee = Tamponee & Senso & "Riferimento amministrazione: " & TextBox40.Text & vbCrLf
        End If

        'RAPPRESENTANTE FISCALE
        Tamponee = Tamponee & vbCrLf
        ' CheckBox1 includes the fiscal-representative block. When it is unchecked, the section is
        ' omitted entirely and its closing blank line is not added.
        If CheckBox1.Checked = True Then
            Tamponee = Tamponee & "Dati del rappresentante fiscale" & vbCrLf
            Tamponee = Tamponee & Senso & "Dati Anagrafici" & vbCrLf
            ' The VARCombobox6 value is joined to TextBox43 with no separator, in the same way as
            ' the supplier's VAT identifier.
            Tamponee = Tamponee & Senso & Senso & "Identificativo fiscale ai fini IVA: " & VARCombobox6 & TextBox43.Text & vbCrLf
            If TextBox44.Text <> "" Then
                Tamponee = Tamponee & Senso & Senso & "Codice Fiscale: " & TextBox44.Text & vbCrLf
            End If
            If RadioButton3.Checked = True Then
                Tamponee = Tamponee & Senso & Senso & "Denominazione: " & TextBox45.Text & vbCrLf
            Else
                Tamponee = Tamponee & Senso & Senso & "Nome: " & TextBox46.Text & vbCrLf
                Tamponee = Tamponee & Senso & Senso & "Cognome: " & TextBox47.Text & vbCrLf
                If TextBox48.Text <> "" Then
                    Tamponee = Tamponee & Senso & Senso & "Titolo: " & TextBox48.Text & vbCrLf
                End If
                If TextBox49.Text <> "" Then
                    Tamponee = Tamponee & Senso & Senso & "codEORI: " & TextBox49.Text & vbCrLf
                End If
            End If
            Tamponee = Tamponee & vbCrLf
        End If

        'CESSIONARIO/COMMITTENTE
        Tamponee = Tamponee & "Dati del cessionario/committente" & vbCrLf
        ' The customer section is always printed. Its text boxes run in descending order:
        ' TextBox56 down to TextBox50 for identity, and TextBox63 down to TextBox59 for the
        ' address.
        Tamponee = Tamponee & Senso & "Dati Anagrafici" & vbCrLf
        Tamponee = Tamponee & Senso & Senso & "Identificativo fiscale ai fini IVA: " & VARCombobox7 & TextBox56.Text & vbCrLf
        If TextBox55.Text <> "" Then
            Tamponee = Tamponee & Senso & Senso & "Codice Fiscale: " & TextBox55.Text & vbCrLf
        End If
        If RadioButton5.Checked = True Then
            Tamponee = Tamponee & Senso & Senso & "Denominazione: " & TextBox54.Text & vbCrLf
        Else
            Tamponee = Tamponee & Senso & Senso & "Nome: " & TextBox53.Text & vbCrLf
            Tamponee = Tamponee & Senso & Senso & "Cognome: " & TextBox52.Text & vbCrLf
            If TextBox51.Text <> "" Then
                Tamponee = Tamponee & Senso & Senso & "Titolo: " & TextBox51.Text & vbCrLf
            End If
            If TextBox50.Text <> "" Then
                Tamponee = Tamponee & Senso & Senso & "codEORI: " & TextBox50.Text & vbCrLf
            End If
        End If
        Tamponee = Tamponee & Senso & "Dati della sede" & vbCrLf
        Tamponee = Tamponee & Senso & Senso & "Indirizzo: " & TextBox63.Text & "," & TextBox62.Text & vbCrLf
        Tamponee = Tamponee & Senso & Senso & "CAP: " & TextBox61.Text & vbCrLf
        Tamponee = Tamponee & Senso & Senso & "Comune: " & TextBox60.Text & vbCrLf
        ' Same IT-only province rule as for the supplier, here driven by VARCombobox8.
        If VARCombobox8 = "IT" Then
            Tamponee = Tamponee & Senso & Senso & "Provincia: " & TextBox59.Text & vbCrLf
        End If
        Tamponee = Tamponee & Senso & Senso & "Nazione: " & VARCombobox8 & vbCrLf

        'TERZO INTERMEDIARIO
        Tamponee = Tamponee & vbCrLf
        ' CheckBox3 includes the third-party intermediary block, which ends with the issuer value
        ' from VARCombobox10 and a blank line.
        If CheckBox3.Checked = True Then
            Tamponee = Tamponee & "Dati del terzo intermediario" & vbCrLf
            Tamponee = Tamponee & Senso & "Dati Anagrafici" & vbCrLf
            Tamponee = Tamponee & Senso & Senso & "Identificativo fiscale ai fini IVA: " & VARCombobox9 & TextBox70.Text & vbCrLf
            If TextBox69.Text <> "" Then
                Tamponee = Tamponee & Senso & Senso & "Codice Fiscale: " & TextBox69.Text & vbCrLf
            End If
            If RadioButton7.Checked = True Then
                Tamponee = Tamponee & Senso & Senso & "Denominazione: " & TextBox68.Text & vbCrLf
            Else
                Tamponee = Tamponee & Senso & Senso & "Nome: " & TextBox67.Text & vbCrLf
                Tamponee = Tamponee & Senso & Senso & "Cognome: " & TextBox66.Text & vbCrLf
                If TextBox65.Text <> "" Then
                    Tamponee = Tamponee & Senso & Senso & "Titolo: " & TextBox65.Text & vbCrLf
                End If
                If TextBox64.Text <> "" Then
                    Tamponee = Tamponee & Senso & Senso & "codEORI: " & TextBox64.Text & vbCrLf
                End If
            End If
            Tamponee = Tamponee & Senso & "Soggetto emittente: " & VARCombobox10 & vbCrLf
            Tamponee = Tamponee & vbCrLf
        End If

        NumeroOmaggio = 0

        ' One pass per row of DataGridView1. Each row is a separate document, and every section
        ' that follows is repeated for it and appended to the same report.
        For riga = 0 To DataGridView1.RowCount - 1

            NumeroOmaggio = 0
            ' The cell is converted to Integer on assignment, so a non-numeric key raises an
            ' exception and stops the report. All later child-grid filters compare against this
            ' number.
            NumeroOmaggio = DataGridView1.Item(1, riga).Value

            Riga3 = riga

            'DATI GENERALI DEL DOCUMENTO
            Tamponee = Tamponee & "Dati generali del documento" & vbCrLf
            ' Columns 2 to 6 of the document row hold the type, currency, date, number and an
            ' optional suffix, in that order.
            Tamponee = Tamponee & Senso & "Tipologia documento: " & DataGridView1.Item(2, Riga3).Value & vbCrLf
            Tamponee = Tamponee & Senso & "Valuta importi: " & DataGridView1.Item(3, Riga3).Value & vbCrLf
            ' Clearing the AAAA-MM-GG mask prints an empty date when none was entered.
            Tamponee = Tamponee & Senso & "Data documento: " & DataGridView1.Item(4, Riga3).Value.ToString.Replace("AAAA-MM-GG", "") & vbCrLf
            ' A suffix in column 6 that is empty or a single space gives a two-part number;
            ' anything else gives three parts. Example: number 15 with suffix A prints 15/, then
            ' the first four characters of the date, then /A. Substring(0, 4) needs a date string
            ' of at least four characters; if the mask was left in place it yields AAAA.
            If DataGridView1.Item(6, Riga3).Value = "" Or DataGridView1.Item(6, Riga3).Value = " " Then
                Tamponee = Tamponee & Senso & "Numero documento: " & DataGridView1.Item(5, Riga3).Value & "/" & DataGridView1.Item(4, Riga3).Value.ToString.Substring(0, 4) & vbCrLf
            Else
                Tamponee = Tamponee & Senso & "Numero documento: " & DataGridView1.Item(5, Riga3).Value & "/" & DataGridView1.Item(4, Riga3).Value.ToString.Substring(0, 4) & "/" & DataGridView1.Item(6, Riga3).Value & vbCrLf
            End If
            'RITENUTA DI ACCONTO
            If DataGridView1.Item(7, Riga3).Value <> "" Then
                ' The withholding block appears only when column 7, the withholding type, is
                ' non-empty. Columns 8 to 10 are then printed even if they are empty.
                Tamponee = Tamponee & Senso & "Ritenuta di acconto" & vbCrLf
                Tamponee = Tamponee & Senso & Senso & "Tipologia ritenuta: " & DataGridView1.Item(7, Riga3).Value & vbCrLf
                Tamponee = Tamponee & Senso & Senso & "Importo ritenuta: " & DataGridView1.Item(8, Riga3).Value & vbCrLf
                Tamponee = Tamponee & Senso & Senso & "Aliquota ritenuta: " & DataGridView1.Item(9, Riga3).Value & vbCrLf
                Tamponee = Tamponee & Senso & Senso & "Causale ritenuta: " & DataGridView1.Item(10, Riga3).Value & vbCrLf
            End If
            'BOLLO
            If DataGridView1.Item(11, Riga3).Value <> "" Then
                ' Stamp duty depends only on column 11 being non-empty; that same column supplies
                ' the printed amount.
                Tamponee = Tamponee & Senso & "Bollo" & vbCrLf
                Tamponee = Tamponee & Senso & Senso & "Importo bollo: " & DataGridView1.Item(11, Riga3).Value & vbCrLf
            End If

            ' Every pension-fund row of DataGridView5 whose column 1 equals the document key is
            ' printed, and each one gets its own heading.
            For i = 0 To DataGridView5.RowCount - 1

                'DATI CASSA PREVIDENZA (INARCASSA, ...)
                If DataGridView5.Item(1, i).Value = NumeroOmaggio Then
                    Tamponee = Tamponee & Senso & "Cassa Previdenziale" & vbCrLf
                    Tamponee = Tamponee & Senso & Senso & "Tipologia: " & DataGridView5.Item(2, i).Value & vbCrLf
                    Tamponee = Tamponee & Senso & Senso & "Importo: " & DataGridView5.Item(3, i).Value & vbCrLf
                    Tamponee = Tamponee & Senso & Senso & "Aliquota: " & DataGridView5.Item(4, i).Value & vbCrLf
                    ' These checks compare text, so only the exact string 0.00 suppresses the
                    ' line. A value written as 0 or 0.0 would still be printed.
                    If DataGridView5.Item(5, i).Value <> "0.00" Then
                        Tamponee = Tamponee & Senso & Senso & "Imponibile: " & DataGridView5.Item(5, i).Value & vbCrLf
                    End If
                    Tamponee = Tamponee & Senso & Senso & "Aliquota IVA: " & DataGridView5.Item(6, i).Value & vbCrLf
                    ' Withholding on the fund is shown unless the cell reads NO or is empty.
                    If DataGridView5.Item(7, i).Value <> "NO" And DataGridView5.Item(7, i).Value <> "" Then
                        Tamponee = Tamponee & Senso & Senso & "Ritenuta: " & DataGridView5.Item(7, i).Value & vbCrLf
                    End If
                    ' Natura is printed only when the fund's VAT rate text is exactly 0.00.
                    If DataGridView5.Item(6, i).Value = "0.00" Then
                        Tamponee = Tamponee & Senso & Senso & "Natura: " & DataGridView5.Item(8, i).Value & vbCrLf
                    End If
                    If DataGridView5.Item(9, i).Value <> "" Then
                        Tamponee = Tamponee & Senso & Senso & "Riferimento Amministrazione: " & DataGridView5.Item(9, i).Value & vbCrLf
                    End If
                End If
            Next

            ' UNO is a shared once-only flag: 0 means the heading has not been printed yet, 1
            ' means it has. It is reset before and after sections so each later section starts
            ' fresh.
            UNO = 0
            'CICLO PER LO SCONTO DELLA FATTURA
            For i = 0 To DataGridView6.RowCount - 1
                ' All discount and surcharge rows of the document are listed under a single
                ' heading, in grid order.
                If DataGridView6.Item(1, i).Value = NumeroOmaggio Then
                    If UNO = 0 Then
                        Tamponee = Tamponee & Senso & "Sconto/Maggiorazione" & vbCrLf
                    End If
                    UNO = 1
                    ' SC is labelled as a discount; any other type is labelled as a surcharge.
                    If DataGridView6.Item(2, i).Value = "SC" Then
                        TamponeTempEsigibilita = " (sconto)"
                    Else
                        TamponeTempEsigibilita = " (maggiorazione)"
                    End If
                    Tamponee = Tamponee & Senso & Senso & "Tipologia: " & DataGridView6.Item(2, i).Value & TamponeTempEsigibilita & vbCrLf
                    ' Percentage and amount are each omitted when their text is exactly 0.00, so a
                    ' row can show one, both or neither.
                    If DataGridView6.Item(3, i).Value <> "0.00" Then
                        Tamponee = Tamponee & Senso & Senso & "Percentuale: " & DataGridView6.Item(3, i).Value & vbCrLf
                    End If
                    If DataGridView6.Item(4, i).Value <> "0.00" Then
                        Tamponee = Tamponee & Senso & Senso & "Importo: " & DataGridView6.Item(4, i).Value & vbCrLf
                    End If
                End If
            Next i
            UNO = 0

            Tamponee = Tamponee & vbCrLf

            'IMPORTO TOTALE DOCUMENTO
            Abbuono = 0
            ' The totals block holds the document total, rounding, reason and the Art.73 flag,
            ' each printed only when present. Abbuono records whether anything was printed.
            If DataGridView1.Item(12, Riga3).Value <> "0.00" Then
                Tamponee = Tamponee & Senso & "Importo totale documento: " & DataGridView1.Item(12, Riga3).Value & vbCrLf
                Abbuono = Abbuono + 1
            End If
            'ROUND
            If DataGridView1.Item(13, Riga3).Value <> "0.00" Then
                Tamponee = Tamponee & Senso & "Arrotondamento: " & DataGridView1.Item(13, Riga3).Value & vbCrLf
                Abbuono = Abbuono + 1
            End If
            'CAUSALE
            If DataGridView1.Item(14, Riga3).Value <> "" Then
                Tamponee = Tamponee & Senso & "Causale: " & DataGridView1.Item(14, Riga3).Value & vbCrLf
                Abbuono = Abbuono + 1
            End If
            'ART.73
            If DataGridView1.Item(15, Riga3).Value <> "" Then
                ' Only the presence of a value in column 15 matters; the value itself is not
                ' printed.
                Tamponee = Tamponee & Senso & "Art.73" & vbCrLf
                Abbuono = Abbuono + 1
            End If
            If Abbuono > 0 Then
                ' A blank line separates the totals block only when at least one of its four lines
                ' was written.
                Tamponee = Tamponee & vbCrLf
            End If


            'DATI ORDINE DI ACQUISTO
            If DataGridView7.RowCount > 0 Then
                ' Stringa remembers the identifiers already printed for this grid, so each order
                ' identifier appears once per document. The array gets RowCount+1 slots because VB
                ' array bounds are upper indices, and every slot used starts as an empty string.
                ' Example: rows 0 and 2 of the same document both carry identifier X. Row 0 prints
                ' and stores X in Stringa(0); row 2 then finds X and is skipped.
                Dim Stringa(DataGridView7.RowCount) As String
                For i = 0 To DataGridView7.RowCount - 1
                    Stringa(i) = ""
                Next
                For i = 0 To DataGridView7.RowCount - 1
                    If DataGridView7.Item(1, i).Value = NumeroOmaggio Then
                        UNO = 0
                        For ii = 0 To DataGridView7.RowCount - 1
                            ' The scan covers every slot, including ones not yet filled. Unfilled
                            ' slots hold an empty string, so a row whose identifier is empty
                            ' always matches and is never printed.
                            If DataGridView7.Item(3, i).Value = Stringa(ii) Then
                                UNO = 1
                            End If
                        Next
                        If UNO = 0 Then
                            Tamponee = Tamponee & Senso & "Dati dell'Ordine di Acquisto" & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Identificativo ordine di acquisto: " & DataGridView7.Item(3, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Data Ordine Acquisto: " & DataGridView7.Item(4, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Num Item Ordine Acquisto: " & DataGridView7.Item(5, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cod. CUP Ordine Acquisto: " & DataGridView7.Item(6, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cod. CIG Ordine Acquisto: " & DataGridView7.Item(7, i).Value & vbCrLf
                            Tamponee = Tamponee & vbCrLf
                            ' The identifier is stored at the row's own index, which no other row
                            ' uses, so an earlier entry is never overwritten.
                            Stringa(i) = DataGridView7.Item(3, i).Value
                        End If
                        UNO = 0
                    End If
                Next
            End If

            'DATI CONTRATTO
            If DataGridView8.RowCount > 0 Then
                ' Contract references use the same de-duplication on column 3 as the purchase
                ' orders. The Stringa declared here is a separate array, scoped to this block.
                Dim Stringa(DataGridView8.RowCount) As String
                For i = 0 To DataGridView8.RowCount - 1
                    Stringa(i) = ""
                Next
                For i = 0 To DataGridView8.RowCount - 1
                    If DataGridView8.Item(1, i).Value = NumeroOmaggio Then
                        UNO = 0
                        For ii = 0 To DataGridView8.RowCount - 1
                            If DataGridView8.Item(3, i).Value = Stringa(ii) Then
                                UNO = 1
                            End If
                        Next
                        If UNO = 0 Then
                            Tamponee = Tamponee & Senso & "Dati del Contratto" & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Identificativo Contratto: " & DataGridView8.Item(3, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Data Contratto: " & DataGridView8.Item(4, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Num Item Contratto: " & DataGridView8.Item(5, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cod. CUP Contratto: " & DataGridView8.Item(6, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cod. CIG Contratto: " & DataGridView8.Item(7, i).Value & vbCrLf
                            Tamponee = Tamponee & vbCrLf
                            Stringa(i) = DataGridView8.Item(3, i).Value
                        End If
                        UNO = 0
                    End If
                Next
            End If

            'DATI CONVENZIONE
            If DataGridView9.RowCount > 0 Then
                ' Agreement references, de-duplicated on column 3 in the same way.
                Dim Stringa(DataGridView9.RowCount) As String
                For i = 0 To DataGridView9.RowCount - 1
                    Stringa(i) = ""
                Next
                For i = 0 To DataGridView9.RowCount - 1
                    If DataGridView9.Item(1, i).Value = NumeroOmaggio Then
                        UNO = 0
                        For ii = 0 To DataGridView9.RowCount - 1
                            If DataGridView9.Item(3, i).Value = Stringa(ii) Then
                                UNO = 1
                            End If
                        Next
                        If UNO = 0 Then
                            Tamponee = Tamponee & Senso & "Dati della Convenzione" & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Identificativo Convenzione: " & DataGridView9.Item(3, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Data Convenzione: " & DataGridView9.Item(4, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Num Item Convenzione: " & DataGridView9.Item(5, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cod. CUP Convenzione: " & DataGridView9.Item(6, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cod. CIG Convenzione: " & DataGridView9.Item(7, i).Value & vbCrLf
                            Tamponee = Tamponee & vbCrLf
                            Stringa(i) = DataGridView9.Item(3, i).Value
                        End If
                        UNO = 0
                    End If
                Next
            End If

            'DATI DELLA RICEZIONE
            If DataGridView10.RowCount > 0 Then
                ' Receipt references, de-duplicated on column 3 in the same way.
                Dim Stringa(DataGridView10.RowCount) As String
                For i = 0 To DataGridView10.RowCount - 1
                    Stringa(i) = ""
                Next
                For i = 0 To DataGridView10.RowCount - 1
                    If DataGridView10.Item(1, i).Value = NumeroOmaggio Then
                        UNO = 0
                        For ii = 0 To DataGridView10.RowCount - 1
                            If DataGridView10.Item(3, i).Value = Stringa(ii) Then
                                UNO = 1
                            End If
                        Next
                        If UNO = 0 Then
                            Tamponee = Tamponee & Senso & "Dati della Ricezione" & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Identificativo Ricezione: " & DataGridView10.Item(3, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Data Ricezione: " & DataGridView10.Item(4, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Num Item Ricezione: " & DataGridView10.Item(5, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cod. CUP Ricezione: " & DataGridView10.Item(6, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cod. CIG Ricezione: " & DataGridView10.Item(7, i).Value & vbCrLf
                            Tamponee = Tamponee & vbCrLf
                            Stringa(i) = DataGridView10.Item(3, i).Value
                        End If
                        UNO = 0
                    End If
                Next
            End If

            'DATI DELLA FATTURA COLLEGATA
            If DataGridView11.RowCount > 0 Then
                ' Linked-invoice references, de-duplicated on column 3 in the same way; here the
                ' heading is followed by an extra blank line.
                Dim Stringa(DataGridView11.RowCount) As String
                For i = 0 To DataGridView11.RowCount - 1
                    Stringa(i) = ""
                Next
                For i = 0 To DataGridView11.RowCount - 1
                    If DataGridView11.Item(1, i).Value = NumeroOmaggio Then
                        UNO = 0
                        For ii = 0 To DataGridView11.RowCount - 1
                            If DataGridView11.Item(3, i).Value = Stringa(ii) Then
                                UNO = 1
                            End If
                        Next
                        If UNO = 0 Then
                            Tamponee = Tamponee & Senso & "Dati della Fattura Collegata" & vbCrLf & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Identificativo Fattura Collegata: " & DataGridView11.Item(3, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Data Fattura Collegata: " & DataGridView11.Item(4, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Num Item Fattura Collegata: " & DataGridView11.Item(5, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cod. CUP Fattura Collegata: " & DataGridView11.Item(6, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cod. CIG Fattura Collegata: " & DataGridView11.Item(7, i).Value & vbCrLf
                            Tamponee = Tamponee & vbCrLf
                            Stringa(i) = DataGridView11.Item(3, i).Value
                        End If
                        UNO = 0
                    End If
                Next
            End If

            'DATI SAL
            UNO = 0
            ' Every matching progress-phase row is listed under a single heading, with no
            ' de-duplication; each entry is followed by a blank line.
            If DataGridView12.RowCount > 0 Then
                For i = 0 To DataGridView12.RowCount - 1
                    If DataGridView12.Item(1, i).Value = NumeroOmaggio Then
                        If UNO = 0 Then
                            Tamponee = Tamponee & Senso & "Dati SAL" & vbCrLf
                            UNO = 1
                        End If
                        Tamponee = Tamponee & Senso & Senso & "Riferimento Fase: " & DataGridView12.Item(2, i).Value & vbCrLf
                        Tamponee = Tamponee & vbCrLf
                    End If
                Next
            End If

            'DATI DDT
            UNO = 0
            'DdtNumero, DdtData, DdtNumeroRiga
            UNO = 0
            ' Transport-document rows: the number, date and referenced line number come from
            ' columns 3 to 5. All matching rows are listed under one heading.
            If DataGridView13.RowCount > 0 Then
                For i = 0 To DataGridView13.RowCount - 1
                    If DataGridView13.Item(1, i).Value = NumeroOmaggio Then
                        If UNO = 0 Then
                            Tamponee = Tamponee & Senso & "Dati DDT" & vbCrLf
                            UNO = 1
                        End If
                        Tamponee = Tamponee & Senso & Senso & "Numero DDT: " & DataGridView13.Item(3, i).Value & vbCrLf
                        Tamponee = Tamponee & Senso & Senso & "Data DDT: " & DataGridView13.Item(4, i).Value & vbCrLf
                        Tamponee = Tamponee & Senso & Senso & "Riferimento Numero Linea: " & DataGridView13.Item(5, i).Value & vbCrLf
                        Tamponee = Tamponee & vbCrLf
                    End If
                Next
            End If

            'DATI TRASPORTO
            UNO = 0
            ' Carrier and transport data. Only the country ID and the code are printed
            ' unconditionally; every other field appears only when its cell is non-empty.
            If DataGridView14.RowCount > 0 Then
                For i = 0 To DataGridView14.RowCount - 1
                    If DataGridView14.Item(1, i).Value = NumeroOmaggio Then
                        If UNO = 0 Then
                            Tamponee = Tamponee & Senso & "Dati Trasporto (Vettore)" & vbCrLf
                            UNO = 1
                        End If
                        Tamponee = Tamponee & Senso & Senso & "ID Paese: " & DataGridView14.Item(3, i).Value & vbCrLf
                        Tamponee = Tamponee & Senso & Senso & "ID Codice: " & DataGridView14.Item(4, i).Value & vbCrLf
                        If DataGridView14.Item(5, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Codice Fiscale: " & DataGridView14.Item(5, i).Value & vbCrLf
                        End If
                        ' A non-empty denomination in column 6 replaces the first-name and surname
                        ' columns 7 and 8.
                        If DataGridView14.Item(6, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Denominazione: " & DataGridView14.Item(6, i).Value & vbCrLf
                        Else
                            Tamponee = Tamponee & Senso & Senso & "Nome: " & DataGridView14.Item(7, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Cognome: " & DataGridView14.Item(8, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(9, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Tiotolo: " & DataGridView14.Item(9, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(10, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Codice EORI: " & DataGridView14.Item(10, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(11, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Numero licenza guida: " & DataGridView14.Item(11, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(12, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Mezzo di trasporto: " & DataGridView14.Item(12, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(13, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Causale Trasporto: " & DataGridView14.Item(13, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(14, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Numero Colli: " & DataGridView14.Item(14, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(15, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Descrizione: " & DataGridView14.Item(15, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(16, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Peso unità di misura: " & DataGridView14.Item(16, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(17, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Peso lordo: " & DataGridView14.Item(17, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(18, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Peso netto: " & DataGridView14.Item(18, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(19, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Data e ora ritiro: " & DataGridView14.Item(19, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(20, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Data inizio trasporto: " & DataGridView14.Item(20, i).Value & vbCrLf
                        End If
                        ' The delivery-terms value in column 21 gates the whole address block in
                        ' columns 22 to 27, which is then printed even where those cells are
                        ' empty.
                        If DataGridView14.Item(21, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Tipo Resa: " & DataGridView14.Item(21, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Indirizzo: " & DataGridView14.Item(22, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Numero Civico: " & DataGridView14.Item(23, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "CAP: " & DataGridView14.Item(24, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Comune: " & DataGridView14.Item(25, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Provincia: " & DataGridView14.Item(26, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & "Nazione: " & DataGridView14.Item(27, i).Value & vbCrLf
                        End If
                        If DataGridView14.Item(28, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & Senso & "Data e ora consegna: " & DataGridView14.Item(28, i).Value & vbCrLf
                        End If

                        Tamponee = Tamponee & vbCrLf
                    End If
                Next
            End If

            'DATI FATT CHE COLLEGANO
            UNO = 0
            'FatturaPrincipaleNumero, FatturaPrincipaleData
            If DataGridView15.RowCount > 0 Then
                ' Only the first matching main-invoice row is reported; Exit For stops the scan
                ' after it.
                For i = 0 To DataGridView15.RowCount - 1
                    If DataGridView15.Item(1, i).Value = NumeroOmaggio Then
                        Tamponee = Tamponee & Senso & "Fattura Principale" & vbCrLf
                        Tamponee = Tamponee & Senso & Senso & "Numero Fattura Principale: " & DataGridView15.Item(2, i).Value & vbCrLf
                        Tamponee = Tamponee & Senso & Senso & "Data Fattura Principale: " & DataGridView15.Item(3, i).Value & vbCrLf
                        Tamponee = Tamponee & vbCrLf
                        Exit For
                    End If
                Next
            End If

            ' IntestLinee makes the detail-lines heading appear once per document, and only if at
            ' least one line matches.
            Dim IntestLinee As Integer = 0
            For ii = 0 To DataGridView2.RowCount - 1 'RIGHE PRT
                ' Each row of DataGridView2 whose column 1 is the document key is one detail line.
                ' Its column 3 is the line number, which links it to the article-code,
                ' line-discount and management-data grids.
                If DataGridView2.Item(1, ii).Value = NumeroOmaggio Then

                    If IntestLinee = 0 Then
                        Tamponee = Tamponee & "Dati relativi alle linee di dettaglio della fornitura" & vbCrLf
                        IntestLinee = 1
                    End If
                    Tamponee = Tamponee & Senso & "Nr. Linea: " & DataGridView2.Item(3, ii).Value & vbCrLf
                    Tamponee = Tamponee & Senso & Senso & "Descrizione bene/servizio: " & DataGridView2.Item(5, ii).Value & vbCrLf

                    'CICLO PER INDIVIDUARE LE CODIFICHE DI ARTICOLO
                    For i = 0 To DataGridView3.RowCount - 1
                        ' Article codes must match both the document key and the line number, so
                        ' codes attached to the same line number in other documents are not mixed
                        ' in.
                        If DataGridView3.Item(1, i).Value = NumeroOmaggio And DataGridView3.Item(2, i).Value = DataGridView2.Item(3, ii).Value Then
                            Tamponee = Tamponee & Senso & Senso & "Codice articolo" & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & Senso & "Tipologia codice articolo: " & DataGridView3.Item(3, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & Senso & "Valore codice articolo: " & DataGridView3.Item(4, i).Value & vbCrLf
                        End If
                    Next
                    ' Quantity and unit are printed together, and only when the quantity text is
                    ' not exactly 0.00.
                    If DataGridView2.Item(6, ii).Value <> "0.00" Then
                        Tamponee = Tamponee & Senso & Senso & "Quantità: " & DataGridView2.Item(6, ii).Value & vbCrLf
                        Tamponee = Tamponee & Senso & Senso & "Unità di misura: " & DataGridView2.Item(7, ii).Value & vbCrLf
                    End If
                    ' Period start and end dates are skipped only while they still hold the
                    ' AAAA-MM-GG mask; an empty cell is still printed.
                    If DataGridView2.Item(8, ii).Value <> "AAAA-MM-GG" Then
                        Tamponee = Tamponee & Senso & Senso & "Data inizio periodo di riferimento: " & DataGridView2.Item(8, ii).Value & vbCrLf
                    End If
                    If DataGridView2.Item(9, ii).Value <> "AAAA-MM-GG" Then
                        Tamponee = Tamponee & Senso & Senso & "Data fine periodo di riferimento: " & DataGridView2.Item(9, ii).Value & vbCrLf
                    End If
                    Tamponee = Tamponee & Senso & Senso & "Valore Unitario: " & DataGridView2.Item(10, ii).Value & vbCrLf

                    UNO = 0
                    ' ValoreTemp starts as the line's total price from column 11, with the dot
                    ' turned into a comma. The later implicit string-to-number conversions then
                    ' read it as a decimal, which depends on a culture whose decimal separator is
                    ' the comma.
                    ValoreTemp = DataGridView2.Item(11, ii).Value.ToString.Replace(".", ",")

                    'CICLO PER INDIVIDUARE LO SCONTO/Maggiorazione DELLA LINEA DI PRT
                    For i = 0 To DataGridView16.RowCount - 1
                        ' Each discount or surcharge row for this document and line is listed and
                        ' applied to ValoreTemp, in grid order.
                        If DataGridView16.Item(1, i).Value = NumeroOmaggio And DataGridView16.Item(2, i).Value = DataGridView2.Item(3, ii).Value Then
                            If UNO = 0 Then
                                Tamponee = Tamponee & Senso & Senso & "Sconto/Maggiorazione" & vbCrLf
                                UNO = 1
                            End If
                            Tamponee = Tamponee & Senso & Senso & Senso & "Tipo: " & DataGridView16.Item(3, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & Senso & "Percentuale(%): " & DataGridView16.Item(4, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & Senso & Senso & "Importo: " & DataGridView16.Item(5, i).Value & vbCrLf
                            If DataGridView16.Item(3, i).Value = "SC" Then
                                ' Worked example: ValoreTemp 100.00 and an SC row with amount
                                ' 10.00 give 100,00 - 10,00 * 1 = 90; a row of any other type
                                ' gives 110. The * (1) makes the right operand numeric, so the +
                                ' in the surcharge branch adds instead of concatenating two
                                ' strings.
                                ValoreTemp = ValoreTemp.ToString.Replace(".", ",") - DataGridView16.Item(5, i).Value.ToString.Replace(".", ",") * (1)
                            Else
                                ValoreTemp = ValoreTemp.ToString.Replace(".", ",") + DataGridView16.Item(5, i).Value.ToString.Replace(".", ",") * (1)
                            End If
                            Tamponee = Tamponee & vbCrLf
                        End If
                    Next i
                    UNO = 0

                    ValoreTemp = ValoreTemp

                    ' The printed total is the line price after all its discounts and surcharges,
                    ' passed through NumeroConDecimali.
                    Tamponee = Tamponee & Senso & Senso & "Valore totale: " & NumeroConDecimali(ValoreTemp.ToString) & vbCrLf
                    Tamponee = Tamponee & Senso & Senso & "IVA (%): " & DataGridView2.Item(12, ii).Value & vbCrLf
                    ' Natura is printed only when the line's VAT rate text is exactly 0.00.
                    If DataGridView2.Item(12, ii).Value = "0.00" Then
                        Tamponee = Tamponee & Senso & Senso & "Natura : " & DataGridView2.Item(14, ii).Value & vbCrLf
                    End If
                    If DataGridView2.Item(13, ii).Value <> "" Then
                        Tamponee = Tamponee & Senso & Senso & "Ritenuta : " & DataGridView2.Item(13, ii).Value & vbCrLf
                    End If

                    If DataGridView2.Item(15, ii).Value <> "" Then
                        Tamponee = Tamponee & Senso & Senso & "Riferimento Amministrazione: " & DataGridView2.Item(15, ii).Value & vbCrLf
                    End If

                ' This blank line and the management-data block below still sit inside the If for
                ' the matching line. They are therefore repeated for every detail line of the
                ' document.
                Tamponee = Tamponee & vbCrLf

                'DATI GESTIONALI

                If DataGridView18.RowCount > 0 Then
                    ' Management-data rows are matched on document key and line number. The text
                    ' reference is skipped when empty, the number when exactly 0.00, and the date
                    ' while it still holds the AAAA-MM-GG mask.
                    UNO = 0
                    For ik = 0 To DataGridView18.RowCount - 1
                        If DataGridView18.Item(1, ik).Value = NumeroOmaggio And DataGridView18.Item(2, ik).Value = DataGridView2.Item(3, ii).Value Then

                            If UNO = 0 Then
                                Tamponee = Tamponee & Senso & Senso & "Altri Dati Gestionali" & vbCrLf
                                UNO = 1
                            End If
                            Tamponee = Tamponee & Senso & Senso & Senso & "Tipo Dato: " & DataGridView18.Item(3, ik).Value & vbCrLf
                            If DataGridView18.Item(4, ik).Value <> "" Then
                                Tamponee = Tamponee & Senso & Senso & Senso & "Riferimento Testo: " & DataGridView18.Item(4, ik).Value & vbCrLf
                            End If
                            If DataGridView18.Item(5, ik).Value <> "0.00" Then
                                Tamponee = Tamponee & Senso & Senso & Senso & "Riferimento Numero: " & DataGridView18.Item(5, ik).Value & vbCrLf
                            End If
                            If DataGridView18.Item(6, ik).Value <> "AAAA-MM-GG" Then
                                Tamponee = Tamponee & Senso & Senso & Senso & "Riferimento Data: " & DataGridView18.Item(6, ik).Value & vbCrLf
                            End If
                        End If
                    Next
                End If
                UNO = 0
                End If
            Next
            ' Closes the detail-lines section of the current document with a blank line.
            Tamponee = Tamponee & vbCrLf


            'CICLO DI CALCOLO PER LA CASSA PREVIDENZIALE
            Dim AliquotaCassaPrev1923 As Double
            ' AliquotaCassaPrev1923 and AliqCassa carry the pension-fund value and its VAT rate
            ' text from the line loop into the summary. They start at 0 and empty for each
            ' document.
            Dim AliqCassa As String = ""
            AliquotaCassaPrev1923 = 0

            ' The summary is rebuilt only when DataGridView2 has rows. The Finally closes the
            ' connection whenever it is open, whether this method opened it or it was already open
            ' on entry.
            If DataGridView2.RowCount > 0 Then
                Try
                If objConnectionFTPA.State = ConnectionState.Closed Then
                    objConnectionFTPA.Open()
                End If

                Dim M As Object
                Dim TotaleImponibile As Double
                Dim TotaleImpSconto As Double
                Dim TamponeTempSconto As Double
                Dim TamponeImponibile As String
                Dim TamponeImposta As String


                ' The scratch table is emptied first so the sums below cover only the current
                ' document's lines. Without this, rows from the previous document would be
                ' aggregated as well.
                M = "DELETE * FROM DatiRiepilogoLinee"
                Dim objCommand4 As New OleDbCommand(M, objConnectionFTPA)
                Dim objValue4 As OleDbDataAdapter
                objValue4 = objCommand4.ExecuteScalar

                Dim Scinto As Integer
                ' Scinto records whether the line had a discount (1) or a surcharge (2). With
                ' several rows the last one sets the flag, but every amount is applied.
                For i = 0 To DataGridView2.RowCount - 1

                    Scinto = 0
                    If DataGridView2.Item(1, i).Value = NumeroOmaggio Then
                        TamponeTempSconto = 0
                        ' Column 20 is the line's stored taxable amount, converted with comma
                        ' decimals in the same way as ValoreTemp.
                        TotaleImponibile = DataGridView2.Item(20, i).Value.ToString.Replace(".", ",")
                        TotaleImpSconto = 0
                        'CICLO PER LO SCONTO DELLA LINEA DI PRT
                        For ii = 0 To DataGridView16.RowCount - 1
                            ' Example: a taxable 200.00 with one SC row of 20.00 gives 180, and a
                            ' surcharge row of 20.00 would give 220. Two SC rows of 20.00 and
                            ' 10.00 give 170.
                            If DataGridView2.Item(1, i).Value = DataGridView16.Item(1, ii).Value And DataGridView2.Item(3, i).Value = DataGridView16.Item(2, ii).Value Then
                                TamponeTempSconto = DataGridView16.Item(5, ii).Value.ToString.Replace(".", ",")
                                If DataGridView16.Item(3, ii).Value = "SC" Then
                                    Scinto = 1
                                    TotaleImponibile = TotaleImponibile - TamponeTempSconto
                                Else
                                    Scinto = 2
                                    TotaleImponibile = TotaleImponibile + TamponeTempSconto
                                End If
                            End If
                        Next ii
                        'CICLO PER PRENDERE L'ALIQUOTA DELLA CASSA PREV PRT
                        For ii = 0 To DataGridView5.RowCount - 1
                            ' The last fund row of this document wins. Column 3 is the value
                            ' printed earlier as the fund amount, and column 6 is its VAT rate
                            ' text.
                            If DataGridView2.Item(1, i).Value = DataGridView5.Item(1, ii).Value Then
                                AliquotaCassaPrev1923 = DataGridView5.Item(3, ii).Value
                                AliqCassa = DataGridView5.Item(6, ii).Value.ToString
                            End If
                        Next
                        ' Scales the fund value by one hundredth; for example, 40 becomes 0.4, and
                        ' this scaled value is what the summary later adds to the fund's rate.
                        AliquotaCassaPrev1923 = AliquotaCassaPrev1923 / 100
                        M = "INSERT INTO DatiRiepilogoLinee (ID_Riga,ID_Fattura,NumLinea,IVA,Natura,SpeseAccessorie,Arrotondamento,Imponibile,Imposta,EsigibilitaIVA,RifNormativa) VALUES "
                        ' With a discount or surcharge, taxable and tax are recomputed from the
                        ' adjusted amount: 180 at rate 22 gives 180 / 100 * 22 = 39.6. Without
                        ' one, the stored columns 20 and 21 are inserted unchanged.
                        If Scinto <> 0 Then
                            ' Commas are turned back into dots before formatting because the value
                            ' is written into SQL text, where the decimal separator is a dot.
                            TamponeImponibile = NumeroConDecimali(TotaleImponibile.ToString.Replace(",", "."))
                            TotaleImpSconto = (TotaleImponibile / 100) * (DataGridView2.Item(12, i).Value.ToString.Replace(".", ","))
                            TamponeImposta = NumeroConDecimali(TotaleImpSconto.ToString.Replace(",", "."))
                            ' Numeric columns are concatenated into the SQL as literals. Text
                            ' columns 17, 22 and 23 are quoted and their apostrophes doubled, so a
                            ' value containing an apostrophe still forms one literal.
                            M = M & "(" & DataGridView2.Item(0, i).Value & "," & DataGridView2.Item(1, i).Value & "," & DataGridView2.Item(3, i).Value & "," & DataGridView2.Item(16, i).Value & ",'" & DataGridView2.Item(17, i).Value.ToString.Replace("'", "''") & "'," & DataGridView2.Item(18, i).Value & "," & DataGridView2.Item(19, i).Value & "," & TamponeImponibile & "," & TamponeImposta & ",'" & DataGridView2.Item(22, i).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(23, i).Value.ToString.Replace("'", "''") & "')"
                        Else
                            M = M & "(" & DataGridView2.Item(0, i).Value & "," & DataGridView2.Item(1, i).Value & "," & DataGridView2.Item(3, i).Value & "," & DataGridView2.Item(16, i).Value & ",'" & DataGridView2.Item(17, i).Value.ToString.Replace("'", "''") & "'," & DataGridView2.Item(18, i).Value & "," & DataGridView2.Item(19, i).Value & "," & DataGridView2.Item(20, i).Value & "," & DataGridView2.Item(21, i).Value & ",'" & DataGridView2.Item(22, i).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(23, i).Value.ToString.Replace("'", "''") & "')"
                        End If
                        Dim objCommand5 As New OleDbCommand(M, objConnectionFTPA)
                        Dim objValue5 As OleDbDataAdapter
                        objValue5 = objCommand5.ExecuteScalar
                        Scinto = 0
                    End If
                Next

                ' If no line of this document was inserted, the whole summary, including its
                ' heading, is skipped.
                M = "SELECT count(*) FROM DatiRiepilogoLinee"
                Dim objCommand2 As New OleDbCommand(M, objConnectionFTPA)
                Dim RDR2 As OleDbDataReader
                RDR2 = objCommand2.ExecuteReader()
                ' A count(*) query returns exactly one row, so a single Read positions the reader
                ' on the result.
                RDR2.Read()

                Dim Tamp1 As Integer
                Tamp1 = RDR2(0)
                RDR2.Close()

                If Tamp1 > 0 Then

                    Tamponee = Tamponee & "Dati di riepilogo per aliquota IVA e natura" & vbCrLf

                    ' NumPer is the number of distinct rates. It is used as the exact number of
                    ' Read calls on the distinct-rate reader below.
                    M = "SELECT count(*) FROM (Select distinct(IVA) FROM DatiRiepilogoLinee)"
                    Dim objCommand6 As New OleDbCommand(M, objConnectionFTPA)
                    Dim RDR6 As OleDbDataReader
                    RDR6 = objCommand6.ExecuteReader()
                    RDR6.Read()

                    Dim NumPer, NumIva0 As Integer
                    NumPer = RDR6(0)
                    RDR6.Close()

                    ' NumIva0 counts the zero-rate rows; the zero-rate breakdown runs only when
                    ' this count is positive.
                    M = "SELECT count(*) FROM DatiRiepilogoLinee WHERE IVA=0"
                    Dim objCommand10 As New OleDbCommand(M, objConnectionFTPA)
                    Dim RDR10 As OleDbDataReader
                    RDR10 = objCommand10.ExecuteReader()
                    RDR10.Read()

                    NumIva0 = RDR10(0)
                    RDR10.Close()

                    M = "SELECT distinct(IVA) FROM DatiRiepilogoLinee"
                    Dim objCommand7 As New OleDbCommand(M, objConnectionFTPA)
                    Dim RDR4 As OleDbDataReader
                    RDR4 = objCommand7.ExecuteReader()

                    ' Each distinct rate is handled once. A non-zero rate gets one summary group,
                    ' while the zero rate is split further by Natura.
                    For i = 0 To NumPer - 1
                        RDR4.Read()

                        If (RDR4(0) <> 0) Then

                            ' OLE DB binds ? placeholders by position, so the @IVA name only
                            ' labels the value.
                            M = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=?"
                            Dim objCommand3 As New OleDbCommand(M, objConnectionFTPA)
                            objCommand3.Parameters.AddWithValue("@IVA", RDR4(0))
                            Dim RDR3 As OleDbDataReader
                            RDR3 = objCommand3.ExecuteReader()
                            RDR3.Read()

                            Tamponee = Tamponee & Senso & "Aliquota IVA (%): " & NumeroConDecimali(RDR4(0)) & vbCrLf
                            ' Accessory costs and rounding are printed only when the summed value
                            ' does not come back as the text 0.00.
                            If NumeroConDecimali(RDR3(0)) <> "0.00" Then
                                Tamponee = Tamponee & Senso & "Spese accessorie: " & NumeroConDecimali(RDR3(0)) & vbCrLf
                            End If
                            If NumeroConDecimali(RDR3(1)) <> "0.00" Then
                                Tamponee = Tamponee & Senso & "Arrotondamento: " & NumeroConDecimali(RDR3(1)) & vbCrLf
                            End If
                            ' The fund amount belongs only to the fund's own rate.
                            Dim CassaRiep As Double = 0
                            ' Example: AliqCassa is 22.00 and this group's rate also formats as
                            ' 22.00, so CassaRiep becomes the scaled fund value 0.4. A taxable of
                            ' 180 then prints as 180.4, with tax 180.4 / 100 * 22 = 39.688. Groups
                            ' of any other rate add 0. The test compares formatted text, so both
                            ' sides must be written the same way.
                            If NumeroConDecimali(RDR4(0)) = AliqCassa Then CassaRiep = AliquotaCassaPrev1923
                            Tamponee = Tamponee & Senso & "Totale imponibile/importo: " & NumeroConDecimali(RDR3(2) + CassaRiep) & vbCrLf
                            Tamponee = Tamponee & Senso & "Totale imposta: " & NumeroConDecimali((RDR3(2) + CassaRiep) / 100 * RDR4(0)) & vbCrLf

                            'ESIGIBILITA
                            M = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=?"
                            ' Chargeability and legal reference come only from the first row
                            ' returned for this rate; other lines with the same rate are not
                            ' consulted.
                            Dim objCommand9 As New OleDbCommand(M, objConnectionFTPA)
                            objCommand9.Parameters.AddWithValue("@IVA", RDR4(0))
                            Dim RDR9 As OleDbDataReader
                            RDR9 = objCommand9.ExecuteReader()
                            RDR9.Read()

                            ' Codes I, D and S get their own labels. Any other non-empty code
                            ' keeps whatever suffix TamponeTempEsigibilita held before.
                            If RDR9(0) <> "" Then
                                If (RDR9(0) = "I") Then
                                    TamponeTempEsigibilita = " (esigibilità immediata)"
                                End If
                                If (RDR9(0) = "D") Then
                                    TamponeTempEsigibilita = " (esigibilità differita)"
                                End If
                                If (RDR9(0) = "S") Then
                                    TamponeTempEsigibilita = " (scissione dei pagamenti)"
                                End If
                                Tamponee = Tamponee & Senso & "Esigibilità IVA: " & RDR9(0) & TamponeTempEsigibilita & vbCrLf

                            End If
                            If (RDR9(1) <> "") Then
                                Tamponee = Tamponee & Senso & "Riferimento normativo: " & RDR9(1) & vbCrLf
                            End If
                            RDR9.Close()

                            Tamponee = Tamponee & vbCrLf
                            RDR3.Close()
                        Else
                            ' Zero-rate group: one sub-block per distinct Natura, each printed
                            ' with the fixed rate 0.00.
                            If NumIva0 > 0 Then
                                M = "SELECT count(*) FROM (Select distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0)"
                                Dim objCommand14 As New OleDbCommand(M, objConnectionFTPA)
                                Dim RDR14 As OleDbDataReader
                                RDR14 = objCommand14.ExecuteReader()
                                RDR14.Read()

                                Dim NumNat As Integer
                                NumNat = RDR14(0)
                                RDR14.Close()

                                M = "SELECT distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0"
                                Dim objCommand11 As New OleDbCommand(M, objConnectionFTPA)
                                Dim RDR11 As OleDbDataReader
                                RDR11 = objCommand11.ExecuteReader()

                                For n = 0 To NumNat - 1
                                    RDR11.Read()
                                    ' Natura is embedded as a quoted literal with doubled
                                    ' apostrophes, so the query text stays well formed for any
                                    ' value.
                                    M = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" & RDR11(0).ToString.Replace("'", "''") & "'"
                                    Dim objCommand12 As New OleDbCommand(M, objConnectionFTPA)
                                    Dim RDR12 As OleDbDataReader
                                    RDR12 = objCommand12.ExecuteReader()
                                    RDR12.Read()

                                    Tamponee = Tamponee & Senso & "Aliquota IVA (%): 0.00" & vbCrLf
                                    Tamponee = Tamponee & Senso & "Natura: " & RDR11(0) & vbCrLf
                                    If NumeroConDecimali(RDR12(0)) <> "0.00" Then
                                        Tamponee = Tamponee & Senso & "Spese accessorie: " & NumeroConDecimali(RDR12(0)) & vbCrLf
                                    End If
                                    If NumeroConDecimali(RDR12(1)) <> "0.00" Then
                                        Tamponee = Tamponee & Senso & "Arrotondamento: " & NumeroConDecimali(RDR12(1)) & vbCrLf
                                    End If
                                    Tamponee = Tamponee & Senso & "Totale imponibile/importo: " & NumeroConDecimali(RDR12(2)) & vbCrLf
                                    ' In this branch RDR4(0) is 0, so the fund term drops out and
                                    ' the printed value is the summed Imposta divided by 10000.
                                    ' For example, a sum of 500 becomes 0.05 before formatting.
                                    Tamponee = Tamponee & Senso & "Totale imposta: " & NumeroConDecimali((RDR12(3) + ((AliquotaCassaPrev1923 / 100) * RDR4(0))) / 10000) & vbCrLf

                                    'ESIGIBILITA
                                    M = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" & RDR11(0).ToString.Replace("'", "''") & "'"
                                    Dim objCommand13 As New OleDbCommand(M, objConnectionFTPA)
                                    Dim RDR13 As OleDbDataReader
                                    RDR13 = objCommand13.ExecuteReader()
                                    RDR13.Read()

                                    If RDR13(0) <> "" Then
                                        If (RDR13(0) = "I") Then
                                            TamponeTempEsigibilita = " (esigibilità immediata)"
                                        ElseIf (RDR13(0) = "S") Then
                                            TamponeTempEsigibilita = " (scissione dei pagamenti)"
                                        Else
                                            TamponeTempEsigibilita = " (esigibilità differita)"
                                        End If
                                        Tamponee = Tamponee & Senso & "Esigibilità IVA: " & RDR13(0) & TamponeTempEsigibilita & vbCrLf
                                    End If
                                    If (RDR13(1) <> "") Then
                                        Tamponee = Tamponee & Senso & "Riferimento normativo: " & RDR13(1) & vbCrLf
                                    End If

                                    RDR13.Close()

                                    Tamponee = Tamponee & vbCrLf
                                    RDR12.Close()
                                Next

                                ' The Natura reader is closed only after all of its NumNat rows
                                ' have been consumed.
                                RDR11.Close()

                            End If
                        End If
                    Next

                    ' The distinct-rate reader stays open across the nested queries and is closed
                    ' only after every group has been written.
                    RDR4.Close()

                End If


                Finally
                If objConnectionFTPA.State = ConnectionState.Open Then
                    objConnectionFTPA.Close()
                End If
                End Try

            End If


            ' Appends one indentation step, so whatever is written next starts indented.
            Tamponee = Tamponee & Senso

            'VEICOLI
            If DataGridView19.RowCount > 0 Then
                ' Only the first matching vehicle row is reported.
                For i = 0 To DataGridView19.RowCount - 1
                    If DataGridView19.Item(1, i).Value = NumeroOmaggio Then
                        Tamponee = Tamponee & "Dati Veicoli" & vbCrLf
                        Tamponee = Tamponee & Senso & "Data: " & DataGridView19.Item(2, i).Value & vbCrLf
                        Tamponee = Tamponee & Senso & "Tot.Percorso: " & DataGridView19.Item(3, i).Value & vbCrLf
                        Tamponee = Tamponee & vbCrLf
                        Exit For
                    End If
                Next
            End If

            'DATI DEI PAGAMENTI
            'CICLO CHE FINISCE CON INFOPAG
            If DataGridView21.RowCount > 0 Then
                ' Only the first matching payment row is reported; Exit For ends the scan after
                ' it.
                For i = 0 To DataGridView21.RowCount - 1
                    If DataGridView21.Item(1, i).Value = NumeroOmaggio Then

                        Tamponee = Tamponee & "Dati Pagamento" & vbCrLf
                        Tamponee = Tamponee & Senso & "Condizioni Pagamento: " & DataGridView21.Item(2, i).Value & vbCrLf

                        'INFOPAG FINE
                        Tamponee = Tamponee & "Dettaglio Pagamento" & vbCrLf

                        If DataGridView21.Item(3, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & "Beneficiario: " & DataGridView21.Item(3, i).Value & vbCrLf
                        End If
                        Tamponee = Tamponee & Senso & "Modalità pagamento:" & DataGridView21.Item(4, i).Value & vbCrLf

                        If DataGridView21.Item(5, i).Value <> "AAAA-MM-GG" Then
                            Tamponee = Tamponee & Senso & "Data riferimento termini pagamento: " & DataGridView21.Item(5, i).Value & vbCrLf
                        End If
                        ' Payment-term days are skipped only for the exact text 0.
                        If DataGridView21.Item(6, i).Value <> "0" Then
                            Tamponee = Tamponee & Senso & "Giorni termini pagamento: " & DataGridView21.Item(6, i).Value & vbCrLf
                        End If
                        Tamponee = Tamponee & Senso & "Data scadenza pagamento: " & DataGridView21.Item(7, i).Value & vbCrLf
                        Tamponee = Tamponee & Senso & "Importo pagamento: " & DataGridView21.Item(8, i).Value & vbCrLf

                        If DataGridView21.Item(9, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & "Codice ufficio postale: " & DataGridView21.Item(9, i).Value & vbCrLf
                        End If

                        ' The receipt-holder fields are printed for every payment mode except MP01
                        ' and MP16. The title is additionally skipped when empty.
                        If DataGridView21.Item(4, i).Value <> "MP01" And DataGridView21.Item(4, i).Value <> "MP16" Then
                            Tamponee = Tamponee & Senso & "Cognome quietanza: " & DataGridView21.Item(10, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & "Nome quietanza: " & DataGridView21.Item(11, i).Value & vbCrLf
                            Tamponee = Tamponee & Senso & "CFquietanza: " & DataGridView21.Item(12, i).Value & vbCrLf
                            If DataGridView21.Item(13, i).Value <> "" Then
                                Tamponee = Tamponee & Senso & "Titolo quietanza: " & DataGridView21.Item(13, i).Value & vbCrLf
                            End If
                        End If

                        ' Bank details (institution, IBAN, ABI, CAB and BIC) are each printed
                        ' independently, whenever their cell is non-empty.
                        If DataGridView21.Item(14, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & "Istituto finanziario: " & DataGridView21.Item(14, i).Value & vbCrLf
                        End If
                        If DataGridView21.Item(15, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & "IBAN: " & DataGridView21.Item(15, i).Value & vbCrLf
                        End If

                        If DataGridView21.Item(16, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & "ABI: " & DataGridView21.Item(16, i).Value & vbCrLf
                        End If
                        If DataGridView21.Item(17, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & "CAB: " & DataGridView21.Item(17, i).Value & vbCrLf
                        End If
                        If DataGridView21.Item(18, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & "BIC: " & DataGridView21.Item(18, i).Value & vbCrLf
                        End If
                        ' Early-payment and late-payment amounts are suppressed for exactly 0.00,
                        ' and their dates while they still hold the AAAA-MM-GG mask.
                        If DataGridView21.Item(19, i).Value <> "0.00" Then
                            Tamponee = Tamponee & Senso & "Sconto pagamento anticipato: " & DataGridView21.Item(19, i).Value & vbCrLf
                        End If
                        If DataGridView21.Item(20, i).Value <> "AAAA-MM-GG" Then
                            Tamponee = Tamponee & Senso & "Data limite pagamento anticipato: " & DataGridView21.Item(20, i).Value & vbCrLf
                        End If
                        If DataGridView21.Item(21, i).Value <> "0.00" Then
                            Tamponee = Tamponee & Senso & "Penalità pagamenti ritardati: " & DataGridView21.Item(21, i).Value & vbCrLf
                        End If
                        If DataGridView21.Item(22, i).Value <> "AAAA-MM-GG" Then
                            Tamponee = Tamponee & Senso & "Data decorrenza penale: " & DataGridView21.Item(22, i).Value & vbCrLf
                        End If
                        If DataGridView21.Item(23, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & "Codice pagamento: " & DataGridView21.Item(23, i).Value & vbCrLf
                        End If

                        Tamponee = Tamponee & vbCrLf

                        Exit For

                    End If

                Next
            End If
            UNO = 0

            'ALLEGATI
            If DataGridView22.RowCount > 0 Then
                ' All matching attachments are listed under one heading. The content from column 2
                ' is printed last in each entry.
                For i = 0 To DataGridView22.RowCount - 1
                    If DataGridView22.Item(1, i).Value = NumeroOmaggio Then
                        If UNO = 0 Then
                            Tamponee = Tamponee & "Allegati" & vbCrLf
                            UNO = 1
                        End If

                        Tamponee = Tamponee & Senso & "Nome attachment: " & DataGridView22.Item(3, i).Value & vbCrLf
                        Tamponee = Tamponee & Senso & "Algoritmo compressione: " & DataGridView22.Item(4, i).Value & vbCrLf
                        If DataGridView22.Item(5, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & "Formato attachment: " & DataGridView22.Item(5, i).Value & vbCrLf
                        End If
                        If DataGridView22.Item(6, i).Value <> "" Then
                            Tamponee = Tamponee & Senso & "Descrizione attachment: " & DataGridView22.Item(6, i).Value & vbCrLf
                        End If
                        Tamponee = Tamponee & Senso & "Attachment: " & DataGridView22.Item(2, i).Value & vbCrLf

                        Tamponee = Tamponee & vbCrLf
                    End If
                Next
            End If
            UNO = 0

        Next


        ' The finished text replaces the contents of VARTextbox2 in a single assignment, after
        ' every document has been processed.
        VARTextbox2 = Tamponee

    End Sub

End Class
