' Recalculates invoice lines whose VAT rate in column 6 of DataGridView1 is above the rate shown
' in Principale.IVA3, moving them to the rate in Principale.IVA4. It keeps the summary grids in
' step. For each such line, MODrighe first takes the line's old figures out of row 3 of
' DataGridView2 and row 0 of DataGridView3, recomputes the line total at the new rate, then adds
' the new figures back, so the summaries change only by the difference. Afterwards it rewrites the
' touched amounts as comma-decimal strings with two decimals. Errors end in a message box and a
' line in Error.log, and a click on the empty line grid tells the user how lines are added.
Partial Public Class zInsFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works on the grids in place and returns nothing, so callers see the result only through the
    ''' changed cells of DataGridView1, DataGridView2 and DataGridView3.
    ''' </summary>
    Private Sub MODrighe()
        Dim simvol As Object, strinRiga As String
        Dim IVA, j As Integer


        Dim r As Integer
        Try
            ' With no lines, nothing is recalculated and the method falls through to the error
            ' check.
            If DataGridView1.RowCount > 0 Then
                For r = 0 To DataGridView1.RowCount - 1
                    ' Both sides go through CDbl, so a rate cell or IVA3 text that is not numeric
                    ' raises an exception and lands in the Catch below. Lines at or below the IVA3
                    ' rate are left untouched.
                    If CDbl(DataGridView1.Rows(r).Cells(6).Value) > CDbl(Principale.IVA3.Text) Then
                        j = 0
                        ' Row 3 is the only DataGridView2 row this method adds to or subtracts
                        ' from. The subtraction below must run before column 6 and column 8 are
                        ' overwritten, because it removes the line's old taxable amount, discount
                        ' and total. Otherwise the summaries would count the line twice.
                        j = 3 ' Corrisponde alle sole spese di trasporto


                        ' aggiorno la tabella dei totali (prima del ricalcolo !!!)
                        IVA = CInt(Principale.IVA4.Text)


                        ' aggiorno la tabella riportando indietro i valori prima del "ricalcolo"
                        DataGridView2.Rows(j).Cells(0).Value = Math.Round(DataGridView2.Rows(j).Cells(0).Value - DataGridView1.Rows(r).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(j).Cells(2).Value = Math.Round(DataGridView2.Rows(j).Cells(2).Value - DataGridView1.Rows(r).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(j).Cells(3).Value = Math.Round(DataGridView2.Rows(j).Cells(3).Value - DataGridView1.Rows(r).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(r).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(r).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                        If UBound(Split(TextBox12.Text, ",")) = 1 Then
                            simvol = ""
                        Else
                            simvol = ",00"
                        End If

                        ' The new rate is written before the recalculation, because the
                        ' no-discount branch reads it back from column 6.
                        DataGridView1.Rows(r).Cells(6).Value = Principale.IVA4.Text

                        ' A discount in column 7 is spread over the quantity, so VAT is charged
                        ' only on the discounted unit price.
                        If DataGridView1.Rows(r).Cells(7).Value <> 0 Then
                            Dim valore As Double = DataGridView1.Rows(r).Cells(4).Value
                            Dim scontoV As Double = DataGridView1.Rows(r).Cells(7).Value
                            Dim quantita As Double = DataGridView1.Rows(r).Cells(1).Value
                            Dim ivaV As Integer = CInt(Principale.IVA4.Text)
                            Dim imp As Double = Math.Round(valore * quantita - scontoV, 2, MidpointRounding.AwayFromZero)
                            Dim Iv As Double = Math.Round(imp * ivaV / 100, 2, MidpointRounding.AwayFromZero)
                            ' Example: price 10, discount 2, quantity 4, rate 22. Then 10 - 2/4 =
                            ' 9.5, and 9.5 * 22/100 = 2.09. Next, (10 + 2.09) * 4 = 48.36, and
                            ' 48.36 - 2 = 46.36. That equals the taxable 38 plus VAT 8.36.
                            Dim TotComp As Object = Math.Round((valore + (valore - (scontoV / quantita)) * ivaV / 100) * quantita - scontoV, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Rows(r).Cells(8).Value = TotComp
                        Else
                            ' Without a discount, the gross unit price is rounded to two decimals
                            ' before it is multiplied by the quantity. Example: price 10 at 22
                            ' gives 12.2, and 12.2 times a quantity of 3 gives 36.6.
                            DataGridView1.Rows(r).Cells(8).Value = Math.Round((DataGridView1.Rows(r).Cells(4).Value + (DataGridView1.Rows(r).Cells(4).Value * (DataGridView1.Rows(r).Cells(6).Value / 100)) - DataGridView1.Rows(r).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(r).Cells(1).Value
                        End If


                        ' ora calcolo il tutto per riportare l'informazione nella tabella sottostante (riepilogo IVA)

                        DataGridView2.Rows(j).Cells(0).Value = ((DataGridView2.Rows(j).Cells(0).Value + DataGridView1.Rows(r).Cells(5).Value) * 1)
                        ' Multiplying the line cell by 1 turns it into a number first, so the
                        ' late-bound + adds instead of joining strings. Column 5 is not changed
                        ' above, so adding it back restores the value removed earlier.
                        DataGridView2.Rows(j).Cells(2).Value = DataGridView2.Rows(j).Cells(2).Value + (DataGridView1.Rows(r).Cells(7).Value * 1)
                        DataGridView2.Rows(j).Cells(3).Value = ((DataGridView2.Rows(j).Cells(3).Value + DataGridView1.Rows(r).Cells(8).Value) * 1)

                        ' Row 0 of DataGridView3 gets the same treatment as row 3 of
                        ' DataGridView2, holding only the discount and total sums.
                        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(r).Cells(7).Value * 1)
                        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(r).Cells(8).Value * 1)


                        'aggiorno il valore della riga che è stato modificato e anche le due colonne imponibile e totale riga
                        simvol = ""
                        strinRiga = DataGridView1.Rows(r).Cells(4).Value
                        ' The amount is padded to two decimals with a comma separator. With
                        ' exactly one comma, "12,5" gets "0" and "12," gets "00", while "12,50"
                        ' stays as it is. With no comma or with more than one comma, ",00" is
                        ' appended, so "12" becomes "12,00". The same rule is repeated below for
                        ' columns 5, 7 and 8 and for the summary cells.
                        If UBound(Split(strinRiga, ",")) = 1 Then
                            If strinRiga.LastIndexOf(",") = strinRiga.Length - 2 Then
                                simvol = "0"
                            Else
                                If strinRiga.LastIndexOf(",") = strinRiga.Length - 1 Then
                                    simvol = "00"
                                Else
                                    simvol = ""
                                End If
                            End If
                        Else
                            simvol = ",00"
                        End If
                        DataGridView1.Rows(r).Cells(4).Value = strinRiga & simvol
                        'inizio script correzione decimali*************************************************************************
                        strinRiga = DataGridView1.Rows(r).Cells(5).Value
                        simvol = ""
                        If UBound(Split(strinRiga, ",")) = 1 Then
                            If strinRiga.LastIndexOf(",") = strinRiga.Length - 2 Then
                                simvol = "0"
                            Else
                                If strinRiga.LastIndexOf(",") = strinRiga.Length - 1 Then
                                    simvol = "00"
                                Else
                                    simvol = ""
                                End If
                            End If
                        Else
                            simvol = ",00"
                        End If
                        DataGridView1.Rows(r).Cells(5).Value = strinRiga & simvol
                        'inizio script correzione decimali*************************************************************************
                        strinRiga = DataGridView1.Rows(r).Cells(7).Value
                        simvol = ""
                        If UBound(Split(strinRiga, ",")) = 1 Then
                            If strinRiga.LastIndexOf(",") = strinRiga.Length - 2 Then
                                simvol = "0"
                            Else
                                If strinRiga.LastIndexOf(",") = strinRiga.Length - 1 Then
                                    simvol = "00"
                                Else
                                    simvol = ""
                                End If
                            End If
                        Else
                            simvol = ",00"
                        End If
                        DataGridView1.Rows(r).Cells(7).Value = strinRiga & simvol
                        'inizio script correzione decimali*************************************************************************
                        strinRiga = DataGridView1.Rows(r).Cells(8).Value
                        simvol = ""
                        If UBound(Split(strinRiga, ",")) = 1 Then
                            If strinRiga.LastIndexOf(",") = strinRiga.Length - 2 Then
                                simvol = "0"
                            Else
                                If strinRiga.LastIndexOf(",") = strinRiga.Length - 1 Then
                                    simvol = "00"
                                Else
                                    simvol = ""
                                End If
                            End If
                        Else
                            simvol = ",00"
                        End If
                        DataGridView1.Rows(r).Cells(8).Value = strinRiga & simvol
                        ' The cells are written back as strings, which is why later arithmetic on
                        ' them relies on late binding and the multiplications by 1.
                        Dim strin As String = ""
                        ''inserisco i valori nella griglia secondaria riepilogo condizioni di pagamento
                        For n = 0 To 3 ' in quanto possiedo soltanto quattro condizioni di pagamento le prime quattro colonne di datagridview2
                            For o = 0 To 3
                                If o <> 1 Then
                                    strin = DataGridView2.Rows(n).Cells(o).Value
                                    'se sono due cifre spaccate do due cifre
                                    'ALTRIMENTI SE IL NUMERO NON È SPACCATO LO DO SPACCATO
                                    simvol = ""
                                    If UBound(Split(strin, ",")) = 1 Then
                                        If strin.LastIndexOf(",") = strin.Length - 2 Then
                                            simvol = "0"
                                        Else
                                            If strin.LastIndexOf(",") = strin.Length - 1 Then
                                                simvol = "00"
                                            Else
                                                simvol = ""
                                            End If
                                        End If
                                    Else
                                        simvol = ",00"
                                    End If
                                    DataGridView2.Rows(n).Cells(o).Value = strin & simvol
                                End If
                            Next
                        Next

                        'inserisco il nuovo valore anche nella griglia del riepilogo 4%(nella terza griglia)
                        strin = ""
                        ' Only the two cells of row 0 in DataGridView3 are padded, matching the
                        ' two cells changed above.
                        For n = 0 To 1
                            strin = DataGridView3.Rows(0).Cells(n).Value
                            simvol = ""
                            If UBound(Split(strin, ",")) = 1 Then
                                If strin.LastIndexOf(",") = strin.Length - 2 Then
                                    simvol = "0"
                                Else
                                    If strin.LastIndexOf(",") = strin.Length - 1 Then
                                        simvol = "00"
                                    Else
                                        simvol = ""
                                    End If
                                End If
                            Else
                                simvol = ",00"
                            End If
                            DataGridView3.Rows(0).Cells(n).Value = strin & simvol
                        Next
                    End If
                Next

            End If
            ' This check runs after a normal pass through the loop. It reports only an error
            ' number already set in Err, since no exception has reached the Catch at this point.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                ' The log entry is appended to Error.log in the startup folder, creating the file
                ' if needed. It holds the day/month/year and hour:minute with no zero padding,
                ' followed by the error number, Err.Erl, the form name and the description.
                System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        Catch ex As Exception
            ' Inside a Catch, Err mirrors the caught exception. If its number is still zero, the
            ' method ends silently with the grids partly updated up to the failing line.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub
    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        ' Only an empty grid gets the hint. Clicks on a grid with rows do nothing here.
        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If


    End Sub

End Class
