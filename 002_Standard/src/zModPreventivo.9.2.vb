' Recomputes the grid rows whose rate cell holds a value from 10 to 19. It replaces that rate with
' FIVA3 and rebuilds the row's amount, keeping the running totals in DataGridView2 and
' DataGridView3 in step. For each such row, the old amounts are first subtracted from the totals,
' the row is recalculated, and the new amounts are added back, so each total moves only by the
' row's difference. Afterwards the row's money cells and the total cells are stored as
' comma-decimal text padded to two decimals. An exception is shown in a message box and appended
' to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

#Region "Dichiarazioni"
#End Region

#Region "Subs & Functions"
    ''' <summary>
    ''' Cell 1 acts as a multiplier, cell 4 as a per-unit base, cell 6 as the percentage rate and
    ''' cell 7 as an amount subtracted. Cell 8 receives the result, and cell 5 is carried into the
    ''' totals unchanged. Cells may hold text or numbers, and the arithmetic relies on late-bound
    ''' implicit conversion in the current culture.
    ''' </summary>
    Private Sub MODrighe2()
        Dim INDICE As Integer
        Dim X0 As Object
        Dim X1 As String
        Dim X2 As String
        Dim X4 As String
        Dim X5 As String
        Dim X6 As String
        Dim X10 As Double
        Dim X11 As Double
        Dim X12 As Double
        Dim X13 As Double
        Dim X14 As Double
        Dim X15 As Integer
        Dim I As Integer
        Dim W As Integer
        Dim ERRORE As String()
        Try
            If DataGridView1.RowCount > 0 Then
                ' Rows outside the rate range are left untouched, and an empty grid goes straight
                ' to the error check below.
                For INDICE = 0 To DataGridView1.RowCount - 1
                    ' The text in cell 6 is turned into a number for both comparisons, so a whole
                    ' rate from 10 to 19 matches. A row with an empty cell is skipped.
                    If Convert.ToString(DataGridView1.Rows(INDICE).Cells(6).Value) <> "" AndAlso (DataGridView1.Rows(INDICE).Cells(6).Value.ToString > 9 And DataGridView1.Rows(INDICE).Cells(6).Value.ToString < 20) Then
                        ''''''''''''''''''''''''''''''
                        W = 0
                        ' Only totals row 2 is adjusted. W is reused as a loop counter further
                        ' down, which does no harm because it is set again here for each matching
                        ' row.
                        W = 2
                        ' The next lines remove this row's old contribution before it is
                        ' recomputed; without them, adding the new amounts back would count the
                        ' row twice.
                        X15 = FIVA3
                        '
                        DataGridView2.Rows(W).Cells(0).Value = Math.Round((DataGridView2.Rows(W).Cells(0).Value - DataGridView1.Rows(INDICE).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(W).Cells(2).Value = Math.Round((DataGridView2.Rows(W).Cells(2).Value - DataGridView1.Rows(INDICE).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(W).Cells(3).Value = Math.Round((DataGridView2.Rows(W).Cells(3).Value - DataGridView1.Rows(INDICE).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                        '
                        DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(INDICE).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                        ' Row 0 of DataGridView3 keeps a second running total, of the cell 7 and
                        ' cell 8 columns only, adjusted the same way.
                        DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(INDICE).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                        '
                        If UBound(Split(TextBox12.Text, ",")) = 1 Then
                            X0 = ""
                        Else
                            X0 = ",00"
                        End If
                        ' The new rate is written before the recalculation, so the branch for a
                        ' zero cell 7 below reads FIVA3 from cell 6.
                        DataGridView1.Rows(INDICE).Cells(6).Value = FIVA3
                        ' When cell 7 is nonzero, the rate applies to the base times the
                        ' multiplier less cell 7; algebraically the result is (X12*X13 - X14)*(1 +
                        ' X15/100).
                        If DataGridView1.Rows(INDICE).Cells(7).Value <> 0 Then
                            X12 = DataGridView1.Rows(INDICE).Cells(4).Value
                            X14 = DataGridView1.Rows(INDICE).Cells(7).Value
                            X13 = DataGridView1.Rows(INDICE).Cells(1).Value
                            '
                            X15 = FIVA3
                            X10 = Math.Round(X12 * X13 - X14, 2, MidpointRounding.AwayFromZero)
                            X11 = Math.Round(X10 * X15 / 100, 2, MidpointRounding.AwayFromZero)
                            ' Example: X12 = 10, X13 = 2, X14 = 4 and X15 = 22 give 10 - 4/2 = 8,
                            ' then 8*22/100 = 1.76, then (10 + 1.76)*2 - 4 = 19.52, the same as
                            ' (20 - 4)*1.22.
                            X0 = Math.Round((X12 + ((X12 - (X14 / X13)) * X15 / 100)) * X13 - X14, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Rows(INDICE).Cells(8).Value = X0
                        Else
                            ' With cell 7 at zero, the per-unit amount including the rate is
                            ' rounded first and only then multiplied. For example, base 10, rate
                            ' 22 and multiplier 3 give 12.2 and then 36.6. Rounding per unit can
                            ' differ by cents from rounding the whole amount, as the other branch
                            ' does.
                            DataGridView1.Rows(INDICE).Cells(8).Value = Math.Round(DataGridView1.Rows(INDICE).Cells(4).Value + (DataGridView1.Rows(INDICE).Cells(4).Value * (DataGridView1.Rows(INDICE).Cells(6).Value / 100)) - DataGridView1.Rows(INDICE).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(INDICE).Cells(1).Value
                        End If
                        ' The recomputed amounts are added back to the same totals row that was
                        ' just reduced.
                        DataGridView2.Rows(W).Cells(0).Value = (DataGridView2.Rows(W).Cells(0).Value + DataGridView1.Rows(INDICE).Cells(5).Value) * 1
                        DataGridView2.Rows(W).Cells(2).Value = (DataGridView2.Rows(W).Cells(2).Value + (DataGridView1.Rows(INDICE).Cells(7).Value * 1))
                        DataGridView2.Rows(W).Cells(3).Value = (DataGridView2.Rows(W).Cells(3).Value + DataGridView1.Rows(INDICE).Cells(8).Value) * 1
                        '
                        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(INDICE).Cells(7).Value * 1)
                        ' Multiplying an operand by 1 turns text into a number, so the late-bound
                        ' + adds instead of joining strings.
                        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(INDICE).Cells(8).Value * 1)
                        '
                        X0 = ""
                        X1 = DataGridView1.Rows(INDICE).Cells(4).Value
                        ' Padding rule used for every formatted cell: text with exactly one comma
                        ' gets "0" when one digit follows the comma and "00" when the comma is
                        ' last. Text with any other number of commas gets ",00". For example,
                        ' "12,5" becomes "12,50" and "12" becomes "12,00". A number is turned into
                        ' text in the current culture, so the comma test only finds decimals where
                        ' the comma is the decimal separator.
                        If UBound(Split(X1, ",")) = 1 Then
                            If X1.LastIndexOf(",") = X1.Length - 2 Then
                                X0 = "0"
                            ElseIf X1.LastIndexOf(",") = X1.Length - 1 Then
                                X0 = "00"
                            Else
                                X0 = ""
                            End If
                        Else
                            X0 = ",00"
                        End If
                        ' The padded value is stored back as text, which the late-bound arithmetic
                        ' on later rows converts to a number again.
                        DataGridView1.Rows(INDICE).Cells(4).Value = X1 & X0
                        ''''''''''''''''''''''''''''''
                        X2 = DataGridView1.Rows(INDICE).Cells(5).Value
                        ' Cell 5 was not recomputed, but it gets the same padding so that all
                        ' money cells of the row look alike.
                        X0 = ""
                        If UBound(Split(X2, ",")) = 1 Then
                            If X2.LastIndexOf(",") = X2.Length - 2 Then
                                X0 = "0"
                            ElseIf X2.LastIndexOf(",") = X2.Length - 1 Then
                                X0 = "00"
                            Else
                                X0 = ""
                            End If
                        Else
                            X0 = ",00"
                        End If
                        DataGridView1.Rows(INDICE).Cells(5).Value = X2 & X0
                        ''''''''''''''''''''''''''''''
                        X4 = DataGridView1.Rows(INDICE).Cells(7).Value
                        X0 = ""
                        If UBound(Split(X4, ",")) = 1 Then
                            If X4.LastIndexOf(",") = X4.Length - 2 Then
                                X0 = "0"
                            ElseIf X4.LastIndexOf(",") = X4.Length - 1 Then
                                X0 = "00"
                            Else
                                X0 = ""
                            End If
                        Else
                            X0 = ",00"
                        End If
                        DataGridView1.Rows(INDICE).Cells(7).Value = X4 & X0
                        ''''''''''''''''''''''''''''''
                        X5 = DataGridView1.Rows(INDICE).Cells(8).Value
                        ' Cell 8 now holds the freshly computed amount from one of the two
                        ' branches above.
                        X0 = ""
                        If UBound(Split(X5, ",")) = 1 Then
                            If X5.LastIndexOf(",") = X5.Length - 2 Then
                                X0 = "0"
                            ElseIf X5.LastIndexOf(",") = X5.Length - 1 Then
                                X0 = "00"
                            Else
                                X0 = ""
                            End If
                        Else
                            X0 = ",00"
                        End If
                        DataGridView1.Rows(INDICE).Cells(8).Value = X5 & X0
                        ''''''''''''''''''''''''''''''
                        '
                        ''''''''''''''''''''''''''''''
                        X6 = ""
                        ' All four totals rows are re-padded, not only row 2, so every totals cell
                        ' the loop visits ends up with two decimals.
                        For I = 0 To 3
                            For W = 0 To 3
                                ' Column 1 of the totals grid is never read or written by this
                                ' method.
                                If W <> 1 Then
                                    X6 = DataGridView2.Rows(I).Cells(W).Value
                                    X0 = ""
                                    If UBound(Split(X6, ",")) = 1 Then
                                        If X6.LastIndexOf(",") = X6.Length - 2 Then
                                            X0 = "0"
                                        ElseIf X6.LastIndexOf(",") = X6.Length - 1 Then
                                            X0 = "00"
                                        Else
                                            X0 = ""
                                        End If
                                    Else
                                        X0 = ",00"
                                    End If
                                    DataGridView2.Rows(I).Cells(W).Value = X6 & X0
                                End If
                            Next
                        Next
                        '
                        ''''''''''''''''''''''''''''''
                        X6 = ""
                        ' Both total cells in row 0 of DataGridView3 get the same padding.
                        For I = 0 To 1
                            X6 = DataGridView3.Rows(0).Cells(I).Value
                            X0 = ""
                            If UBound(Split(X6, ",")) = 1 Then
                                If X6.LastIndexOf(",") = X6.Length - 2 Then
                                    X0 = "0"
                                ElseIf X6.LastIndexOf(",") = X6.Length - 1 Then
                                    X0 = "00"
                                Else
                                    X0 = ""
                                End If
                            Else
                                X0 = ",00"
                            End If
                            DataGridView3.Rows(0).Cells(I).Value = X6 & X0
                        Next
                        '
                    End If
                Next
            End If
            ' Reached only when the loop finishes; it reports only if the Err object already holds
            ' a nonzero number at this point.
            If Err.Number Then
                ERRORE = New String(4) {}
                ERRORE(0) = "Unexpected error"
                ERRORE(1) = Err.Number.ToString
                ERRORE(2) = " in Form "
                ERRORE(3) = Me.Name.ToString
                ERRORE(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
                MsgBox(String.Concat(ERRORE))
                ' One line is appended to Error.log per error. It holds the day/month/year, the
                ' hour:minute without zero padding, the error number, Err.Erl, the form name and
                ' Err.Description.
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch ex As Exception
            ' Inside Catch, the Err object holds the caught exception's number, so a failed
            ' conversion or cell access on any row is reported here. Rows already processed keep
            ' their changes, so the totals can be left partly updated.
            If Err.Number Then
                ERRORE = New String(4) {}
                ERRORE(0) = "Unexpected error"
                ERRORE(1) = Err.Number.ToString
                ERRORE(2) = " in Form "
                ERRORE(3) = Me.Name.ToString
                ERRORE(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
                MsgBox(String.Concat(ERRORE))
                File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub
#End Region


End Class
