' Builds the article lines of a receipt and keeps its VAT summaries in step with them.
' inserisciriga appends a row to DataGridView1 from the entry controls and works out that row's
' gross, discount and VAT-inclusive amounts. aggiornatotali adds those amounts into the
' DataGridView2 row for the row's VAT rate and into the single DataGridView3 row. sistemadecimali
' pads the same cells, and the summary cells, to two decimals. All three act on the last row of
' DataGridView1, so they must run after the row is added and before another one is; cancellariga
' empties the entry fields, and clicking a row copies it back into them.
Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    '-------------------------------INSERIMENTO RIGA ARTICOLO----------------------------------
    '----------------------------------------------------------------------------------------------------------
    Private Sub sistemadecimali()
        '************************************************************************************************
        'FORMATTAZIONE  STRINGHE DELLA GRIGLIA DEI DATI
        '************************************************************************************************
        Dim stringa As String
        Dim valore

        ' Pads a comma-decimal string to two decimals by looking only at where its single comma
        ' sits: "12,5" gets "0" and becomes "12,50", "12," gets "00" and becomes "12,00", and
        ' "12,345" is left as it is. A string with no comma, or with more than one, gets ",00", so
        ' "12" becomes "12,00". The same test is repeated below for each cell.
        valore = ""
        ' Cell 4 is the two-decimal unit price written by inserisciriga, which may already end in
        ' ",00" or may have lost its trailing zeros in rounding.
        stringa = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(4).Value
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length() - 2 Then
                valore = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length() - 1 Then
                valore = "00"
            Else
                valore = ""
            End If
        Else
            valore = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(4).Value = stringa & valore
        '----------------------------------------------------------------------------------------------------------------------------------------------------
        stringa = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(5).Value
        valore = ""
        ' Cell 5 was stored as a number (quantity times price), so here it is read back as text in
        ' the current culture, and the test only finds a decimal part when that text uses a comma.
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length() - 2 Then
                valore = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length() - 1 Then
                valore = "00"
            Else
                valore = ""
            End If
        Else
            valore = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(5).Value = stringa & valore

        '--------------------------------------------------------------------------------------------------------------------------------------------
        stringa = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(7).Value
        valore = ""
        ' Cell 7 is the discount, stored by inserisciriga as text with its own suffix.
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length() - 2 Then
                valore = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length() - 1 Then
                valore = "00"
            Else
                valore = ""
            End If
        Else
            valore = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(7).Value = stringa & valore

        '--------------------------------------------------------------------------------------------------------------------
        stringa = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(8).Value
        valore = ""
        ' Cell 8 is the VAT-inclusive amount, stored as a rounded number.
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length() - 2 Then
                valore = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length() - 1 Then
                valore = "00"
            Else
                valore = ""
            End If
        Else
            valore = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(8).Value = stringa & valore
        '-------------------------------------------------------------------------------------------------------
        '************************************************************************************************
        'FINE FORMATTAZIONE  STRINGHE DELLA GRIGLIA DEI DATI
        '************************************************************************************************
        '*************************************************************************************************
        'FORMATTAZIONE STRINGHE DELLA GRIGLIA DELLE ALIQUOTE IVA
        '*************************************************************************************************
        Dim stringIVA As String = ""

        ' Rows 0 to 3 are the four rate rows that aggiornatotali adds into; column 1 is skipped,
        ' so only columns 0, 2 and 3 are padded.
        For x As Integer = 0 To 3
            For y As Integer = 0 To 3
                If y <> 1 Then
                    stringIVA = DataGridView2.Rows(x).Cells(y).Value
                    valore = ""
                    If UBound(Split(stringIVA, ",")) = 1 Then
                        If stringIVA.LastIndexOf(",") = stringIVA.Length() - 2 Then
                            valore = "0"
                        ElseIf stringIVA.LastIndexOf(",") = stringIVA.Length() - 1 Then
                            valore = "00"
                        Else
                            valore = ""
                        End If
                    Else
                        valore = ",00"
                    End If
                    DataGridView2.Rows(x).Cells(y).Value = stringIVA & valore
                End If
            Next
        Next
        '----------------------------------------------------------------
        '***********************************************************************************************************************************************
        'FORMATTAZIONE STRINGHE DELLE QUOTE DI DETRAIBILITA E DEDUCIBILITA
        '***********************************************************************************************************************************************
        stringIVA = ""
        ' DataGridView3 has a single row whose two cells hold the running discount and final
        ' totals for all rates.
        For y As Integer = 0 To 1
            stringIVA = DataGridView3.Rows(0).Cells(y).Value
            valore = ""
            If UBound(Split(stringIVA, ",")) = 1 Then
                If stringIVA.LastIndexOf(",") = stringIVA.Length() - 2 Then
                    valore = "0"
                ElseIf stringIVA.LastIndexOf(",") = stringIVA.Length() - 1 Then
                    valore = "00"
                Else
                    valore = ""
                End If
            Else
                valore = ",00"
            End If
            DataGridView3.Rows(0).Cells(y).Value = stringIVA & valore
        Next
    End Sub
    ''' <summary>
    ''' Picks the DataGridView2 row by comparing ComboBox3's text with FIVA1 to FIVA4 turned into
    ''' strings, giving rows 0 to 3. If nothing matches, codiceaiva stays 0, so the amounts go into
    ''' row 0.
    ''' </summary>
    Private Sub aggiornatotali()
        Try
            '-------------------------------------------
            'CONVERTIAMO I NUMERI IN UNA NOTAZIONE DECIMALE STANDARD, PER EVITARE RICONOSCIMENTI ERRATI DELLA PUNTEGGIATURA TIPICI DA IMMISSIONE MANUALE CON IMPOSTAZIONI DIFETTOSE.
            '---------------------------------------------
            Dim ivax, codiceaiva As Integer
            Dim stringa As String
            codiceaiva = 0
            stringa = ComboBox3.Text
            If stringa = CStr(FIVA1) Then
                codiceaiva = 0
                ivax = FIVA1
            ElseIf stringa = CStr(FIVA2) Then
                codiceaiva = 1
                ivax = FIVA2
            ElseIf stringa = CStr(FIVA3) Then
                codiceaiva = 2
                ivax = FIVA3
            ElseIf stringa = CStr(FIVA4) Then
                codiceaiva = 3
                ivax = FIVA4
            End If
            ' Column 0 of the chosen rate row collects the gross amount from the last line's cell
            ' 5.
            DataGridView2.Rows(codiceaiva).Cells(0).Value = (DataGridView2.Rows(codiceaiva).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(5).Value) * 1
            ' Multiplying the cell value by 1 turns its text into a number first, so + adds the
            ' two values instead of joining them as strings.
            DataGridView2.Rows(codiceaiva).Cells(2).Value = DataGridView2.Rows(codiceaiva).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(7).Value * 1)
            DataGridView2.Rows(codiceaiva).Cells(3).Value = (DataGridView2.Rows(codiceaiva).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(8).Value) * 1
            ' The same discount and final amounts are also added to DataGridView3, regardless of
            ' rate.
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(8).Value * 1)
            '-----------------------------------------------------------------------
            If Err.Number <> 0 Then
                ' Shows the error number and form name, then appends one line to Error.log in the
                ' startup folder. The line has the date as day/month/year, the time as
                ' hour:minute, the error number, Err.Erl and Err.Description.
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch
            ' general error handler
            If Err.Number <> 0 Then
                ' Any exception from the additions above arrives here with Err set from it and
                ' gets the same message and log line; amounts already added to the grids before
                ' the failure stay added.
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Adds one row and fills it from the entry controls: cell 1 is the quantity, cell 4 the price
    ''' to two decimals, cell 9 the price to three, cell 6 the rate and cell 7 the discount. Cells 5
    ''' and 8 are then computed from those cells.
    ''' </summary>
    Private Sub inserisciriga()
        Try
            'Al momento dell'inserimento Nella griglia poniamo variabile ARTIVA = 1, se c'è un cambiamento Artiva viene riposta a zero
            DataGridView1.Rows.Add(1)
            '-----------------------------------------------------------------------
            Dim articolo
            'PREPARAZIONE DATI PER INSERIMENTO DATA GRID VIEW ARTICOLI
            'Preparazione CODICE ARTICOLO DA INSERIRE
            Dim prezzoinserito, prezzobase, prezzounitario As Double
            Dim pulep As Integer
            Dim sconto, sconto2 As Double
            Dim prezzofinito
            Dim quantita, percentualesconto As Double
            ' articolo is reused as a suffix: empty when the typed price has exactly one comma,
            ' ",00" otherwise. It is chosen from the typed text, not the rounded number, so typing
            ' "12,00" stores "12" while typing "12" stores "12,00".
            If UBound(Split(TextBox12.Text, ",")) = 1 Then
                articolo = ""
            Else
                articolo = ",00"
            End If

            DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(0).Value = ComboBox2.Text
            DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(1).Value = TextBox10.Text
            DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(2).Value = ComboBox5.Text
            DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(3).Value = TextBox11.Text

            ' If the text does not parse under the current culture, TryParse leaves 0, and the row
            ' gets a price of 0.
            Double.TryParse(TextBox12.Text, prezzoinserito)
            DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(4).Value = Math.Round(prezzoinserito, 2, MidpointRounding.AwayFromZero).ToString & articolo
            '----------------------------------------------------------
            'Preparazione PREZZO UNITARIO (LORDO) ARTICOLO DA INSERIRE
            '----------------------------------------------------------
            'CREIAMO UNA STRINGA NUMERICA AVENTE TUTTI E 3 I DECIMALI (A DIFFERENZA DI QUELLO AZIENDALE CHE CONTIENE SOLO 2 DECIMALI)
            DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(9).Value = Math.Round(prezzoinserito, 3, MidpointRounding.AwayFromZero).ToString & articolo '*****************************************
            '-------------------------------------------------------
            'Preparazione AIVA ARTICOLO DA INSERIRE
            '-------------------------------------------------------
            If ComboBox3.Text = "0" Then
                DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(6).Value = 0
                ARTIVA = 1
                ComboBox6.Enabled = False
            Else
                DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(6).Value = ComboBox3.Text
            End If
            ' Same suffix rule as for the price, now applied to the discount field.
            If UBound(Split(TextBox14.Text, ",")) = 1 Then
                articolo = ""
            Else
                articolo = ",00"
            End If
            ' Multiplying by 1 converts the discount text to a number, so an empty or non-numeric
            ' field throws here and goes to the Catch handler with the new row already added and
            ' partly filled.
            DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(7).Value = (1 * TextBox14.Text) & articolo
            '-------------------------------------------------------
            'CALCOLI PREZZI ARTICOLO DA INSERIRE
            '-------------------------------------------------------
            DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(4).Value
            prezzobase = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(7).Value
            ' Any nonzero discount, including one below 1 such as 0,50, takes this branch, where
            ' the discount is subtracted once per line.
            If CDbl(TextBox14.Text) <> 0 Then
                prezzounitario = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(9).Value
                percentualesconto = (DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(7).Value)
                quantita = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(1).Value
                pulep = DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(6).Value
                sconto = Math.Round((prezzounitario * quantita) - percentualesconto, 2, MidpointRounding.AwayFromZero)
                sconto2 = Math.Round((sconto * pulep / 100), 2, MidpointRounding.AwayFromZero)
                ' This equals (price × quantity − discount) × (1 + rate/100), so VAT is charged on
                ' the discounted total and rounding happens once, on the result. Example: price
                ' 50, quantity 3, discount 15, rate 22 gives (50 + (50 − 5) × 0,22) × 3 − 15 =
                ' 164,70, the same as 135 × 1,22.
                prezzofinito = Math.Round((prezzounitario + (prezzounitario - (percentualesconto / quantita)) * pulep / 100) * quantita - percentualesconto, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(8).Value = prezzofinito
            Else
                Double.TryParse(TextBox12.Text, prezzoinserito)
                ' Rounding to three decimals matches the price kept in cell 9. Unlike the discount
                ' branch, this path rounds the VAT-inclusive unit price to two decimals before
                ' multiplying by quantity. Example: price 0,333, rate 22, quantity 3 gives
                ' 0,40626, then 0,41, then 1,23, whereas rounding the whole product would give
                ' 1,22.
                prezzoinserito = Math.Round(prezzoinserito, 3, MidpointRounding.AwayFromZero) '*******************
                ' Reached only with no discount. Example: price 50, rate 22, quantity 3:
                ' (50 + 11) * 3 = 183,00.
                DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(8).Value = Math.Round(Math.Round(prezzoinserito + DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count() - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
            End If
            '***********************************************************************************************************
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch
            ' general error handler
            If Err.Number <> 0 Then
                ' Same handling as in aggiornatotali; the row added at the start stays in the grid
                ' with whatever cells were filled before the exception.
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf &
                "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Empties the fields that inserisciriga reads, except ComboBox5, which keeps its value.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub
    '-----------------------------------------------------------------------
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        ' Copies the current row back into the entry fields and shows Button2. The price comes
        ' from cell 9, so the three-decimal value is restored rather than the two-decimal one in
        ' cell 4.
        If (DataGridView1.RowCount() <> 0) Then
            ' ComboBox2 and ComboBox5 are set through SelectedItem, so they select the matching
            ' list entry, while ComboBox3 receives the rate as plain text.
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString)
            TextBox14.Text = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString)
            Button2.Visible = True
        End If

    End Sub

End Class
