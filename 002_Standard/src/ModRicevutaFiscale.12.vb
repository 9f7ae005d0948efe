' Builds the line items and VAT summary of a receipt form from its entry controls. inserisciriga
' reads the entry fields into a new last row of DataGridView1 and computes that row's line amount
' and VAT-inclusive total. aggiornatotali adds the last row's amounts into the DataGridView2 row
' for its VAT rate and into the running totals in DataGridView3. sistemadecimali pads the
' comma-decimal strings in all three grids to two decimals. aggiornatotali and sistemadecimali
' read only the last row of DataGridView1, so they assume a row has just been appended. Clicking a
' row copies its values back into the entry fields, and cancellariga blanks them.
Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads each money string to two decimals after a comma, using the same rule for every cell.
    ''' With exactly one comma, one digit after it gets "0", a trailing comma gets "00", and two or
    ''' more digits are left as they are. Any other comma count gets ",00". Examples: "12,5" becomes
    ''' "12,50", "12," becomes "12,00", "12" becomes "12,00", and "12,345" stays unchanged.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim SEPDEC
        Dim STRINGA As String
        SEPDEC = ""
        ' Only the last line-item row is touched; its columns 4, 5, 7 and 8 are padded in turn.
        STRINGA = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(STRINGA, ",")) = 1 Then
            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                SEPDEC = "0"
            ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                SEPDEC = "00"
            Else
                SEPDEC = ""
            End If
        Else
            SEPDEC = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = STRINGA & SEPDEC
        STRINGA = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        SEPDEC = ""
        If UBound(Split(STRINGA, ",")) = 1 Then
            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                SEPDEC = "0"
            ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                SEPDEC = "00"
            Else
                SEPDEC = ""
            End If
        Else
            SEPDEC = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = STRINGA & SEPDEC
        STRINGA = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        SEPDEC = ""
        If UBound(Split(STRINGA, ",")) = 1 Then
            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                SEPDEC = "0"
            ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                SEPDEC = "00"
            Else
                SEPDEC = ""
            End If
        Else
            SEPDEC = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = STRINGA & SEPDEC
        STRINGA = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        SEPDEC = ""
        If UBound(Split(STRINGA, ",")) = 1 Then
            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                SEPDEC = "0"
            ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                SEPDEC = "00"
            Else
                SEPDEC = ""
            End If
        Else
            SEPDEC = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = STRINGA & SEPDEC

        Dim STRINGA1 As String
        STRINGA1 = ""
        ' Covers the four rate rows of DataGridView2, columns 0, 2 and 3; the j <> 1 test skips
        ' column 1.
        For i = 0 To 3
            For j = 0 To 3
                If j <> 1 Then
                    STRINGA = DataGridView2.Rows(i).Cells(j).Value
                    SEPDEC = ""
                    If UBound(Split(STRINGA, ",")) = 1 Then
                        If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                            SEPDEC = "0"
                        ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                            SEPDEC = "00"
                        Else
                            SEPDEC = ""
                        End If
                    Else
                        SEPDEC = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = STRINGA & SEPDEC
                End If
            Next j
        Next i
        STRINGA1 = ""
        ' Pads both cells of the single totals row of DataGridView3.
        For i = 0 To 1
            STRINGA = DataGridView3.Rows(0).Cells(i).Value
            SEPDEC = ""
            If UBound(Split(STRINGA, ",")) = 1 Then
                If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                    SEPDEC = "0"
                ElseIf STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                    SEPDEC = "00"
                Else
                    SEPDEC = ""
                End If
            Else
                SEPDEC = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = STRINGA & SEPDEC
        Next i
    End Sub

    ''' <summary>
    ''' Adds the amounts of the last line item into the summary row for its VAT rate and into the
    ''' grand totals.
    ''' </summary>
    Private Sub aggiornatotali()
        Dim PER As Integer
        On Error GoTo ERR_aggiornatotali
        Dim STRINGA1 As String
        Dim indicerighe As Integer = 0

        STRINGA1 = ComboBox3.Text

        ' The ComboBox3 text is matched against the four rate values FIVA1 to FIVA4 to pick rows 0
        ' to 3 of DataGridView2. If none matches, indicerighe keeps its start value 0, so the
        ' amounts land in row 0.
        If STRINGA1 = CStr(FIVA1) Then
            indicerighe = 0
            PER = FIVA1
        ElseIf STRINGA1 = CStr(FIVA2) Then
            indicerighe = 1
            PER = FIVA2
        ElseIf STRINGA1 = CStr(FIVA3) Then
            indicerighe = 2
            PER = FIVA3
        ElseIf STRINGA1 = CStr(FIVA4) Then
            indicerighe = 3
            PER = FIVA4
        End If

        DataGridView2.Rows(indicerighe).Cells(0).Value = (DataGridView2.Rows(indicerighe).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the cell by 1 turns its text into a number first, so the + adds instead of
        ' joining strings.
        DataGridView2.Rows(indicerighe).Cells(2).Value = DataGridView2.Rows(indicerighe).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(indicerighe).Cells(3).Value = (DataGridView2.Rows(indicerighe).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' Row 0 of DataGridView3 accumulates the discount in column 0 and the VAT-inclusive total
        ' in column 1 across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        ' This is reached only when no error jumped to the handler, so Err.Number is normally zero
        ' here. This block and the one under the label log the same message to Error.log in the
        ' startup folder, with the date as day/month/year plus Err.Erl.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILEOUT As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(FILEOUT, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' Skips the handler on the normal path.
        GoTo NEXT_aggiornatotali
ERR_aggiornatotali:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILEOUT As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(FILEOUT, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
NEXT_aggiornatotali:
    End Sub

    ''' <summary>
    ''' Appends a line item built from the entry fields. Columns 0 to 3 copy ComboBox2, TextBox10
    ''' (the quantity), ComboBox5 and TextBox11. Then come the unit price, VAT rate, discount, line
    ''' amount and VAT-inclusive total.
    ''' </summary>
    Private Sub inserisciriga()
        Dim SEPDEC
        On Error GoTo ERR_inserisciriga
        DataGridView1.Rows.Add(1)
        ' If the price text already holds one comma, no suffix is added; otherwise ",00" is
        ' appended to the rounded number's text. So "12" gives "12,00", while "12,5" stays "12,5"
        ' until sistemadecimali pads it.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            SEPDEC = ""
        Else
            SEPDEC = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

        Dim IMP As Double
        ' A price that fails to parse leaves IMP at 0; parsing follows the current culture's
        ' decimal separator.
        Double.TryParse(TextBox12.Text, IMP)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = (Math.Round(IMP, 2, MidpointRounding.AwayFromZero)).ToString & SEPDEC

        ' Column 9 keeps the price to three decimals and feeds the VAT-inclusive total and the
        ' reload on click. Column 4 holds the two-decimal price used for the line amount.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = (Math.Round(IMP, 3, MidpointRounding.AwayFromZero)).ToString & SEPDEC

        ' A rate of "0" stores numeric 0, sets ARTIVA to 1 and disables ComboBox6; any other rate
        ' text is stored as typed.
        If (ComboBox3.Text = "0") Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            SEPDEC = ""
        Else
            SEPDEC = ",00"
        End If
        ' The discount is one amount for the whole line. Multiplying by 1 converts its text, so an
        ' empty or non-numeric discount raises an error here and jumps to the handler after the
        ' row was already added.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & SEPDEC
        ' Line amount = quantity × two-decimal price, e.g. 2 × "10,00" gives 20.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim IMPONIBILE As Double
        IMPONIBILE = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

        ' Any nonzero discount, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim IMP_UNI As Double
            Dim SCONTO As Double
            Dim QTA1 As Double
            Dim ALIQUOTA As Integer
            Dim TOTALE As Double
            Dim IVA_IMP As Double
            Dim STR As Object
            IMP_UNI = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            SCONTO = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            QTA1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ALIQUOTA = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            TOTALE = Math.Round(((IMP_UNI * QTA1) - SCONTO), 2, MidpointRounding.AwayFromZero)
            IVA_IMP = Math.Round(((TOTALE * ALIQUOTA) / 100), 2, MidpointRounding.AwayFromZero)
            ' Spreads the discount over the units and applies VAT to the discounted unit price.
            ' With unit price 10, quantity 2, discount 4 and rate 22: (10 + (10 − 4/2) × 22/100) ×
            ' 2 − 4 = 19.52, the same as 16 × 1.22.
            STR = Math.Round(((IMP_UNI + (IMP_UNI - (SCONTO / QTA1)) * ALIQUOTA / 100) * QTA1 - SCONTO), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = STR
        Else
            Double.TryParse(TextBox12.Text, IMP)
            IMP = Math.Round(IMP, 3, MidpointRounding.AwayFromZero)

            ' With no discount, column 7 is 0. The VAT-inclusive unit price is rounded to two
            ' decimals before it is multiplied by the quantity. For example, price 10, rate 22 and
            ' quantity 3 give 12.20 per unit, then 36.60.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(((IMP + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILEOUT As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(FILEOUT, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        GoTo NEXT_inserisciriga
ERR_inserisciriga:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILEOUT As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(FILEOUT, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
NEXT_inserisciriga:
    End Sub

    Private Sub cancellariga()
        ' Blanks the entry fields; ComboBox5 keeps its value.
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' With no rows there is no current row to read, so the handler returns.
        If DataGridView1.RowCount = 0 Then

            Exit Sub
        End If

        ' Reads the current row rather than the clicked cell's row. An empty cell loads as an
        ' empty string.
        ComboBox2.SelectedItem = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value)
        TextBox10.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)
        ComboBox5.SelectedItem = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value)
        TextBox11.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value)
        ' The price field is filled from column 9, the three-decimal price, not from the
        ' two-decimal column 4.
        TextBox12.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value)
        ComboBox3.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value)
        TextBox14.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
        ' Shows Button2 once a row has been loaded into the fields.
        Button2.Visible = True
    End Sub

End Class
