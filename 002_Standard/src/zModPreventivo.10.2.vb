' Manages the line rows of a quote form and keeps two totals grids in step with them.
' DataGridView1 holds one row per line, with quantity in cell 1, unit price in cell 4, cell 5,
' rate in cell 6, value discount in cell 7 and line total in cell 8. DataGridView2 has one totals
' row per rate (FIVA1 to FIVA4, rows 0 to 3), and DataGridView3 row 0 holds the overall discount
' and total. aggiornatotaliMOD adds the current line into these totals. MODrighe rewrites every
' line whose rate is above 19 to FIVA4: it takes the line out of the totals, recomputes it, adds
' it back, and then pads the shown amounts to two decimals.
Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as one pass over all lines. Any exception stops the pass at the failing row, so the
    ''' rows before it stay rewritten and the rows after it stay untouched.
    ''' </summary>
    Private Sub MODrighe()
        Try
            ' With no rows the loop is skipped and only the final Err.Number check runs.
            If DataGridView1.RowCount > 0 Then
                For b = 0 To DataGridView1.RowCount - 1
                    ' Late binding turns the cell text into a number before comparing it. An empty
                    ' cell makes ToString throw, and the Catch block then ends the whole method.
                    If DataGridView1.Rows(b).Cells(6).Value.ToString > 19 Then
                        Dim c As Object
                        Dim d, e, f, g, h As String
                        Dim i, iva, j As Integer
                        Dim pz, k, t As Double

                        Dim m As Double
                        Dim n As Double
                        Dim o As Object
                        '***************************** INIZIO Modifica Riga ******************************


                        j = 0

                        ' The line is always booked in row 3, the FIVA4 row that aggiornatotaliMOD
                        ' also uses. Its old amounts must leave that row before the rate changes,
                        ' or the row would count the line twice.
                        j = 3
                        i = FIVA4
                        ' Subtraction mirrors the later addition cell for cell: line cell 5 goes
                        ' to totals cell 0, cell 7 to cell 2, and cell 8 to cell 3. Each result is
                        ' rounded to two decimals with halves away from zero.
                        DataGridView2.Rows(j).Cells(0).Value = Math.Round(DataGridView2.Rows(j).Cells(0).Value - DataGridView1.Rows(b).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(j).Cells(2).Value = Math.Round(DataGridView2.Rows(j).Cells(2).Value - DataGridView1.Rows(b).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(j).Cells(3).Value = Math.Round(DataGridView2.Rows(j).Cells(3).Value - DataGridView1.Rows(b).Cells(8).Value, 2, MidpointRounding.AwayFromZero)


                        ' The grand totals in DataGridView3 get the same removal, with discount in
                        ' cell 0 and line total in cell 1.
                        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(b).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(b).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                        If UBound(Split(TextBox12.Text, ",", -1)) = 1 Then
                            c = ""
                        Else
                            c = ",00"
                        End If

                        ' The new rate is stored first, because the Else branch below reads it
                        ' back from cell 6.
                        DataGridView1.Rows(b).Cells(6).Value = FIVA4

                        ' A discount spread over the quantity changes the taxed base per piece, so
                        ' this case needs its own formula. Cell 1 is the divisor here, so a zero
                        ' quantity cannot give a finite total.
                        If DataGridView1.Rows(b).Cells(7).Value <> 0 Then
                            pz = DataGridView1.Rows(b).Cells(4).Value
                            t = DataGridView1.Rows(b).Cells(7).Value 'sconto in valore
                            k = DataGridView1.Rows(b).Cells(1).Value 'quantita
                            iva = FIVA4
                            m = Math.Round((pz * k) - t, 2, MidpointRounding.AwayFromZero)
                            n = Math.Round((m * iva) / 100, 2, MidpointRounding.AwayFromZero)

                            ' Example with pz 10, k 2, t 4 and iva 22: the base per piece is 10 -
                            ' 2 = 8, and its tax is 1.76. That gives 11.76, times 2 makes 23.52,
                            ' and minus 4 leaves 19.52.
                            o = Math.Round(((pz + ((pz - (t / k)) * iva) / 100) * k) - t, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Rows(b).Cells(8).Value = o

                        Else
                            ' Here the discount is zero, so the unit gross is price plus tax. It
                            ' is rounded before being multiplied by quantity. Example: price 10,
                            ' rate 22, quantity 3 gives 12.2 × 3 = 36.6.
                            DataGridView1.Rows(b).Cells(8).Value = Math.Round(DataGridView1.Rows(b).Cells(4).Value + (DataGridView1.Rows(b).Cells(4).Value * (DataGridView1.Rows(b).Cells(6).Value / 100)) - DataGridView1.Rows(b).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(b).Cells(1).Value

                        End If

                        '***************************** FINE Modifica Riga ******************************
                        ' *****************************INIZIO Modifica imponibile e Tot.Iva ***************************

                        DataGridView2.Rows(j).Cells(0).Value = (DataGridView2.Rows(j).Cells(0).Value + DataGridView1.Rows(b).Cells(5).Value) * 1 'Tot IVa Piena
                        ' The "* 1" makes one operand numeric. A cell that holds padded text such
                        ' as "4,00" is then added as a number and not joined as text.
                        DataGridView2.Rows(j).Cells(2).Value = DataGridView2.Rows(j).Cells(2).Value + (DataGridView1.Rows(b).Cells(7).Value * 1)
                        DataGridView2.Rows(j).Cells(3).Value = ((DataGridView2.Rows(j).Cells(3).Value + DataGridView1.Rows(b).Cells(8).Value) * 1)

                        ' This puts the recomputed line back into the grand totals, matching the
                        ' subtraction made before the rate change.
                        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(b).Cells(7).Value * 1)
                        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(b).Cells(8).Value * 1)

                        ' *****************************FINE Modifica imponibile e Tot.Iva ***************************

                        '-----------------------------------------------------------------
                        ' CORREZIONE Percentuale Iva
                        '-----------------------------------------------------------------

                        '----------------------------------------------------------------------
                        ' Correzione CONSIDRANDO la presenza dei DECIMALI '
                        '---------------------------------------------------------------------
                        c = ""
                        ' Assigning to a String uses the current culture, and the padding assumes
                        ' that culture writes a comma as the decimal separator.
                        d = DataGridView1.Rows(b).Cells(4).Value
                        ' A single comma splits into exactly two parts. Either no comma or more
                        ' than one falls to the Else branch and gets ",00" appended.
                        If UBound(Split(d, ",", -1)) = 1 Then
                            ' secondo valore di split(d,",",-1) = decimali

                            If d.LastIndexOf(",") = d.Length - 2 Then
                                ' caso1: E' cosi ma conta solo 1 decimale
                                ' ES: 12,1
                                c = "0"
                            ElseIf d.LastIndexOf(",") = d.Length - 1 Then
                                ' caso2: la virgola c'è ma non ci sono decimali
                                ' ES: 12,
                                c = "00"
                            Else
                                c = ""
                            End If
                        Else
                            ' la virgola non c'è e non ci sono decimali
                            c = ",00"
                        End If

                        ' The cell now holds text, for example "12,10" from "12,1", "12,00" from
                        ' "12," and "12,00" from "12". Later arithmetic on it relies on late-bound
                        ' conversion back to a number.
                        DataGridView1.Rows(b).Cells(4).Value = d & c

                        ' Cells 5, 7 and 8 get the same two-decimal padding as the price, each
                        ' through its own variable.
                        e = DataGridView1.Rows(b).Cells(5).Value
                        c = ""
                        If UBound(Split(e, ",", -1)) = 1 Then
                            If e.LastIndexOf(",") = e.Length - 2 Then
                                c = "0"
                            ElseIf e.LastIndexOf(",") = e.Length - 1 Then
                                c = "00"
                            Else
                                c = ""
                            End If
                        Else
                            ' la virgola non c'è e non ci sono decimali
                            c = ",00"
                        End If
                        DataGridView1.Rows(b).Cells(5).Value = e & c

                        f = DataGridView1.Rows(b).Cells(7).Value
                        c = ""
                        If UBound(Split(f, ",", -1)) = 1 Then
                            If f.LastIndexOf(",") = f.Length - 2 Then
                                c = "0"
                            ElseIf f.LastIndexOf(",") = f.Length - 1 Then
                                c = "00"
                            Else
                                c = ""
                            End If
                        Else
                            ' la virgola non c'è e non ci sono decimali
                            c = ",00"
                        End If
                        DataGridView1.Rows(b).Cells(7).Value = f & c

                        g = DataGridView1.Rows(b).Cells(8).Value
                        c = ""
                        If UBound(Split(g, ",", -1)) = 1 Then
                            If g.LastIndexOf(",") = g.Length - 2 Then
                                c = "0"
                            ElseIf g.LastIndexOf(",") = g.Length - 1 Then
                                c = "00"
                            Else
                                c = ""
                            End If
                        Else
                            ' la virgola non c'è e non ci sono decimali
                            c = ",00"
                        End If
                        DataGridView1.Rows(b).Cells(8).Value = g & c

                        '********************************************************************************
                        '-----------------------------------------------------------------------------

                        h = ""
                        ' Every rate row is padded, not just row 3, so all four totals rows show
                        ' two decimals after each modified line.
                        For riga As Integer = 0 To 3
                            For colonna As Integer = 0 To 3
                                ' Column 1 is skipped, so its content is left as it is.
                                If colonna <> 1 Then
                                    h = DataGridView2.Rows(riga).Cells(colonna).Value
                                    c = ""
                                    If UBound(Split(h, ",", -1)) = 1 Then
                                        If h.LastIndexOf(",") = h.Length - 2 Then
                                            c = "0"
                                        ElseIf h.LastIndexOf(",") = h.Length - 1 Then
                                            c = "00"
                                        Else
                                            c = ""
                                        End If
                                    Else
                                        ' la virgola non c'è e non ci sono decimali
                                        c = ",00"
                                    End If
                                    DataGridView2.Rows(riga).Cells(colonna).Value = h & c
                                End If
                            Next
                        Next

                        h = ""
                        ' Only cells 0 and 1 of the grand totals row are padded, which are the
                        ' same two that were updated above.
                        For cella As Integer = 0 To 1
                            h = DataGridView3.Rows(0).Cells(cella).Value
                            c = ""
                            If UBound(Split(h, ",", -1)) = 1 Then
                                If h.LastIndexOf(",") = h.Length - 2 Then
                                    c = "0"
                                ElseIf h.LastIndexOf(",") = h.Length - 1 Then
                                    c = "00"
                                Else
                                    c = ""
                                End If
                            Else
                                ' la virgola non c'è e non ci sono decimali
                                c = ",00"
                            End If
                            DataGridView3.Rows(0).Cells(cella).Value = h & c


                        Next

                    End If
                Next
            End If

            ' Gestione Errore
            If Err.Number <> Nothing Then
                ' Err.Number is nonzero only when the Err object carries an error. On the normal
                ' path this check finds nothing, and the Catch block below covers real exceptions.
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                ' Each failure appends one line to Error.log beside the executable, with
                ' day/month/year, hour:minute, error number, line, form name and description. The
                ' minute is not zero-padded.
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
            ' fine Gestione Errore
        Catch ex As Exception

            ' Gestione Errore
            If Err.Number <> Nothing Then
                ' Inside Catch, the Err object reflects the caught exception. The user is told,
                ' the error is logged, and the method returns without rethrowing.
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
            ' fine Gestione Errore
        End Try

    End Sub

    ''' <summary>
    ''' Adds the grid's current line into the totals row of the rate chosen in ComboBox3. It is the
    ''' additive counterpart of the removal done in MODrighe.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        Try
            Dim aliquota As Integer
            Dim indice As Integer = 0
            ' The combo text is matched against the four rates in order, which picks the totals
            ' row from 0 to 3. Text that matches none leaves indice at 0, so the line lands in the
            ' FIVA1 row.
            Select Case ComboBox3.Text
                Case FIVA1
                    indice = 0
                    aliquota = FIVA1
                Case FIVA2
                    indice = 1
                    aliquota = FIVA2
                Case FIVA3
                    indice = 2
                    aliquota = FIVA3
                Case FIVA4
                    indice = 3
                    aliquota = FIVA4
            End Select

            'Scrittura dei Totali Sotto


            'Tot IVa Piena
            DataGridView2.Rows(indice).Cells(0).Value = DataGridView2.Rows(indice).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
            ' The line's discount and total go to cells 2 and 3, the same mapping MODrighe
            ' subtracts. This keeps the two methods balanced.
            DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
            DataGridView2.Rows(indice).Cells(3).Value = (DataGridView2.Rows(indice).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)) 'Tot IVA


            ' With no current row, CurrentRow.Index throws, and the Catch block reports it without
            ' any totals being touched.
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

            ' Gestione Errore
            If Err.Number <> Nothing Then
                ' This uses the same reporting and log format as MODrighe, with the same message
                ' and the same Error.log line.
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
            ' fine Gestione Errore
        Catch ex As Exception

            ' Gestione Errore
            If Err.Number <> Nothing Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
            ' fine Gestione Errore
        End Try

    End Sub

End Class
