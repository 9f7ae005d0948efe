' Recalculates the amounts of grid rows whose rate column lies strictly between 9 and 20, keeps
' two summary grids in step with those rows, then rewrites the amounts as comma-decimal text. For
' each matching row of DataGridView1, its current values are first taken out of row 2 of
' DataGridView2 and row 0 of DataGridView3. The rate is then replaced by FIVA3 and column 8 is
' recomputed, and the new values are added back into both summary grids. This subtract-then-add
' pattern keeps the totals right only when they already include each row's old values. Any
' run-time error jumps to one handler that shows and logs it.
Partial Class zModPreventivo
    Inherits System.Windows.Forms.Form

    Private Sub MODrighe2() ' - 07/12/09 - 30/07/10
        ' An error stops the whole loop at once, so rows after the failing one stay untouched, and
        ' any totals already subtracted for that row are not added back.
        On Error GoTo errore
        Dim I As Integer
        Dim TESTO As String
        Dim TESTO2 As String
        Dim TESTO5 As String
        Dim TESTO6 As String
        Dim AS2 As Integer
        Dim IVAX As Integer
        Dim TOT2 As Double
        Dim IVA2 As Double
        Dim IMPORTOX As String
        Dim ZERI2 As Object
        Dim TOT As Double
        Dim IVAX1 As Double
        Dim ROW2 As Integer
        Dim COL2 As Integer

        If DataGridView1.RowCount > 0 Then
            ' Column 6 is text compared with the numbers 9 and 20, so it is converted to a number
            ' first. For example, "10" or "19,5" match, "9" and "20" do not, and non-numeric text
            ' raises an error.
            For I = 0 To DataGridView1.RowCount - 1
                ' - 30/04/10
                ' --->
                If DataGridView1.Rows(I).Cells(6).Value.ToString > 9 And DataGridView1.Rows(I).Cells(6).Value.ToString < 20 Then
                    ROW2 = 0
                    ' The inline note ties row index 2 of DataGridView2 to one summary category;
                    ' only that row is adjusted here, while the loop further down reformats rows 0
                    ' to 3.
                    ROW2 = 2 ' - Cassetto 0 - Tabaccheria 2
                    IVAX = FIVA3
                    TOT2 = DataGridView1.Rows(I).Cells(4).Value
                    ' The row's old contributions (columns 5, 7 and 8) are removed from the totals
                    ' before anything is recomputed, so they can be added back below without being
                    ' counted twice.
                    DataGridView2.Rows(ROW2).Cells(0).Value = Math.Round(DataGridView2.Rows(ROW2).Cells(0).Value - DataGridView1.Rows(I).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(ROW2).Cells(2).Value = Math.Round(DataGridView2.Rows(ROW2).Cells(2).Value - DataGridView1.Rows(I).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(ROW2).Cells(3).Value = Math.Round(DataGridView2.Rows(ROW2).Cells(3).Value - DataGridView1.Rows(I).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(I).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(I).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        ZERI2 = ""
                    Else
                        ZERI2 = ",00"
                    End If
                    ' After this the row holds FIVA3. If FIVA3 is outside 10 to 19, a later call
                    ' skips this row.
                    DataGridView1.Rows(I).Cells(6).Value = FIVA3
                    ' Column 8 is computed by one of two formulas, chosen by whether column 7 is
                    ' nonzero.
                    If DataGridView1.Rows(I).Cells(7).Value <> 0 Then
                        TOT2 = DataGridView1.Rows(I).Cells(4).Value
                        IVA2 = DataGridView1.Rows(I).Cells(7).Value
                        IVAX1 = DataGridView1.Rows(I).Cells(1).Value
                        AS2 = FIVA3
                        TOT = Math.Round(TOT2 * IVAX1 - IVA2, 2, MidpointRounding.AwayFromZero)
                        Dim DSCT2 As Double = Math.Round(TOT * AS2 / 100, 2, MidpointRounding.AwayFromZero)
                        ' With column 1 nonzero this is ((column4 + (column4 - column7/column1) *
                        ' rate/100) * column1 - column7). For example, 10, 2, 3 and rate 22 give
                        ' ((10 + 9,3333 * 0,22) * 3 - 2) = 34,16. With column 1 zero it reduces to
                        ' -column7 * rate/100 - column7.
                        ZERI2 = Math.Round(If(IVAX1 = 0, (TOT2 * IVAX1 + (TOT2 * IVAX1 - IVA2) * AS2 / 100) - IVA2, ((TOT2 + (TOT2 - IVA2 / IVAX1) * AS2 / 100) * IVAX1 - IVA2)), 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(I).Cells(8).Value = ZERI2
                    Else
                        ' Column 7 is zero here, so this is column4 grossed up by the column 6
                        ' rate. The sum is rounded, then multiplied by column 1. For example, 10
                        ' at 22 with column 1 = 3 gives 12,2 * 3 = 36,6.
                        DataGridView1.Rows(I).Cells(8).Value = Math.Round((DataGridView1.Rows(I).Cells(4).Value + (DataGridView1.Rows(I).Cells(4).Value * (DataGridView1.Rows(I).Cells(6).Value / 100)) - (DataGridView1.Rows(I).Cells(7).Value)), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(I).Cells(1).Value
                    End If

                    ' The row's values, including the new column 8, are added back. Column 5 is
                    ' unchanged, so its total ends where it started.
                    DataGridView2.Rows(ROW2).Cells(0).Value = (DataGridView2.Rows(ROW2).Cells(0).Value + (DataGridView1.Rows(I).Cells(5).Value)) * 1
                    DataGridView2.Rows(ROW2).Cells(2).Value = (DataGridView2.Rows(ROW2).Cells(2).Value + (DataGridView1.Rows(I).Cells(7).Value * 1))
                    DataGridView2.Rows(ROW2).Cells(3).Value = (DataGridView2.Rows(ROW2).Cells(3).Value + (DataGridView1.Rows(I).Cells(8).Value)) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(I).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(I).Cells(8).Value * 1)

                    ' <---

                    ZERI2 = ""
                    ' Each amount is turned into text with exactly two decimals after a comma.
                    ' "12,5" becomes "12,50", "12," becomes "12,00", and "12" becomes "12,00".
                    ' Text with three or more decimals is left as it is.
                    TESTO = DataGridView1.Rows(I).Cells(4).Value
                    If UBound(Split(TESTO, ",")) = 1 Then
                        If TESTO.LastIndexOf(",") = TESTO.Length - 2 Then
                            ZERI2 = "0"
                        ElseIf TESTO.LastIndexOf(",") = TESTO.Length - 1 Then
                            ZERI2 = "00"
                        Else
                            ZERI2 = ""
                        End If
                    Else
                        ZERI2 = ",00"
                    End If
                    DataGridView1.Rows(I).Cells(4).Value = TESTO & ZERI2
                    ' The same padding is applied to column 5.
                    TESTO2 = DataGridView1.Rows(I).Cells(5).Value
                    ZERI2 = ""
                    If UBound(Split(TESTO2, ",")) = 1 Then
                        If TESTO2.LastIndexOf(",") = TESTO2.Length - 2 Then
                            ZERI2 = "0"
                        ElseIf TESTO2.LastIndexOf(",") = TESTO2.Length - 1 Then
                            ZERI2 = "00"
                        Else
                            ZERI2 = ""
                        End If
                    Else
                        ZERI2 = ",00"
                    End If
                    DataGridView1.Rows(I).Cells(5).Value = TESTO2 & ZERI2
                    ' Column 7 is padded the same way.
                    TESTO5 = DataGridView1.Rows(I).Cells(7).Value
                    ZERI2 = ""
                    If UBound(Split(TESTO5, ",")) = 1 Then
                        If TESTO5.LastIndexOf(",") = TESTO5.Length - 2 Then
                            ZERI2 = "0"
                        ElseIf TESTO5.LastIndexOf(",") = TESTO5.Length - 1 Then
                            ZERI2 = "00"
                        Else
                            ZERI2 = ""
                        End If
                    Else
                        ZERI2 = ",00"
                    End If
                    DataGridView1.Rows(I).Cells(7).Value = TESTO5 & ZERI2
                    ' Column 8, just recomputed, is padded the same way.
                    TESTO6 = DataGridView1.Rows(I).Cells(8).Value
                    ZERI2 = ""
                    If UBound(Split(TESTO6, ",")) = 1 Then
                        If TESTO6.LastIndexOf(",") = TESTO6.Length - 2 Then
                            ZERI2 = "0"
                        ElseIf TESTO6.LastIndexOf(",") = TESTO6.Length - 1 Then
                            ZERI2 = "00"
                        Else
                            ZERI2 = ""
                        End If
                    Else
                        ZERI2 = ",00"
                    End If
                    DataGridView1.Rows(I).Cells(8).Value = TESTO6 & ZERI2

                    IMPORTOX = ""
                    ' Rows 0 to 3 and columns 0, 2 and 3 of DataGridView2 are padded on every
                    ' matching row, not only the row changed above. So DataGridView2 must have at
                    ' least four rows with at least four cells each.
                    For ROW2 = 0 To 3
                        For COL2 = 0 To 3
                            If COL2 <> 1 Then
                                IMPORTOX = DataGridView2.Rows(ROW2).Cells(COL2).Value
                                ZERI2 = ""
                                If UBound(Split(IMPORTOX, ",")) = 1 Then
                                    If IMPORTOX.LastIndexOf(",") = IMPORTOX.Length - 2 Then
                                        ZERI2 = "0"
                                    ElseIf IMPORTOX.LastIndexOf(",") = IMPORTOX.Length - 1 Then
                                        ZERI2 = "00"
                                    Else
                                        ZERI2 = ""
                                    End If
                                Else
                                    ZERI2 = ",00"
                                End If
                                DataGridView2.Rows(ROW2).Cells(COL2).Value = IMPORTOX & ZERI2
                            End If
                        Next
                    Next

                    IMPORTOX = ""
                    ' The two totals in row 0 of DataGridView3 are padded the same way.
                    For COL2 = 0 To 1
                        IMPORTOX = DataGridView3.Rows(0).Cells(COL2).Value
                        ZERI2 = ""
                        If UBound(Split(IMPORTOX, ",")) = 1 Then
                            If IMPORTOX.LastIndexOf(",") = IMPORTOX.Length - 2 Then
                                ZERI2 = "0"
                            ElseIf IMPORTOX.LastIndexOf(",") = IMPORTOX.Length - 1 Then
                                ZERI2 = "00"
                            Else
                                ZERI2 = ""
                            End If
                        Else
                            ZERI2 = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(COL2).Value = IMPORTOX & ZERI2
                    Next
                End If
            Next
        End If
' Normal completion also reaches this label. There Err.Number is 0, so nothing is reported.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line is appended to Error.log in the application's startup folder. It
            ' records day/month/year, hour:minute, the error number, Erl and the description.
            IO.File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
