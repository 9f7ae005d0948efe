' Keeps a quote form's line grid (DataGridView1) in step with two total grids: DataGridView2, with
' one subtotal row for each of the rates FIVA1 to FIVA4 (rows 0 to 3), and DataGridView3, a single
' row of grand totals. Both methods use the same column mapping: line cells 5, 7 and 8 feed
' DataGridView2 columns 0, 2 and 3, and line cells 7 and 8 feed DataGridView3 columns 0 and 1.
' aggiornatotaliMOD adds the current line to the subtotal row of the rate chosen in ComboBox3.
' MODrighe sets every line whose cell 6 is above 19 to rate FIVA4, recalculates its cell 8 and
' updates row 3 and the grand totals to match. Both methods report runtime errors with a message
' box and a line in Error.log.
Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form


    Private Sub MODrighe()
        On Error GoTo Err_

        'INIZIO 12/02/2014
        If Me.DataGridView1.RowCount > 0 Then
            For rowe1 As Integer = 0 To Me.DataGridView1.RowCount - 1
                ' Comparing the cell text with the number 19 converts it to a number, so a rate of
                ' 20 or 22 qualifies and a rate of 19 or less leaves the line untouched.
                If Me.DataGridView1.Rows(rowe1).Cells(6).Value.ToString > 19 Then
                    Dim riga1 As Integer
                    Dim tassoIva As Integer
                    riga1 = 0
                    ' Row 3 of DataGridView2 is the FIVA4 subtotal row, the same row
                    ' aggiornatotaliMOD uses for FIVA4.
                    riga1 = 3
                    tassoIva = FIVA4
                    'IMPONIBILE SCONTATO E RIPARTIZIONE
                    Me.DataGridView2.Rows(riga1).Cells(0).Value = Math.Round((Me.DataGridView2.Rows(riga1).Cells(0).Value - Me.DataGridView1.Rows(rowe1).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
                    Me.DataGridView2.Rows(riga1).Cells(2).Value = Math.Round((Me.DataGridView2.Rows(riga1).Cells(2).Value - Me.DataGridView1.Rows(rowe1).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                    Me.DataGridView2.Rows(riga1).Cells(3).Value = Math.Round((Me.DataGridView2.Rows(riga1).Cells(3).Value - Me.DataGridView1.Rows(rowe1).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                    ' The grand totals lose cells 7 and 8 only, because DataGridView3 has no
                    ' column for cell 5.
                    Me.DataGridView3.Rows(0).Cells(0).Value = Math.Round(Me.DataGridView3.Rows(0).Cells(0).Value - Me.DataGridView1.Rows(rowe1).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    Me.DataGridView3.Rows(0).Cells(1).Value = Math.Round(Me.DataGridView3.Rows(0).Cells(1).Value - Me.DataGridView1.Rows(rowe1).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    'CONTROLLO SE ESISTONO DECIMALI

                    'INIZIO 28/08/2014
                    Dim contadec As Object
                    Dim testo As String
                    'FINE 28/08/2014

                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        contadec = ""
                    Else
                        contadec = ",00"
                    End If
                    ' The rate is written before the Else branch below, which reads cell 6, so
                    ' that branch already uses FIVA4.
                    Me.DataGridView1.Rows(rowe1).Cells(6).Value = FIVA4 'tassoIva

                    'IMPONIBILE SCONTATO E CALCOLO DELL'IMPOSTA
                    If Me.DataGridView1.Rows(rowe1).Cells(7).Value <> 0 Then
                        Dim IVA As Double
                        Dim SCONTO As Double
                        Dim PREZZO As Double
                        Dim [MOD] As Integer
                        Dim valore1 As Double
                        Dim valore2 As Double
                        Dim valore3 As Object
                        IVA = CDbl(Me.DataGridView1.Rows(rowe1).Cells(4).Value)
                        SCONTO = CDbl(Me.DataGridView1.Rows(rowe1).Cells(7).Value)
                        PREZZO = CDbl(Me.DataGridView1.Rows(rowe1).Cells(1).Value)
                        [MOD] = FIVA4
                        valore1 = Math.Round(IVA * PREZZO - SCONTO, 2, MidpointRounding.AwayFromZero)
                        valore2 = Math.Round(valore1 * [MOD] / 100, 2, MidpointRounding.AwayFromZero)
                        ' Tax is taken on cell 4 less the discount spread over cell 1, then the
                        ' full discount is subtracted. Example with cell 4 = 10, cell 7 = 2, cell
                        ' 1 = 3 and rate 10: 2/3 = 0.6667, 10 - 0.6667 = 9.3333, times 10/100 =
                        ' 0.9333, 10 + 0.9333 = 10.9333, times 3 = 32.8, minus 2 = 30.8.
                        valore3 = Math.Round((((IVA + ((IVA - (SCONTO / PREZZO)) * [MOD] / 100)) * PREZZO) - SCONTO), 2, MidpointRounding.AwayFromZero)
                        Me.DataGridView1.Rows(rowe1).Cells(8).Value = valore3
                    Else
                        ' With no discount the unit amount with tax is rounded first and only then
                        ' multiplied by cell 1, so the product is not rounded. Example: cell 4 =
                        ' 10, rate 10, cell 1 = 3 gives 11 times 3 = 33.
                        Me.DataGridView1.Rows(rowe1).Cells(8).Value = Math.Round(Me.DataGridView1.Rows(rowe1).Cells(4).Value + (Me.DataGridView1.Rows(rowe1).Cells(4).Value * (Me.DataGridView1.Rows(rowe1).Cells(6).Value / 100)) - Me.DataGridView1.Rows(rowe1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * Me.DataGridView1.Rows(rowe1).Cells(1).Value
                    End If
                    ' Cells 5 and 7 were not changed, so their subtotals go back to their earlier
                    ' values, while column 3 ends up moved by the new cell 8 minus the old one.
                    Me.DataGridView2.Rows(riga1).Cells(0).Value = (Me.DataGridView2.Rows(riga1).Cells(0).Value + Me.DataGridView1.Rows(rowe1).Cells(5).Value) * 1
                    ' Multiplying the line value by 1 turns it into a number, so + adds the two
                    ' values instead of joining them as text.
                    Me.DataGridView2.Rows(riga1).Cells(2).Value = Me.DataGridView2.Rows(riga1).Cells(2).Value + (Me.DataGridView1.Rows(rowe1).Cells(7).Value * 1)
                    Me.DataGridView2.Rows(riga1).Cells(3).Value = (Me.DataGridView2.Rows(riga1).Cells(3).Value + Me.DataGridView1.Rows(rowe1).Cells(8).Value) * 1


                    ' The grand totals are rebuilt the same way, so DataGridView3 column 1 also
                    ' moves by the change in cell 8.
                    Me.DataGridView3.Rows(0).Cells(0).Value = Me.DataGridView3.Rows(0).Cells(0).Value + (Me.DataGridView1.Rows(rowe1).Cells(7).Value * 1)
                    Me.DataGridView3.Rows(0).Cells(1).Value = Me.DataGridView3.Rows(0).Cells(1).Value + (Me.DataGridView1.Rows(rowe1).Cells(8).Value * 1)

                    'INIZIO 28/08/2014


                    contadec = ""
                    ' Pads the text to two decimals with a comma: "12,5" ends two places before
                    ' the end and gets "0" to make "12,50", "12," gets "00", "12,50" is kept as it
                    ' is, and text with no comma or with more than one comma gets ",00", so "12"
                    ' becomes "12,00". The result is stored back in the cell as text.
                    testo = Me.DataGridView1.Rows(rowe1).Cells(4).Value
                    If UBound(Split(testo, ",")) = 1 Then
                        If testo.LastIndexOf(",") = testo.Length - 2 Then
                            contadec = "0"
                        ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                            contadec = "00"
                        Else
                            contadec = ""
                        End If
                    Else
                        contadec = ",00"
                    End If
                    Me.DataGridView1.Rows(rowe1).Cells(4).Value = testo & contadec

                    ' Cells 5, 7 and 8 are padded the same way.
                    testo = Me.DataGridView1.Rows(rowe1).Cells(5).Value
                    contadec = ""
                    If UBound(Split(testo, ",")) = 1 Then
                        If testo.LastIndexOf(",") = testo.Length - 2 Then
                            contadec = "0"
                        ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                            contadec = "00"
                        Else
                            contadec = ""
                        End If
                    Else
                        contadec = ",00"
                    End If
                    Me.DataGridView1.Rows(rowe1).Cells(5).Value = testo & contadec

                    testo = Me.DataGridView1.Rows(rowe1).Cells(7).Value
                    contadec = ""
                    If UBound(Split(testo, ",")) = 1 Then
                        If testo.LastIndexOf(",") = testo.Length - 2 Then
                            contadec = "0"
                        ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                            contadec = "00"
                        Else
                            contadec = ""
                        End If
                    Else
                        contadec = ",00"
                    End If
                    Me.DataGridView1.Rows(rowe1).Cells(7).Value = testo & contadec

                    testo = Me.DataGridView1.Rows(rowe1).Cells(8).Value
                    contadec = ""
                    If UBound(Split(testo, ",")) = 1 Then
                        If testo.LastIndexOf(",") = testo.Length - 2 Then
                            contadec = "0"
                        ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                            contadec = "00"
                        Else
                            contadec = ""
                        End If
                    Else
                        contadec = ",00"
                    End If
                    Me.DataGridView1.Rows(rowe1).Cells(8).Value = testo & contadec

                    testo = ""
                    ' All DataGridView2 subtotals are reformatted except column 1, which neither
                    ' method writes. This runs again for each matching line, not once after the
                    ' loop.
                    For row1 As Integer = 0 To 3
                        For col1 As Integer = 0 To 3
                            If col1 <> 1 Then
                                testo = Me.DataGridView2.Rows(row1).Cells(col1).Value
                                contadec = ""
                                If UBound(Split(testo, ",")) = 1 Then
                                    If testo.LastIndexOf(",") = testo.Length - 2 Then
                                        contadec = "0"
                                    ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                                        contadec = "00"
                                    Else
                                        contadec = ""
                                    End If
                                Else
                                    contadec = ",00"
                                End If
                                Me.DataGridView2.Rows(row1).Cells(col1).Value = testo & contadec
                            End If
                        Next
                    Next
                    'fine 28/08/2014
                    'INIZIO 29/08/2014
                    testo = ""
                    ' Here the loop variable counts the columns of the single DataGridView3 row,
                    ' columns 0 and 1.
                    For row1 As Integer = 0 To 1
                        testo = Me.DataGridView3.Rows(0).Cells(row1).Value
                        contadec = ""
                        If UBound(Split(testo, ",")) = 1 Then
                            If testo.LastIndexOf(",") = testo.Length - 2 Then
                                contadec = "0"
                            ElseIf testo.LastIndexOf(",") = testo.Length - 1 Then
                                contadec = "00"
                            Else
                                contadec = ""
                            End If
                        Else
                            contadec = ",00"
                        End If
                        Me.DataGridView3.Rows(0).Cells(row1).Value = testo & contadec
                    Next
                    'FINE 29/08/2014
                End If
            Next
        End If

        ' Reached when the loop finishes; the report below runs only if Err still holds an error
        ' number.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Adds one line for each failure with day/month/year, hour:minute, the error number,
            ' Err.Erl, the form name and the description. AppendAllText creates the file if it
            ' does not exist.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If
        Exit Sub
' Any runtime error in the body jumps here, for example a cell value that is Nothing at the cell 6
' test. The rest of the pass is skipped, so totals already changed for earlier lines keep their
' new values.
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Adds the current line's amounts to a subtotal row and to the grand totals. Each call adds
    ''' them again, so it must run only once for each line.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Err_

        Dim ivavalore2 As Integer
        Dim riga3 As Integer
        'INIZIO 19/07/2014
        riga3 = 0
        Dim selezione1 As String = Me.ComboBox3.Text
        ' The combo text is compared with each rate as text, in order. If nothing matches, riga3
        ' stays 0 and the amounts go to the FIVA1 row. If two rates are equal, the first match
        ' wins.
        If selezione1 = CStr(FIVA1) Then
            riga3 = 0
            ivavalore2 = FIVA1
        ElseIf selezione1 = CStr(FIVA2) Then
            riga3 = 1
            ivavalore2 = FIVA2
        ElseIf selezione1 = CStr(FIVA3) Then
            riga3 = 2
            ivavalore2 = FIVA3
        ElseIf selezione1 = CStr(FIVA4) Then
            riga3 = 3
            ivavalore2 = FIVA4
        End If

        ' Needs a current row in DataGridView1; if there is none, CurrentRow is Nothing and
        ' control goes to the error handler before any total changes.
        Me.DataGridView2.Rows(riga3).Cells(0).Value = Me.DataGridView2.Rows(riga3).Cells(0).Value + (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value * 1)


        ' Columns 2 and 3 follow the same mapping as in MODrighe, taking cells 7 and 8;
        ' DataGridView2 column 1 is never touched.
        Me.DataGridView2.Rows(riga3).Cells(2).Value = Me.DataGridView2.Rows(riga3).Cells(2).Value + (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        Me.DataGridView2.Rows(riga3).Cells(3).Value = Me.DataGridView2.Rows(riga3).Cells(3).Value + (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        Me.DataGridView3.Rows(0).Cells(0).Value = Me.DataGridView3.Rows(0).Cells(0).Value + (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        Me.DataGridView3.Rows(0).Cells(1).Value = Me.DataGridView3.Rows(0).Cells(1).Value + (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        ' Reached after the additions succeed; the message and log entry only appear if Err still
        ' holds an error number.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If
        Exit Sub
' A failure stops the method at the first failing addition, so totals changed before it keep their
' new values.
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

            Exit Sub
        End If
        Exit Sub
    End Sub
    'FINE 11/02/2014

End Class
