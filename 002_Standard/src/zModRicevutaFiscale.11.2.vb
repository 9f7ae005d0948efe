' Recalculates VAT figures on the rows of the receipt grid DataGridView1 and keeps the running
' totals in DataGridView2 (one row per VAT rate, FIVA1 to FIVA4) and DataGridView3 (row 0) in step
' with those rows. MODrighe moves every row whose rate is above 19 onto FIVA4. It does this by
' taking the row's old amounts out of the totals, recomputing the row, and adding the new amounts
' back. aggiornatotaliMOD only adds the current row's amounts into the totals row chosen by
' ComboBox3. Both methods trap errors with On Error and report them the same way, with a message
' box and a line appended to Error.log.
Imports System.IO
Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every row, and for each row whose cell 6 is above 19 it first subtracts the row from
    ''' the totals, then recomputes cells 6 and 8, then adds the row back. Afterwards it rewrites
    ''' the row's amounts and all the totals as text with two decimals after the comma.
    ''' </summary>
    Private Sub MODrighe()
        On Error GoTo errorHandler
        If DataGridView1.RowCount > 0 Then
            For riga = 0 To DataGridView1.RowCount - 1
                ' The text of cell 6 is compared with the number 19 through late binding, so "22"
                ' passes and "10" does not. An empty cell makes ToString fail and sends control to
                ' errorHandler, which abandons the remaining rows.
                If DataGridView1.Rows(riga).Cells(6).Value.ToString > 19 Then
                    Dim sss As String
                    Dim ddd As String
                    Dim fff As String
                    Dim zzz As String
                    Dim vvv As String
                    Dim valoresistente As Integer

                    Dim ti As Integer = 0
                    ' Row 3 of DataGridView2 is the same totals row that aggiornatotaliMOD uses
                    ' for FIVA4 (id 3), so the reworked row is always booked under FIVA4.
                    ti = 3
                    valoresistente = FIVA4
                    ' The old amounts come out before the row is recomputed, and the new ones are
                    ' added back after it. Without the subtraction the row would be counted twice.
                    ' Subtracting also leaves each total holding a number again after earlier
                    ' padding had turned it into text.
                    DataGridView2.Rows(ti).Cells(0).Value = Math.Round((DataGridView2.Rows(ti).Cells(0).Value - DataGridView1.Rows(riga).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(ti).Cells(2).Value = Math.Round((DataGridView2.Rows(ti).Cells(2).Value - DataGridView1.Rows(riga).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(ti).Cells(3).Value = Math.Round((DataGridView2.Rows(ti).Cells(3).Value - DataGridView1.Rows(riga).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(riga).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(riga).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        zzz = ""
                    Else
                        zzz = ",00"
                    End If
                    ' The new rate has to be written before the Else branch below, because that
                    ' branch reads the rate from cell 6.
                    DataGridView1.Rows(riga).Cells(6).Value = FIVA4
                    'CALCOLO IVA SCORPORO
                    If DataGridView1.Rows(riga).Cells(7).Value <> 0 Then
                        Dim n As Double = DataGridView1.Rows(riga).Cells(4).Value
                        Dim qta1 As Double = DataGridView1.Rows(riga).Cells(7).Value
                        Dim co1 As Double = DataGridView1.Rows(riga).Cells(1).Value
                        Dim ivaperc As Integer = FIVA4
                        Dim vdi As Double = Math.Round(n * co1 - qta1, 2, MidpointRounding.AwayFromZero)

                        Dim val As Double = Math.Round(vdi * ivaperc / 100, 2, MidpointRounding.AwayFromZero)
                        ' For example, cell 4 = 10, cell 7 = 2, cell 1 = 1 and rate 22 give (10 +
                        ' (10 - 2) * 22 / 100) * 1 - 2 = 9.76.
                        Dim prezzo As Double = Math.Round((CDbl(n) + (CDbl(n) - CDbl(qta1 / co1)) * ivaperc / 100) * co1 - qta1, 2, MidpointRounding.AwayFromZero)

                        DataGridView1.Rows(riga).Cells(8).Value = prezzo

                    Else
                        ' Here cell 7 is 0, so the result is cell 4 plus its rate, rounded and
                        ' then multiplied by cell 1. For example, 10 at 22% with cell 1 = 3 gives
                        ' 12.2 * 3 = 36.6.
                        DataGridView1.Rows(riga).Cells(8).Value = Math.Round((DataGridView1.Rows(riga).Cells(4).Value + DataGridView1.Rows(riga).Cells(4).Value * (DataGridView1.Rows(riga).Cells(6).Value / 100)) - DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(riga).Cells(1).Value

                    End If
                    ' The recomputed amounts go back into the same totals they were subtracted
                    ' from, in both grids.
                    DataGridView2.Rows(ti).Cells(0).Value = (DataGridView2.Rows(ti).Cells(0).Value + DataGridView1.Rows(riga).Cells(5).Value) * 1
                    DataGridView2.Rows(ti).Cells(2).Value = (DataGridView2.Rows(ti).Cells(2).Value + (DataGridView1.Rows(riga).Cells(7).Value) * 1)
                    DataGridView2.Rows(ti).Cells(3).Value = (DataGridView2.Rows(ti).Cells(3).Value + DataGridView1.Rows(riga).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(riga).Cells(7).Value) * 1
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(riga).Cells(8).Value) * 1

                    ' The suffix is reset here, so the value worked out from TextBox12 above never
                    ' reaches any cell.
                    zzz = ""


                    ' Padding rule: exactly one comma with one digit after it gets "0", a trailing
                    ' comma gets "00", two digits after it stays as is, and anything else gets
                    ' ",00". So "12,5" becomes "12,50", "12," becomes "12,00" and "12" becomes
                    ' "12,00".
                    sss = DataGridView1.Rows(riga).Cells(4).Value


                    If UBound(Split(sss, ",")) = 1 Then

                        If sss.LastIndexOf(",") = sss.Length - 2 Then
                            zzz = "0"
                        ElseIf sss.LastIndexOf(",") = sss.Length - 1 Then
                            zzz = "00"
                        Else
                            zzz = ""
                        End If


                    Else
                        zzz = ",00"
                    End If
                    DataGridView1.Rows(riga).Cells(4).Value = sss & zzz

                    ' The same padding is applied to cells 5, 7 and 8. It runs only after the
                    ' totals are updated, because it leaves these cells holding text.
                    ddd = DataGridView1.Rows(riga).Cells(5).Value
                    zzz = ""
                    If UBound(Split(ddd, ",")) = 1 Then

                        If ddd.LastIndexOf(",") = ddd.Length - 2 Then
                            zzz = "0"
                        ElseIf ddd.LastIndexOf(",") = ddd.Length - 1 Then
                            zzz = "00"
                        Else
                            zzz = ""
                        End If


                    Else
                        zzz = ",00"
                    End If
                    DataGridView1.Rows(riga).Cells(5).Value = ddd & zzz

                    fff = DataGridView1.Rows(riga).Cells(7).Value
                    zzz = ""
                    If UBound(Split(fff, ",")) = 1 Then

                        If fff.LastIndexOf(",") = fff.Length - 2 Then
                            zzz = "0"
                        ElseIf fff.LastIndexOf(",") = fff.Length - 1 Then
                            zzz = "00"
                        Else
                            zzz = ""
                        End If


                    Else
                        zzz = ",00"
                    End If

                    DataGridView1.Rows(riga).Cells(7).Value = fff & zzz

                    vvv = DataGridView1.Rows(riga).Cells(8).Value
                    zzz = ""
                    If UBound(Split(vvv, ",")) = 1 Then

                        If vvv.LastIndexOf(",") = vvv.Length - 2 Then
                            zzz = "0"
                        ElseIf vvv.LastIndexOf(",") = vvv.Length - 1 Then
                            zzz = "00"
                        Else
                            zzz = ""
                        End If


                    Else
                        zzz = ",00"
                    End If
                    DataGridView1.Rows(riga).Cells(8).Value = vvv & zzz


                    ' All four totals rows are padded, not just row 3. Column 1 is skipped and
                    ' left as it is.
                    sss = ""
                    For i = 0 To 3 Step 1
                        For j = 0 To 3 Step 1
                            If j <> 1 Then
                                sss = DataGridView2.Rows(i).Cells(j).Value
                                zzz = ""
                                If UBound(Split(sss, ",")) = 1 Then

                                    If sss.LastIndexOf(",") = sss.Length - 2 Then
                                        zzz = "0"
                                    ElseIf sss.LastIndexOf(",") = sss.Length - 1 Then
                                        zzz = "00"
                                    Else
                                        zzz = ""
                                    End If


                                Else
                                    zzz = ",00"
                                End If
                                DataGridView2.Rows(i).Cells(j).Value = sss & zzz
                            End If
                        Next
                    Next

                    sss = ""
                    ' Pads the two overall totals in DataGridView3 row 0 with the same rule.
                    For i = 0 To 1 Step 1

                        sss = DataGridView3.Rows(0).Cells(i).Value
                        zzz = ""
                        If UBound(Split(sss, ",")) = 1 Then

                            If sss.LastIndexOf(",") = sss.Length - 2 Then
                                zzz = "0"
                            ElseIf sss.LastIndexOf(",") = sss.Length - 1 Then
                                zzz = "00"
                            Else
                                zzz = ""
                            End If


                        Else
                            zzz = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(i).Value = sss & zzz

                    Next

                End If

            Next
        End If

        ' Reached only on the normal path, after the loop ends. It repeats the error report of the
        ' handler below.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim log As String = Application.StartupPath & "\Error.log"

            ' Each log line holds day/month/year, hour:minute, the error number, Err.Erl, the form
            ' name and the error description. It is appended to Error.log in the application's
            ' startup folder.
            File.AppendAllText(log, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
' Any runtime error in the loop lands here. Rows already handled keep their changes, and a row
' caught between its subtraction and its re-addition leaves the totals short.
errorHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim log As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(log, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Adds the current row's amounts (cells 5, 7 and 8) to the totals row for the rate chosen in
    ''' ComboBox3, and cells 7 and 8 to the overall totals. Nothing is subtracted, so calling it
    ''' twice for the same row counts that row twice.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errorHandler
        Dim riga As Integer
        Dim id As Integer = 0

        ' The first Case that matches wins, so if two FIVA values are equal the lower row gets the
        ' amounts. Text that matches none of them leaves id at 0 and books the amounts under
        ' FIVA1.
        Select Case ComboBox3.Text
            Case FIVA1
                id = 0
                riga = FIVA1
            Case FIVA2
                id = 1
                riga = FIVA2
            Case FIVA3
                id = 2
                riga = FIVA3
            Case FIVA4
                id = 3
                riga = FIVA4
        End Select

        ' Multiplying by 1 forces both cell values to be numbers, so + adds them rather than
        ' joining text. If no row is current, CurrentRow is Nothing and control jumps to
        ' errorHandler.
        DataGridView2.Rows(id).Cells(0).Value = (DataGridView2.Rows(id).Cells(0).Value * 1 + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
        DataGridView2.Rows(id).Cells(2).Value = (DataGridView2.Rows(id).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value) * 1)
        DataGridView2.Rows(id).Cells(3).Value = (DataGridView2.Rows(id).Cells(3).Value * 1 + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)
        ' The overall totals in DataGridView3 are increased no matter which rate row was chosen.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value) * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1
        ' This check runs after the additions and shows the same report as the handler.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim log As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(log, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

        End If
        Exit Sub
' Shows the error number and form name to the user, appends the same log line as MODrighe, and
' leaves any totals already updated in place.
errorHandler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim log As String = Application.StartupPath & "\Error.log"

            File.AppendAllText(log, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
End Class
