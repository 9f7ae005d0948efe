' Re-rates receipt lines held in DataGridView1 and keeps two totals grids in step with them. For
' each line it handles, the routine first backs the line's current amounts out of DataGridView2
' row 2 and DataGridView3 row 0. It then writes the new rate, recomputes the gross amount in cell
' 8 and adds the amounts back in. Finally it rewrites the touched cells as comma-decimal text. The
' totals must already agree with the lines before the call, because only differences are applied
' to them. Any exception is shown to the user and appended to Error.log instead of propagating.
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient.MySqlConnection
Imports MySql.Data.MySqlClient.MySqlDataAdapter
Imports MySql.Data.MySqlClient.MySqlException
Imports MySql.Data.MySqlClient.MySqlCommand
Imports MySql.Data.MySqlClient.MySqlParameterCollection
Imports MySql.Data.MySqlClient.MySqlParameter
Imports Microsoft.Office.Interop
Imports System.IO

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Brings every DataGridView1 line whose rate cell (6) is strictly between 9 and 20 to rate
    ''' FIVA3, recalculates its cell 8 and moves the change into the DataGridView2 row 2 and
    ''' DataGridView3 row 0 totals. Amount cells end up as comma-decimal strings with two decimals.
    ''' An empty grid changes nothing.
    ''' </summary>
    Private Sub MODrighe2()
        ' i walks the DataGridView1 lines, t and r walk DataGridView2 rows and columns during
        ' padding, and u walks the two DataGridView3 totals.
        Dim i, t, r As Integer
        Dim uu As Double
        Dim uu1 As Double
        Dim ImpIva As Double
        Dim gg As Integer
        Dim puu As Object
        Dim qaa As Double
        Dim paa As Double
        Dim xx As Integer
        Dim xy As Integer
        Dim STRINGA As String
        Dim u As Integer
        Dim COL1 As Object

        Try
            If DataGridView1.RowCount > 0 Then
                ' For example, a rate of 10 or 19.5 qualifies, while 9 and 20 do not. A line whose
                ' cell 6 holds Nothing throws on ToString, which ends the whole pass in the Catch
                ' and leaves later lines unchanged.
                For i = 0 To DataGridView1.RowCount - 1
                    ' The rate cell is compared through late-bound conversion, so a non-numeric
                    ' rate throws and lands in the Catch.
                    If DataGridView1.Rows(i).Cells(6).Value.ToString > 9 And DataGridView1.Rows(i).Cells(6).Value.ToString < 20 Then

                        xx = 0

                        ' Every matching line adjusts this same DataGridView2 row, whatever its
                        ' old rate was.
                        xx = 2
                        xy = FIVA3
                        ' The line's old cell 5, cell 7 and cell 8 amounts are removed first, so
                        ' that adding them back after cell 8 is recomputed changes the totals only
                        ' by the difference. Without this step each re-rated line would be counted
                        ' twice. Cell 5 is not recomputed, so its removal and re-addition cancel
                        ' apart from rounding.
                        DataGridView2.Rows(xx).Cells(0).Value = Math.Round(DataGridView2.Rows(xx).Cells(0).Value - DataGridView1.Rows(i).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(xx).Cells(2).Value = Math.Round(DataGridView2.Rows(xx).Cells(2).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(xx).Cells(3).Value = Math.Round(DataGridView2.Rows(xx).Cells(3).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                        ' DataGridView3 row 0 keeps grand totals of cell 7 (column 0) and cell 8
                        ' (column 1) and is adjusted by the same subtract-then-add pattern.
                        DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                        DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)


                        If UBound(Split(TextBox12.Text, ",")) = 1 Then
                            COL1 = ""
                        Else
                            COL1 = ",00"
                        End If

                        ' The rate has to be stored before cell 8 is recomputed, because the Else
                        ' branch reads the rate back from cell 6.
                        DataGridView1.Rows(i).Cells(6).Value = FIVA3

                        ' The cell is compared with 0 through late binding, so a string such as
                        ' "0,00" also counts as zero in a comma-decimal culture.
                        If DataGridView1.Rows(i).Cells(7).Value <> 0 Then

                            ' Cell 4 is the unit price, cell 7 the amount taken off the line and
                            ' cell 1 the quantity. gg is an Integer, so a fractional FIVA3 reaches
                            ' the formulas as a whole percentage.
                            uu = DataGridView1.Rows(i).Cells(4).Value
                            qaa = DataGridView1.Rows(i).Cells(7).Value
                            paa = DataGridView1.Rows(i).Cells(1).Value
                            gg = FIVA3
                            ' uu1 is the net taxable amount and ImpIva its tax. For example, 10 ×
                            ' 3 − 6 = 24 and 24 × 22 / 100 = 5.28.
                            uu1 = Math.Round((uu * paa) - qaa, 2, MidpointRounding.AwayFromZero)
                            ImpIva = Math.Round(uu1 * gg / 100, 2, MidpointRounding.AwayFromZero)
                            ' Equals (unit price × quantity − cell 7) × (1 + rate/100). For
                            ' example, 10 × 3 − 6 = 24 and 24 × 1.22 = 29.28. Quantity (cell 1)
                            ' must be nonzero here because it divides cell 7.
                            puu = Math.Round((((uu + (uu - qaa / paa) * gg / 100) * paa)) - qaa, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Rows(i).Cells(8).Value = puu

                        Else
                            ' Rounds the gross unit price first and multiplies by quantity
                            ' afterwards, without rounding again. For example, 10 at 22% gives
                            ' 12.2, times 3 gives 36.6.
                            DataGridView1.Rows(i).Cells(8).Value = Math.Round((DataGridView1.Rows(i).Cells(4).Value + (DataGridView1.Rows(i).Cells(4).Value * (DataGridView1.Rows(i).Cells(6).Value / 100)) - DataGridView1.Rows(i).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
                        End If

                        ' These re-additions are not rounded, unlike the subtractions above. A sum
                        ' that picks up extra binary-fraction digits keeps them, because the
                        ' padding below leaves values with three or more decimals alone.
                        DataGridView2.Rows(xx).Cells(0).Value = (DataGridView2.Rows(xx).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                        DataGridView2.Rows(xx).Cells(2).Value = DataGridView2.Rows(xx).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                        DataGridView2.Rows(xx).Cells(3).Value = (DataGridView2.Rows(xx).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

                        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1))
                        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1))


                        ' The padding below assumes a comma decimal separator. "12,5" becomes
                        ' "12,50", "12," becomes "12,00", and "12" becomes "12,00". A value with
                        ' three or more decimals stays as it is.
                        COL1 = ""
                        ' Assigning a Double to the String uses the current culture, so 12.5
                        ' becomes "12,5" only where the comma is the decimal separator.
                        STRINGA = DataGridView1.Rows(i).Cells(4).Value
                        ' Exactly one comma gives an upper bound of 1. The LastIndexOf tests then
                        ' tell one decimal digit from none.
                        If UBound(Split(STRINGA, ",")) = 1 Then
                            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                                COL1 = "0"
                            Else
                                If STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                                    COL1 = "00"
                                Else
                                    COL1 = ""
                                End If
                            End If
                        Else
                            COL1 = ",00"
                        End If

                        ' Cells now hold strings. Arithmetic on the next matching line converts
                        ' them back using the current culture.
                        DataGridView1.Rows(i).Cells(4).Value = STRINGA & COL1

                        ' Cell 5 receives the same padding. For example, a zero amount becomes
                        ' "0,00".
                        STRINGA = DataGridView1.Rows(i).Cells(5).Value
                        COL1 = ""
                        If UBound(Split(STRINGA, ",")) = 1 Then
                            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                                COL1 = "0"
                            Else
                                If STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                                    COL1 = "00"
                                Else
                                    COL1 = ""
                                End If
                            End If
                        Else
                            COL1 = ",00"
                        End If

                        DataGridView1.Rows(i).Cells(5).Value = STRINGA & COL1

                        ' Cell 7 is padded the same way. It is the value the next matching line
                        ' subtracts and compares with 0, so its text form must convert back to a
                        ' number.
                        STRINGA = DataGridView1.Rows(i).Cells(7).Value
                        COL1 = ""
                        If UBound(Split(STRINGA, ",")) = 1 Then
                            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                                COL1 = "0"
                            Else
                                If STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                                    COL1 = "00"
                                Else
                                    COL1 = ""
                                End If
                            End If
                        Else
                            COL1 = ",00"
                        End If

                        DataGridView1.Rows(i).Cells(7).Value = STRINGA & COL1

                        ' Cell 8 holds the freshly rounded Double. For example, 29.28 becomes
                        ' "29,28" and gets nothing appended, while 36.6 becomes "36,60".
                        STRINGA = DataGridView1.Rows(i).Cells(8).Value
                        COL1 = ""
                        If UBound(Split(STRINGA, ",")) = 1 Then
                            If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                                COL1 = "0"
                            Else
                                If STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                                    COL1 = "00"
                                Else
                                    COL1 = ""
                                End If
                            End If
                        Else
                            COL1 = ",00"
                        End If

                        DataGridView1.Rows(i).Cells(8).Value = STRINGA & COL1

                        STRINGA = ""
                        ' DataGridView2 must have at least four rows and four columns. Column 1 is
                        ' never reformatted.
                        For t = 0 To 3
                            ' Running this pass on every matching line is harmless, because a
                            ' value already padded, such as "12,50", gets nothing added. All four
                            ' rows are reformatted even though only row 2 changed.
                            For r = 0 To 3
                                If r = 1 Then Continue For
                                ' An empty cell splits into a single element and therefore comes
                                ' out as ",00".
                                STRINGA = DataGridView2.Rows(t).Cells(r).Value
                                COL1 = ""
                                If UBound(Split(STRINGA, ",")) = 1 Then
                                    If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                                        COL1 = "0"
                                    Else
                                        If STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                                            COL1 = "00"
                                        Else
                                            COL1 = ""
                                        End If
                                    End If
                                Else
                                    COL1 = ",00"
                                End If

                                DataGridView2.Rows(t).Cells(r).Value = STRINGA & COL1

                            Next
                        Next

                        STRINGA = ""
                        ' Formats only the two DataGridView3 totals that this method changes.
                        For u = 0 To 1

                            ' Padded totals such as "48,00" are turned back into numbers by the
                            ' late-bound subtraction on the next matching line.
                            STRINGA = DataGridView3.Rows(0).Cells(u).Value
                            COL1 = ""
                            If UBound(Split(STRINGA, ",")) = 1 Then
                                If STRINGA.LastIndexOf(",") = STRINGA.Length - 2 Then
                                    COL1 = "0"
                                Else
                                    If STRINGA.LastIndexOf(",") = STRINGA.Length - 1 Then
                                        COL1 = "00"
                                    Else
                                        COL1 = ""
                                    End If
                                End If
                            Else
                                COL1 = ",00"
                            End If

                            DataGridView3.Rows(0).Cells(u).Value = STRINGA & COL1
                        Next

                    End If
                Next
            End If

            If Err.Number <> 0 Then
                ' The dialog shows only the error number and the form name. The description goes
                ' to the log line written next.
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        Catch ex As Exception
            ' The error is reported and logged, not rethrown, so the form stays open with whatever
            ' partial changes were already made.
            If Err.Number <> 0 Then
                ' Inside the Catch, Err is filled from the caught exception, so this message and
                ' log entry use the same fields as the check after the loop.
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
                ' The log line is appended to Error.log in the startup folder. The date and time
                ' are written without zero padding.
                File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
                Exit Sub
            End If
        End Try
    End Sub

End Class
