' Turns the electronic-invoice data spread over this form's text boxes, combo values, check boxes,
' radio buttons and DataGridView grids into one indented plain-text report built up in Testo.
' Party data comes straight from single controls. Each document row of DataGridView1 supplies a
' key that the other grids are matched against through their column 1, and detail-level grids are
' also matched on the line number. The per-rate VAT summary is not computed in memory: the
' document's lines are written to a scratch table through objConnectionFTPA and read back with
' count, distinct and sum queries. Shared variables such as UNO, TestoSoc and ValoreTemp are
' reused from section to section, so each block resets the ones it relies on before reading them.
Partial Public Class FatturePA

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a plain-text summary of every invoice on the form and stores it in VARTextbox2. The
    ''' transmission, seller, representative, buyer and third-party sections are written once.
    ''' Everything from "Dati generali del documento" on repeats for each row of DataGridView1. The
    ''' VAT summary uses objConnectionFTPA and the table DatiRiepilogoLinee, which is emptied and
    ''' refilled for each document summarised.
    ''' </summary>
    Private Sub VisualizzazioneCiaro()
        ' TestoSoc holds the parenthesised description that follows a printed code. It is one
        ' variable for the whole method, so a value set in one section is still present when a
        ' later section reads it without assigning it first.
        Dim TestoSoc As String
        ' i walks the rows of DataGridView1. Each row is one document, and everything after the
        ' party sections is written once per pass.
        Dim i As Integer = 0
        ' numrighe receives column 1 of the current document row. Assigning the cell to an Integer
        ' converts it, so the key must be a number or numeric text. A non-numeric or empty key
        ' throws at that assignment, before any of that document's text is written.
        Dim numrighe As Integer
        ' comando runs the statement that empties DatiRiepilogoLinee at the start of each
        ' document's summary.
        Dim comando As System.Data.OleDb.OleDbCommand
        ' comando1 is rebuilt for each detail line of the document and runs that line's INSERT
        ' into the scratch table.
        Dim comando1 As System.Data.OleDb.OleDbCommand
        Dim sqlT As System.Data.OleDb.OleDbDataAdapter
        ' Reader reads the count of zero-rate lines, and the value ends up in RighePrincipale.
        Dim Reader As System.Data.OleDb.OleDbDataReader
        ' RighePrincipale is the number of scratch rows with IVA = 0 for the current document. The
        ' code only tests whether it is above zero.
        Dim RighePrincipale As Integer
        ' Valore holds the text of each SQL statement in turn. Every command is created from its
        ' current value, so a statement must be fully built before the New OleDbCommand that uses
        ' it.
        Dim Valore As Object
        ' numeroriga is set equal to i and is the row index for every DataGridView1 column read
        ' while the current document is written.
        Dim numeroriga As Integer
        ' comando123 sums the scratch rows that share one Natura value among the zero-rate lines.
        Dim comando123 As System.Data.OleDb.OleDbCommand
        Dim sqlT11 As System.Data.OleDb.OleDbDataAdapter
        ' TotLinea is the line's taxable amount as a Double. It starts from column 20 and is moved
        ' up or down by each matching line adjustment before it is written to the scratch table.
        Dim TotLinea As Double

        ' COMANDO11 serves two queries per document: first the zero-rate count, then, inside the
        ' rate loop, the chargeability lookup for each non-zero rate.
        Dim COMANDO11 As System.Data.OleDb.OleDbCommand
        ' COMANDO12 counts all scratch rows and is reused in the Natura branch to count the
        ' distinct Natura values.
        Dim COMANDO12 As System.Data.OleDb.OleDbCommand
        ' COMANDO13 counts the distinct rates in the scratch table.
        Dim COMANDO13 As System.Data.OleDb.OleDbCommand
        ' COMANDO14 lists the distinct rates, and its reader drives the summary loop.
        Dim COMANDO14 As System.Data.OleDb.OleDbCommand
        ' Each REDERnn reader pairs with the COMANDOnn of the same number, with two exceptions:
        ' the first COMANDO11 query is read through Reader, and REDER13 also receives the
        ' per-Natura sums from comando123.
        Dim REDER11 As System.Data.OleDb.OleDbDataReader
        Dim REDER12 As System.Data.OleDb.OleDbDataReader
        Dim REDER13 As System.Data.OleDb.OleDbDataReader
        Dim REDER14 As System.Data.OleDb.OleDbDataReader
        ' RigheSoloImponibile is the number of distinct Natura values among the zero-rate lines.
        ' It sets how many times REDER16 is read.
        Dim RigheSoloImponibile As Integer
        ' MOMENTANEOINT only counts passes of the Natura loop, and its value is not used inside
        ' the loop body.
        Dim MOMENTANEOINT As Integer

        ' COMANDO15 sums the amounts for one non-zero rate, with the rate bound through a
        ' positional parameter.
        Dim COMANDO15 As System.Data.OleDb.OleDbCommand
        ' COMANDO16 lists the distinct Natura values of the zero-rate lines.
        Dim COMANDO16 As System.Data.OleDb.OleDbCommand
        Dim REDER15 As System.Data.OleDb.OleDbDataReader
        Dim REDER16 As System.Data.OleDb.OleDbDataReader
        ' RigheMaxIVA first holds the number of scratch rows, which decides whether a summary is
        ' written. It is then overwritten with the number of distinct rates, which bounds the
        ' summary loop.
        Dim RigheMaxIVA As Integer
        ' MOMENTANEOINT2 counts passes over the distinct rates, one REDER14.Read per pass.
        Dim MOMENTANEOINT2 As Integer

        ' ValStr11 is the formatted taxable amount written into Imponibile for a line that had at
        ' least one adjustment.
        Dim ValStr11 As String
        ' ValStr22 is the formatted tax written into Imposta for the same kind of line.
        Dim ValStr22 As String

        ' AggDescri is 0 when no adjustment matched the line, 1 when the last matching one was
        ' "SC" and 2 otherwise. Only whether it is non-zero changes what is inserted.
        Dim AggDescri As Integer

        'I dati nel riepilogo delle linee
        Dim SCONTOind As Double
        ' IMPORTOsca is set to 0 for each line and gets a value only when the line was adjusted.
        Dim IMPORTOsca As Double
        ' IvaRiep is reset to 0 for every document. It is then set from column 3 of the last fund
        ' row whose key matches the document. That cell is converted as it stands, without the
        ' point-to-comma swap applied to the line amounts.
        Dim IvaRiep As Double
        ' AliqCassa keeps the rate text of the last matching fund row. It is later compared with
        ' each formatted rate to decide where the fund amount is added, and it is assigned only
        ' when a fund row matches.
        Dim AliqCassa As String = ""
        ' CassaRiep equals IvaRiep at the rate that matches AliqCassa and 0 at every other rate.
        ' It is added both to the printed taxable total and to the base of the printed tax.
        Dim CassaRiep As Double

        ' comando99 and reader99 fetch the chargeability code and legal reference for one Natura
        ' group of zero-rate lines.
        Dim comando99 As System.Data.OleDb.OleDbCommand
        Dim reader99 As System.Data.OleDb.OleDbDataReader
        ' Dett is one indentation level of four spaces. Deeper nesting repeats it.
        Dim Dett As String = "    "
        ' Testo collects the whole report. Each entry ends with Chr(13) & Chr(10), a carriage
        ' return plus line feed.
        Dim Testo As String = ""


        TestoSoc = ""

        ' The indent is the only structure the report has. Section headings have no indent, their
        ' fields one Dett, and nested groups two or three.
        Testo = "Dati relativi alla trasmissione" & Chr(13) & Chr(10)

        ' The country code and the identifier are joined with no separator. The VAT identifiers of
        ' the seller, representative, buyer and third party are built the same way.
        Testo = Testo & Dett & "Identificativo del trasmittente: " & VARCombobox1 & TextBox3.Text & Chr(13) & Chr(10)
        ' Any "NNNNN" in the field is removed before printing, so a field holding only that text
        ' prints blank.
        Testo = Testo & Dett & "Progressivo di invio: " & TextBox4.Text.Replace("NNNNN", "") & Chr(13) & Chr(10)
        ' The transmission format and recipient code are printed even when their boxes are empty,
        ' so the label always appears.
        Testo = Testo & Dett & "Formato trasmissione: " & TextBox5.Text & Chr(13) & Chr(10)
        Testo = Testo & Dett & "Codice Amministrazione desatinataria: " & TextBox6.Text & Chr(13) & Chr(10)
        ' An optional field is skipped only when it is exactly empty. A box holding just spaces
        ' still prints its label followed by the spaces.
        If TextBox7.Text <> "" Then
            Testo = Testo & Dett & "Contatto telefonico del trasmittente: " & TextBox7.Text & Chr(13) & Chr(10)
        End If
        If TextBox8.Text <> "" Then
            Testo = Testo & Dett & "Contatto e-mail del trasmittente: " & TextBox8.Text & Chr(13) & Chr(10)
        End If


        ' A bare CR LF closes each top-level section with a blank line before the next heading.
        Testo = Testo & Chr(13) & Chr(10)
        Testo = Testo & "Dati del cedente/prestatore" & Chr(13) & Chr(10)

        ' The seller's identity lines sit at two indents under the Dati Anagrafici sub-heading.
        Testo = Testo & Dett & "Dati Anagrafici" & Chr(13) & Chr(10)
        Testo = Testo & Dett & Dett & "Identificativo fiscale ai fini IVA: " & VARCombobox2 & TextBox11.Text & Chr(13) & Chr(10)

        If TextBox12.Text <> "" Then
            Testo = Testo & Dett & Dett & "Codice fiscale: " & TextBox12.Text & Chr(13) & Chr(10)
        End If

        ' When RadioButton1 is checked only the company name is printed. Otherwise name, surname
        ' and the optional title and EORI code are printed. The representative, buyer and third
        ' party blocks follow the same rule with their own radio buttons.
        If RadioButton1.Checked = True Then
            Testo = Testo & Dett & Dett & "Denominazione: " & TextBox13.Text & Chr(13) & Chr(10)
        Else
            Testo = Testo & Dett & Dett & "Nome: " & TextBox14.Text & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "Cognome: " & TextBox15.Text & Chr(13) & Chr(10)
            If TextBox16.Text <> "" Then
                Testo = Testo & Dett & Dett & "Titolo: " & TextBox16.Text & Chr(13) & Chr(10)
            End If
            If TextBox17.Text <> "" Then
                Testo = Testo & Dett & Dett & "codEORI: " & TextBox17.Text & Chr(13) & Chr(10)
            End If
        End If

        ' The three register fields are each checked on their own, so any one of them can appear
        ' without the others.
        If TextBox18.Text <> "" Then
            Testo = Testo & Dett & Dett & "Albo professionale: " & TextBox18.Text & Chr(13) & Chr(10)
        End If
        If TextBox19.Text <> "" Then
            Testo = Testo & Dett & Dett & "Provincia albo: " & TextBox19.Text & Chr(13) & Chr(10)
        End If
        If TextBox20.Text <> "" Then
            Testo = Testo & Dett & Dett & "Numero iscrizione albo: " & TextBox20.Text & Chr(13) & Chr(10)
        End If

        ' "AAAA-MM-GG" counts as an unset date. The same literal is checked for line periods,
        ' reference dates in other management data, and payment dates.
        If TextBox21.Text <> "" And TextBox21.Text <> "AAAA-MM-GG" Then
            Testo = Testo & Dett & Dett & "Data iscrizione albo: " & TextBox21.Text & Chr(13) & Chr(10)
        End If

        ' The tax regime is printed without a check, so an empty box still gives the label.
        Testo = Testo & Dett & Dett & "Regime fiscale: " & TextBox22.Text & Chr(13) & Chr(10)


        Testo = Testo & Dett & "Dati della sede" & Chr(13) & Chr(10)
        ' Street and number are joined by a comma with no space: "Via Roma" and "10" print as "Via
        ' Roma,10", and an empty number leaves a trailing comma. The buyer's address uses the same
        ' join.
        Testo = Testo & Dett & Dett & "Indirizzo: " & TextBox23.Text & "," & TextBox24.Text & Chr(13) & Chr(10)
        Testo = Testo & Dett & Dett & "CAP: " & TextBox25.Text & Chr(13) & Chr(10)
        Testo = Testo & Dett & Dett & "Comune: " & TextBox26.Text & Chr(13) & Chr(10)
        ' Provincia is printed only for an Italian seat. The permanent-establishment block below
        ' prints it whatever the country.
        If VARCombobox3 = "IT" Then
            Testo = Testo & Dett & Dett & "Provincia: " & TextBox27.Text & Chr(13) & Chr(10)
        End If
        ' Nazione is always printed. It comes from the same combo value that decides whether
        ' Provincia appears.
        Testo = Testo & Dett & Dett & "Nazione: " & VARCombobox3 & Chr(13) & Chr(10)

        ' CheckBox4 turns on the permanent-establishment block. Its country is read from
        ' TextBox33, not from a combo value.
        If CheckBox4.Checked = True Then
            Testo = Testo & Dett & "Dati Stabile Organizzazione" & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "Indirizzo: " & TextBox28.Text & "," & TextBox29.Text & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "CAP: " & TextBox30.Text & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "Comune: " & TextBox31.Text & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "Provincia: " & TextBox32.Text & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "Nazione: " & TextBox33.Text & Chr(13) & Chr(10)
        End If


        ' CheckBox5 gates the whole REA block. While it is clear, the share-capital, member and
        ' liquidation lines never print, whatever CheckBox6 to CheckBox8 hold.
        If CheckBox5.Checked = True Then
            Testo = Testo & Dett & "Dati Iscrizione REA" & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "Provincia ufficio registro imprese: " & TextBox34.Text & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "Numero di iscrizione: " & TextBox35.Text & Chr(13) & Chr(10)

            ' Share capital is shown when any one of CheckBox6, CheckBox7 or CheckBox8 is checked.
            If CheckBox6.Checked = True Or CheckBox7.Checked = True Or CheckBox8.Checked = True Then
                Testo = Testo & Dett & Dett & "Capitale sociale: " & TextBox36.Text & Chr(13) & Chr(10)
            End If

            ' The number-of-members line depends only on CheckBox8. CheckBox8 also counts toward
            ' printing the share capital above.
            If CheckBox8.Checked = True Then
                ' Only "SC" is described as a sole member. Any other value, empty included, is
                ' described as several members.
                If VARCombobox4 = "SC" Then
                    TestoSoc = " (socio unico)"
                Else
                    TestoSoc = " (società pluripersonale)"
                End If
                Testo = Testo & Dett & Dett & "Numero soci: " & VARCombobox4 & TestoSoc & Chr(13) & Chr(10)
            End If

            ' Only "LN" is described as not in liquidation. Every other value, empty included, is
            ' described as in liquidation.
            If VARCombobox5 = "LN" Then
                TestoSoc = " (non in liquidazione)"
            Else
                TestoSoc = " (in stato di liquidazione)"
            End If

            Testo = Testo & Dett & Dett & "Stato di liquidazione: " & VARCombobox5 & TestoSoc & Chr(13) & Chr(10)
        End If

        ' These contacts are written at one indent, directly after the seller's seat and REA data
        ' rather than inside either of them.
        If TextBox37.Text <> "" Then
            Testo = Testo & Dett & "Contatto telefonico Sede: " & TextBox37.Text & Chr(13) & Chr(10)
        End If
        If TextBox38.Text <> "" Then
            Testo = Testo & Dett & "Contatto fax Sede: " & TextBox38.Text & Chr(13) & Chr(10)
        End If
        If TextBox39.Text <> "" Then
            Testo = Testo & Dett & "Contatto e-mail Sede: " & TextBox39.Text & Chr(13) & Chr(10)
        End If
        If TextBox40.Text <> "" Then
            Testo = Testo & Dett & "Riferimento amministrazione: " & TextBox40.Text & Chr(13) & Chr(10)
        End If
        ' This blank line closes the seller section whether or not any contact line was written.
        Testo = Testo & Chr(13) & Chr(10)

        ' The representative block adds its own trailing blank line, so nothing at all is written
        ' when CheckBox1 is clear. The third-party block works the same way.
        If CheckBox1.Checked = True Then
            Testo = Testo & "Dati del rappresentante fiscale" & Chr(13) & Chr(10)
            Testo = Testo & Dett & "Dati Anagrafici" & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "Identificativo fiscale ai fini IVA: " & VARCombobox6 & TextBox43.Text & Chr(13) & Chr(10)
            If TextBox44.Text <> "" Then
                Testo = Testo & Dett & Dett & "Codice Fiscale: " & TextBox44.Text & Chr(13) & Chr(10)
            End If


            If RadioButton3.Checked = True Then
                Testo = Testo & Dett & Dett & "Denominazione: " & TextBox45.Text & Chr(13) & Chr(10)
            Else
                Testo = Testo & Dett & Dett & "Nome: " & TextBox46.Text & Chr(13) & Chr(10)
                Testo = Testo & Dett & Dett & "Cognome: " & TextBox47.Text & Chr(13) & Chr(10)
                If TextBox48.Text <> "" Then
                    Testo = Testo & Dett & Dett & "Titolo: " & TextBox48.Text & Chr(13) & Chr(10)
                End If
                If TextBox49.Text <> "" Then
                    Testo = Testo & Dett & Dett & "codEORI: " & TextBox49.Text & Chr(13) & Chr(10)
                End If
            End If
            Testo = Testo & Chr(13) & Chr(10)
        End If

        ' The buyer section is always written, unlike the representative and third-party sections,
        ' which depend on check boxes.
        Testo = Testo & "Dati del cessionario/committente" & Chr(13) & Chr(10)

        Testo = Testo & Dett & "Dati Anagrafici" & Chr(13) & Chr(10)
        ' The buyer's fields use the text boxes in descending order, TextBox56 down to TextBox50
        ' and then TextBox63 down to TextBox59. Keep this mapping when moving controls.
        Testo = Testo & Dett & Dett & "Identificativo fiscale ai fini IVA: " & VARCombobox7 & TextBox56.Text & Chr(13) & Chr(10)

        If TextBox55.Text <> "" Then
            Testo = Testo & Dett & Dett & "Codice Fiscale: " & TextBox55.Text & Chr(13) & Chr(10)
        End If

        If RadioButton5.Checked = True Then
            Testo = Testo & Dett & Dett & "Denominazione: " & TextBox54.Text & Chr(13) & Chr(10)
        Else
            Testo = Testo & Dett & Dett & "Nome: " & TextBox53.Text & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "Cognome: " & TextBox52.Text & Chr(13) & Chr(10)
            If TextBox51.Text <> "" Then
                Testo = Testo & Dett & Dett & "Titolo: " & TextBox51.Text & Chr(13) & Chr(10)
            End If
            If TextBox50.Text <> "" Then
                Testo = Testo & Dett & Dett & "codEORI: " & TextBox50.Text & Chr(13) & Chr(10)
            End If
        End If
        ' The buyer's seat uses the seller's layout, and its Provincia is also limited to an
        ' Italian country code.
        Testo = Testo & Dett & "Dati della sede" & Chr(13) & Chr(10)
        Testo = Testo & Dett & Dett & "Indirizzo: " & TextBox63.Text & "," & TextBox62.Text & Chr(13) & Chr(10)
        Testo = Testo & Dett & Dett & "CAP: " & TextBox61.Text & Chr(13) & Chr(10)
        Testo = Testo & Dett & Dett & "Comune: " & TextBox60.Text & Chr(13) & Chr(10)

        If VARCombobox8 = "IT" Then
            Testo = Testo & Dett & Dett & "Provincia: " & TextBox59.Text & Chr(13) & Chr(10)
        End If
        Testo = Testo & Dett & Dett & "Nazione: " & VARCombobox8 & Chr(13) & Chr(10)
        Testo = Testo & Chr(13) & Chr(10)

        ' CheckBox3 gates the third-party section.
        If CheckBox3.Checked = True Then
            Testo = Testo & "Dati del terzo intermediario" & Chr(13) & Chr(10)
            Testo = Testo & Dett & "Dati Anagrafici" & Chr(13) & Chr(10)
            Testo = Testo & Dett & Dett & "Identificativo fiscale ai fini IVA: " & VARCombobox9 & TextBox70.Text & Chr(13) & Chr(10)

            If TextBox69.Text <> "" Then
                Testo = Testo & Dett & Dett & "Codice Fiscale: " & TextBox69.Text & Chr(13) & Chr(10)
            End If

            If RadioButton7.Checked = True Then
                Testo = Testo & Dett & Dett & "Denominazione: " & TextBox68.Text & Chr(13) & Chr(10)
            Else
                Testo = Testo & Dett & Dett & "Nome: " & TextBox67.Text & Chr(13) & Chr(10)
                Testo = Testo & Dett & Dett & "Cognome: " & TextBox66.Text & Chr(13) & Chr(10)
                If TextBox65.Text <> "" Then
                    Testo = Testo & Dett & Dett & "Titolo: " & TextBox65.Text & Chr(13) & Chr(10)
                End If
                If TextBox64.Text <> "" Then
                    Testo = Testo & Dett & Dett & "codEORI: " & TextBox64.Text & Chr(13) & Chr(10)
                End If
            End If
            ' Soggetto emittente is printed at one indent after the third party's identity lines.
            ' It is written only inside this block, so it never appears while CheckBox3 is clear.
            Testo = Testo & Dett & "Soggetto emittente: " & VARCombobox10 & Chr(13) & Chr(10)
            Testo = Testo & Chr(13) & Chr(10)
        End If


        ' Each of these arrays holds the identifiers already printed from one grid for the current
        ' document. They are declared once and redimensioned inside the loop for each document.
        Dim VettoreCO() As String
        Dim VettoreCO8() As String
        Dim VettoreCO9() As String
        Dim VettoreCO10() As String
        Dim VettoreCO11() As String

        ' numrighe is set to 0 here and again at the top of each pass. The value read from column
        ' 1 replaces it straight away.
        numrighe = 0
        'PER DATA GRID FATTURE VENDITA
        For i = 0 To DataGridView1.RowCount - 1
            numrighe = 0
            ' Column 1 is the document key. Every grid below ties its rows to this document by
            ' comparing its own column 1 with numrighe.
            numrighe = DataGridView1.Item(1, i).Value
            numeroriga = i

            ' Each document starts with its general-data heading at column 0, directly after the
            ' party sections or after the previous document's last block.
            Testo = Testo & "Dati generali del documento" & Chr(13) & Chr(10)
            ' Document type and currency are printed as stored in columns 2 and 3, whether empty
            ' or not.
            Testo = Testo & Dett & "Tipologia documento: " & DataGridView1.Item(2, numeroriga).Value & Chr(13) & Chr(10)
            Testo = Testo & Dett & "Valuta importi: " & DataGridView1.Item(3, numeroriga).Value & Chr(13) & Chr(10)
            ' The unset-date literal is removed, so an unset document date prints blank.
            Testo = Testo & Dett & "Data documento: " & DataGridView1.Item(4, numeroriga).Value.ToString.Replace("AAAA-MM-GG", "") & Chr(13) & Chr(10)
            ' The number prints as number/year, with /column 6 appended when column 6 is neither
            ' empty nor a single space. The year is the first four characters of column 4.
            ' Example: number 15 with the date still at AAAA-MM-GG prints 15/AAAA. A date shorter
            ' than four characters throws ArgumentOutOfRangeException.
            If DataGridView1.Item(6, numeroriga).Value = "" Or DataGridView1.Item(6, numeroriga).Value = " " Then
                Testo = Testo & Dett & "Numero documento: " & DataGridView1.Item(5, numeroriga).Value & "/" & DataGridView1.Item(4, numeroriga).Value.ToString.Substring(0, 4) & Chr(13) & Chr(10)
            Else
                Testo = Testo & Dett & "Numero documento: " & DataGridView1.Item(5, numeroriga).Value & "/" & DataGridView1.Item(4, numeroriga).Value.ToString.Substring(0, 4) & "/" & DataGridView1.Item(6, numeroriga).Value & Chr(13) & Chr(10)
            End If
            ' The withholding block is printed when column 7 is not empty. The amount, rate and
            ' reason in columns 8 to 10 then print as stored, with no further checks.
            If DataGridView1.Item(7, numeroriga).Value <> "" Then
                Testo = Testo & Dett & "Ritenuta di acconto" & Chr(13) & Chr(10)
                Testo = Testo & Dett & Dett & "Tipologia ritenuta: " & DataGridView1.Item(7, numeroriga).Value & Chr(13) & Chr(10)
                Testo = Testo & Dett & Dett & "Importo ritenuta: " & DataGridView1.Item(8, numeroriga).Value & Chr(13) & Chr(10)
                Testo = Testo & Dett & Dett & "Aliquota ritenuta: " & DataGridView1.Item(9, numeroriga).Value & Chr(13) & Chr(10)
                Testo = Testo & Dett & Dett & "Causale ritenuta: " & DataGridView1.Item(10, numeroriga).Value & Chr(13) & Chr(10)

            End If
            ' The stamp-duty block depends only on column 11 being non-empty, so "0.00" in that
            ' column still prints a Bollo block.
            If DataGridView1.Item(11, numeroriga).Value <> "" Then
                Testo = Testo & Dett & "Bollo" & Chr(13) & Chr(10)
                Testo = Testo & Dett & Dett & "Importo bollo: " & DataGridView1.Item(11, numeroriga).Value & Chr(13) & Chr(10)
            End If

            ' Every social security fund row with this document's key is printed, with no limit on
            ' how many.
            For ii = 0 To DataGridView5.RowCount - 1
                ' Cells are compared with the Integer key through late binding, so a cell holding
                ' the text "3" matches key 3. Every child grid below is matched the same way.
                If DataGridView5.Item(1, ii).Value = numrighe Then
                    Testo = Testo & Dett & "Cassa Previdenziale" & Chr(13) & Chr(10)
                    Testo = Testo & Dett & Dett & "Tipologia: " & DataGridView5.Item(2, ii).Value & Chr(13) & Chr(10)
                    Testo = Testo & Dett & Dett & "Importo: " & DataGridView5.Item(3, ii).Value & Chr(13) & Chr(10)
                    Testo = Testo & Dett & Dett & "Aliquota: " & DataGridView5.Item(4, ii).Value & Chr(13) & Chr(10) 'aliquota
                    ' Grid values are compared as text. Only the exact string "0.00" is hidden;
                    ' "0", "0,00" or an empty cell is printed. Every "0.00" check in this method
                    ' follows the same rule.
                    If DataGridView5.Item(5, ii).Value <> "0.00" Then
                        Testo = Testo & Dett & Dett & "Imponibile: " & DataGridView5.Item(5, ii).Value & Chr(13) & Chr(10)
                    End If

                    Testo = Testo & Dett & Dett & "Aliquota IVA: " & DataGridView5.Item(6, ii).Value & Chr(13) & Chr(10) 'aliquota
                    ' The fund's withholding is printed unless the text is "NO" or empty.
                    If DataGridView5.Item(7, ii).Value <> "NO" And DataGridView5.Item(7, ii).Value <> "" Then
                        Testo = Testo & Dett & Dett & "Ritenuta: " & DataGridView5.Item(7, ii).Value & Chr(13) & Chr(10) 'ritenuta
                    End If

                    ' Natura is shown only when the rate text is exactly "0.00". Detail lines
                    ' follow the same rule for their Natura.
                    If DataGridView5.Item(6, ii).Value = "0.00" Then
                        Testo = Testo & Dett & Dett & "Natura: " & DataGridView5.Item(8, ii).Value & Chr(13) & Chr(10) 'natura
                    End If
                    ' The administration reference prints only when column 9 holds text.
                    If DataGridView5.Item(9, ii).Value <> "" Then
                        Testo = Testo & Dett & Dett & "Riferimento Amministrazione: " & DataGridView5.Item(9, ii).Value & Chr(13) & Chr(10)
                    End If

                End If
            Next

            ' UNO is a first-match flag shared by the blocks below. Each block resets it before
            ' use so that its heading prints once per document.
            UNO = 0
            For ii = 0 To DataGridView6.RowCount - 1 'SCONTO GLOBALE/MAGGIORAZIONE
                If DataGridView6.Item(1, ii).Value = numrighe Then
                    If UNO = 0 Then
                        Testo = Testo & Dett & "Sconto/Maggiorazione" & Chr(13) & Chr(10)
                    End If
                    UNO = 1

                    ' Only "SC" is described as a discount. Any other type, empty included, is
                    ' described as a surcharge. The same rule sets the sign of line adjustments
                    ' further down.
                    If DataGridView6.Item(2, ii).Value = "SC" Then
                        TestoSoc = " (sconto)"
                    Else
                        TestoSoc = " (maggiorazione)"
                    End If

                    Testo = Testo & Dett & Dett & "Tipologia: " & DataGridView6.Item(2, ii).Value & TestoSoc & Chr(13) & Chr(10)

                    ' Percentage and amount are checked separately. A row with "0.00" in both
                    ' still prints its Tipologia line.
                    If DataGridView6.Item(3, ii).Value <> "0.00" Then
                        Testo = Testo & Dett & Dett & "Percentuale: " & DataGridView6.Item(3, ii).Value & Chr(13) & Chr(10)
                    End If
                    If DataGridView6.Item(4, ii).Value <> "0.00" Then
                        Testo = Testo & Dett & Dett & "Importo: " & DataGridView6.Item(4, ii).Value & Chr(13) & Chr(10)
                    End If
                End If

            Next
            UNO = 0

            ' This blank line is written after the fund and adjustment blocks whether or not
            ' either printed anything.
            Testo = Testo & Chr(13) & Chr(10)

            ' Here UNO records whether any of the four total lines was written. A single blank
            ' separator line follows only if at least one was.
            If DataGridView1.Item(12, numeroriga).Value <> "0.00" Then
                Testo = Testo & Dett & "Importo totale documento: " & DataGridView1.Item(12, numeroriga).Value & Chr(13) & Chr(10)
                UNO = 1
            End If

            If DataGridView1.Item(13, numeroriga).Value <> "0.00" Then
                Testo = Testo & Dett & "Arrotondamento: " & DataGridView1.Item(13, numeroriga).Value & Chr(13) & Chr(10)
                UNO = 1
            End If

            ' The reason in column 14 is printed as stored when it is non-empty.
            If DataGridView1.Item(14, numeroriga).Value <> "" Then
                Testo = Testo & Dett & "Causale: " & DataGridView1.Item(14, numeroriga).Value & Chr(13) & Chr(10)
                UNO = 1
            End If

            ' For column 15 only the label Art.73 is written, and the cell's own text never
            ' appears.
            If DataGridView1.Item(15, numeroriga).Value <> "" Then
                Testo = Testo & Dett & "Art.73" & Chr(13) & Chr(10)
                UNO = 1
            End If

            If UNO = 1 Then
                Testo = Testo & Chr(13) & Chr(10)
                UNO = 0
            End If




            ' Orders are de-duplicated by identifier (column 3) within each document. VettoreCO is
            ' rebuilt for every document, so the same identifier prints again under another
            ' document. Every slot starts as "", so a row with an empty identifier always looks
            ' already seen and is never printed. ReDim takes an upper bound, so the array has one
            ' more slot than there are rows.
            If DataGridView7.RowCount > 0 Then
                ' Example: three matching rows with identifiers A, A and B print A once and B
                ' once, because the second A finds the A stored at the first row's index.
                ReDim VettoreCO(DataGridView7.RowCount)
                For mi = 0 To DataGridView7.RowCount - 1
                    VettoreCO(mi) = ""
                Next

                For mi = 0 To DataGridView7.RowCount - 1
                    If DataGridView7.Item(1, mi).Value = numrighe Then
                        UNO = 0
                        For mu = 0 To DataGridView7.RowCount - 1
                            If DataGridView7.Item(3, mi).Value = VettoreCO(mu) Then
                                UNO = 1
                            End If
                        Next

                        If UNO = 0 Then 'talvolta si è ripetuto due volte
                            Testo = Testo & Dett & "Dati dell'Ordine di Acquisto" & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Identificativo ordine di acquisto: " & DataGridView7.Item(3, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Data Ordine Acquisto: " & DataGridView7.Item(4, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Num Item Ordine Acquisto: " & DataGridView7.Item(5, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cod. CUP Ordine Acquisto: " & DataGridView7.Item(6, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cod. CIG Ordine Acquisto: " & DataGridView7.Item(7, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Chr(13) & Chr(10)

                            ' The identifier is stored at the row's own index, so the slots for
                            ' unmatched or duplicate rows stay empty.
                            VettoreCO(mi) = DataGridView7.Item(3, mi).Value

                        End If
                        UNO = 0
                    End If
                Next

            End If

            ' The contract, agreement, receipt and linked-invoice blocks below repeat the order
            ' de-duplication, each with its own array. The same rule for empty identifiers applies
            ' to each.
            If DataGridView8.RowCount > 0 Then
                ReDim VettoreCO8(DataGridView8.RowCount)
                For mi = 0 To DataGridView8.RowCount - 1
                    VettoreCO8(mi) = ""
                Next

                For mi = 0 To DataGridView8.RowCount - 1
                    If DataGridView8.Item(1, mi).Value = numrighe Then
                        UNO = 0
                        For mu = 0 To DataGridView8.RowCount - 1
                            If DataGridView8.Item(3, mi).Value = VettoreCO8(mu) Then
                                UNO = 1
                            End If
                        Next

                        If UNO = 0 Then 'talvolta si è ripetuto due volte
                            Testo = Testo & Dett & "Dati del Contratto" & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Identificativo Contratto: " & DataGridView8.Item(3, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Data Contratto: " & DataGridView8.Item(4, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Num Item Contratto: " & DataGridView8.Item(5, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cod. CUP Contratto: " & DataGridView8.Item(6, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cod. CIG Contratto: " & DataGridView8.Item(7, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Chr(13) & Chr(10)

                            VettoreCO8(mi) = DataGridView8.Item(3, mi).Value

                        End If
                        UNO = 0
                    End If
                Next

            End If

            If DataGridView9.RowCount > 0 Then
                ReDim VettoreCO9(DataGridView9.RowCount)
                For mi = 0 To DataGridView9.RowCount - 1
                    VettoreCO9(mi) = ""
                Next

                For mi = 0 To DataGridView9.RowCount - 1
                    If DataGridView9.Item(1, mi).Value = numrighe Then
                        UNO = 0
                        For mu = 0 To DataGridView9.RowCount - 1
                            If DataGridView9.Item(3, mi).Value = VettoreCO9(mu) Then
                                UNO = 1
                            End If
                        Next

                        If UNO = 0 Then 'talvolta si è ripetuto due volte
                            Testo = Testo & Dett & "Dati della Convenzione" & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Identificativo Convenzione: " & DataGridView9.Item(3, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Data Convenzione: " & DataGridView9.Item(4, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Num Item Convenzione: " & DataGridView9.Item(5, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cod. CUP Convenzione: " & DataGridView9.Item(6, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cod. CIG Convenzione: " & DataGridView9.Item(7, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Chr(13) & Chr(10)

                            VettoreCO9(mi) = DataGridView9.Item(3, mi).Value

                        End If
                        UNO = 0
                    End If
                Next

            End If

            If DataGridView10.RowCount > 0 Then
                ReDim VettoreCO10(DataGridView10.RowCount)
                For mi = 0 To DataGridView10.RowCount - 1
                    VettoreCO10(mi) = ""
                Next

                For mi = 0 To DataGridView10.RowCount - 1
                    If DataGridView10.Item(1, mi).Value = numrighe Then
                        UNO = 0
                        For mu = 0 To DataGridView10.RowCount - 1
                            If DataGridView10.Item(3, mi).Value = VettoreCO10(mu) Then
                                UNO = 1
                            End If
                        Next

                        If UNO = 0 Then 'talvolta si è ripetuto due volte
                            Testo = Testo & Dett & "Dati della Ricezione" & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Identificativo Ricezione: " & DataGridView10.Item(3, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Data Ricezione: " & DataGridView10.Item(4, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Num Item Ricezione: " & DataGridView10.Item(5, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cod. CUP Ricezione: " & DataGridView10.Item(6, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cod. CIG Ricezione: " & DataGridView10.Item(7, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Chr(13) & Chr(10)

                            VettoreCO10(mi) = DataGridView10.Item(3, mi).Value

                        End If
                        UNO = 0
                    End If
                Next

            End If

            If DataGridView11.RowCount > 0 Then
                ReDim VettoreCO11(DataGridView11.RowCount)
                For mi = 0 To DataGridView11.RowCount - 1
                    VettoreCO11(mi) = ""
                Next

                For mi = 0 To DataGridView11.RowCount - 1
                    If DataGridView11.Item(1, mi).Value = numrighe Then
                        UNO = 0
                        For mu = 0 To DataGridView11.RowCount - 1
                            If DataGridView11.Item(3, mi).Value = VettoreCO11(mu) Then
                                UNO = 1
                            End If
                        Next

                        If UNO = 0 Then 'talvolta si è ripetuto due volte
                            ' Unlike the other reference blocks, this one writes a blank line
                            ' straight after its heading, before the identifier.
                            Testo = Testo & Dett & "Dati della Fattura Collegata" & Chr(13) & Chr(10)
                            Testo = Testo & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Identificativo Fattura Collegata: " & DataGridView11.Item(3, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Data Fattura Collegata: " & DataGridView11.Item(4, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Num Item Fattura Collegata: " & DataGridView11.Item(5, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cod. CUP Fattura Collegata: " & DataGridView11.Item(6, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cod. CIG Fattura Collegata: " & DataGridView11.Item(7, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Chr(13) & Chr(10)

                            VettoreCO11(mi) = DataGridView11.Item(3, mi).Value

                        End If
                        UNO = 0
                    End If
                Next

            End If
            UNO = 0

            ' Each matching phase row prints its own line followed by a blank line. The heading
            ' appears once per document.
            If DataGridView12.RowCount > 0 Then
                For mi = 0 To DataGridView12.RowCount - 1
                    If DataGridView12.Item(1, mi).Value = numrighe Then
                        If UNO = 0 Then
                            Testo = Testo & Dett & "Dati SAL" & Chr(13) & Chr(10)
                            UNO = 1
                        End If
                        Testo = Testo & Dett & Dett & "Riferimento Fase: " & DataGridView12.Item(2, mi).Value & Chr(13) & Chr(10)
                        Testo = Testo & Chr(13) & Chr(10)
                    End If
                Next
            End If
            UNO = 0

            UNO = 0
            ' Each matching delivery-note row prints its number, date and line reference, then a
            ' blank line, under one heading per document.
            If DataGridView13.RowCount > 0 Then
                For mi = 0 To DataGridView13.RowCount - 1
                    If DataGridView13.Item(1, mi).Value = numrighe Then
                        If UNO = 0 Then
                            Testo = Testo & Dett & "Dati DDT" & Chr(13) & Chr(10)
                            UNO = 1
                        End If
                        Testo = Testo & Dett & Dett & "Numero DDT: " & DataGridView13.Item(3, mi).Value & Chr(13) & Chr(10)
                        Testo = Testo & Dett & Dett & "Data DDT: " & DataGridView13.Item(4, mi).Value & Chr(13) & Chr(10)
                        Testo = Testo & Dett & Dett & "Riferimento Numero Linea: " & DataGridView13.Item(5, mi).Value & Chr(13) & Chr(10)
                        Testo = Testo & Chr(13) & Chr(10)

                    End If
                Next
            End If

            UNO = 0
            UNO = 0
            ' Every matching carrier row is printed in full. The heading appears once, and each
            ' row ends with a blank line.
            If DataGridView14.RowCount > 0 Then
                For mi = 0 To DataGridView14.RowCount - 1
                    If DataGridView14.Item(1, mi).Value = numrighe Then
                        If UNO = 0 Then
                            Testo = Testo & Dett & "Dati Trasporto (Vettore)" & Chr(13) & Chr(10)
                            UNO = 1
                        End If
                        ' Country and code are always printed for a carrier row, even when the
                        ' cells are empty.
                        Testo = Testo & Dett & Dett & "ID Paese: " & DataGridView14.Item(3, mi).Value & Chr(13) & Chr(10)
                        Testo = Testo & Dett & Dett & "ID Codice: " & DataGridView14.Item(4, mi).Value & Chr(13) & Chr(10)
                        If DataGridView14.Item(5, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Codice Fiscale: " & DataGridView14.Item(5, mi).Value & Chr(13) & Chr(10)
                        End If
                        ' Denominazione is printed when column 6 is not empty; otherwise name and
                        ' surname are printed.
                        If DataGridView14.Item(6, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Denominazione: " & DataGridView14.Item(6, mi).Value & Chr(13) & Chr(10)
                        Else

                            Testo = Testo & Dett & Dett & "Nome: " & DataGridView14.Item(7, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Cognome: " & DataGridView14.Item(8, mi).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView14.Item(9, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Tiotolo: " & DataGridView14.Item(9, mi).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView14.Item(10, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Codice EORI: " & DataGridView14.Item(10, mi).Value & Chr(13) & Chr(10)
                        End If

                        ' The remaining transport fields are each printed only when their own cell
                        ' is non-empty.
                        If DataGridView14.Item(11, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Numero licenza guida: " & DataGridView14.Item(11, mi).Value & Chr(13) & Chr(10)
                        End If

                        If DataGridView14.Item(12, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Mezzo di trasporto: " & DataGridView14.Item(12, mi).Value & Chr(13) & Chr(10)
                        End If

                        If DataGridView14.Item(13, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Causale Trasporto: " & DataGridView14.Item(13, mi).Value & Chr(13) & Chr(10)
                        End If

                        If DataGridView14.Item(14, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Numero Colli: " & DataGridView14.Item(14, mi).Value & Chr(13) & Chr(10)
                        End If

                        If DataGridView14.Item(15, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Descrizione: " & DataGridView14.Item(15, mi).Value & Chr(13) & Chr(10)
                        End If

                        If DataGridView14.Item(16, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Peso unità di misura: " & DataGridView14.Item(16, mi).Value & Chr(13) & Chr(10)
                        End If

                        If DataGridView14.Item(17, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Peso lordo: " & DataGridView14.Item(17, mi).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView14.Item(18, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Peso netto: " & DataGridView14.Item(18, mi).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView14.Item(19, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Data e ora ritiro: " & DataGridView14.Item(19, mi).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView14.Item(20, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Data inizio trasporto: " & DataGridView14.Item(20, mi).Value & Chr(13) & Chr(10)
                        End If

                        ' The delivery address fields print only when Tipo Resa (column 21) is not
                        ' empty.
                        If DataGridView14.Item(21, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Tipo Resa: " & DataGridView14.Item(21, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Indirizzo: " & DataGridView14.Item(22, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Numero Civico: " & DataGridView14.Item(23, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "CAP: " & DataGridView14.Item(24, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Comune: " & DataGridView14.Item(25, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Provincia: " & DataGridView14.Item(26, mi).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & "Nazione: " & DataGridView14.Item(27, mi).Value & Chr(13) & Chr(10)
                        End If

                        ' Delivery date and time are checked separately, so they can print with or
                        ' without the Tipo Resa address.
                        If DataGridView14.Item(28, mi).Value <> "" Then
                            Testo = Testo & Dett & Dett & "Data e ora consegna: " & DataGridView14.Item(28, mi).Value & Chr(13) & Chr(10)
                        End If

                        Testo = Testo & Chr(13) & Chr(10)
                    End If
                Next
            End If
            UNO = 0

            'FATTURE COLLEGATE
            If DataGridView15.RowCount > 0 Then

                ' Only the first matching row is printed; Exit For drops any others for this
                ' document.
                For mi = 0 To DataGridView15.RowCount - 1
                    If DataGridView15.Item(1, mi).Value = numrighe Then
                        ' The principal invoice number and date print as stored, with no check for
                        ' empty or unset values.
                        Testo = Testo & Dett & "Fattura Principale" & Chr(13) & Chr(10)
                        Testo = Testo & Dett & Dett & "Numero Fattura Principale: " & DataGridView15.Item(2, mi).Value & Chr(13) & Chr(10)
                        Testo = Testo & Dett & Dett & "Data Fattura Principale: " & DataGridView15.Item(3, mi).Value & Chr(13) & Chr(10)
                        Testo = Testo & Chr(13) & Chr(10)
                        Exit For
                    End If

                Next

            End If

            ' IntestLinee is declared with an initializer inside the document loop, so it goes
            ' back to 0 on every pass. The detail heading is therefore written once per document,
            ' and only when some line matches.
            Dim IntestLinee As Integer = 0
            For mi = 0 To DataGridView2.RowCount - 1
                If DataGridView2.Item(1, mi).Value = numrighe Then
                    If IntestLinee = 0 Then
                        Testo = Testo & "Dati relativi alle linee di dettaglio della fornitura" & Chr(13) & Chr(10)
                        IntestLinee = 1
                    End If

                    ' Column 3 of DataGridView2 is the line number. It is printed here and is the
                    ' second key that attaches article codes, line adjustments and other
                    ' management data to this line.
                    Testo = Testo & Dett & "Nr. Linea: " & DataGridView2.Item(3, mi).Value & Chr(13) & Chr(10)
                    Testo = Testo & Dett & Dett & "Descrizione bene/servizio: " & DataGridView2.Item(5, mi).Value & Chr(13) & Chr(10)

                    ' An article code is attached to a line by document key plus line number,
                    ' comparing column 2 here with column 3 of DataGridView2.
                    For mu = 0 To DataGridView3.RowCount - 1
                        If DataGridView3.Item(1, mu).Value = numrighe And DataGridView3.Item(2, mu).Value = DataGridView2.Item(3, mi).Value Then
                            Testo = Testo & Dett & Dett & "Codice articolo" & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & Dett & "Tipologia codice articolo: " & DataGridView3.Item(3, mu).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & Dett & "Valore codice articolo: " & DataGridView3.Item(4, mu).Value & Chr(13) & Chr(10)
                        End If
                    Next
                    ' Quantity and unit are printed together, and both are skipped when the
                    ' quantity text is exactly "0.00".
                    If DataGridView2.Item(6, mi).Value <> "0.00" Then

                        Testo = Testo & Dett & Dett & "Quantità: " & DataGridView2.Item(6, mi).Value & Chr(13) & Chr(10)
                        Testo = Testo & Dett & Dett & "Unità di misura: " & DataGridView2.Item(7, mi).Value & Chr(13) & Chr(10)
                    End If

                    ' The start and end of the reference period are checked separately, so either
                    ' can appear alone.
                    If DataGridView2.Item(8, mi).Value <> "AAAA-MM-GG" Then
                        Testo = Testo & Dett & Dett & "Data inizio periodo di riferimento: " & DataGridView2.Item(8, mi).Value & Chr(13) & Chr(10)
                    End If

                    If DataGridView2.Item(9, mi).Value <> "AAAA-MM-GG" Then
                        Testo = Testo & Dett & Dett & "Data fine periodo di riferimento: " & DataGridView2.Item(9, mi).Value & Chr(13) & Chr(10)
                    End If
                    ' The unit value is printed as stored, with no formatting. The computed total
                    ' below starts from column 11 instead.
                    Testo = Testo & Dett & Dett & "Valore Unitario: " & DataGridView2.Item(10, mi).Value & Chr(13) & Chr(10)
                    UNO = 0
                    ' Points are turned into commas so that late-bound string arithmetic reads the
                    ' value as a decimal. This depends on the current culture using a comma as its
                    ' decimal separator. Under a point-decimal culture, "100,00" would be read as
                    ' 10000.
                    ValoreTemp = DataGridView2.Item(11, mi).Value.ToString.Replace(".", ",")

                    ' Each adjustment row that matches the document and line number is listed
                    ' under one heading per line and is also applied to ValoreTemp.
                    For mu = 0 To DataGridView16.RowCount - 1

                        If DataGridView16.Item(1, mu).Value = numrighe And DataGridView16.Item(2, mu).Value = DataGridView2.Item(3, mi).Value Then

                            If UNO = 0 Then
                                Testo = Testo & Dett & Dett & "Sconto/Maggiorazione" & Chr(13) & Chr(10)
                                UNO = 1
                            End If

                            Testo = Testo & Dett & Dett & Dett & "Tipo: " & DataGridView16.Item(3, mu).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & Dett & "Percentuale(%): " & DataGridView16.Item(4, mu).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & Dett & Dett & "Importo: " & DataGridView16.Item(5, mu).Value & Chr(13) & Chr(10)
                            ' Only the amount (column 5) changes the printed total. The percentage
                            ' is shown but not applied. Example: 100.00 with SC 10.00 and MG 5.00
                            ' prints 95 as formatted by NumeroConDecimali.
                            If DataGridView16.Item(3, mu).Value = "SC" Then
                                ValoreTemp = ValoreTemp.ToString.Replace(".", ",") - (DataGridView16.Item(5, mu).Value.ToString.Replace(".", ",") * 1)
                            Else
                                ValoreTemp = ValoreTemp.ToString.Replace(".", ",") + (DataGridView16.Item(5, mu).Value.ToString.Replace(".", ",") * 1)
                            End If


                            ' A blank line follows each listed adjustment.
                            Testo = Testo & Chr(13) & Chr(10)
                        End If
                    Next
                    UNO = 0
                    ValoreTemp = ValoreTemp
                    ' When no adjustment matches, the printed total is column 11 after the
                    ' point-to-comma swap, passed through NumeroConDecimali.
                    Testo = Testo & Dett & Dett & "Valore totale: " & NumeroConDecimali(ValoreTemp.ToString) & Chr(13) & Chr(10)
                    ' The VAT rate is printed as stored, and the same text decides below whether
                    ' Natura is shown.
                    Testo = Testo & Dett & Dett & "IVA (%): " & DataGridView2.Item(12, mi).Value & Chr(13) & Chr(10)

                    If DataGridView2.Item(12, mi).Value = "0.00" Then
                        Testo = Testo & Dett & Dett & "Natura : " & DataGridView2.Item(14, mi).Value & Chr(13) & Chr(10)
                    End If

                    ' The line's withholding is printed whenever column 13 holds any text. The
                    ' fund block above also hides "NO", but this check does not.
                    If DataGridView2.Item(13, mi).Value <> "" Then
                        Testo = Testo & Dett & Dett & "Ritenuta : " & DataGridView2.Item(13, mi).Value & Chr(13) & Chr(10)
                    End If

                    If DataGridView2.Item(15, mi).Value <> "" Then
                        Testo = Testo & Dett & Dett & "Riferimento Amministrazione: " & DataGridView2.Item(15, mi).Value & Chr(13) & Chr(10)
                    End If

                ' This blank line closes the line's own fields. Any other management data for the
                ' line is written after it.
                Testo = Testo & Chr(13) & Chr(10)
                ' This runs for each detail row of the current document. Matching on both the
                ' document key and the line number keeps the output to that line's data.
                If DataGridView18.RowCount > 0 Then
                    UNO = 0
                    For ip = 0 To DataGridView18.RowCount - 1
                        If DataGridView18.Item(1, ip).Value = numrighe And DataGridView18.Item(2, ip).Value = DataGridView2.Item(3, mi).Value Then
                            If UNO = 0 Then
                                Testo = Testo & Dett & Dett & "Altri Dati Gestionali" & Chr(13) & Chr(10)
                                UNO = 1
                            End If

                            ' Tipo Dato always prints for a matching row. Text, number and date
                            ' are each optional.
                            Testo = Testo & Dett & Dett & Dett & "Tipo Dato: " & DataGridView18.Item(3, ip).Value & Chr(13) & Chr(10)
                            If DataGridView18.Item(4, ip).Value <> "" Then
                                Testo = Testo & Dett & Dett & Dett & "Riferimento Testo: " & DataGridView18.Item(4, ip).Value & Chr(13) & Chr(10)
                            End If
                            If DataGridView18.Item(5, ip).Value <> "0.00" Then
                                Testo = Testo & Dett & Dett & Dett & "Riferimento Numero: " & DataGridView18.Item(5, ip).Value & Chr(13) & Chr(10)
                            End If
                            If DataGridView18.Item(6, ip).Value <> "AAAA-MM-GG" Then
                                Testo = Testo & Dett & Dett & Dett & "Riferimento Data: " & DataGridView18.Item(6, ip).Value & Chr(13) & Chr(10)
                            End If

                        End If
                    Next
                End If
                UNO = 0
                End If
            Next


            ' One more blank line ends the detail section of the document. It is written even when
            ' no line matched.
            Testo = Testo & Chr(13) & Chr(10)



            'RIEPILOGO FATTURA
            IvaRiep = 0

            ' The summary runs whenever DataGridView2 has any rows, even when none belong to this
            ' document. The count check after the inserts then stops any output.
            If DataGridView2.RowCount > 0 Then

                ' The connection is opened only if it is closed, and it is closed again after each
                ' document's summary, so it stays closed between documents.
                If objConnectionFTPA.State = ConnectionState.Closed Then
                    ' Opening only when closed avoids calling Open on a connection that is already
                    ' open, which OleDbConnection rejects with an exception.
                    objConnectionFTPA.Open()
                End If

                ' The table is scratch space. It is emptied before each document so that the
                ' counts and sums below cover only that document's lines. Anything else stored in
                ' DatiRiepilogoLinee is lost here.
                Valore = "DELETE * FROM DatiRiepilogoLinee"

                comando = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                ' The delete runs at once through ExecuteScalar, and only its effect on the table
                ' matters here.
                sqlT = comando.ExecuteScalar

                ' Every row of DataGridView2 is visited, and only the rows whose column 1 equals
                ' the document key are inserted.
                For ii = 0 To DataGridView2.RowCount - 1
                    AggDescri = 0
                    If DataGridView2.Item(1, ii).Value = numrighe Then
                        ' SCONTOind holds the amount of the adjustment being applied and starts at
                        ' 0 for each line.
                        SCONTOind = 0
                        ' The starting point is the line's stored Imponibile (column 20). Each
                        ' DataGridView16 row with the same document key and line number then
                        ' changes it by its amount (column 5): "SC" subtracts and any other type
                        ' adds. Example: 200 with SC 20 and MG 5 becomes 185. AggDescri only
                        ' records that at least one adjustment was applied.
                        TotLinea = DataGridView2.Item(20, ii).Value.ToString.Replace(".", ",")
                        IMPORTOsca = 0
                        ' This join compares DataGridView2 column 1 with DataGridView16 column 1,
                        ' and the line number in column 3 with DataGridView16 column 2.
                        For i000 = 0 To DataGridView16.RowCount - 1
                            If DataGridView2.Item(1, ii).Value = DataGridView16.Item(1, i000).Value And DataGridView2.Item(3, ii).Value = DataGridView16.Item(2, i000).Value Then 'SCONTOIND
                                ' The adjustment amount is converted from comma text to Double,
                                ' the same conversion used for the printed total.
                                SCONTOind = DataGridView16.Item(5, i000).Value.ToString.Replace(".", ",")
                                If DataGridView16.Item(3, i000).Value = "SC" Then
                                    AggDescri = 1
                                    TotLinea = TotLinea - SCONTOind
                                Else
                                    AggDescri = 2
                                    TotLinea = TotLinea + SCONTOind
                                End If
                            End If
                        Next

                        ' Every fund row of the document is scanned. With several matches, the
                        ' last one decides IvaRiep and AliqCassa.
                        For mu = 0 To DataGridView5.RowCount - 1 'IVA
                            If DataGridView2.Item(1, ii).Value = DataGridView5.Item(1, mu).Value Then
                                IvaRiep = DataGridView5.Item(3, mu).Value
                                AliqCassa = DataGridView5.Item(6, mu).Value.ToString
                            End If
                        Next
                        ' With a fund value of 40, IvaRiep becomes 0.4 here. Each line of the
                        ' document reassigns it from the fund row before this division, so the
                        ' result stays the same from line to line. With no matching fund row it
                        ' stays 0.
                        IvaRiep = IvaRiep / 100

                        ' The column order here must match the order of the values built in both
                        ' branches below. Values are joined in as SQL text: numbers go in
                        ' unquoted, and text columns are quoted with any single quotes doubled.
                        Valore = "INSERT INTO DatiRiepilogoLinee (ID_Riga,ID_Fattura,NumLinea,IVA,Natura,SpeseAccessorie,Arrotondamento,Imponibile,Imposta,EsigibilitaIVA,RifNormativa) VALUES "


                        ' After an adjustment, Imponibile and Imposta are recomputed, with Imposta
                        ' = TotLinea / 100 × rate (column 12). Example: 185 at 22 gives 40.7. The
                        ' results have commas turned into points so they read as numeric literals
                        ' in the SQL. Columns 16, 18 and 19 are always inserted as they are, and
                        ' so are 20 and 21 when nothing was adjusted. Those cells must therefore
                        ' already hold numbers written with a decimal point.
                        If AggDescri <> 0 Then

                            ' TotLinea is turned into text in the current culture and any comma is
                            ' swapped for a point before formatting, so 185,5 becomes 185.5 ready
                            ' for the SQL.
                            ValStr11 = NumeroConDecimali(TotLinea.ToString.Replace(",", "."))
                            IMPORTOsca = (TotLinea / 100) * DataGridView2.Item(12, ii).Value.ToString.Replace(".", ",")
                            ValStr22 = NumeroConDecimali(IMPORTOsca.ToString.Replace(",", "."))


                            ' Values line up with the column list as follows: column 0 to ID_Riga,
                            ' 1 to ID_Fattura, 3 to NumLinea, 16 to IVA, 17 to Natura, 18 to
                            ' SpeseAccessorie, 19 to Arrotondamento, the two computed strings to
                            ' Imponibile and Imposta, and 22 and 23 to EsigibilitaIVA and
                            ' RifNormativa. Natura and the last two are the only quoted values.
                            Valore = Valore & "(" & DataGridView2.Item(0, ii).Value & "," & DataGridView2.Item(1, ii).Value & "," & DataGridView2.Item(3, ii).Value & "," & DataGridView2.Item(16, ii).Value & ",'" & DataGridView2.Item(17, ii).Value.ToString.Replace("'", "''") & "'," & DataGridView2.Item(18, ii).Value & "," & DataGridView2.Item(19, ii).Value & "," & ValStr11 & "," & ValStr22 & ",'" & DataGridView2.Item(22, ii).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(23, ii).Value.ToString.Replace("'", "''") & "')"

                        Else
                            ' Without adjustments, Imponibile and Imposta come straight from
                            ' columns 20 and 21, in the same positions.
                            Valore = Valore & "(" & DataGridView2.Item(0, ii).Value & "," & DataGridView2.Item(1, ii).Value & "," & DataGridView2.Item(3, ii).Value & "," & DataGridView2.Item(16, ii).Value & ",'" & DataGridView2.Item(17, ii).Value.ToString.Replace("'", "''") & "'," & DataGridView2.Item(18, ii).Value & "," & DataGridView2.Item(19, ii).Value & "," & DataGridView2.Item(20, ii).Value & "," & DataGridView2.Item(21, ii).Value & ",'" & DataGridView2.Item(22, ii).Value.ToString.Replace("'", "''") & "','" & DataGridView2.Item(23, ii).Value.ToString.Replace("'", "''") & "')"
                        End If

                        comando1 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)

                        ' Each line is inserted at once, one statement per line. When the counts
                        ' run, the table holds exactly the current document's lines.
                        sqlT11 = comando1.ExecuteScalar
                        AggDescri = 0
                    End If
                Next
                ' The table was just emptied, so this counts only the current document's lines. A
                ' count of zero skips the whole summary, heading included.
                Valore = "SELECT count(*) FROM DatiRiepilogoLinee"
                COMANDO12 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                REDER12 = COMANDO12.ExecuteReader
                REDER12.Read()
                ' A count query returns a single row, so one Read gives the value stored in
                ' RigheMaxIVA.
                RigheMaxIVA = REDER12.Item(0)
                REDER12.Close()

                If RigheMaxIVA > 0 Then
                    Testo = Testo & "Dati di riepilogo per aliquota IVA e natura" & Chr(13) & Chr(10)
                    ' RigheMaxIVA is reused here. This count fixes how many times REDER14 is read
                    ' in the loop below, so it must match the number of rows the distinct-rate
                    ' query returns.
                    Valore = "SELECT count(*) FROM (Select distinct(IVA) FROM DatiRiepilogoLinee)"
                    ' A subquery in the FROM clause counts the distinct rates. The result is read
                    ' once, and the reader is closed before the next query.
                    COMANDO13 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                    REDER13 = COMANDO13.ExecuteReader
                    REDER13.Read()
                    RigheMaxIVA = REDER13.Item(0)
                    REDER13.Close()

                    ' This counts the zero-rate lines. The Natura branch is entered only when the
                    ' count is above zero.
                    Valore = "SELECT count(*) FROM DatiRiepilogoLinee WHERE IVA=0"
                    COMANDO11 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                    Reader = COMANDO11.ExecuteReader
                    Reader.Read()
                    RighePrincipale = Reader.Item(0)
                    Reader.Close()

                    Valore = "SELECT distinct(IVA) FROM DatiRiepilogoLinee"

                    COMANDO14 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                    ' REDER14 stays open for the whole rate loop while the sum and lookup readers
                    ' are opened and closed inside it.
                    REDER14 = COMANDO14.ExecuteReader

                    For MOMENTANEOINT2 = 0 To RigheMaxIVA - 1

                        ' Each pass advances REDER14 by one rate, in whatever order the distinct
                        ' query returns them.
                        REDER14.Read()

                        ' Each non-zero rate gets one block. The zero rate goes to the Natura
                        ' branch, which prints one block for each distinct Natura among the
                        ' zero-rate lines.
                        If REDER14.Item(0) <> 0 Then ''PARTENZA IVA
                            ' OleDb binds "?" placeholders by position, not by name, so the order
                            ' of the AddWithValue calls decides which value fills which
                            ' placeholder.
                            Valore = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=?"

                            COMANDO15 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                            COMANDO15.Parameters.AddWithValue("?", REDER14.Item(0))
                            REDER15 = COMANDO15.ExecuteReader
                            REDER15.Read()

                            ' The rate is printed through NumeroConDecimali, the same formatting
                            ' used when it is compared with AliqCassa below.
                            Testo = Testo & Dett & "Aliquota IVA (%): " & NumeroConDecimali(REDER14.Item(0)) & Chr(13) & Chr(10)

                            ' Accessory costs and rounding are hidden when their formatted sum is
                            ' exactly "0.00".
                            If NumeroConDecimali(REDER15.Item(0)) <> "0.00" Then
                                Testo = Testo & Dett & "Spese accessorie: " & NumeroConDecimali(REDER15.Item(0)) & Chr(13) & Chr(10)
                            End If
                            If NumeroConDecimali(REDER15.Item(1)) <> "0.00" Then
                                Testo = Testo & Dett & "Arrotondamento: " & NumeroConDecimali(REDER15.Item(1)) & Chr(13) & Chr(10)
                            End If

                            ' This compares two strings: the formatted rate and the fund rate
                            ' exactly as typed in the grid. They match only when the typed text
                            ' equals the formatted one character for character.
                            If NumeroConDecimali(REDER14.Item(0)) = AliqCassa Then
                                CassaRiep = IvaRiep
                            Else
                                CassaRiep = 0
                            End If
                            ' The printed taxable total is SUM(Imponibile) plus CassaRiep, so the
                            ' fund share is added only at the rate that matched AliqCassa.
                            Testo = Testo & Dett & "Totale imponibile/importo: " & NumeroConDecimali(REDER15.Item(2) + CassaRiep) & Chr(13) & Chr(10)
                            ' The tax is recomputed as (imponibile + CassaRiep) / 100 × rate rather
                            ' than taken from SUM(Imposta); CassaRiep is the fund amount only at the
                            ' fund's own rate. Example: 185 at 22 with CassaRiep 0
                            ' gives 40.7 before formatting.
                            Testo = Testo & Dett & "Totale imposta: " & NumeroConDecimali(((REDER15.Item(2) + CassaRiep) / 100) * REDER14.Item(0)) & Chr(13) & Chr(10)

                            ' Only the first returned row is read. The chargeability code and
                            ' legal reference of that one line stand for every line at this rate.
                            Valore = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=?"
                            COMANDO11 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                            COMANDO11.Parameters.AddWithValue("?", REDER14.Item(0))
                            REDER11 = COMANDO11.ExecuteReader
                            REDER11.Read()

                            ' Only I, D and S get a description. Any other non-empty code is
                            ' printed with whatever suffix TestoSoc already holds.
                            If REDER11.Item(0) <> "" Then
                                If REDER11.Item(0) = "I" Then
                                    TestoSoc = " (esigibilità immediata)"
                                End If
                                If REDER11.Item(0) = "D" Then
                                    TestoSoc = " (esigibilità differita)"
                                End If
                                If REDER11.Item(0) = "S" Then
                                    TestoSoc = " (scissione dei pagamenti)"
                                End If

                                Testo = Testo & Dett & "Esigibilità IVA: " & REDER11.Item(0) & TestoSoc & Chr(13) & Chr(10)
                            End If
                            If REDER11.Item(1) <> "" Then
                                Testo = Testo & Dett & "Riferimento normativo: " & REDER11.Item(1) & Chr(13) & Chr(10)
                            End If


                            ' REDER11 and REDER15 are closed before the next Read on REDER14, so
                            ' each rate's readers exist only within its own pass.
                            REDER11.Close()

                            Testo = Testo & Chr(13) & Chr(10)
                            REDER15.Close()

                        Else 'PARTENZA NATURA
                            ' The rates are distinct, so the zero rate comes up at most once. This
                            ' branch therefore runs at most once per document.
                            If RighePrincipale > 0 Then
                                Valore = "SELECT count(*) FROM (Select distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0)"

                                COMANDO12 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                                REDER12 = COMANDO12.ExecuteReader
                                REDER12.Read()
                                RigheSoloImponibile = REDER12.Item(0)
                                REDER12.Close()

                                Valore = "SELECT distinct(Natura) FROM DatiRiepilogoLinee WHERE IVA=0"
                                COMANDO16 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                                REDER16 = COMANDO16.ExecuteReader

                                ' The loop count comes from the distinct-Natura count above, with
                                ' one Read per pass, so both queries must cover the same set of
                                ' Natura values.
                                For MOMENTANEOINT = 0 To RigheSoloImponibile - 1
                                    REDER16.Read()


                                    Valore = "SELECT SUM(SpeseAccessorie),SUM(Arrotondamento),SUM(Imponibile),SUM(Imposta) FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura=?"

                                    comando123 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                                    ' The Natura value read from REDER16 is bound as text to the
                                    ' single placeholder.
                                    comando123.Parameters.AddWithValue("?", REDER16.Item(0).ToString)
                                    REDER13 = comando123.ExecuteReader


                                    REDER13.Read()

                                    ' Every Natura block prints the rate as the literal "0.00"
                                    ' rather than formatting the value read.
                                    Testo = Testo & Dett & "Aliquota IVA (%): 0.00" & Chr(13) & Chr(10)
                                    Testo = Testo & Dett & "Natura: " & REDER16.Item(0) & Chr(13) & Chr(10)

                                    If NumeroConDecimali(REDER13.Item(0)) <> "0.00" Then
                                        Testo = Testo & Dett & "Spese accessorie: " & NumeroConDecimali(REDER13.Item(0)) & Chr(13) & Chr(10)
                                    End If
                                    If NumeroConDecimali(REDER13.Item(1)) <> "0.00" Then
                                        Testo = Testo & Dett & "Arrotondamento: " & NumeroConDecimali(REDER13.Item(1)) & Chr(13) & Chr(10)
                                    End If

                                    ' The taxable total here is the plain sum, with no fund share
                                    ' added.
                                    Testo = Testo & Dett & "Totale imponibile/importo: " & NumeroConDecimali(REDER13.Item(2)) & Chr(13) & Chr(10)

                                    Testo = Testo & Dett & "Totale imposta: " & NumeroConDecimali(((REDER13.Item(3) + ((IvaRiep) / 100) * REDER14.Item(0)) / 10000)) & Chr(13) & Chr(10)

                                    Valore = "SELECT EsigibilitaIVA,RifNormativa FROM DatiRiepilogoLinee WHERE IVA=0 AND Natura=?"

                                    comando99 = New System.Data.OleDb.OleDbCommand(Valore, objConnectionFTPA)
                                    comando99.Parameters.AddWithValue("?", REDER16.Item(0).ToString)
                                    reader99 = comando99.ExecuteReader
                                    ' Only the first row of the group is read, so its codes stand
                                    ' for every line with this Natura.
                                    reader99.Read()

                                    ' Here "I" is described as immediate and "S" as split
                                    ' payment. Every other non-empty code is labelled deferred.
                                    If reader99.Item(0) <> "" Then
                                        If reader99.Item(0) = "I" Then
                                            TestoSoc = " (esigibilità immediata)"
                                        ElseIf reader99.Item(0) = "S" Then
                                            TestoSoc = " (scissione dei pagamenti)"
                                        Else
                                            TestoSoc = " (esigibilità differita)"
                                        End If
                                        Testo = Testo & Dett & "Esigibilità IVA: " & reader99.Item(0) & TestoSoc & Chr(13) & Chr(10)
                                    End If
                                    If reader99.Item(1) <> "" Then
                                        Testo = Testo & Dett & "Riferimento normativo: " & reader99.Item(1) & Chr(13) & Chr(10)
                                    End If

                                    reader99.Close()

                                    ' A blank line ends each Natura block before its sum reader is
                                    ' closed.
                                    Testo = Testo & Chr(13) & Chr(10)
                                    REDER13.Close()

                                Next 'PER AGGIUNGERE LE NATURE
                                ' REDER16 is closed once all Natura values have been read.
                                REDER16.Close()
                            End If
                        End If ''FINE IVA/NATURA

                    Next

                    ' REDER14 is closed after the last rate, before the connection is closed
                    ' below.
                    REDER14.Close()
                End If

                ' The connection is closed at the end of each document's summary, so the next
                ' document opens it again.
                If objConnectionFTPA.State = ConnectionState.Open Then
                    objConnectionFTPA.Close()
                End If

            End If

            ' This adds indentation without a line break, so the next heading starts four spaces
            ' in.
            Testo = Testo & Dett


            If DataGridView19.RowCount > 0 Then
                ' Only the first matching vehicle row is printed.
                For t = 0 To DataGridView19.RowCount - 1
                    If DataGridView19.Item(1, t).Value = numrighe Then
                        Testo = Testo & "Dati Veicoli" & Chr(13) & Chr(10)
                        Testo = Testo & Dett & "Data: " & DataGridView19.Item(2, t).Value & Chr(13) & Chr(10)
                        Testo = Testo & Dett & "Tot.Percorso: " & DataGridView19.Item(3, t).Value & Chr(13) & Chr(10)
                        Testo = Testo & Chr(13) & Chr(10)
                        Exit For
                    End If

                Next

            End If

            If DataGridView21.RowCount > 0 Then
                ' Only the first payment row of each document is printed; any later matching rows
                ' are never shown.
                For p = 0 To DataGridView21.RowCount - 1
                    If DataGridView21.Item(1, p).Value = numrighe Then
                        Testo = Testo & "Dati Pagamento" & Chr(13) & Chr(10)
                        ' The payment conditions are printed as stored from column 2.
                        Testo = Testo & Dett & "Condizioni Pagamento: " & DataGridView21.Item(2, p).Value & Chr(13) & Chr(10)
                        ' This sub-heading is written with no indent, at the same level as Dati
                        ' Pagamento.
                        Testo = Testo & "Dettaglio Pagamento" & Chr(13) & Chr(10)

                        If DataGridView21.Item(3, p).Value <> "" Then
                            Testo = Testo & Dett & "Beneficiario: " & DataGridView21.Item(3, p).Value & Chr(13) & Chr(10)
                        End If
                        ' The payment method is always printed. Its code also decides below
                        ' whether the receipt fields appear.
                        Testo = Testo & Dett & "Modalità pagamento:" & DataGridView21.Item(4, p).Value & Chr(13) & Chr(10)
                        If DataGridView21.Item(5, p).Value <> "AAAA-MM-GG" Then
                            Testo = Testo & Dett & "Data riferimento termini pagamento: " & DataGridView21.Item(5, p).Value & Chr(13) & Chr(10)
                        End If

                        ' The days are hidden only when the text is exactly "0".
                        If DataGridView21.Item(6, p).Value <> "0" Then
                            Testo = Testo & Dett & "Giorni termini pagamento: " & DataGridView21.Item(6, p).Value & Chr(13) & Chr(10)
                        End If
                        ' Due date and amount are printed without checks, so the due date shows
                        ' whatever text the cell holds.
                        Testo = Testo & Dett & "Data scadenza pagamento: " & DataGridView21.Item(7, p).Value & Chr(13) & Chr(10)
                        Testo = Testo & Dett & "Importo pagamento: " & DataGridView21.Item(8, p).Value & Chr(13) & Chr(10)
                        If DataGridView21.Item(9, p).Value <> "" Then
                            Testo = Testo & Dett & "Codice ufficio postale: " & DataGridView21.Item(9, p).Value & Chr(13) & Chr(10)
                        End If
                        ' The receipt name and tax code print for every method except MP01 and
                        ' MP16. The receipt title is further limited to a non-empty cell.
                        If DataGridView21.Item(4, p).Value <> "MP01" And DataGridView21.Item(4, p).Value <> "MP16" Then
                            Testo = Testo & Dett & "Cognome quietanza: " & DataGridView21.Item(10, p).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & "Nome quietanza: " & DataGridView21.Item(11, p).Value & Chr(13) & Chr(10)
                            Testo = Testo & Dett & "CFquietanza: " & DataGridView21.Item(12, p).Value & Chr(13) & Chr(10)
                            If DataGridView21.Item(13, p).Value <> "" Then
                                Testo = Testo & Dett & "Titolo quietanza: " & DataGridView21.Item(13, p).Value & Chr(13) & Chr(10)
                            End If
                        End If
                        ' Each bank detail is printed only when its cell is non-empty.
                        If DataGridView21.Item(14, p).Value <> "" Then
                            Testo = Testo & Dett & "Istituto finanziario: " & DataGridView21.Item(14, p).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView21.Item(15, p).Value <> "" Then
                            Testo = Testo & Dett & "IBAN: " & DataGridView21.Item(15, p).Value & Chr(13) & Chr(10)
                        End If

                        If DataGridView21.Item(16, p).Value <> "" Then
                            Testo = Testo & Dett & "ABI: " & DataGridView21.Item(16, p).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView21.Item(17, p).Value <> "" Then
                            Testo = Testo & Dett & "CAB: " & DataGridView21.Item(17, p).Value & Chr(13) & Chr(10)
                        End If

                        If DataGridView21.Item(18, p).Value <> "" Then
                            Testo = Testo & Dett & "BIC: " & DataGridView21.Item(18, p).Value & Chr(13) & Chr(10)
                        End If

                        ' The early-payment discount and late-payment penalty are hidden at
                        ' exactly "0.00", and their dates at the unset-date literal.
                        If DataGridView21.Item(19, p).Value <> "0.00" Then
                            Testo = Testo & Dett & "Sconto pagamento anticipato: " & DataGridView21.Item(19, p).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView21.Item(20, p).Value <> "AAAA-MM-GG" Then
                            Testo = Testo & Dett & "Data limite pagamento anticipato: " & DataGridView21.Item(20, p).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView21.Item(21, p).Value <> "0.00" Then
                            Testo = Testo & Dett & "Penalità pagamenti ritardati: " & DataGridView21.Item(21, p).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView21.Item(22, p).Value <> "AAAA-MM-GG" Then
                            Testo = Testo & Dett & "Data decorrenza penale: " & DataGridView21.Item(22, p).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView21.Item(23, p).Value <> "" Then
                            Testo = Testo & Dett & "Codice pagamento: " & DataGridView21.Item(23, p).Value & Chr(13) & Chr(10)
                        End If
                        Testo = Testo & Chr(13) & Chr(10)
                        Exit For
                    End If

                Next

            End If
            UNO = 0

            ' Every matching attachment row is printed, with the attachment content (column 2)
            ' written last and in full.
            If DataGridView22.RowCount > 0 Then
                For p = 0 To DataGridView22.RowCount - 1
                    ' Attachments use the same first-match heading pattern, so Allegati appears
                    ' once per document above its attachments.
                    If DataGridView22.Item(1, p).Value = numrighe Then

                        If UNO = 0 Then
                            Testo = Testo & "Allegati" & Chr(13) & Chr(10)
                            UNO = 1
                        End If
                        ' Name and compression algorithm always print for a matching attachment.
                        ' Format and description are optional.
                        Testo = Testo & Dett & "Nome attachment: " & DataGridView22.Item(3, p).Value & Chr(13) & Chr(10)
                        Testo = Testo & Dett & "Algoritmo compressione: " & DataGridView22.Item(4, p).Value & Chr(13) & Chr(10)

                        If DataGridView22.Item(5, p).Value <> "" Then
                            Testo = Testo & Dett & "Formato attachment: " & DataGridView22.Item(5, p).Value & Chr(13) & Chr(10)
                        End If
                        If DataGridView22.Item(6, p).Value <> "" Then
                            Testo = Testo & Dett & "Descrizione attachment: " & DataGridView22.Item(6, p).Value & Chr(13) & Chr(10)
                        End If

                        Testo = Testo & Dett & "Attachment: " & DataGridView22.Item(2, p).Value & Chr(13) & Chr(10)
                        ' A blank line separates each attachment from the next.
                        Testo = Testo & Chr(13) & Chr(10)
                    End If
                Next

            End If
            ' UNO is cleared so that the next document's first block starts with its heading not
            ' yet printed.
            UNO = 0
        Next
        ' The finished text replaces the content of VARTextbox2. It is written once, after all
        ' documents have been processed.
        VARTextbox2 = Testo

    End Sub

End Class
