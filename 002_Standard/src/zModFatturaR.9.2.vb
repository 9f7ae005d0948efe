' Reassigns a VAT rate to invoice lines and keeps the totals grids in step with the change.
' MODrighe2 walks the line grid, DataGridView1, and picks each row whose rate in cell 6 lies
' strictly between FIVA2 and FIVA4. For such a row it subtracts the row's amounts from
' DataGridView2 row 2 and from DataGridView3 row 0. It then sets the rate to FIVA3, recomputes the
' line total in cell 8 and adds the amounts back. Last, it pads the touched cells into strings
' with two decimals after a comma. Any runtime error shows a message box and is appended to
' Error.log in the startup folder.
Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only rows with a rate in the open range are changed; all other rows are left as they are.
    ''' After each changed row, every cell of the totals grids that it formats is rewritten as a
    ''' string, so later late-bound arithmetic on these cells converts those strings back to
    ''' numbers.
    ''' </summary>
    Private Sub MODrighe2()
        ' A failure anywhere, such as a Nothing cell value in the CDbl test or a string that won't
        ' convert in the arithmetic, jumps to GestioneErrore and ends the method; the rows already
        ' changed stay changed.
        On Error GoTo GestioneErrore
        Dim vir As Object
        Dim cel1 As String
        Dim cel2 As String
        Dim cel5 As String
        Dim stringa As String
        Dim PrezzoTOT2 As Object
        Dim RRR As Integer
        Dim CLL As Integer
        Dim VIVA As Integer
        ' With an empty grid nothing is touched and the method falls through to the Err check.
        If DataGridView1.RowCount > 0 Then ' MODIFICA idem
            For RRR = 0 To DataGridView1.RowCount - 1
                ' Both bounds are exclusive, so a row whose rate equals FIVA2 or FIVA4 is skipped.
                If CDbl(DataGridView1.Rows(RRR).Cells(6).Value.ToString) > FIVA2 And CDbl(DataGridView1.Rows(RRR).Cells(6).Value.ToString) < FIVA4 Then 'MODIFICA  IIVANO 4
                    CLL = 0
                    CLL = 2
                    VIVA = FIVA3 ' MODIFICA
                    ' The row's old amounts are removed from the totals before the row is
                    ' recomputed, so the sums below can add the new values without counting the
                    ' row twice.
                    DataGridView2.Rows(CLL).Cells(0).Value = Math.Round(DataGridView2.Rows(CLL).Cells(0).Value - DataGridView1.Rows(RRR).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(CLL).Cells(2).Value = Math.Round(DataGridView2.Rows(CLL).Cells(2).Value - DataGridView1.Rows(RRR).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(CLL).Cells(3).Value = Math.Round(DataGridView2.Rows(CLL).Cells(3).Value - DataGridView1.Rows(RRR).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    'RIPORTO A ZERO TOTALI LORDO
                    'imponibile
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(RRR).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    'iva
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(RRR).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    If UBound(Split(TextBox12.Text, ",")) = 1 Then                           ' trovo la , nella stringa aliquota        
                        vir = ""
                    Else
                        vir = ",00"
                    End If
                    ' The new rate is written before the branch below, because the no-discount
                    ' formula reads it back from cell 6.
                    DataGridView1.Rows(RRR).Cells(6).Value = FIVA3 ' MODIFICA
                    ' Cell 7 is treated as a discount on the whole line. When it is nonzero, the
                    ' total is built from the discounted unit price so that the VAT is charged on
                    ' the discounted base.
                    If DataGridView1.Rows(RRR).Cells(7).Value <> 0 Then
                        Dim iva As Double = DataGridView1.Rows(RRR).Cells(4).Value    ' unitario 
                        Dim scontox As Double = DataGridView1.Rows(RRR).Cells(7).Value  ' sconto in valore assoluto su una unita 
                        Dim quantita As Double = DataGridView1.Rows(RRR).Cells(1).Value  ' totale righe 
                        Dim aliquota As Integer = FIVA3
                        Dim imponibile As Double = Math.Round(iva * quantita - scontox, 2, MidpointRounding.AwayFromZero)
                        Dim ivax As Double = Math.Round(imponibile * aliquota / 100, 2, MidpointRounding.AwayFromZero)
                        ' il totale senza realizza imponibile + iva
                        PrezzoTOT2 = Math.Round((((iva) + ((iva) - (scontox / quantita)) * aliquota / 100) * quantita) - scontox, 2, MidpointRounding.AwayFromZero)
                        ' Example: with unit 10, quantity 3, discount 3 and rate 22, the sum is
                        ' (10 + (10 − 1) × 22/100) × 3 − 3 = 32,94. That equals the taxable 27
                        ' plus VAT 5,94.
                        DataGridView1.Rows(RRR).Cells(8).Value = PrezzoTOT2
                    Else
                        ' Without a discount, the gross unit price is rounded first and then
                        ' multiplied by the quantity. For example, unit 10 at rate 22 gives 12,20,
                        ' and 12,20 × 3 = 36,60.
                        DataGridView1.Rows(RRR).Cells(8).Value = Math.Round(((DataGridView1.Rows(RRR).Cells(4).Value) + (DataGridView1.Rows(RRR).Cells(4).Value * (DataGridView1.Rows(RRR).Cells(6).Value / 100))) - DataGridView1.Rows(RRR).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(RRR).Cells(1).Value
                    End If
                    ' Cells 5 and 7 are added back exactly as they were subtracted, so only the
                    ' cells that take cell 8 change, by the new line total minus the old one.
                    DataGridView2.Rows(CLL).Cells(0).Value = (DataGridView2.Rows(CLL).Cells(0).Value + DataGridView1.Rows(RRR).Cells(5).Value) * (1)
                    DataGridView2.Rows(CLL).Cells(2).Value = (DataGridView2.Rows(CLL).Cells(2).Value + (DataGridView1.Rows(RRR).Cells(7).Value) * (1))
                    DataGridView2.Rows(CLL).Cells(3).Value = (DataGridView2.Rows(CLL).Cells(3).Value + DataGridView1.Rows(RRR).Cells(8).Value) * (1)
                    DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(RRR).Cells(7).Value) * (1))
                    DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(RRR).Cells(8).Value) * (1))
                    vir = ""
                    ' The padding rule is used for each cell below. With exactly one comma, "12,5"
                    ' becomes "12,50" and "12," becomes "12,00", while "12,34" or "12,345" is left
                    ' as it is. With no comma, or with more than one, ",00" is appended, so "12"
                    ' becomes "12,00".
                    cel1 = DataGridView1.Rows(RRR).Cells(4).Value
                    If UBound(Split(cel1, ",")) = 1 Then                           ' trovo la , nella stringa aliquota 
                        If cel1.LastIndexOf(",") = cel1.Length - 2 Then ' controllo se la vergola e nella
                            vir = "0"                                                  ' terzultima cifra e scrivo 0
                        ElseIf cel1.LastIndexOf(",") = cel1.Length - 1 Then      'se e nella seconad e scrivo 00
                            vir = "00"
                        Else
                            vir = ""
                        End If
                    Else
                        vir = ",00"
                    End If
                    DataGridView1.Rows(RRR).Cells(4).Value = cel1 & vir
                    cel2 = DataGridView1.Rows(RRR).Cells(5).Value
                    vir = ""
                    If UBound(Split(cel2, ",")) = 1 Then                           ' trovo la , nella stringa aliquota 
                        If cel2.LastIndexOf(",") = cel2.Length - 2 Then ' controllo se la vergola e nella
                            vir = "0"                                                  ' terzultima cifra e scrivo 0
                        ElseIf cel2.LastIndexOf(",") = cel2.Length - 1 Then      'se e nella seconad e scrivo 00
                            vir = "00"
                        Else
                            vir = ""
                        End If
                    Else
                        vir = ",00"
                    End If
                    DataGridView1.Rows(RRR).Cells(5).Value = cel2 & vir
                    '/////////////////////////////////////////////
                    cel5 = DataGridView1.Rows(RRR).Cells(7).Value
                    vir = ""
                    If UBound(Split(cel5, ",")) = 1 Then                           ' trovo la , nella stringa aliquota 
                        If cel5.LastIndexOf(",") = cel5.Length - 2 Then ' controllo se la vergola e nella
                            vir = "0"                                                  ' terzultima cifra e scrivo 0
                        ElseIf cel5.LastIndexOf(",") = cel5.Length - 1 Then      'se e nella seconad e scrivo 00
                            vir = "00"
                        Else
                            vir = ""
                        End If
                    Else
                        vir = ",00"
                    End If
                    DataGridView1.Rows(RRR).Cells(7).Value = cel5 & vir
                    '/////////////////////////////////////////////
                    Dim cel6 As String = DataGridView1.Rows(RRR).Cells(8).Value
                    vir = ""
                    If UBound(Split(cel6, ",")) = 1 Then                           ' trovo la , nella stringa aliquota 
                        If cel6.LastIndexOf(",") = cel6.Length - 2 Then ' controllo se la vergola e nella
                            vir = "0"                                                  ' terzultima cifra e scrivo 0
                        ElseIf cel6.LastIndexOf(",") = cel6.Length - 1 Then      'se e nella seconad e scrivo 00
                            vir = "00"
                        Else
                            vir = ""
                        End If
                    Else
                        vir = ",00"
                    End If
                    DataGridView1.Rows(RRR).Cells(8).Value = cel6 & vir
                    stringa = ""
                    ' All four rows of DataGridView2 are reformatted, in columns 0, 2 and 3;
                    ' column 1 is never rewritten here. This runs again for each matching line.
                    For CLL = 0 To 3
                        For VIVA = 0 To 3
                            If VIVA <> 1 Then
                                stringa = DataGridView2.Rows(CLL).Cells(VIVA).Value
                                vir = ""
                                If UBound(Split(stringa, ",")) = 1 Then                           ' trovo la , nella stringa aliquota 
                                    If stringa.LastIndexOf(",") = stringa.Length - 2 Then ' controllo se la vergola e nella
                                        vir = "0"                                                  ' terzultima cifra e scrivo 0
                                    ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then      'se e nella seconad e scrivo 00
                                        vir = "00"
                                    Else
                                        vir = ""
                                    End If
                                Else
                                    vir = ",00"
                                End If
                                DataGridView2.Rows(CLL).Cells(VIVA).Value = stringa & vir
                            End If
                        Next
                    Next
                    ' RIGA 2
                    stringa = ""
                    ' Only the first two cells of the single row in DataGridView3 are reformatted.
                    For VIVA = 0 To 1

                        stringa = DataGridView3.Rows(0).Cells(VIVA).Value
                        vir = ""
                        If UBound(Split(stringa, ",")) = 1 Then                           ' trovo la , nella stringa aliquota 
                            If stringa.LastIndexOf(",") = stringa.Length - 2 Then ' controllo se la vergola e nella
                                vir = "0"                                                  ' terzultima cifra e scrivo 0
                            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then      'se e nella seconad e scrivo 00
                                vir = "00"
                            Else
                                vir = ""
                            End If
                        Else
                            vir = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(VIVA).Value = stringa & vir
                    Next
                End If
            Next
        End If
        ' On the normal path Err.Number is still zero here, because any error has already jumped
        ' to the handler. So this block only reports an error that was set and left pending.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
' The log entry records the date, hour and minute, the error number, Err.Erl, the form name and
' the error description. The user sees a message box but no recovery is attempted.
GestioneErrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

End Class
