' Recomputes the gross total of every DataGridView1 row whose column 6 rate lies strictly between
' 9 and 20, and keeps the running totals in row 2 of DataGridView2 and row 0 of DataGridView3 in
' step with it. For each such row, the routine first subtracts the row's old amounts from those
' totals. It then sets column 6 to FIVA3, recalculates column 8 and adds the amounts back. Finally
' it pads the comma-decimal text of the row and of both total grids to two decimals. The code
' expects DataGridView2 to have at least four rows and DataGridView3 at least one. Any runtime
' error ends the routine through the handler at its end.
Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data
Imports System.Drawing.Drawing2D

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub MODrighe2()

        ' Any failure, including a cell that cannot be converted to a number, jumps to the
        ' handler. The grids then stay as far as they had been updated.
        On Error GoTo MODrighead_Err:


        'MODRIGHE
        If DataGridView1.RowCount > 0 Then
            For i As Integer = 0 To DataGridView1.RowCount - 1

                ' A rate of 10 or 19,99 qualifies, while 9 and 20 are left untouched.
                If CDbl(DataGridView1.Rows(i).Cells(6).Value.ToString) > 9 And CDbl(DataGridView1.Rows(i).Cells(6).Value.ToString) < 20 Then

                    Dim riga, DecimaliI As Integer
                    Dim rigo As String = ""

                    riga = 0
                    ' Row 2 of DataGridView2 is the only totals row whose amounts are adjusted;
                    ' rows 0 to 3 are reformatted below.
                    riga = 2
                    DecimaliI = FIVA3

                    ' The row's current amounts come out of the totals here and go back in after
                    ' column 8 is recalculated. The net change in a total is the new column 8
                    ' minus the old one, while columns 5 and 7 cancel out.
                    DataGridView2.Rows(riga).Cells(0).Value = Math.Round(DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows(i).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(riga).Cells(2).Value = Math.Round(DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(riga).Cells(3).Value = Math.Round(DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    Dim spl() As String
                    spl = Split(TextBox12.Text, ",")
                    Dim num As Int32

                    num = UBound(spl)

                    Dim app
                    If num = 1 Then
                        app = ""
                    Else
                        app = ",00"
                    End If


                    ' CInt rounds to the nearest whole number, with halves going to the even
                    ' number. A FIVA3 of 22,5 is therefore stored as 22, while the formulas below
                    ' use the unrounded FIVA3 or this stored value.
                    DataGridView1.Rows(i).Cells(6).Value = CInt(FIVA3)

                    'IMPONIBILE AL NETTO
                    If DataGridView1.Rows(i).Cells(7).Value <> 0 Then
                        Dim CosU, Giac, prez, iva, Imp, Perig As Double
                        CosU = DataGridView1.Rows(i).Cells(4).Value
                        Perig = DataGridView1.Rows(i).Cells(7).Value
                        Giac = DataGridView1.Rows(i).Cells(1).Value
                        iva = FIVA3
                        Dim ivatmp As Double

                        ' The parentheses spread the tax over the unit cost less the per-unit
                        ' discount, then subtract the whole discount from the gross.
                        Imp = Math.Round((CosU * Giac) - Perig, 2, MidpointRounding.AwayFromZero)

                        ivatmp = Math.Round(Imp * iva / 100, 2, MidpointRounding.AwayFromZero)

                        ' Example: CosU 10, Giac 2, Perig 4 and iva 22 give ((10 + (10 - 2) * 22 /
                        ' 100) * 2) - 4 = (11,76 * 2) - 4 = 19,52. A Giac of 0 makes Perig / Giac
                        ' divide by zero.
                        prez = Math.Round(((CosU + (CosU - (Perig / Giac)) * iva / 100) * Giac) - Perig, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(i).Cells(8).Value = prez

                    Else
                        ' Without a discount, the unit gross is rounded before it is multiplied by
                        ' the quantity in column 1. A cost of 10 at 22 with quantity 3 gives 12,2
                        ' * 3 = 36,6, and the product itself is not rounded.
                        DataGridView1.Rows(i).Cells(8).Value = Math.Round((DataGridView1.Rows(i).Cells(4).Value) + (DataGridView1.Rows(i).Cells(4).Value * (DataGridView1.Rows(i).Cells(6).Value / 100)) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
                    End If


                    ' Multiplying by 1 makes the right operand numeric. Without it, two string
                    ' cell values joined with + would be concatenated instead of added.
                    DataGridView2.Rows(riga).Cells(0).Value = DataGridView2.Rows(riga).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value * 1
                    DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + DataGridView1.Rows(i).Cells(7).Value * 1
                    DataGridView2.Rows(riga).Cells(3).Value = DataGridView2.Rows(riga).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value * 1

                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(i).Cells(7).Value * 1
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(i).Cells(8).Value * 1

                    app = ""

                    'CONTROL DECIMAL
                    Dim StrTot, rigot As String
                    StrTot = ""
                    rigot = ""
                    Dim pr As Integer
                    pr = 0

                    ' Assigning the cell value to a String converts a number with the current
                    ' culture. The padding below assumes a comma decimal separator.
                    StrTot = DataGridView1.Rows(i).Cells(4).Value

                    spl = Split(StrTot, ",")

                    num = UBound(spl)

                    If num = 1 Then
                        ' With exactly one comma, "12,5" (comma at Length - 2) gets "0" and
                        ' becomes "12,50", and "12," gets "00". "12,50" is left as it is.
                        If StrTot.LastIndexOf(",") = StrTot.Length - 2 Then
                            app = "0"
                        ElseIf StrTot.LastIndexOf(",") = StrTot.Length - 1 Then
                            app = "00"
                        Else
                            app = ""
                        End If
                    Else
                        ' With no comma, ",00" is appended, so "12" becomes "12,00". Text with two
                        ' or more commas also takes this branch.
                        app = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(4).Value = StrTot & app

                    StrTot = DataGridView1.Rows(i).Cells(5).Value
                    app = ""
                    spl = Split(StrTot, ",")
                    num = UBound(spl)

                    If num = 1 Then
                        If StrTot.LastIndexOf(",") = StrTot.Length - 2 Then
                            app = "0"
                        ElseIf StrTot.LastIndexOf(",") = StrTot.Length - 1 Then
                            app = "00"
                        Else
                            app = ""
                        End If
                    Else
                        app = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(5).Value = StrTot & app

                    StrTot = DataGridView1.Rows(i).Cells(7).Value
                    app = ""
                    spl = Split(StrTot, ",")
                    num = UBound(spl)

                    If num = 1 Then
                        If StrTot.LastIndexOf(",") = StrTot.Length - 2 Then
                            app = "0"
                        ElseIf StrTot.LastIndexOf(",") = StrTot.Length - 1 Then
                            app = "00"
                        Else
                            app = ""
                        End If
                    Else
                        app = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(7).Value = StrTot & app


                    StrTot = DataGridView1.Rows(i).Cells(8).Value
                    app = ""
                    spl = Split(StrTot, ",")
                    num = UBound(spl)

                    If num = 1 Then
                        If StrTot.LastIndexOf(",") = StrTot.Length - 2 Then
                            app = "0"
                        ElseIf StrTot.LastIndexOf(",") = StrTot.Length - 1 Then
                            app = "00"
                        Else
                            app = ""
                        End If
                    Else
                        app = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(8).Value = StrTot & app

                    StrTot = ""
                    ' Pads the amount cells of all four DataGridView2 rows, not only row 2. Column
                    ' 1 is skipped and keeps whatever text it holds.
                    For riga1 = 0 To 3
                        For pr = 0 To 3
                            If pr <> 1 Then
                                StrTot = DataGridView2.Rows(riga1).Cells(pr).Value
                                app = ""
                                spl = Split(StrTot, ",")
                                num = UBound(spl)

                                If num = 1 Then
                                    If StrTot.LastIndexOf(",") = StrTot.Length - 2 Then
                                        app = "0"
                                    ElseIf StrTot.LastIndexOf(",") = StrTot.Length - 1 Then
                                        app = "00"
                                    Else
                                        app = ""
                                    End If
                                Else
                                    app = ",00"
                                End If
                                DataGridView2.Rows(riga1).Cells(pr).Value = StrTot & app
                            End If
                        Next
                    Next

                    StrTot = ""
                    ' Both DataGridView3 totals get the same two-decimal padding as the row cells.
                    For pr = 0 To 1
                        StrTot = DataGridView3.Rows(0).Cells(pr).Value
                        app = ""
                        spl = Split(StrTot, ",")
                        num = UBound(spl)

                        If num = 1 Then
                            If StrTot.LastIndexOf(",") = StrTot.Length - 2 Then
                                app = "0"
                            ElseIf StrTot.LastIndexOf(",") = StrTot.Length - 1 Then
                                app = "00"
                            Else
                                app = ""
                            End If
                        Else
                            app = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(pr).Value = StrTot & app
                    Next

                End If
            Next
        End If

        ' Exit Sub keeps a normal run from falling into the error handler.
        Exit Sub

MODrighead_Err:
        MsgBox("Unexpected error " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

        ' Each error adds one line to Error.log in the startup folder. The line holds the date as
        ' day/month/year and the time as hour:minute without zero padding, followed by the error
        ' number, Erl, the form name and the description.
        File.AppendAllText(Application.StartupPath & "\Error.log", "" & Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


    End Sub


End Class
