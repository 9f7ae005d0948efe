' Recalculates and totals the receipt lines held in DataGridView1, keeping per-bucket totals in
' DataGridView2 and grand totals in DataGridView3. DataGridView2 has four rows, one per rate FIVA1
' to FIVA4. In each of its rows, columns 0, 2 and 3 accumulate the line columns 5, 7 and 8.
' DataGridView3 row 0 accumulates columns 7 and 8 across all lines. MODrighe moves every line
' whose rate is above 19 onto FIVA4: it takes the line out of the totals, recomputes it, adds it
' back and re-pads every amount as comma-decimal text. aggiornatotaliMOD adds the current line
' into the bucket selected in ComboBox3.
Imports System.Math
Imports System.IO
Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes each line with a rate above 19 and moves it to rate FIVA4, keeping bucket row 3 and
    ''' the grand totals consistent. Its amounts are removed from the totals before the
    ''' recomputation and added back after it. Every amount touched is then rewritten as text with
    ''' two decimals after a comma.
    ''' </summary>
    Private Sub MODrighe()
        ' ** Moduli ** '
        Dim j As Integer
        Dim IIRIGA As Integer

        Try
            ' An empty grid skips straight to the error check, so nothing is changed.
            If DataGridView1.RowCount > 0 Then
                For rrr = 0 To DataGridView1.RowCount - 1
                    ' With late binding, the text of column 6 is compared numerically with 19, so
                    ' "22" passes and "4" does not. A cell holding Nothing makes ToString throw,
                    ' which ends in the Catch block.
                    If DataGridView1.Rows(rrr).Cells(6).Value.ToString > 19 Then
                        ' Scarica Riga IVA 
                        j = 0
                        ' Only row 3 of DataGridView2 is used here, both when removing the line's
                        ' old amounts and when adding the new ones.
                        j = 3
                        IIRIGA = FIVA4
                        ' Each subtraction rounds to two decimals with AwayFromZero, so a midpoint
                        ' such as 0.125 becomes 0.13 rather than the banker's 0.12.
                        DataGridView2.Rows(j).Cells(0).Value = Math.Round(DataGridView2.Rows(j).Cells(0).Value - DataGridView1.Rows(rrr).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(j).Cells(2).Value = Math.Round(DataGridView2.Rows(j).Cells(2).Value - DataGridView1.Rows(rrr).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(j).Cells(3).Value = Math.Round(DataGridView2.Rows(j).Cells(3).Value - DataGridView1.Rows(rrr).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                        ' The grand totals lose the line's discount (column 7) and final amount
                        ' (column 8) so that re-adding them later does not count the line twice.
                        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(rrr).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(rrr).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                        Dim CI
                        If UBound(Split(TextBox12.Text, ",")) = 1 Then
                            CI = ""
                        Else
                            CI = ",00"
                        End If
                        ' The new rate is written into column 6 first because the no-discount
                        ' branch reads the rate back from that cell.
                        DataGridView1.Rows(rrr).Cells(6).Value = FIVA4
                        ' Column 1 is used as the quantity multiplier, column 4 as the unit price
                        ' and column 7 as the discount for the whole line.
                        If DataGridView1.Rows(rrr).Cells(7).Value <> 0 Then
                            Dim PrL, SC, ImpL As Double
                            Dim PPP, nettoS As Double
                            Dim aliquota As Integer
                            PrL = DataGridView1.Rows(rrr).Cells(4).Value
                            SC = DataGridView1.Rows(rrr).Cells(7).Value
                            PPP = DataGridView1.Rows(rrr).Cells(1).Value
                            aliquota = FIVA4
                            ImpL = Math.Round(PrL * PPP - SC, 2, MidpointRounding.AwayFromZero)
                            nettoS = Math.Round(ImpL * aliquota / 100, 2, MidpointRounding.AwayFromZero)
                            ' The per-unit share of the discount is removed before the rate is
                            ' applied, then the whole discount is subtracted once. Example with
                            ' price 10, discount 2, quantity 2 and rate 10: (10 + (10 − 1) × 10 /
                            ' 100) × 2 − 2 = 19.8.
                            Dim lordoS As Object = Math.Round((PrL + (((PrL - (SC / PPP)) * aliquota) / 100)) * PPP - SC, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Rows(rrr).Cells(8).Value = lordoS
                        Else
                            ' Here rounding happens before the quantity multiplication, so the
                            ' product may have more than two decimals. Example with price 10, rate
                            ' 10, no discount and quantity 2: round(10 + 1 − 0) × 2 = 22.
                            DataGridView1.Rows(rrr).Cells(8).Value = Math.Round(DataGridView1.Rows(rrr).Cells(4).Value + (DataGridView1.Rows(rrr).Cells(4).Value * (DataGridView1.Rows(rrr).Cells(6).Value / 100)) - DataGridView1.Rows(rrr).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(rrr).Cells(1).Value
                        End If
                        ' Aggiorna Stringa IVA
                        DataGridView2.Rows(j).Cells(0).Value = (DataGridView2.Rows(j).Cells(0).Value + DataGridView1.Rows(rrr).Cells(5).Value) * 1
                        ' These additions mirror the earlier subtractions, putting the recomputed
                        ' column 5, 7 and 8 values back into bucket row 3 and the grand totals.
                        DataGridView2.Rows(j).Cells(2).Value = DataGridView2.Rows(j).Cells(2).Value + (DataGridView1.Rows(rrr).Cells(7).Value * 1)
                        DataGridView2.Rows(j).Cells(3).Value = (DataGridView2.Rows(j).Cells(3).Value + DataGridView1.Rows(rrr).Cells(8).Value) * 1
                        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(rrr).Cells(7).Value * 1)
                        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(rrr).Cells(8).Value * 1)
                        CI = ""
                        ' Prezzo Unitario
                        Dim KK As String = DataGridView1.Rows(rrr).Cells(4).Value
                        ' Pads to two decimals assuming a comma separator. With exactly one comma,
                        ' "12,5" becomes "12,50", "12," becomes "12,00" and "12,34" is unchanged.
                        ' With no comma, or with more than one, ",00" is appended, so "12" becomes
                        ' "12,00".
                        If UBound(Split(KK, ",")) = 1 Then
                            If KK.LastIndexOf(",") = KK.Length - 2 Then
                                CI = "0"
                            ElseIf KK.LastIndexOf(",") = KK.Length - 1 Then
                                CI = "00"
                            Else
                                CI = ""
                            End If
                        Else
                            CI = ",00"
                        End If
                        ' The cell now holds text rather than a number. Later arithmetic on it
                        ' relies on late-bound conversion that reads the comma as the decimal
                        ' separator.
                        DataGridView1.Rows(rrr).Cells(4).Value = KK & CI
                        ' Importo Lordo
                        Dim IL As String = DataGridView1.Rows(rrr).Cells(5).Value
                        CI = ""
                        ' The same padding rule is applied in turn to columns 5, 7 and 8 of the
                        ' line.
                        If UBound(Split(IL, ",")) = 1 Then
                            If IL.LastIndexOf(",") = IL.Length - 2 Then
                                CI = "0"
                            ElseIf IL.LastIndexOf(",") = IL.Length - 1 Then
                                CI = "00"
                            Else
                                CI = ""
                            End If
                        Else
                            CI = ",00"
                        End If
                        DataGridView1.Rows(rrr).Cells(5).Value = IL & CI
                        ' Importo Sconto
                        Dim ISC As String = DataGridView1.Rows(rrr).Cells(7).Value
                        CI = ""
                        If UBound(Split(ISC, ",")) = 1 Then
                            If ISC.LastIndexOf(",") = ISC.Length - 2 Then
                                CI = "0"
                            ElseIf ISC.LastIndexOf(",") = ISC.Length - 1 Then
                                CI = "00"
                            Else
                                CI = ""
                            End If
                        Else
                            CI = ",00"
                        End If
                        DataGridView1.Rows(rrr).Cells(7).Value = ISC & CI
                        ' Importo Netto
                        Dim IN1 As String = DataGridView1.Rows(rrr).Cells(8).Value
                        CI = ""
                        If UBound(Split(IN1, ",")) = 1 Then
                            If IN1.LastIndexOf(",") = IN1.Length - 2 Then
                                CI = "0"
                            ElseIf IN1.LastIndexOf(",") = IN1.Length - 1 Then
                                CI = "00"
                            Else
                                CI = ""
                            End If
                        Else
                            CI = ",00"
                        End If
                        DataGridView1.Rows(rrr).Cells(8).Value = IN1 & CI
                        Dim IIV As String = ""
                        ' Tabella FiscAlmente Imponib IVA
                        For k1 = 0 To 3
                            ' All four bucket rows are re-padded, not just row 3, because any of
                            ' them may still hold unpadded numbers from earlier arithmetic.
                            For k2 = 0 To 3
                                ' Column 1 of DataGridView2 never receives amounts and is left as
                                ' it is.
                                If k2 <> 1 Then
                                    IIV = DataGridView2.Rows(k1).Cells(k2).Value
                                    CI = ""
                                    ' Importo Doc
                                    If UBound(Split(IIV, ",")) = 1 Then
                                        If IIV.LastIndexOf(",") = IIV.Length - 2 Then
                                            CI = "0"
                                        ElseIf IIV.LastIndexOf(",") = IIV.Length - 1 Then
                                            CI = "00"
                                        Else
                                            CI = ""
                                        End If
                                    Else
                                        CI = ",00"
                                    End If
                                    DataGridView2.Rows(k1).Cells(k2).Value = IIV & CI
                                End If
                            Next
                        Next
                        ' Tabella Mobilita'
                        IIV = ""
                        ' Both grand-total cells get the same padding as the bucket cells.
                        For k1 = 0 To 1
                            IIV = DataGridView3.Rows(0).Cells(k1).Value
                            CI = ""
                            ' Importo Doc
                            If UBound(Split(IIV, ",")) = 1 Then
                                If IIV.LastIndexOf(",") = IIV.Length - 2 Then
                                    CI = "0"
                                ElseIf IIV.LastIndexOf(",") = IIV.Length - 1 Then
                                    CI = "00"
                                Else
                                    CI = ""
                                End If
                            Else
                                CI = ",00"
                            End If
                            DataGridView3.Rows(0).Cells(k1).Value = IIV & CI
                        Next
                    End If
                Next
            End If

            ' This runs only when Err already holds a nonzero number on the normal path. It shows
            ' a message and appends a day/month/year, hour:minute line with the error number,
            ' Err.Erl and the description to Error.log in the application's startup folder.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                Dim ferror1 As String = Application.StartupPath & "\" & "Error.log"
                File.AppendAllText(ferror1, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & _
                                            " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & _
                                            " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            ' Entering Catch fills Err from the exception, so a failure at any point in the loop
            ' is shown and logged here. Changes made to cells before the failure stay in the
            ' grids.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                Dim ferror1 As String = Application.StartupPath & "\" & "Error.log"
                File.AppendAllText(ferror1, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & _
                                            " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & _
                                            " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds the current line of DataGridView1 into the bucket row whose rate matches the text of
    ''' ComboBox3, and into the grand totals. It needs DataGridView1 to have a current row and
    ''' DataGridView2 to have at least four rows. Nothing subtracts an earlier contribution here, so
    ''' each line should be added only once.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        ' *** Aggiorna TOTALI
        Dim i, k As Integer
        Dim aa As String
        Try
            ' k picks the bucket row: FIVA1 gives 0, FIVA2 gives 1, FIVA3 gives 2 and FIVA4 gives
            ' 3. Text matching none of them leaves k at 0, so the amounts go to the first bucket.
            k = 0
            aa = ComboBox3.Text
            ' The comparison is on text, so the combo text must match CStr of the rate exactly;
            ' for example, a value typed with extra spaces matches nothing.
            If aa = CStr(FIVA1) Then
                k = 0
                i = FIVA1
            ElseIf aa = CStr(FIVA2) Then
                k = 1
                i = FIVA2
            ElseIf aa = CStr(FIVA3) Then
                k = 2
                i = FIVA3
            ElseIf aa = CStr(FIVA4) Then
                k = 3
                i = FIVA4
            End If


            ' Columns 5, 7 and 8 of the current line go into bucket columns 0, 2 and 3, the same
            ' layout MODrighe subtracts from and re-adds to.
            DataGridView2.Rows(k).Cells(0).Value = (DataGridView2.Rows(k).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
            DataGridView2.Rows(k).Cells(2).Value = DataGridView2.Rows(k).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
            DataGridView2.Rows(k).Cells(3).Value = (DataGridView2.Rows(k).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1

            ' The grand totals take the line's discount and final amount regardless of which
            ' bucket was chosen.
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

            ' Same message and Error.log entry as in MODrighe, shown only when Err already holds a
            ' nonzero number.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                Dim ferror1 As String = Application.StartupPath & "\" & "Error.log"
                File.AppendAllText(ferror1, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & _
                                            " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & _
                                            " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            ' An exception, for example from a missing current row or a non-numeric cell, fills
            ' Err and is reported and logged here. Totals updated before the failure are kept.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                Dim ferror1 As String = Application.StartupPath & "\" & "Error.log"
                File.AppendAllText(ferror1, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & _
                                            " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & _
                                            " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try

    End Sub

End Class
