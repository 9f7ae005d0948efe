' Builds a readable, indented text version of one or more electronic invoices from the form's text
' boxes, option controls and data grids, and assigns it to VARTextbox2. The parties (transmitter,
' cedente/prestatore, fiscal representative, cessionario/committente, third intermediary) are
' written once from form controls. After that, each row of DataGridView1 is one invoice. Its key
' in column 1 picks out that invoice's rows in every other grid, and each of those grids carries
' the key in its own column 1. Line-level grids are further matched on the line number held in
' column 3 of DataGridView2. For the VAT summary, the invoice's lines are first copied into the
' DatiRiepilogoLinee table through objConnectionFTPA, which is emptied beforehand, and are then
' summed with SQL per rate and, for zero rate, per Natura.
Imports Microsoft.Office.Interop
Imports System.Data.OleDb

Partial Public Class zFatturePA
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The text is built in one local string by concatenating section after section, in the order
    ''' the labels appear; nothing is returned, and the only output is the assignment to VARTextbox2
    ''' at the end. Grid cells are read as late-bound Item(column, row) values, so comparisons with
    ''' texts such as "" or "0.00" and the implicit conversions to Integer and Double depend on each
    ''' cell holding a value of the expected shape. A cell that cannot be converted raises an
    ''' exception, and no text is produced.
    ''' </summary>
    Private Sub VisualizzazioneCiaro()

        Dim Tipo As String
        Dim Contatore As Integer
        Dim Spazio As String
        Dim Stringa As String
        ' Several of these serve as loop indices in the nested scans below. Quanti also serves as
        ' a one-time heading flag for detail lines and, in the VAT summary, as a marker of the
        ' last adjustment kind.
        Dim Spazio1, Spazio2, I, J, K, L, M, N, O, Q, R, S, U, V, W, y, Z, AA, AB, AC, AD, AE, AF, AG, AH, AI, AJ, AK, AL, AM, AN, Quanti As Integer
        Dim ValoreLinea As Double
        ' PrimaNota through QuintaNota each remember the identifiers already printed for one kind
        ' of document reference (order, contract, convention, reception, linked invoice), so that
        ' a repeated identifier within the current invoice is printed only once.
        Dim PrimaNota As String()
        Dim SecondaNota As String()
        Dim TerzaNota As String()
        Dim QuartaNota As String()
        Dim QuintaNota As String()
        Dim SestaNota As String()
        Dim SettimaNota As String()
        Dim SQL As Object
        ' Commands and readers are created anew for each query on objConnectionFTPA, and most
        ' readers are closed right after their single Read. The distinct-rate reader and the
        ' distinct-Natura reader stay open while the nested queries run.
        Dim objCmd, objCmd1, objCmd2, objCmd3, objCmd4, objCmd5 As OleDbCommand
        Dim objDataAdapterFTPA As OleDbDataAdapter
        Dim objReader, objReader1, objReader2, objReader3, objReader4, objReader5 As OleDbDataReader
        Dim Conta, Conta2, Conta3, Conta4, P As Integer
        ' TotaleLinea holds a line amount after its own discounts and surcharges. TotaleImponibile
        ' holds the amount of a single adjustment row, and TotaleImposta holds the tax computed
        ' from the adjusted line amount and the line's rate.
        Dim TotaleLinea, TotaleImponibile, TotaleImponibile2, TotaleImposta As Double
        Dim Stringa1, Stringa2 As String

        Stringa = ""
        ' Spazio is the four-space indent unit; nesting depth in the output is shown by repeating
        ' it once, twice or three times.
        Spazio = "    "
        Tipo = ""
        ' The transmission block is the first text written, and it replaces rather than extends
        ' the empty start value.
        Stringa = "Dati relativi alla trasmissione" + vbCrLf
        ' The transmitter identifier is VARCombobox1 joined directly, with no separator, to the
        ' code typed in TextBox3.
        Stringa = Stringa + Spazio + "Identificativo del trasmittente: " + VARCombobox1 + TextBox3.Text + vbCrLf
        ' The mask "NNNN-AAAA" is removed, so a box left untouched prints an empty progressive
        ' instead of the mask text.
        Stringa = Stringa + Spazio + "Progressivo di invio: " + TextBox4.Text.Replace("NNNN-AAAA", "") + vbCrLf
        Stringa = Stringa + Spazio + "Formato trasmissione: " + TextBox5.Text + vbCrLf
        Stringa = Stringa + Spazio + "Codice Amministrazione desatinataria: " + TextBox6.Text + vbCrLf
        ' The two contact lines are optional and are printed only when their box is non-empty; the
        ' four lines above them are always printed.
        If TextBox7.Text <> "" Then Stringa = Stringa + Spazio + "Contatto telefonico del trasmittente: " + TextBox7.Text + vbCrLf
        If TextBox8.Text <> "" Then Stringa = Stringa + Spazio + "Contatto e-mail del trasmittente: " + TextBox8.Text + vbCrLf

        '**********************************************************
        'Dati del cedente/prestatore
        '**********************************************************

        Stringa = Stringa + vbCrLf + "Dati del cedente/prestatore" + vbCrLf
        Stringa = Stringa + Spazio + "Dati Anagrafici" + vbCrLf
        ' As for the transmitter, the VAT identifier is VARCombobox2 concatenated directly with
        ' TextBox11.
        Stringa = Stringa + Spazio + Spazio + "Identificativo fiscale ai fini IVA: " + VARCombobox2 + TextBox11.Text + vbCrLf
        If TextBox12.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Codice fiscale: " + TextBox12.Text + vbCrLf
        ' RadioButton1 chooses between an organisation name and a personal name. In the personal
        ' branch, Titolo and codEORI appear only when filled; when RadioButton1 is checked they
        ' are never printed, even if their boxes hold text.
        If RadioButton1.Checked = True Then
            Stringa = Stringa + Spazio + Spazio + "Denominazione: " + TextBox13.Text + vbCrLf
        Else
            Stringa = Stringa + Spazio + Spazio + "Nome: " + TextBox14.Text + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "Cognome: " + TextBox15.Text + vbCrLf
            If TextBox16.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Titolo: " + TextBox16.Text + vbCrLf
            If TextBox17.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "codEORI: " + TextBox17.Text + vbCrLf
        End If
        If TextBox18.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Albo professionale: " + TextBox18.Text + vbCrLf
        If TextBox19.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Provincia albo: " + TextBox19.Text + vbCrLf
        If TextBox20.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Numero iscrizione albo: " + TextBox20.Text + vbCrLf
        ' An unfilled date box can still hold the mask "AAAA-MM-GG", so it is treated the same as
        ' an empty box.
        If TextBox21.Text <> "" And TextBox21.Text <> "AAAA-MM-GG" Then Stringa = Stringa + Spazio + Spazio + "Data iscrizione albo: " + TextBox21.Text + vbCrLf
        Stringa = Stringa + Spazio + Spazio + "Regime fiscale: " + TextBox22.Text + vbCrLf
        Stringa = Stringa + Spazio + "Dati della sede" + vbCrLf
        ' Street and civic number come from two separate boxes and are joined with a comma and no
        ' space.
        Stringa = Stringa + Spazio + Spazio + "Indirizzo: " + TextBox23.Text + "," + TextBox24.Text + vbCrLf
        Stringa = Stringa + Spazio + Spazio + "CAP: " + TextBox25.Text + vbCrLf
        Stringa = Stringa + Spazio + Spazio + "Comune: " + TextBox26.Text + vbCrLf
        ' The province line is written only when VARCombobox3 equals "IT"; the nation line follows
        ' in every case.
        If VARCombobox3 = "IT" Then Stringa = Stringa + Spazio + Spazio + "Provincia: " + TextBox27.Text + vbCrLf
        Stringa = Stringa + Spazio + Spazio + "Nazione: " + VARCombobox3 + vbCrLf

        '**********************************************************
        'Se presenti, dati della Stabile Organizzazione
        '**********************************************************

        If CheckBox4.Checked = True Then
            ' The Stabile Organizzazione block appears only when CheckBox4 is checked, and then
            ' all five lines are printed, even when their boxes are empty.
            Stringa = Stringa + Spazio + "Dati Stabile Organizzazione" + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "Indirizzo: " + TextBox28.Text + "," + TextBox29.Text + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "CAP: " + TextBox30.Text + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "Comune: " + TextBox31.Text + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "Provincia: " + TextBox32.Text + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "Nazione: " + TextBox33.Text + vbCrLf
        End If

        '**********************************************************
        'Se presenti, dati REA
        '**********************************************************

        If CheckBox5.Checked = True Then
            ' The REA block is gated by CheckBox5. Province and registration number are always
            ' printed inside it, while share capital and number of members have their own
            ' conditions.
            Stringa = Stringa + Spazio + "Dati Iscrizione REA" + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "Provincia ufficio registro imprese: " + TextBox34.Text + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "Numero di iscrizione: " + TextBox35.Text + vbCrLf
            ' Share capital appears when any one of CheckBox6, CheckBox7 or CheckBox8 is checked,
            ' while the number-of-members line depends on CheckBox8 alone.
            If CheckBox6.Checked = True Or CheckBox7.Checked = True Or CheckBox8.Checked = True Then Stringa = Stringa + Spazio + Spazio + "Capitale sociale: " + TextBox36.Text + vbCrLf
            If CheckBox8.Checked = True Then
                ' Only "SC" is labelled as a single member; any other value in VARCombobox4 gets
                ' the multi-member label.
                If VARCombobox4 = "SC" Then Tipo = " (socio unico)" Else Tipo = " (società pluripersonale)"
                Stringa = Stringa + Spazio + Spazio + "Numero soci: " + VARCombobox4 + Tipo + vbCrLf
            End If
            ' Only "LN" is labelled as not in liquidation, and every other value gets the
            ' in-liquidation label. Tipo is overwritten here, so the text set for the number of
            ' members does not carry over into this line.
            If VARCombobox5 = "LN" Then Tipo = " (non in liquidazione)" Else Tipo = " (in stato di liquidazione)"
            Stringa = Stringa + Spazio + Spazio + "Stato di liquidazione: " + VARCombobox5 + Tipo + vbCrLf
        End If

        '**********************************************************
        'Dati contatto
        '**********************************************************

        If TextBox37.Text <> "" Then Stringa = Stringa + Spazio + "Contatto telefonico Sede: " + TextBox37.Text + vbCrLf
        If TextBox38.Text <> "" Then Stringa = Stringa + Spazio + "Contatto fax Sede: " + TextBox38.Text + vbCrLf
        If TextBox39.Text <> "" Then Stringa = Stringa + Spazio + "Contatto e-mail Sede: " + TextBox39.Text + vbCrLf
        If TextBox40.Text <> "" Then Stringa = Stringa + Spazio + "Riferimento amministrazione: " + TextBox40.Text + vbCrLf

        '**********************************************************
        'Dati del rappresentante fiscale
        '**********************************************************

        Stringa = Stringa + vbCrLf
        ' The fiscal representative block depends on CheckBox1. It ends with its own blank line,
        ' so the customer heading below is spaced the same way whether or not this block is
        ' present.
        If CheckBox1.Checked = True Then
            Stringa = Stringa + "Dati del rappresentante fiscale" + vbCrLf
            Stringa = Stringa + Spazio + "Dati Anagrafici" + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "Identificativo fiscale ai fini IVA: " + VARCombobox6 + TextBox43.Text + vbCrLf
            If TextBox44.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Codice Fiscale: " + TextBox44.Text + vbCrLf
            If RadioButton3.Checked = True Then
                Stringa = Stringa + Spazio + Spazio + "Denominazione: " + TextBox45.Text + vbCrLf
            Else
                Stringa = Stringa + Spazio + Spazio + "Nome: " + TextBox46.Text + vbCrLf
                Stringa = Stringa + Spazio + Spazio + "Cognome: " + TextBox47.Text + vbCrLf
                If TextBox48.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Titolo: " + TextBox48.Text + vbCrLf
                If TextBox49.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "codEORI: " + TextBox49.Text + vbCrLf
            End If
            Stringa = Stringa + vbCrLf
        End If

        '**********************************************************
        'Dati del cessionario/committente
        '**********************************************************

        Stringa = Stringa + "Dati del cessionario/committente" + vbCrLf
        Stringa = Stringa + Spazio + "Dati Anagrafici" + vbCrLf
        ' The customer section is unconditional. Its VAT identifier is VARCombobox7 joined
        ' directly to TextBox56.
        Stringa = Stringa + Spazio + Spazio + "Identificativo fiscale ai fini IVA: " + VARCombobox7 + TextBox56.Text + vbCrLf
        If TextBox55.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Codice Fiscale: " + TextBox55.Text + vbCrLf
        ' RadioButton5 plays the same role for the customer that RadioButton1 plays for the
        ' supplier: a single organisation name, or a first and last name with optional Titolo and
        ' codEORI.
        If RadioButton5.Checked = True Then
            Stringa = Stringa + Spazio + Spazio + "Denominazione: " + TextBox54.Text + vbCrLf
        Else
            Stringa = Stringa + Spazio + Spazio + "Nome: " + TextBox53.Text + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "Cognome: " + TextBox52.Text + vbCrLf
            If TextBox51.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Titolo: " + TextBox51.Text + vbCrLf
            If TextBox50.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "codEORI: " + TextBox50.Text + vbCrLf
        End If
        Stringa = Stringa + Spazio + "Dati della sede" + vbCrLf
        Stringa = Stringa + Spazio + Spazio + "Indirizzo: " + TextBox63.Text + "," + TextBox62.Text + vbCrLf
        Stringa = Stringa + Spazio + Spazio + "CAP: " + TextBox61.Text + vbCrLf
        Stringa = Stringa + Spazio + Spazio + "Comune: " + TextBox60.Text + vbCrLf
        ' The customer province is written only when VARCombobox8 equals "IT".
        If VARCombobox8 = "IT" Then Stringa = Stringa + Spazio + Spazio + "Provincia: " + TextBox59.Text + vbCrLf
        Stringa = Stringa + Spazio + Spazio + "Nazione: " + VARCombobox8 + vbCrLf
        Stringa = Stringa + vbCrLf

        '**********************************************************
        'Dati del terzo intermediario
        '**********************************************************

        If CheckBox3.Checked = True Then
            ' The third-intermediary block is gated by CheckBox3 and closes with the Soggetto
            ' emittente line taken from VARCombobox10.
            Stringa = Stringa + "Dati del terzo intermediario" + vbCrLf
            Stringa = Stringa + Spazio + "Dati Anagrafici" + vbCrLf
            Stringa = Stringa + Spazio + Spazio + "Identificativo fiscale ai fini IVA: " + VARCombobox9 + TextBox70.Text + vbCrLf
            If TextBox69.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Codice Fiscale: " + TextBox69.Text + vbCrLf
            If RadioButton7.Checked = True Then
                Stringa = Stringa + Spazio + Spazio + "Denominazione: " + TextBox68.Text + vbCrLf
            Else
                Stringa = Stringa + Spazio + Spazio + "Nome: " + TextBox67.Text + vbCrLf
                Stringa = Stringa + Spazio + Spazio + "Cognome: " + TextBox66.Text + vbCrLf
                If TextBox65.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "Titolo: " + TextBox65.Text + vbCrLf
                If TextBox64.Text <> "" Then Stringa = Stringa + Spazio + Spazio + "codEORI: " + TextBox64.Text + vbCrLf
            End If
            Stringa = Stringa + Spazio + "Soggetto emittente: " + VARCombobox10 + vbCrLf
            Stringa = Stringa + vbCrLf
        End If

        '************************************************************************************************************
        '************************************************************************************************************

        Contatore = 0
        ' Each DataGridView1 row produces one complete invoice block, and the blocks are appended
        ' one after another under the party sections written once above.
        For I = 0 To DataGridView1.RowCount - 1
            Contatore = 0
            ' Contatore is the invoice key from column 1, converted implicitly to Integer. Every
            ' child grid below is filtered by comparing its own column 1 with it, so rows carrying
            ' another key are ignored for this invoice.
            Contatore = DataGridView1.Item(1, I).Value
            J = I

            '**********************************************************
            'Dati del documento
            '**********************************************************

            Stringa = Stringa + "Dati generali del documento" + vbCrLf
            Stringa &= Spazio & "Tipologia documento: " & DataGridView1.Item(2, J).Value & vbCrLf
            Stringa &= Spazio & "Valuta importi: " & DataGridView1.Item(3, J).Value & vbCrLf
            ' Removing the mask means a date cell still showing "AAAA-MM-GG" prints as an empty
            ' date.
            Stringa = Stringa + Spazio + "Data documento: " + DataGridView1.Item(4, J).Value.ToString().Replace("AAAA-MM-GG", "") + vbCrLf
            ' Column 6 holds an optional suffix. When it is empty or a single space, the number is
            ' written as number/year; otherwise it is written as number/year/suffix. For number 12
            ' and suffix "A", the text is 12/ followed by the year and /A.
            If DataGridView1.Item(6, J).Value = "" Or DataGridView1.Item(6, J).Value = " " Then
                ' The year is the first four characters of the date cell, so this assumes the date
                ' text starts with a four-digit year. A date cell shorter than four characters
                ' makes Substring throw.
                Stringa &= Spazio & "Numero documento: " & DataGridView1.Item(5, J).Value & "/" & DataGridView1.Item(4, J).Value.ToString().Substring(0, 4) & vbCrLf
            Else
                Stringa &= Spazio & "Numero documento: " & DataGridView1.Item(5, J).Value & "/" & DataGridView1.Item(4, J).Value.ToString().Substring(0, 4) & "/" & DataGridView1.Item(6, J).Value & vbCrLf
            End If

            '**********************************************************
            'Ritenuta    
            '**********************************************************

            If DataGridView1.Item(7, J).Value <> "" Then
                Stringa = Stringa + Spazio + "Ritenuta di acconto" + vbCrLf
                Stringa &= Spazio & Spazio & "Tipologia ritenuta: " & DataGridView1.Item(7, J).Value & vbCrLf
                Stringa &= Spazio & Spazio & "Importo ritenuta: " & DataGridView1.Item(8, J).Value & vbCrLf
                Stringa &= Spazio & Spazio & "Aliquota ritenuta: " & DataGridView1.Item(9, J).Value & vbCrLf
                Stringa &= Spazio & Spazio & "Causale ritenuta: " & DataGridView1.Item(10, J).Value & vbCrLf
            End If

            '**********************************************************
            'Bollo
            '**********************************************************

            If DataGridView1.Item(11, J).Value <> "" Then
                ' The stamp block depends only on the amount in column 11 being non-empty.
                Stringa = Stringa + Spazio + "Bollo" + vbCrLf
                Stringa &= Spazio & Spazio & "Importo bollo: " & DataGridView1.Item(11, J).Value & vbCrLf
            End If

            '**********************************************************
            'Dati della Cassa Previdenziale
            '**********************************************************

            For K = 0 To DataGridView5.RowCount - 1
                ' Every DataGridView5 row keyed to this invoice is printed, so an invoice can show
                ' several Cassa Previdenziale blocks, each with its own heading.
                If DataGridView5.Item(1, K).Value = Contatore Then

                    Stringa = Stringa + Spazio + "Cassa Previdenziale" + vbCrLf
                    ' Tipo is cleared so that a suffix left over from an earlier section is not
                    ' appended after the type.
                    Tipo = ""
                    Stringa &= Spazio & Spazio & "Tipologia: " & DataGridView5.Item(2, K).Value & Tipo & vbCrLf
                    Stringa &= Spazio & Spazio & "Importo: " & DataGridView5.Item(3, K).Value & vbCrLf
                    Stringa &= Spazio & Spazio & "Aliquota: " & DataGridView5.Item(4, K).Value & vbCrLf
                    ' Imponibile is skipped when its cell reads "0.00", while Importo and Aliquota
                    ' are always printed.
                    If DataGridView5.Item(5, K).Value <> "0.00" Then Stringa &= Spazio & Spazio & "Imponibile: " & DataGridView5.Item(5, K).Value & vbCrLf
                    Stringa &= Spazio & Spazio & "Aliquota IVA: " & DataGridView5.Item(6, K).Value & vbCrLf
                    ' The withholding flag is printed only when it is neither "NO" nor empty.
                    If (DataGridView5.Item(7, K).Value <> "NO" And DataGridView5.Item(7, K).Value <> "") Then Stringa &= Spazio & Spazio & "Ritenuta: " & DataGridView5.Item(7, K).Value & vbCrLf
                    ' Natura is tied to the rate: it is written only when the IVA rate cell in
                    ' column 6 reads "0.00".
                    If DataGridView5.Item(6, K).Value = "0.00" Then Stringa &= Spazio & Spazio & "Natura: " & DataGridView5.Item(8, K).Value & vbCrLf
                    If DataGridView5.Item(9, K).Value <> "" Then Stringa &= Spazio & Spazio & "Riferimento Amministrazione: " & DataGridView5.Item(9, K).Value & vbCrLf

                End If
            Next

            '**********************************************************
            'Sconti Maggiorazioni Documento
            '**********************************************************

            UNO = 0

            ' All matching discount/surcharge rows are listed under one heading. UNO is set to 1
            ' after the first match and is cleared before and after the loop, so each invoice
            ' starts with its own heading.
            For K = 0 To DataGridView6.RowCount - 1
                If DataGridView6.Item(1, K).Value = Contatore Then
                    If UNO = 0 Then Stringa = Stringa + Spazio + "Sconto/Maggiorazione" + vbCrLf
                    UNO = 1
                    ' "SC" is labelled a discount, and any other type is labelled a surcharge.
                    If DataGridView6.Item(2, K).Value = "SC" Then Tipo = " (sconto)" Else Tipo = " (maggiorazione)"
                    Stringa &= Spazio & Spazio & "Tipologia: " & DataGridView6.Item(2, K).Value & Tipo & vbCrLf
                    ' Percentage and amount are each skipped when they read "0.00", so a row can
                    ' show only its type.
                    If DataGridView6.Item(3, K).Value <> "0.00" Then Stringa &= Spazio & Spazio & "Percentuale: " & DataGridView6.Item(3, K).Value & vbCrLf
                    If DataGridView6.Item(4, K).Value <> "0.00" Then Stringa &= Spazio & Spazio & "Importo: " & DataGridView6.Item(4, K).Value & vbCrLf
                End If
            Next

            UNO = 0

            '**********************************************************

            Stringa = Stringa + vbCrLf
            ' U counts how many of the four summary fields were printed, so the blank line after
            ' them is added only when at least one was. When all four are empty, no extra line
            ' appears.
            U = 0

            If DataGridView1.Item(12, J).Value <> "0.00" Then
                Stringa &= Spazio & "Importo totale documento: " & DataGridView1.Item(12, J).Value & vbCrLf
                U = U + 1
            End If
            If DataGridView1.Item(13, J).Value <> "0.00" Then
                Stringa &= Spazio & "Arrotondamento: " & DataGridView1.Item(13, J).Value & vbCrLf
                U = U + 1
            End If
            If DataGridView1.Item(14, J).Value <> "" Then
                Stringa &= Spazio & "Causale: " & DataGridView1.Item(14, J).Value & vbCrLf
                U = U + 1
            End If
            If DataGridView1.Item(15, J).Value <> "" Then
                ' Column 15 only signals presence: any non-empty value prints the fixed label
                ' Art.73, and the cell text itself is not shown.
                Stringa = Stringa + Spazio + "Art.73" + vbCrLf
                U = U + 1
            End If
            If U > 0 Then Stringa = Stringa + vbCrLf

            '************************************************************************************************************
            '************************************************************************************************************

            '**********************************************************
            'Riferimenti Documenti: Dati degli ordini di acquisto
            '**********************************************************

            If DataGridView7.RowCount > 0 Then

                ' The array is rebuilt for each invoice, so identifiers remembered for one invoice
                ' do not hide those of the next. Slots 0 to RowCount-1 are set to "" before any
                ' comparison reads them.
                ReDim PrimaNota(DataGridView7.RowCount)

                For Q = 0 To DataGridView7.RowCount - 1
                    PrimaNota(Q) = ""
                Next

                ' For each order row of this invoice, the inner scan sets UNO to 1 when the same
                ' identifier in column 3 was already printed. Only an unseen identifier is
                ' printed, and it is then stored at the row's own index Q. Two rows with
                ' identifier X therefore give one block, built from the first row's date, item
                ' number, CUP and CIG.
                For Q = 0 To DataGridView7.RowCount - 1
                    If DataGridView7.Item(1, Q).Value = Contatore Then
                        UNO = 0
                        For R = 0 To DataGridView7.RowCount - 1
                            If DataGridView7.Item(3, Q).Value = PrimaNota(R) Then UNO = 1
                        Next
                        If UNO = 0 Then
                            Stringa = Stringa + Spazio + "Dati dell'Ordine di Acquisto" + vbCrLf
                            Stringa &= Spazio & Spazio & "Identificativo ordine di acquisto: " & DataGridView7.Item(3, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Data Ordine Acquisto: " & DataGridView7.Item(4, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Num Item Ordine Acquisto: " & DataGridView7.Item(5, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cod. CUP Ordine Acquisto: " & DataGridView7.Item(6, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cod. CIG Ordine Acquisto: " & DataGridView7.Item(7, Q).Value & vbCrLf
                            Stringa = Stringa + vbCrLf
                            PrimaNota(Q) = DataGridView7.Item(3, Q).Value
                        End If
                        UNO = 0
                    End If
                Next
            End If

            '******************************************************************************************************
            '******************************************************************************************************

            '******************************************************
            'Riferimenti Documento: Dati Contratto
            '******************************************************

            If DataGridView8.RowCount > 0 Then

                ReDim SecondaNota(DataGridView8.RowCount)

                For Q = 0 To DataGridView8.RowCount - 1
                    SecondaNota(Q) = ""
                Next

                ' Contracts use the same de-duplication as orders, with SecondaNota as the memory
                ' and R as the row index.
                For R = 0 To DataGridView8.RowCount - 1
                    If DataGridView8.Item(1, R).Value = Contatore Then
                        UNO = 0
                        For S = 0 To DataGridView8.RowCount - 1
                            If DataGridView8.Item(3, R).Value = SecondaNota(S) Then UNO = 1
                        Next
                        If UNO = 0 Then
                            Stringa = Stringa + Spazio + "Dati del Contratto" + vbCrLf
                            Stringa &= Spazio & Spazio & "Identificativo Contratto: " & DataGridView8.Item(3, R).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Data Contratto: " & DataGridView8.Item(4, R).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Num Item Contratto: " & DataGridView8.Item(5, R).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cod. CUP Contratto: " & DataGridView8.Item(6, R).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cod. CIG Contratto: " & DataGridView8.Item(7, R).Value & vbCrLf
                            Stringa = Stringa + vbCrLf

                            SecondaNota(R) = DataGridView8.Item(3, R).Value
                        End If
                        UNO = 0
                    End If
                Next
            End If

            '******************************************************************************************************
            '******************************************************************************************************

            '******************************************************
            'Riferimenti Documento: Dati Convenzione
            '******************************************************

            If DataGridView9.RowCount > 0 Then

                ReDim TerzaNota(DataGridView9.RowCount)

                For Q = 0 To DataGridView9.RowCount - 1
                    TerzaNota(Q) = ""
                Next
                ' Conventions use the same de-duplication, with TerzaNota as the memory and S as
                ' the row index.
                For S = 0 To DataGridView9.RowCount - 1
                    If DataGridView9.Item(1, S).Value = Contatore Then
                        UNO = 0
                        For V = 0 To DataGridView9.RowCount - 1
                            If DataGridView9.Item(3, S).Value = TerzaNota(V) Then UNO = 1
                        Next
                        If UNO = 0 Then
                            Stringa = Stringa + Spazio + "Dati della Convenzione" + vbCrLf
                            Stringa &= Spazio & Spazio & "Identificativo Convenzione: " & DataGridView9.Item(3, S).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Data Convenzione: " & DataGridView9.Item(4, S).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Num Item Convenzione: " & DataGridView9.Item(5, S).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cod. CUP Convenzione: " & DataGridView9.Item(6, S).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cod. CIG Convenzione: " & DataGridView9.Item(7, S).Value & vbCrLf
                            Stringa = Stringa + vbCrLf
                            TerzaNota(S) = DataGridView9.Item(3, S).Value
                        End If
                        UNO = 0
                    End If
                Next
            End If

            '******************************************************************************************************
            '******************************************************************************************************

            '*********************************************************
            'Riferimenti Documento:  Dati Ricezione
            '*********************************************************

            If DataGridView10.RowCount > 0 Then

                ReDim QuartaNota(DataGridView10.RowCount)

                For Q = 0 To DataGridView10.RowCount - 1
                    QuartaNota(Q) = ""
                Next

                ' Receptions use the same de-duplication, with QuartaNota as the memory and W as
                ' the row index.
                For W = 0 To DataGridView10.RowCount - 1
                    If DataGridView10.Item(1, W).Value = Contatore Then
                        UNO = 0
                        For y = 0 To DataGridView10.RowCount - 1
                            If DataGridView10.Item(3, W).Value = QuartaNota(y) Then UNO = 1
                        Next
                        If UNO = 0 Then
                            Stringa = Stringa + Spazio + "Dati della Ricezione" + vbCrLf
                            Stringa &= Spazio & Spazio & "Identificativo Ricezione: " & DataGridView10.Item(3, W).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Data Ricezione: " & DataGridView10.Item(4, W).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Num Item Ricezione: " & DataGridView10.Item(5, W).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cod. CUP Ricezione: " & DataGridView10.Item(6, W).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cod. CIG Ricezione: " & DataGridView10.Item(7, W).Value & vbCrLf
                            Stringa = Stringa + vbCrLf
                            QuartaNota(W) = DataGridView10.Item(3, W).Value
                        End If
                        UNO = 0
                    End If
                Next
            End If

            '******************************************************************************************************
            '******************************************************************************************************

            '***************************************************
            'Riferimenti Documento: Dati Fattura Collegata
            '***************************************************

            If DataGridView11.RowCount > 0 Then

                ReDim QuintaNota(DataGridView11.RowCount)

                For Q = 0 To DataGridView11.RowCount - 1
                    QuintaNota(Q) = ""
                Next

                ' Linked invoices use the same de-duplication with QuintaNota. Here the heading is
                ' followed by a blank line before the fields.
                For y = 0 To DataGridView11.RowCount - 1
                    If DataGridView11.Item(1, y).Value = Contatore Then
                        UNO = 0
                        For Z = 0 To DataGridView11.RowCount - 1
                            If DataGridView11.Item(3, y).Value = QuintaNota(Z) Then UNO = 1
                        Next
                        If UNO = 0 Then
                            Stringa = Stringa + Spazio + "Dati della Fattura Collegata" + vbCrLf + vbCrLf
                            Stringa &= Spazio & Spazio & "Identificativo Fattura Collegata: " & DataGridView11.Item(3, y).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Data Fattura Collegata: " & DataGridView11.Item(4, y).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Num Item Fattura Collegata: " & DataGridView11.Item(5, y).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cod. CUP Fattura Collegata: " & DataGridView11.Item(6, y).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cod. CIG Fattura Collegata: " & DataGridView11.Item(7, y).Value & vbCrLf
                            Stringa = Stringa + vbCrLf
                            QuintaNota(y) = DataGridView11.Item(3, y).Value
                        End If
                        UNO = 0
                    End If
                Next
            End If

            UNO = 0

            '******************************************************************************************************
            '******************************************************************************************************

            '**********************************************************
            'Dati SAL
            '**********************************************************

            If DataGridView12.RowCount > 0 Then
                ' SAL phases are not de-duplicated. Each matching row prints its phase followed by
                ' a blank line, all under a single heading.
                For Q = 0 To DataGridView12.RowCount - 1
                    If DataGridView12.Item(1, Q).Value = Contatore Then
                        If UNO = 0 Then
                            Stringa = Stringa + Spazio + "Dati SAL" + vbCrLf
                            UNO = 1
                        End If
                        Stringa &= Spazio & Spazio & "Riferimento Fase: " & DataGridView12.Item(2, Q).Value & vbCrLf
                        Stringa = Stringa + vbCrLf
                    End If
                Next
            End If

            UNO = 0

            '**********************************************************
            'Dati DDT
            '**********************************************************

            UNO = 0

            ' Every matching DDT row is printed with number, date and referenced line number,
            ' under a heading written once.
            If DataGridView13.RowCount > 0 Then
                For Q = 0 To DataGridView13.RowCount - 1
                    If DataGridView13.Item(1, Q).Value = Contatore Then
                        If UNO = 0 Then
                            Stringa = Stringa + Spazio + "Dati DDT" + vbCrLf
                            UNO = 1
                        End If
                        Stringa &= Spazio & Spazio & "Numero DDT: " & DataGridView13.Item(3, Q).Value & vbCrLf
                        Stringa &= Spazio & Spazio & "Data DDT: " & DataGridView13.Item(4, Q).Value & vbCrLf
                        Stringa &= Spazio & Spazio & "Riferimento Numero Linea: " & DataGridView13.Item(5, Q).Value & vbCrLf
                        Stringa = Stringa + vbCrLf
                    End If
                Next
            End If

            UNO = 0
            UNO = 0

            '**********************************************************
            'Dati Vettore
            '**********************************************************

            If DataGridView14.RowCount > 0 Then
                ' Each matching carrier row is printed in full under a single heading; most fields
                ' are optional and are skipped when their cell is empty.
                For Q = 0 To DataGridView14.RowCount - 1
                    If DataGridView14.Item(1, Q).Value = Contatore Then
                        If UNO = 0 Then
                            Stringa = Stringa + Spazio + "Dati Trasporto (Vettore)" + vbCrLf
                            UNO = 1
                        End If
                        Stringa &= Spazio & Spazio & "ID Paese: " & DataGridView14.Item(3, Q).Value & vbCrLf
                        Stringa &= Spazio & Spazio & "ID Codice: " & DataGridView14.Item(4, Q).Value & vbCrLf
                        If DataGridView14.Item(5, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Codice Fiscale: " & DataGridView14.Item(5, Q).Value & vbCrLf
                        End If
                        ' Column 6 decides the name form. A non-empty denomination is printed
                        ' alone; otherwise first and last name are printed from columns 7 and 8,
                        ' even if those are empty.
                        If DataGridView14.Item(6, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Denominazione: " & DataGridView14.Item(6, Q).Value & vbCrLf
                        Else
                            Stringa &= Spazio & Spazio & "Nome: " & DataGridView14.Item(7, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Cognome: " & DataGridView14.Item(8, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(9, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Tiotolo: " & DataGridView14.Item(9, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(10, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Codice EORI: " & DataGridView14.Item(10, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(11, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Numero licenza guida: " & DataGridView14.Item(11, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(12, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Mezzo di trasporto: " & DataGridView14.Item(12, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(13, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Causale Trasporto: " & DataGridView14.Item(13, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(14, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Numero Colli: " & DataGridView14.Item(14, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(15, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Descrizione: " & DataGridView14.Item(15, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(16, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Peso unità di misura: " & DataGridView14.Item(16, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(17, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Peso lordo: " & DataGridView14.Item(17, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(18, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Peso netto: " & DataGridView14.Item(18, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(19, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Data e ora ritiro: " & DataGridView14.Item(19, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(20, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Data inizio trasporto: " & DataGridView14.Item(20, Q).Value & vbCrLf
                        End If
                        ' Column 21 gates the whole delivery-place group. When it is non-empty,
                        ' address columns 22 to 27 are printed unconditionally; when it is empty,
                        ' none of them is printed.
                        If DataGridView14.Item(21, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Tipo Resa: " & DataGridView14.Item(21, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Indirizzo: " & DataGridView14.Item(22, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Numero Civico: " & DataGridView14.Item(23, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "CAP: " & DataGridView14.Item(24, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Comune: " & DataGridView14.Item(25, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Provincia: " & DataGridView14.Item(26, Q).Value & vbCrLf
                            Stringa &= Spazio & Spazio & "Nazione: " & DataGridView14.Item(27, Q).Value & vbCrLf
                        End If
                        If DataGridView14.Item(28, Q).Value <> "" Then
                            Stringa &= Spazio & Spazio & "Data e ora consegna: " & DataGridView14.Item(28, Q).Value & vbCrLf
                        End If
                        Stringa = Stringa + vbCrLf
                    End If
                Next
            End If

            UNO = 0

            '**********************************************************
            'Dati della Fattura Principale
            '**********************************************************

            If DataGridView15.RowCount > 0 Then
                For Q = 0 To DataGridView15.RowCount - 1
                    ' Only the first matching main-invoice row is printed. Exit For stops the
                    ' scan, so any further rows with the same key are ignored.
                    If DataGridView15.Item(1, Q).Value = Contatore Then
                        Stringa = Stringa + Spazio + "Fattura Principale" + vbCrLf
                        Stringa &= Spazio & Spazio & "Numero Fattura Principale: " & DataGridView15.Item(2, Q).Value & vbCrLf
                        Stringa &= Spazio & Spazio & "Data Fattura Principale: " & DataGridView15.Item(3, Q).Value & vbCrLf
                        Stringa = Stringa + vbCrLf
                        Exit For
                    End If
                Next
            End If

            '**********************************************************
            'Dati Riga del Documento
            '**********************************************************

            Quanti = 0
            ' Each DataGridView2 row of this invoice is printed with its line number from column
            ' 3. That number, together with Contatore, links the row to its article codes in
            ' DataGridView3, its adjustments in DataGridView16 and its extra data in
            ' DataGridView18.
            For Q = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Item(1, Q).Value = Contatore Then
                    ' Quanti, cleared before the loop, lets the section heading appear only before
                    ' the first matching line.
                    If Quanti = 0 Then Stringa = Stringa + "Dati relativi alle linee di dettaglio della fornitura" + vbCrLf
                    Quanti = 1
                    Stringa &= Spazio & "Nr. Linea: " & DataGridView2.Item(3, Q).Value & vbCrLf
                    Stringa &= Spazio & Spazio & "Descrizione bene/servizio: " & DataGridView2.Item(5, Q).Value & vbCrLf
                    For R = 0 To DataGridView3.RowCount - 1
                        ' Article codes must match both the invoice key and the line number. Every
                        ' matching code row is printed, each under its own Codice articolo
                        ' heading.
                        If DataGridView3.Item(1, R).Value = Contatore And DataGridView3.Item(2, R).Value = DataGridView2.Item(3, Q).Value Then
                            Stringa = Stringa + Spazio + Spazio + "Codice articolo" + vbCrLf
                            Stringa &= Spazio & Spazio & Spazio & "Tipologia codice articolo: " & DataGridView3.Item(3, R).Value & vbCrLf
                            Stringa &= Spazio & Spazio & Spazio & "Valore codice articolo: " & DataGridView3.Item(4, R).Value & vbCrLf
                        End If
                    Next
                    ' Quantity and unit are printed together, and only when the quantity cell does
                    ' not read "0.00".
                    If DataGridView2.Item(6, Q).Value <> "0.00" Then
                        Stringa &= Spazio & Spazio & "Quantità: " & DataGridView2.Item(6, Q).Value & vbCrLf
                        Stringa &= Spazio & Spazio & "Unità di misura: " & DataGridView2.Item(7, Q).Value & vbCrLf
                    End If
                    ' Period dates still showing the "AAAA-MM-GG" mask are treated as absent.
                    If DataGridView2.Item(8, Q).Value <> "AAAA-MM-GG" Then Stringa &= Spazio & Spazio & "Data inizio periodo di riferimento: " & DataGridView2.Item(8, Q).Value & vbCrLf
                    If DataGridView2.Item(9, Q).Value <> "AAAA-MM-GG" Then Stringa &= Spazio & Spazio & "Data fine periodo di riferimento: " & DataGridView2.Item(9, Q).Value & vbCrLf
                    Stringa &= Spazio & Spazio & "Valore Unitario: " & DataGridView2.Item(10, Q).Value & vbCrLf
                    UNO = 0
                    ' ValoreTemp starts from the line total in column 11 with dots changed to
                    ' commas, and each matching adjustment row then changes it. The separator swap
                    ' lets the implicit text-to-number conversions below read the decimal part
                    ' when the current culture uses a comma as decimal separator.
                    ValoreTemp = DataGridView2.Item(11, Q).Value.ToString().Replace(".", ",")
                    '***************************************************************************************
                    'Dettaglio dello sconto per rigo
                    '***************************************************************************************
                    For S = 0 To DataGridView16.RowCount - 1
                        If DataGridView16.Item(1, S).Value = Contatore And DataGridView16.Item(2, S).Value = DataGridView2.Item(3, Q).Value Then
                            If UNO = 0 Then
                                Stringa = Stringa + Spazio + Spazio + "Sconto/Maggiorazione" + vbCrLf
                                UNO = 1
                            End If
                            Stringa &= Spazio & Spazio & Spazio & "Tipo: " & DataGridView16.Item(3, S).Value & vbCrLf
                            Stringa &= Spazio & Spazio & Spazio & "Percentuale(%): " & DataGridView16.Item(4, S).Value & vbCrLf
                            Stringa &= Spazio & Spazio & Spazio & "Importo: " & DataGridView16.Item(5, S).Value & vbCrLf
                            If DataGridView16.Item(3, S).Value = "SC" Then
                                ' The subtraction converts both texts to numbers. For a total of
                                ' 100.00 and an SC row of 10.00, the running value becomes 90.
                                ValoreTemp = ValoreTemp.ToString().Replace(".", ",") - DataGridView16.Item(5, S).Value.ToString().Replace(".", ",") * 1
                            Else
                                ' The *1 makes the right operand numeric, so + adds the values
                                ' instead of joining the texts; 100.00 with a surcharge of 5.00
                                ' gives 105. Any type other than "SC" counts as a surcharge.
                                ValoreTemp = ValoreTemp.ToString().Replace(".", ",") + DataGridView16.Item(5, S).Value.ToString().Replace(".", ",") * 1
                            End If
                            Stringa = Stringa + vbCrLf
                        End If
                    Next
                    '***************************************************************************************
                    UNO = 0
                    '***************************************************************************************
                    ValoreTemp = ValoreTemp
                    '***************************************************************************************
                    Stringa = Stringa + Spazio + Spazio + "Valore totale: " + NumeroConDecimali(ValoreTemp.ToString()) + vbCrLf
                    ' The rate comes from column 12, and a rate reading "0.00" also brings in the
                    ' Natura line from column 14.
                    Stringa &= Spazio & Spazio & "IVA (%): " & DataGridView2.Item(12, Q).Value & vbCrLf
                    If DataGridView2.Item(12, Q).Value = "0.00" Then Stringa &= Spazio & Spazio & "Natura : " & DataGridView2.Item(14, Q).Value & vbCrLf
                    If DataGridView2.Item(13, Q).Value <> "" Then Stringa &= Spazio & Spazio & "Ritenuta : " & DataGridView2.Item(13, Q).Value & vbCrLf
                    If DataGridView2.Item(15, Q).Value <> "" Then Stringa &= Spazio & Spazio & "Riferimento Amministrazione: " & DataGridView2.Item(15, Q).Value & vbCrLf
                ' This blank line and the management-data block below sit inside the If for the
                ' current line, so they are written only for rows of this invoice.
                Stringa = Stringa + vbCrLf

                '**********************************************************
                'Altri Dati Gestionali
                '**********************************************************

                If DataGridView18.RowCount > 0 Then
                    UNO = 0
                    For S = 0 To DataGridView18.RowCount - 1
                        ' Management data is matched by invoice key and line number. Text, number
                        ' and date are each optional and are skipped when empty, "0.00" or still
                        ' the date mask.
                        If DataGridView18.Item(1, S).Value = Contatore And DataGridView18.Item(2, S).Value = DataGridView2.Item(3, Q).Value Then
                            If UNO = 0 Then
                                Stringa = Stringa + Spazio + Spazio + "Altri Dati Gestionali" + vbCrLf
                                UNO = 1
                            End If
                            Stringa &= Spazio & Spazio & Spazio & "Tipo Dato: " & DataGridView18.Item(3, S).Value & vbCrLf
                            If DataGridView18.Item(4, S).Value <> "" Then Stringa &= Spazio & Spazio & Spazio & "Riferimento Testo: " & DataGridView18.Item(4, S).Value & vbCrLf
                            If DataGridView18.Item(5, S).Value <> "0.00" Then Stringa &= Spazio & Spazio & Spazio & "Riferimento Numero: " & DataGridView18.Item(5, S).Value & vbCrLf
                            If DataGridView18.Item(6, S).Value <> "AAAA-MM-GG" Then Stringa &= Spazio & Spazio & Spazio & "Riferimento Data: " & DataGridView18.Item(6, S).Value & vbCrLf
                        End If
                    Next
                End If
                End If
                ' UNO is reset after every DataGridView2 row, matching or not, so each line's
                ' adjustment and management headings start fresh.
                UNO = 0
            Next
            Stringa = Stringa + vbCrLf
            ' ValoreLinea is reset once per invoice, not once per line.
            ValoreLinea = 0
            '**********************************************************
            'Dati riepilogativi per aliquota IVA e natura
            '**********************************************************
            If DataGridView2.RowCount > 0 Then
                ' The connection is opened only if closed, and it is closed again at the end of
                ' this block, so each invoice reopens it.
                If objConnectionFTPA.State = ConnectionState.Closed Then objConnectionFTPA.Open()
                ' The work table is emptied first so the sums below cover only this invoice's
                ' lines; otherwise rows inserted for an earlier invoice would be added in.
                SQL = "DELETE * FROM DatiRiepilogoLinee"
                objCmd = New OleDbCommand(SQL, objConnectionFTPA)
                objDataAdapterFTPA = objCmd.ExecuteScalar()
                For Q = 0 To DataGridView2.RowCount - 1
                    ' Quanti records the last adjustment kind for this line: 1 for SC, 2 for a
                    ' surcharge, and 0 when there is none.
                    Quanti = 0
                    If DataGridView2.Item(1, Q).Value = Contatore Then
                        TotaleImponibile = 0
                        ' Column 20 is parsed with the invariant culture, so it must use a dot as
                        ' decimal separator; a comma there would be taken as a thousands
                        ' separator.
                        TotaleLinea = Double.Parse(DataGridView2.Item(20, Q).Value.ToString(), System.Globalization.CultureInfo.InvariantCulture)
                        TotaleImponibile2 = 0
                        ' Every DataGridView16 row with the same invoice key and line number
                        ' shifts TotaleLinea down for SC and up otherwise, so several adjustments
                        ' accumulate.
                        For R = 0 To DataGridView16.RowCount - 1
                            If DataGridView2.Item(1, Q).Value = DataGridView16.Item(1, R).Value And DataGridView2.Item(3, Q).Value = DataGridView16.Item(2, R).Value Then
                                TotaleImponibile = Double.Parse(DataGridView16.Item(5, R).Value.ToString(), System.Globalization.CultureInfo.InvariantCulture)
                                If DataGridView16.Item(3, R).Value = "SC" Then
                                    Quanti = 1
                                    TotaleLinea = TotaleLinea - TotaleImponibile
                                Else
                                    Quanti = 2
                                    TotaleLinea = TotaleLinea + TotaleImponibile
                                End If
                            End If
                        Next
                        ' ValoreLinea is reassigned only when a DataGridView5 row matches. Because
                        ' matching uses the invoice key alone, either every line of the invoice
                        ' finds one or none does. With a match, ValoreLinea ends as the last
                        ' matching row's column 3 divided by 100 (400 gives 4); without one it
                        ' stays 0.
                        For R = 0 To DataGridView5.RowCount - 1
                            If DataGridView2.Item(1, Q).Value = DataGridView5.Item(1, R).Value Then
                                ValoreLinea = DataGridView5.Item(3, R).Value
                            End If
                        Next
                        ValoreLinea = ValoreLinea / 100
                        SQL = "INSERT INTO DatiRiepilogoLinee (ID_Riga,ID_Fattura,NumLinea,IVA,Natura,SpeseAccessorie,Arrotondamento,Imponibile,Imposta,EsigibilitaIVA,RifNormativa) VALUES "
                        ' With adjustments, the stored Imponibile and Imposta are recomputed from
                        ' TotaleLinea. A line of 100.00 with an SC of 10.00 at a rate of 22 stores
                        ' 90 and 90/100*22 = 19.8, both formatted through NumeroConDecimali.
                        If Quanti <> 0 Then
                            ' ToString follows the current culture and may produce a comma, so the
                            ' comma is turned back into a dot to form a valid numeric literal in
                            ' the SQL text.
                            Stringa1 = NumeroConDecimali(TotaleLinea.ToString().Replace(",", "."))
                            TotaleImposta = TotaleLinea / 100 * Double.Parse(DataGridView2.Item(12, Q).Value.ToString(), System.Globalization.CultureInfo.InvariantCulture)
                            Stringa2 = NumeroConDecimali(TotaleImposta.ToString().Replace(",", "."))
                            ' Numeric cells are spliced into the SQL as their text. The three text
                            ' columns (Natura, EsigibilitaIVA, RifNormativa) have single quotes
                            ' doubled so that a quote inside them does not end the literal.
                            SQL &= "(" & DataGridView2.Item(0, Q).Value & "," & DataGridView2.Item(1, Q).Value & "," & DataGridView2.Item(3, Q).Value & "," & DataGridView2.Item(16, Q).Value & ",'" & DataGridView2.Item(17, Q).Value.ToString().Replace("'", "''") & "'," & DataGridView2.Item(18, Q).Value & "," & DataGridView2.Item(19, Q).Value & "," & Stringa1 & "," & Stringa2 & ",'" & DataGridView2.Item(22, Q).Value.ToString().Replace("'", "''") & "','" & DataGridView2.Item(23, Q).Value.ToString().Replace("'", "''") & "')"
                        Else
                            ' Without adjustments, the line's own taxable amount and tax from
                            ' columns 20 and 21 are stored unchanged.
                            SQL &= "(" & DataGridView2.Item(0, Q).Value & "," & DataGridView2.Item(1, Q).Value & "," & DataGridView2.Item(3, Q).Value & "," & DataGridView2.Item(16, Q).Value & ",'" & DataGridView2.Item(17, Q).Value.ToString().Replace("'", "''") & "'," & DataGridView2.Item(18, Q).Value & "," & DataGridView2.Item(19, Q).Value & "," & DataGridView2.Item(20, Q).Value & "," & DataGridView2.Item(21, Q).Value & ",'" & DataGridView2.Item(22, Q).Value.ToString().Replace("'", "''") & "','" & DataGridView2.Item(23, Q).Value.ToString().Replace("'", "''") & "')"
                        End If
                        objCmd = New OleDbCommand(SQL, objConnectionFTPA)
                        objDataAdapterFTPA = objCmd.ExecuteScalar()
                        Quanti = 0
                    End If
                Next
                ' An empty table at this point means no line belonged to this invoice, and the
                ' whole summary heading is skipped.
                SQL = "SELECT count(*) FROM DatiRiepilogoLinee"
                objCmd = New OleDbCommand(SQL, objConnectionFTPA)
                objReader = objCmd.ExecuteReader()
                objReader.Read()
                Conta = objReader.Item(0)
                objReader.Close()
                If Conta > 0 Then
                    Stringa = Stringa + "Dati di riepilogo per aliquota IVA e natura" + vbCrLf
                    ' Conta2 is the number of distinct rates and serves as the loop bound below,
                    ' so the number of Read calls on the distinct-rate reader equals its number of
                    ' rows.
                    SQL = "SELECT count(*) FROM (Select distinct(IVA) FROM DatiRiepilogoLinee)"
                    objCmd1 = New OleDbCommand(SQL, objConnectionFTPA)
                    objReader1 = objCmd1.ExecuteReader()
                    objReader1.Read()
                    Conta2 = objReader1.Item(0)
                    objReader1.Close()
                    ' Conta3 counts zero-rate lines, and the per-Natura breakdown is done only
                    ' when there is at least one.
                    SQL = "SELECT count(*) FROM DatiRiepilogoLinee WHERE IVA=0"
                    objCmd2 = New OleDbCommand(SQL, objConnectionFTPA)
                    objReader2 = objCmd2.ExecuteReader()
                    objReader2.Read()
                    Conta3 = objReader2.Item(0)
                    objReader2.Close()
                    ' This reader stays open across the loop while the per-rate queries run on the
                    ' same connection.
                    SQL = "SELECT distinct(IVA) FROM DatiRiepilogoLinee"
                    objCmd = New OleDbCommand(SQL, objConnectionFTPA)
                    objReader = objCmd.ExecuteReader()
                    For O = 0 To Conta2 - 1
                        objReader.Read()
                        ' Non-zero rates get one summary block each; the zero rate is broken down
                        ' by Natura in the Else branch.
                        If objReader.Item(0) <> 0 Then
                            SQL = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=" & objReader.Item(0)
                            objCmd3 = New OleDbCommand(SQL, objConnectionFTPA)
                            objReader3 = objCmd3.ExecuteReader()
                            objReader3.Read()
                            Stringa = Stringa + Spazio + "Aliquota IVA (%): " + NumeroConDecimali(objReader.Item(0)) + vbCrLf
                            ' Spese accessorie and Arrotondamento are printed only when their
                            ' formatted sum is not "0.00".
                            If NumeroConDecimali(objReader3.Item(0)) <> "0.00" Then Stringa = Stringa + Spazio + "Spese accessorie: " + NumeroConDecimali(objReader3.Item(0)) + vbCrLf
                            If NumeroConDecimali(objReader3.Item(1)) <> "0.00" Then Stringa = Stringa + Spazio + "Arrotondamento: " + NumeroConDecimali(objReader3.Item(1)) + vbCrLf
                            ' The taxable total is the summed Imponibile plus ValoreLinea, and the
                            ' tax line applies the rate to that same figure. With 90 and a
                            ' ValoreLinea of 4 at a rate of 22, this prints 94 and 20.68;
                            ' ValoreLinea is added to every non-zero rate group.
                            Stringa = Stringa + Spazio + "Totale imponibile/importo: " + NumeroConDecimali(objReader3.Item(2) + ValoreLinea) + vbCrLf
                            Stringa = Stringa + Spazio + "Totale imposta: " + NumeroConDecimali((objReader3.Item(2) + ValoreLinea) / 100 * objReader.Item(0)) + vbCrLf
                            ' Only the first row read for this rate supplies the chargeability
                            ' code and legal reference, so different values on other lines with
                            ' the same rate are not shown.
                            SQL = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=" & objReader.Item(0)
                            objCmd4 = New OleDbCommand(SQL, objConnectionFTPA)
                            objReader4 = objCmd4.ExecuteReader()
                            objReader4.Read()
                            If objReader4.Item(0) <> "" Then
                                ' I, D and S get explicit labels. Any other non-empty code keeps
                                ' whatever text Tipo held from earlier sections.
                                If objReader4.Item(0) = "I" Then Tipo = " (esigibilità immediata)"
                                If objReader4.Item(0) = "D" Then Tipo = " (esigibilità differita)"
                                If objReader4.Item(0) = "S" Then Tipo = " (scissione dei pagamenti)"
                                Stringa &= Spazio & "Esigibilità IVA: " & objReader4.Item(0) & Tipo & vbCrLf
                            End If
                            If objReader4.Item(1) <> "" Then Stringa &= Spazio & "Riferimento normativo: " & objReader4.Item(1) & vbCrLf
                            objReader4.Close()
                            Stringa = Stringa + vbCrLf
                            objReader3.Close()
                        Else
                            If Conta3 > 0 Then
                                ' Conta4 counts the distinct Natura values among zero-rate lines
                                ' and bounds the inner loop, so the number of Read calls on
                                ' objReader1 equals its number of rows.
                                SQL = "SELECT count(*) FROM (Select distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0)"
                                objCmd5 = New OleDbCommand(SQL, objConnectionFTPA)
                                objReader5 = objCmd5.ExecuteReader()
                                objReader5.Read()
                                Conta4 = objReader5.Item(0)
                                objReader5.Close()
                                SQL = "SELECT distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0"
                                objCmd1 = New OleDbCommand(SQL, objConnectionFTPA)
                                objReader1 = objCmd1.ExecuteReader()
                                For P = 0 To Conta4 - 1
                                    objReader1.Read()
                                    ' The Natura text is placed inside quotes with single quotes
                                    ' doubled, so the filter matches the exact stored value.
                                    SQL = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" + objReader1.Item(0).ToString().Replace("'", "''") + "'"
                                    objCmd2 = New OleDbCommand(SQL, objConnectionFTPA)
                                    objReader2 = objCmd2.ExecuteReader()
                                    objReader2.Read()
                                    ' The rate is written as the fixed text 0.00, since every row
                                    ' in this branch has IVA=0.
                                    Stringa = Stringa + Spazio + "Aliquota IVA (%): 0.00" + vbCrLf
                                    Stringa &= Spazio & "Natura: " & objReader1.Item(0) & vbCrLf
                                    If NumeroConDecimali(objReader2.Item(0)) <> "0.00" Then Stringa = Stringa + Spazio + "Spese accessorie: " + NumeroConDecimali(objReader2.Item(0)) + vbCrLf
                                    If NumeroConDecimali(objReader2.Item(1)) <> "0.00" Then Stringa = Stringa + Spazio + "Arrotondamento: " + NumeroConDecimali(objReader2.Item(1)) + vbCrLf
                                    Stringa = Stringa + Spazio + "Totale imponibile/importo: " + NumeroConDecimali(objReader2.Item(2)) + vbCrLf
                                    ' The outer reader's rate is 0 in this branch, so the
                                    ' ValoreLinea term is zero and the printed tax is the summed
                                    ' Imposta divided by 10000.
                                    Stringa = Stringa + Spazio + "Totale imposta: " + NumeroConDecimali((objReader2.Item(3) + ValoreLinea / 100 * objReader.Item(0)) / 10000) + vbCrLf
                                    SQL = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura='" + objReader1.Item(0).ToString().Replace("'", "''") + "'"
                                    objCmd4 = New OleDbCommand(SQL, objConnectionFTPA)
                                    objReader4 = objCmd4.ExecuteReader()
                                    objReader4.Read()
                                    If objReader4.Item(0) <> "" Then
                                        ' Unlike the non-zero branch, here any code other than "I"
                                        ' is first labelled as deferred, and "S" then overrides
                                        ' that label.
                                        If objReader4.Item(0) = "I" Then Tipo = " (esigibilità immediata)" Else Tipo = " (esigibilità differita)"
                                        If objReader4.Item(0) = "S" Then Tipo = " (scissione dei pagamenti)"
                                        Stringa &= Spazio & "Esigibilità IVA: " & objReader4.Item(0) & Tipo & vbCrLf
                                    End If
                                    If objReader4.Item(1) <> "" Then Stringa &= Spazio & "Riferimento normativo: " & objReader4.Item(1) & vbCrLf
                                    objReader4.Close()
                                    Stringa = Stringa + vbCrLf
                                    objReader2.Close()
                                Next
                                objReader1.Close()
                            End If
                        End If
                    Next
                    objReader.Close()
                End If
                ' The connection is closed before the remaining sections, which read only from the
                ' grids.
                If objConnectionFTPA.State = ConnectionState.Open Then objConnectionFTPA.Close()
            End If

            '**********************************************************
            'Dati veicoli
            '**********************************************************

            Stringa = Stringa + Spazio
            If DataGridView19.RowCount > 0 Then
                For Q = 0 To DataGridView19.RowCount - 1
                    ' Only the first matching vehicle row is printed; Exit For ends the scan.
                    If DataGridView19.Item(1, Q).Value = Contatore Then
                        Stringa = Stringa + "Dati Veicoli" + vbCrLf
                        Stringa &= Spazio & "Data: " & DataGridView19.Item(2, Q).Value & vbCrLf
                        Stringa &= Spazio & "Tot.Percorso: " & DataGridView19.Item(3, Q).Value & vbCrLf
                        Stringa = Stringa + vbCrLf
                        Exit For
                    End If
                Next
            End If

            '***************************************************************************************************************
            '***************************************************************************************************************

            '**********************************************************
            'Dati di pagamento
            '**********************************************************

            If DataGridView21.RowCount > 0 Then
                ' Only the first matching payment row of the invoice is printed, because Exit For
                ' ends the scan after it.
                For Q = 0 To DataGridView21.RowCount - 1
                    If DataGridView21.Item(1, Q).Value = Contatore Then
                        Stringa = Stringa + "Dati Pagamento" + vbCrLf
                        Stringa &= Spazio & "Condizioni Pagamento: " & DataGridView21.Item(2, Q).Value & vbCrLf
                        ' The detail heading and the payment fields below it are written at the
                        ' same indent as Condizioni Pagamento, not one level deeper.
                        Stringa = Stringa + "Dettaglio Pagamento" + vbCrLf
                        If DataGridView21.Item(3, Q).Value <> "" Then Stringa &= Spazio & "Beneficiario: " & DataGridView21.Item(3, Q).Value & vbCrLf
                        Stringa &= Spazio & "Modalità pagamento:" & DataGridView21.Item(4, Q).Value & vbCrLf
                        If DataGridView21.Item(5, Q).Value <> "AAAA-MM-GG" Then Stringa &= Spazio & "Data riferimento termini pagamento: " & DataGridView21.Item(5, Q).Value & vbCrLf
                        ' A term of "0" days is treated as absent, while the due date and amount
                        ' are always printed.
                        If DataGridView21.Item(6, Q).Value <> "0" Then Stringa &= Spazio & "Giorni termini pagamento: " & DataGridView21.Item(6, Q).Value & vbCrLf
                        Stringa &= Spazio & "Data scadenza pagamento: " & DataGridView21.Item(7, Q).Value & vbCrLf
                        Stringa &= Spazio & "Importo pagamento: " & DataGridView21.Item(8, Q).Value & vbCrLf
                        If DataGridView21.Item(9, Q).Value <> "" Then Stringa &= Spazio & "Codice ufficio postale: " & DataGridView21.Item(9, Q).Value & vbCrLf
                        ' The quietanza name and tax code are printed, even when empty, for every
                        ' payment mode except MP01 and MP16; only their title stays optional.
                        If DataGridView21.Item(4, Q).Value <> "MP01" And DataGridView21.Item(4, Q).Value <> "MP16" Then
                            Stringa &= Spazio & "Cognome quietanza: " & DataGridView21.Item(10, Q).Value & vbCrLf
                            Stringa &= Spazio & "Nome quietanza: " & DataGridView21.Item(11, Q).Value & vbCrLf
                            Stringa &= Spazio & "CFquietanza: " & DataGridView21.Item(12, Q).Value & vbCrLf
                            If DataGridView21.Item(13, Q).Value <> "" Then Stringa &= Spazio & "Titolo quietanza: " & DataGridView21.Item(13, Q).Value & vbCrLf
                        End If
                        If DataGridView21.Item(14, Q).Value <> "" Then Stringa &= Spazio & "Istituto finanziario: " & DataGridView21.Item(14, Q).Value & vbCrLf
                        If DataGridView21.Item(15, Q).Value <> "" Then Stringa &= Spazio & "IBAN: " & DataGridView21.Item(15, Q).Value & vbCrLf
                        If DataGridView21.Item(16, Q).Value <> "" Then Stringa &= Spazio & "ABI: " & DataGridView21.Item(16, Q).Value & vbCrLf
                        If DataGridView21.Item(17, Q).Value <> "" Then Stringa &= Spazio & "CAB: " & DataGridView21.Item(17, Q).Value & vbCrLf
                        If DataGridView21.Item(18, Q).Value <> "" Then Stringa &= Spazio & "BIC: " & DataGridView21.Item(18, Q).Value & vbCrLf
                        ' Placeholder values "0.00" and "AAAA-MM-GG" suppress the early-payment
                        ' and late-penalty lines, each checked on its own.
                        If DataGridView21.Item(19, Q).Value <> "0.00" Then Stringa &= Spazio & "Sconto pagamento anticipato: " & DataGridView21.Item(19, Q).Value & vbCrLf
                        If DataGridView21.Item(20, Q).Value <> "AAAA-MM-GG" Then Stringa &= Spazio & "Data limite pagamento anticipato: " & DataGridView21.Item(20, Q).Value & vbCrLf
                        If DataGridView21.Item(21, Q).Value <> "0.00" Then Stringa &= Spazio & "Penalità pagamenti ritardati: " & DataGridView21.Item(21, Q).Value & vbCrLf
                        If DataGridView21.Item(22, Q).Value <> "AAAA-MM-GG" Then Stringa &= Spazio & "Data decorrenza penale: " & DataGridView21.Item(22, Q).Value & vbCrLf
                        If DataGridView21.Item(23, Q).Value <> "" Then Stringa &= Spazio & "Codice pagamento: " & DataGridView21.Item(23, Q).Value & vbCrLf
                        Stringa = Stringa + vbCrLf
                        Exit For
                    End If
                Next
            End If

            UNO = 0

            '**********************************************************
            'Allegati
            '**********************************************************

            If DataGridView22.RowCount > 0 Then
                ' All matching attachment rows are printed under one heading, each with its name,
                ' compression, optional format and description, and then the content from column
                ' 2.
                For Q = 0 To DataGridView22.RowCount - 1
                    If DataGridView22.Item(1, Q).Value = Contatore Then
                        If UNO = 0 Then Stringa = Stringa + "Allegati" + vbCrLf
                        UNO = 1
                        Stringa &= Spazio & "Nome attachment: " & DataGridView22.Item(3, Q).Value & vbCrLf
                        Stringa &= Spazio & "Algoritmo compressione: " & DataGridView22.Item(4, Q).Value & vbCrLf
                        If DataGridView22.Item(5, Q).Value <> "" Then Stringa &= Spazio & "Formato attachment: " & DataGridView22.Item(5, Q).Value & vbCrLf
                        If DataGridView22.Item(6, Q).Value <> "" Then Stringa &= Spazio & "Descrizione attachment: " & DataGridView22.Item(6, Q).Value & vbCrLf
                        Stringa &= Spazio & "Attachment: " & DataGridView22.Item(2, Q).Value & vbCrLf
                        Stringa = Stringa + vbCrLf
                    End If
                Next
            End If

            UNO = 0
        Next
        ' The whole text, with the party sections once and one block per DataGridView1 row, is
        ' assigned to VARTextbox2 in a single step after the loop; with no invoice rows it holds
        ' only the party sections.
        VARTextbox2 = Stringa


    End Sub

End Class
