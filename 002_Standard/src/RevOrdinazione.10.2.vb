' Keeps the amount columns of DataGridView1 and two summary grids in step: DataGridView2 holds one
' totals row per rate (rows 0 to 3 for FIVA1 to FIVA4), and row 0 of DataGridView3 holds totals
' that are not split by rate. MODrighe walks every line whose cell 6 rate is above 19. For each
' one it takes the line's old amounts out of DataGridView2 row 3 and DataGridView3, resets the
' rate to FIVA4, recomputes cell 8, and adds the amounts back. It then rewrites the amount cells
' as comma text with two decimals. aggiornatotaliMOD only adds the current line's amounts into the
' DataGridView2 row chosen by ComboBox3 and into DataGridView3. Because the grid cells are both
' storage and display, values pass between numbers and text on every call, and both methods report
' failures in a message box and in Error.log.
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects each matched line's cells 5, 7 and 8 to be counted already in DataGridView2 row 3
    ''' and DataGridView3 row 0, because it takes them out before adding the new ones; if a line was
    ''' never counted there, the totals drift by its old amounts.
    ''' </summary>
    Private Sub MODrighe()
        Dim Testo1, TestoiniziaR As String
        Try
            'alla modifica di una riga di uno degli elenchi, nei casi opportuni, 17/09/09
            'si ricalcola il percento reale applicato e gli importi corretti nelle caselle del
            'calcolo dell'affare
            'prima pulisce tutto e resetta, poi ricalcola
            '--------------------------------------------Pulisco------------------------------------------------
            'importo ivato e tutto il resto
            For Elenco_elementi = 0 To DataGridView1.RowCount - 1
                ' The cell 6 text is compared with the number 19, so VB turns it into a Double:
                ' "22" passes and "10" does not. Empty, missing or non-numeric text throws and
                ' goes to the Catch, and rows handled before it keep their changes.
                If DataGridView1.Rows(Elenco_elementi).Cells(6).Value.ToString > 19 Then
                    Dim TXT1, TXT2 As Double
                    Dim RecNr2 = 0
                    ' Row 3 is the same row aggiornatotaliMOD picks when ComboBox3 holds FIVA4.
                    RecNr2 = 3
                    TXT1 = FIVA4
                    'in scorrimento
                    DataGridView2.Rows(RecNr2).Cells(0).Value = Math.Round(DataGridView2.Rows(RecNr2).Cells(0).Value - DataGridView1.Rows(Elenco_elementi).Cells(5).Value, 2, MidpointRounding.AwayFromZero) ' ok variato
                    DataGridView2.Rows(RecNr2).Cells(2).Value = Math.Round(DataGridView2.Rows(RecNr2).Cells(2).Value - DataGridView1.Rows(Elenco_elementi).Cells(7).Value, 2, MidpointRounding.AwayFromZero) ' ok variato
                    DataGridView2.Rows(RecNr2).Cells(3).Value = Math.Round(DataGridView2.Rows(RecNr2).Cells(3).Value - DataGridView1.Rows(Elenco_elementi).Cells(8).Value, 2, MidpointRounding.AwayFromZero) ' ok variato
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(Elenco_elementi).Cells(7).Value, 2, MidpointRounding.AwayFromZero) ' ok variato
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(Elenco_elementi).Cells(8).Value, 2, MidpointRounding.AwayFromZero) ' ok variato
                    'casella statica del percentuale di iva, che non deve rimanere con += ma
                    'deve riportare attraverso il ricalcolo veloce, il valore corretto
                    'dell'iva prevalente

                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        TestoiniziaR = ""
                    Else
                        TestoiniziaR = ",00"
                    End If

                    ' From here the rate in cell 6 is FIVA4, so the else branch below works with
                    ' FIVA4 as well.
                    DataGridView1.Rows(Elenco_elementi).Cells(6).Value = FIVA4
                    ' With cell 7 set, the rate applies to the unit price in cell 4 less cell 7's
                    ' share per unit of the quantity in cell 1. The gross is then multiplied back
                    ' up and cell 7 is taken off. Example: price 10, quantity 3, cell 7 = 6 and
                    ' rate 10 give 10 - 6/3 = 8, 8*10/100 = 0.8, and (10 + 0.8)*3 - 6 = 26.4.
                    If DataGridView1.Rows(Elenco_elementi).Cells(7).Value <> 0 Then
                        TXT1 = DataGridView1.Rows(Elenco_elementi).Cells(4).Value
                        TXT2 = DataGridView1.Rows(Elenco_elementi).Cells(7).Value
                        Dim TXT3 As Double = DataGridView1.Rows(Elenco_elementi).Cells(1).Value
                        Dim TXT4 As Integer = FIVA4
                        Dim TXT5 As Double = Math.Round(TXT1 * TXT3 - TXT2, 2, MidpointRounding.AwayFromZero)
                        Dim TXT6 As Double = Math.Round(TXT5 * TXT4 / 100, 2, MidpointRounding.AwayFromZero)
                        Dim TXT7 As Object = Math.Round(((TXT1 + ((TXT1 - (TXT2 / TXT3))) * (TXT4) / 100)) * (TXT3) - (TXT2), 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(Elenco_elementi).Cells(8).Value = TXT7
                    Else
                        ' Without cell 7, the unit price is raised by the cell 6 rate, rounded,
                        ' and then multiplied by the quantity. For example, 10 at rate 10 with
                        ' quantity 3 gives 11 * 3 = 33; the product itself is not rounded again.
                        DataGridView1.Rows(Elenco_elementi).Cells(8).Value = Math.Round((DataGridView1.Rows(Elenco_elementi).Cells(4).Value + (DataGridView1.Rows(Elenco_elementi).Cells(4).Value * (DataGridView1.Rows(Elenco_elementi).Cells(6).Value / 100)) - DataGridView1.Rows(Elenco_elementi).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(Elenco_elementi).Cells(1).Value
                    End If
                    ' Adds the line back into the same totals it was taken out of, now with the
                    ' new cell 8; cells 5 and 7 return unchanged apart from the two-decimal
                    ' rounding done on the way out.
                    DataGridView2.Rows(RecNr2).Cells(0).Value = (DataGridView2.Rows(RecNr2).Cells(0).Value + (DataGridView1.Rows(Elenco_elementi).Cells(5).Value)) * 1
                    ' Multiplying a cell by 1 turns its text into a Double, so the late-bound +
                    ' adds numbers instead of joining two strings; cells hold text after the
                    ' padding step of an earlier call.
                    DataGridView2.Rows(RecNr2).Cells(2).Value = DataGridView2.Rows(RecNr2).Cells(2).Value + (DataGridView1.Rows(Elenco_elementi).Cells(7).Value * 1)
                    DataGridView2.Rows(RecNr2).Cells(3).Value = (DataGridView2.Rows(RecNr2).Cells(3).Value + (DataGridView1.Rows(Elenco_elementi).Cells(8).Value)) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(Elenco_elementi).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(Elenco_elementi).Cells(8).Value * 1))
                    ' Each amount cell is stored back as text padded to two digits after the
                    ' comma: "12,5" becomes "12,50", "12," and "12" both become "12,00", and
                    ' "12,345" is left as it is.
                    TestoiniziaR = ""
                    ' The number becomes text in the current culture, and the padding treats a
                    ' comma as the only decimal mark.
                    Testo1 = DataGridView1.Rows(Elenco_elementi).Cells(4).Value
                    If UBound(Split(Testo1, ",")) = 1 Then
                        If Testo1.LastIndexOf(",") = Testo1.Length - 2 Then
                            TestoiniziaR = "0"
                        Else
                            If Testo1.LastIndexOf(",") = Testo1.Length - 1 Then
                                TestoiniziaR = "00"
                            Else
                                TestoiniziaR = ""
                            End If
                        End If
                    Else
                        TestoiniziaR = ",00"
                    End If
                    DataGridView1.Rows(Elenco_elementi).Cells(4).Value = Testo1 + TestoiniziaR

                    Testo1 = DataGridView1.Rows(Elenco_elementi).Cells(5).Value
                    TestoiniziaR = ""
                    If UBound(Split(Testo1, ",")) = 1 Then
                        If Testo1.LastIndexOf(",") = Testo1.Length - 2 Then
                            TestoiniziaR = "0"
                        Else
                            If Testo1.LastIndexOf(",") = Testo1.Length - 1 Then
                                TestoiniziaR = "00"
                            Else
                                TestoiniziaR = ""
                            End If
                        End If
                    Else
                        TestoiniziaR = ",00"
                    End If
                    DataGridView1.Rows(Elenco_elementi).Cells(5).Value = Testo1 + TestoiniziaR

                    Testo1 = DataGridView1.Rows(Elenco_elementi).Cells(7).Value
                    TestoiniziaR = ""
                    If UBound(Split(Testo1, ",")) = 1 Then
                        If Testo1.LastIndexOf(",") = Testo1.Length - 2 Then
                            TestoiniziaR = "0"
                        Else
                            If Testo1.LastIndexOf(",") = Testo1.Length - 1 Then
                                TestoiniziaR = "00"
                            Else
                                TestoiniziaR = ""
                            End If
                        End If
                    Else
                        TestoiniziaR = ",00"
                    End If
                    DataGridView1.Rows(Elenco_elementi).Cells(7).Value = Testo1 + TestoiniziaR

                    Testo1 = DataGridView1.Rows(Elenco_elementi).Cells(8).Value
                    TestoiniziaR = ""
                    If UBound(Split(Testo1, ",")) = 1 Then
                        If Testo1.LastIndexOf(",") = Testo1.Length - 2 Then
                            TestoiniziaR = "0"
                        Else
                            If Testo1.LastIndexOf(",") = Testo1.Length - 1 Then
                                TestoiniziaR = "00"
                            Else
                                TestoiniziaR = ""
                            End If
                        End If
                    Else
                        TestoiniziaR = ",00"
                    End If
                    DataGridView1.Rows(Elenco_elementi).Cells(8).Value = Testo1 + TestoiniziaR
                    Testo1 = ""
                    ' All four DataGridView2 rows are re-padded, not just row 3; column 1 is
                    ' skipped because these methods never write to it.
                    For RecNr = 0 To 3
                        For RecNrc = 0 To 3
                            If RecNrc = 1 Then Continue For
                            Testo1 = DataGridView2.Rows(RecNr).Cells(RecNrc).Value
                            TestoiniziaR = ""
                            If UBound(Split(Testo1, ",")) = 1 Then
                                If Testo1.LastIndexOf(",") = Testo1.Length - 2 Then
                                    TestoiniziaR = "0"
                                Else
                                    If Testo1.LastIndexOf(",") = Testo1.Length - 1 Then
                                        TestoiniziaR = "00"
                                    Else
                                        TestoiniziaR = ""
                                    End If
                                End If
                            Else
                                TestoiniziaR = ",00"
                            End If
                            DataGridView2.Rows(RecNr).Cells(RecNrc).Value = Testo1 + TestoiniziaR
                        Next
                    Next
                    Testo1 = ""
                    ' The two total cells of DataGridView3 get the same padding.
                    For RecNr = 0 To 1
                        Testo1 = DataGridView3.Rows(0).Cells(RecNr).Value
                        TestoiniziaR = ""
                        If UBound(Split(Testo1, ",")) = 1 Then
                            If Testo1.LastIndexOf(",") = Testo1.Length - 2 Then
                                TestoiniziaR = "0"
                            Else
                                If Testo1.LastIndexOf(",") = Testo1.Length - 1 Then
                                    TestoiniziaR = "00"
                                Else
                                    TestoiniziaR = ""
                                End If
                            End If
                        Else
                            TestoiniziaR = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(RecNr).Value = Testo1 + TestoiniziaR
                    Next

                End If
            Next

            ' Reached after the loop; it reports only when the Err object holds an error number.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                ' The line is appended to Error.log in the program's start folder and holds
                ' day/month/year, hour:minute, the error number, Err.Erl, the form name and the
                ' description.
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        Catch ex As Exception
            ' In a Catch block VB fills Err from the caught exception, so the error is shown and
            ' logged; the method then returns without undoing grid changes already made.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds the current line of DataGridView1 into the totals. It does no subtraction and no text
    ''' padding, so calling it twice for the same line counts that line twice.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        Dim RecNr As Integer
        Try
            ' ComboBox3.Text picks the DataGridView2 row: FIVA1 to FIVA4 map to rows 0 to 3. If no
            ' case matches, RecNr2 stays 0 and row 0 gets the amounts.
            Dim RecNr2 = 0
            Select Case ComboBox3.Text
                Case FIVA1
                    RecNr2 = 0
                    RecNr = FIVA1
                Case FIVA2
                    RecNr2 = 1
                    RecNr = FIVA2
                Case FIVA3
                    RecNr2 = 2
                    RecNr = FIVA3
                Case FIVA4
                    RecNr2 = 3
                    RecNr = FIVA4
            End Select
            ' A current row must be selected; if there is none, reading its index throws and the
            ' Catch reports it.
            DataGridView2.Rows(RecNr2).Cells(0).Value = DataGridView2.Rows(RecNr2).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
            DataGridView2.Rows(RecNr2).Cells(2).Value = DataGridView2.Rows(RecNr2).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
            DataGridView2.Rows(RecNr2).Cells(3).Value = DataGridView2.Rows(RecNr2).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)
            ' DataGridView3 row 0 takes cells 7 and 8 whichever rate row was chosen, so it is not
            ' split the way DataGridView2 is.
            DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
            DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1))
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        Catch ex As Exception
            ' Reports the same way as the Catch in MODrighe; any totals updated before the failure
            ' stay updated.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub
End Class
