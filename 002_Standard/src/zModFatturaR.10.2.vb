' Recomputes the amounts of selected line items in DataGridView1 and keeps two totals grids
' consistent with them, and it handles a few input controls. MODrighe visits every line that
' passes the FIVA3 test. For each one it removes the line's old figures from row 3 of
' DataGridView2 and from the single row of DataGridView3, sets the line's percentage to FIVA4,
' recomputes column 8, and then adds the new figures back. Amounts are stored back as text with a
' comma and padded to two decimals, so later arithmetic relies on late-bound conversion. Failures
' are shown in a message box and appended to Error.log instead of reaching the caller.
Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Each total is corrected by subtracting the line's old figures and adding its new ones, so
    ''' the grids must already hold totals that include every line. If a total does not, it ends up
    ''' off by that difference. An exception partway through leaves the rows already handled
    ''' changed.
    ''' </summary>
    Private Sub MODrighe()
        Dim ssc As Object
        Dim temp As String
        Dim temp2 As String
        Dim temp3 As String
        Dim temp4 As String
        Dim temp5 As String
        Dim kindice As Integer
        Dim fiv As Integer
        Dim i As Integer
        Dim ricalcolo As Double
        Dim x3 As Double
        Dim ricalcolo1 As Object
        Dim x4 As Integer
        Dim y4 As Double
        Dim w As Double
        Dim z As Double
        Dim riga As Integer
        Dim colonna As Integer
        Dim cella As Integer
        Try
            If DataGridView1.RowCount > 0 Then
                For i = 0 To DataGridView1.RowCount - 1
                    ' Only lines that pass this test against FIVA3 are touched. All other lines
                    ' keep their values and their share of the totals.
                    If DataGridView1.Rows(i).Cells(6).Value.ToString > FIVA3 Then
                        kindice = 0
                        ' Every rebuilt line is totalled in row 3 of DataGridView2.
                        kindice = 3
                        fiv = FIVA4
                        ' Price and quantity are read before the totals change, so text that is
                        ' not a number stops here and leaves the totals as they were.
                        ricalcolo = DataGridView1.Rows(i).Cells(4).Value
                        w = DataGridView1.Rows(i).Cells(1).Value
                        ' The line's current column 5, 7 and 8 amounts come out of the row-3
                        ' totals and the grand totals first, each rounded half away from zero to
                        ' two places, before column 8 is recomputed.
                        DataGridView2.Rows(kindice).Cells(0).Value = Math.Round(DataGridView2.Rows(kindice).Cells(0).Value - DataGridView1.Rows(i).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(kindice).Cells(2).Value = Math.Round(DataGridView2.Rows(kindice).Cells(2).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(kindice).Cells(3).Value = Math.Round(DataGridView2.Rows(kindice).Cells(3).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                        If UBound(Split(TextBox12.Text, ",")) = 1 Then
                            ssc = ""
                        Else
                            ssc = ",00"
                        End If
                        ' The new percentage is written before the amount is rebuilt because the
                        ' Else branch below reads it back from column 6.
                        DataGridView1.Rows(i).Cells(6).Value = FIVA4
                        If DataGridView1.Rows(i).Cells(7).Value <> 0 Then
                            ricalcolo = DataGridView1.Rows(i).Cells(4).Value
                            x3 = DataGridView1.Rows(i).Cells(7).Value
                            w = DataGridView1.Rows(i).Cells(1).Value
                            x4 = FIVA4
                            z = Math.Round((ricalcolo * w) - x3, 2, MidpointRounding.AwayFromZero)
                            y4 = Math.Round(z * x4 / 100, 2, MidpointRounding.AwayFromZero)
                            ' This equals (price × quantity − column 7) raised by x4 percent.
                            ' Example: price 10, quantity 2, column 7 = 4 and x4 = 22 give 10 +
                            ' (10 − 2) × 0.22 = 11.76, then × 2 = 23.52, then − 4 = 19.52, the
                            ' same as 16 × 1.22.
                            ricalcolo1 = Math.Round(((ricalcolo + (ricalcolo - (x3 / w)) * x4 / 100) * w) - x3, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Rows(i).Cells(8).Value = ricalcolo1
                        Else
                            ' With column 7 at zero, the unit price is raised by the column 6
                            ' percentage and rounded before it is multiplied by quantity, so
                            ' rounding happens per unit. Example: price 10, 22 percent and
                            ' quantity 3 give 12.2 × 3 = 36.6.
                            DataGridView1.Rows(i).Cells(8).Value = Math.Round((DataGridView1.Rows(i).Cells(4).Value + ((DataGridView1.Rows(i).Cells(4).Value * (DataGridView1.Rows(i).Cells(6).Value / 100))) - DataGridView1.Rows(i).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
                        End If
                        ' The line's figures go back into the totals, now with the new column 8.
                        ' Multiplying a cell by 1 converts its text to a number through late
                        ' binding.
                        DataGridView2.Rows(kindice).Cells(0).Value = (DataGridView2.Rows(kindice).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                        DataGridView2.Rows(kindice).Cells(2).Value = DataGridView2.Rows(kindice).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                        DataGridView2.Rows(kindice).Cells(3).Value = (DataGridView2.Rows(kindice).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1
                        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)
                        ssc = ""
                        ' The text is padded to two decimals after the comma: "12,5" becomes
                        ' "12,50", "12," becomes "12,00" and "12" becomes "12,00". Text with two
                        ' or more digits after a single comma is left as is, and text with several
                        ' commas also gets ",00". The same rule is repeated for columns 5, 7 and 8
                        ' and for the totals below.
                        temp = DataGridView1.Rows(i).Cells(4).Value
                        If UBound(Split(temp, ",")) = 1 Then
                            If temp.LastIndexOf(",") = temp.Length - 2 Then
                                ssc = "0"
                            ElseIf temp.LastIndexOf(",") = temp.Length - 1 Then
                                ssc = "00"
                            Else
                                ssc = ""
                            End If
                        Else
                            ssc = ",00"
                        End If
                        DataGridView1.Rows(i).Cells(4).Value = temp & ssc
                        temp2 = DataGridView1.Rows(i).Cells(5).Value
                        ssc = ""
                        If UBound(Split(temp2, ",")) = 1 Then
                            If temp2.LastIndexOf(",") = temp2.Length - 2 Then
                                ssc = "0"
                            ElseIf temp2.LastIndexOf(",") = temp2.Length - 1 Then
                                ssc = "00"
                            Else
                                ssc = ""
                            End If
                        Else
                            ssc = ",00"
                        End If
                        DataGridView1.Rows(i).Cells(5).Value = temp2 & ssc
                        temp3 = DataGridView1.Rows(i).Cells(7).Value
                        ssc = ""
                        If UBound(Split(temp3, ",")) = 1 Then
                            If temp3.LastIndexOf(",") = temp3.Length - 2 Then
                                ssc = "0"
                            ElseIf temp3.LastIndexOf(",") = temp3.Length - 1 Then
                                ssc = "00"
                            Else
                                ssc = ""
                            End If
                        Else
                            ssc = ",00"
                        End If
                        DataGridView1.Rows(i).Cells(7).Value = temp3 & ssc
                        temp4 = DataGridView1.Rows(i).Cells(8).Value
                        ssc = ""
                        If UBound(Split(temp4, ",")) = 1 Then
                            If temp4.LastIndexOf(",") = temp4.Length - 2 Then
                                ssc = "0"
                            ElseIf temp4.LastIndexOf(",") = temp4.Length - 1 Then
                                ssc = "00"
                            Else
                                ssc = ""
                            End If
                        Else
                            ssc = ",00"
                        End If
                        DataGridView1.Rows(i).Cells(8).Value = temp4 & ssc

                        temp5 = ""
                        ' Rows 0 to 3 of DataGridView2 are padded on every rebuilt line, including
                        ' rows this pass did not change. Column 1 is skipped, so it is never
                        ' padded here.
                        For riga = 0 To 3
                            For colonna = 0 To 3
                                If colonna <> 1 Then
                                    temp5 = DataGridView2.Rows(riga).Cells(colonna).Value
                                    ssc = ""
                                    If UBound(Split(temp5, ",")) = 1 Then
                                        If temp5.LastIndexOf(",") = temp5.Length - 2 Then
                                            ssc = "0"
                                        ElseIf temp5.LastIndexOf(",") = temp5.Length - 1 Then
                                            ssc = "00"
                                        Else
                                            ssc = ""
                                        End If
                                    Else
                                        ssc = ",00"
                                    End If
                                    DataGridView2.Rows(riga).Cells(colonna).Value = temp5 & ssc
                                End If
                            Next
                        Next
                        temp5 = ""
                        ' The two grand-total cells in DataGridView3 get the same padding.
                        For cella = 0 To 1
                            temp5 = DataGridView3.Rows(0).Cells(cella).Value
                            ssc = ""
                            If UBound(Split(temp5, ",")) = 1 Then
                                If temp5.LastIndexOf(",") = temp5.Length - 2 Then
                                    ssc = "0"
                                ElseIf temp5.LastIndexOf(",") = temp5.Length - 1 Then
                                    ssc = "00"
                                Else
                                    ssc = ""
                                End If
                            Else
                                ssc = ",00"
                            End If
                            DataGridView3.Rows(0).Cells(cella).Value = temp5 & ssc
                        Next
                    End If
                Next
            End If

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        Catch ex As Exception
            ' Inside Catch, Err carries the caught exception's number and description, so the
            ' message box and the dated line appended to Error.log in the startup folder report
            ' it. The exception is not rethrown, so the caller cannot tell that the recalculation
            ' stopped.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress

    End Sub

    Private Sub TextBox24_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.Leave
        ' Only trailing spaces are trimmed, so a blank or space-only TextBox24 is filled from
        ' TextBox1 when focus leaves it. Other whitespace counts as content.
        If TextBox24.Text.TrimEnd(" ") = "" Then
            TextBox24.Text = TextBox1.Text
        End If
    End Sub

    Private Sub TextBox24_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.TextChanged

    End Sub


    Private Sub ComboBox2_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        ' Marking every key press as handled discards typed characters, so text cannot be typed
        ' into ComboBox2. Arrow keys and mouse selection still work because they do not go through
        ' KeyPress.
        e.Handled = True
    End Sub

End Class
