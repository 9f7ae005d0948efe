' Recalculates, in place, the rows of DataGridView1 whose column 6 is above 19, and keeps the
' totals held in DataGridView2 and DataGridView3 in step with them. For each such row, the row's
' amounts are taken out of DataGridView2 row 2 and DataGridView3 row 0, column 6 is set to FIVA3,
' column 8 is recomputed, and the amounts are added back. The row's number columns and the total
' cells are then rewritten as text with two digits after a comma. Any error shows a message box
' and adds a line to Error.log next to the executable.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.IO.StringWriter
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.Office.Interop


Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every row and cell index used here must exist or the access throws. From the arithmetic
    ''' below, column 1 is the multiplier and column 4 the base price. Column 6 is a percentage,
    ''' column 7 is subtracted, and column 8 receives the result.
    ''' </summary>
    Private Sub MODrighe2()
        Try
            Dim virgolaTemp As Object
            Dim FIVA As Integer
            Dim QFRM3 As String
            Dim j, y, c As Integer

            If Me.DataGridView1.RowCount > 0 Then
                Dim r As Integer = 0
                For r = 0 To DataGridView1.RowCount - 1

                    ' Under late binding, the text of cell 6 is compared numerically with 19, so
                    ' "22" is processed and "19" is not. Rows that fail the test are left
                    ' untouched, formatting included. A cell holding Nothing makes ToString throw,
                    ' and control goes to the Catch.
                    If DataGridView1.Rows(r).Cells(6).Value.ToString > 19 Then

                        j = 0
                        j = 2
                        FIVA = FIVA3
                        ' The row's current columns 5, 7 and old 8 must come out of the totals
                        ' before column 8 is overwritten below. The same columns are added back
                        ' afterwards, so the totals take the row's new values instead of the old
                        ' ones.
                        DataGridView2.Rows(j).Cells(0).Value = Math.Round((DataGridView2.Rows(j).Cells(0).Value - DataGridView1.Rows(r).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(j).Cells(2).Value = Math.Round((DataGridView2.Rows(j).Cells(2).Value - DataGridView1.Rows(r).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                        DataGridView2.Rows(j).Cells(3).Value = Math.Round((DataGridView2.Rows(j).Cells(3).Value - DataGridView1.Rows(r).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                        DataGridView3.Rows(0).Cells(0).value = Math.Round((DataGridView3.Rows(0).Cells(0).value - DataGridView1.Rows(r).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                        DataGridView3.Rows(0).Cells(1).value = Math.Round((DataGridView3.Rows(0).Cells(1).value - DataGridView1.Rows(r).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

                        Dim cercavirgolaolo2() As String = Split(Me.TextBox12.Text, ",", -1, CompareMethod.Binary)
                        Dim UBOUND4 As Integer = UBound(cercavirgolaolo2)
                        Select Case UBOUND4
                            Case 1
                                virgolaTemp = ""
                            Case Else
                                virgolaTemp = ",00"
                        End Select

                        ' Column 6 is replaced before the recalculation, so the Else branch reads
                        ' the new percentage from the cell, just as the If branch does through
                        ' MarkUp3.
                        DataGridView1.Rows(r).Cells(6).Value = FIVA3

                        ' A nonzero column 7 uses the multiplied-out formula. A zero uses the
                        ' per-unit formula in the Else branch. With column 7 at zero the two give
                        ' the same amount, apart from where the rounding falls.
                        If DataGridView1.Rows(r).Cells(7).Value <> 0 Then

                            Dim PrezzoLordo As Double = DataGridView1.Rows(r).Cells(4).Value
                            Dim PrezzoScontoPercentuale3 As Double = DataGridView1.Rows(r).Cells(7).Value
                            Dim QuantitaOrdine As Double = DataGridView1.Rows(r).Cells(1).Value
                            Dim MarkUp3 As Integer = FIVA3
                            Dim PrezzoScontoFinaleUnitario As Double = Math.Round((((PrezzoLordo) * QuantitaOrdine) - (PrezzoScontoPercentuale3)), 2, MidpointRounding.AwayFromZero)
                            Dim MarkupTotale As Double = Math.Round(PrezzoScontoFinaleUnitario * MarkUp3 / 100, 2, MidpointRounding.AwayFromZero)
                            ' Markup applies to the list price minus the per-unit share of the
                            ' discount. For example, with list price 100, quantity 2, discount 10
                            ' and markup 30: (100 + (100 - 5) * 30 / 100) * 2 - 10 = 247. The
                            ' expression is multiplied out so that it does not divide by the
                            ' quantity, and a zero quantity gives a finite value.
                            Dim PrezzoScontoFinale3 As Object = Math.Round((PrezzoLordo * QuantitaOrdine) + (((PrezzoLordo * QuantitaOrdine) - PrezzoScontoPercentuale3) * MarkUp3) / 100 - PrezzoScontoPercentuale3, 2, MidpointRounding.AwayFromZero)
                            DataGridView1.Rows(r).Cells(8).Value = PrezzoScontoFinale3


                        Else


                            ' Rounds the unit price plus markup minus column 7, and only then
                            ' multiplies by column 1, so the product is not rounded again.
                            ' Example: price 10, percentage 22, quantity 3 gives 10 + 2.2 - 0 =
                            ' 12.2, times 3 is 36.6.
                            DataGridView1.Rows(r).Cells(8).Value = Math.Round((DataGridView1.Rows(r).Cells(4).Value + (DataGridView1.Rows(r).Cells(4).Value * (DataGridView1.Rows(r).Cells(6).Value / 100))) - DataGridView1.Rows(r).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(r).Cells(1).Value
                        End If

                        ' Adds back the same columns, with column 8 now holding the recomputed
                        ' amount. The subtraction above was rounded to two decimals, but this
                        ' addition is not.
                        DataGridView2.Rows(j).Cells(0).Value = (DataGridView2.Rows(j).Cells(0).Value + DataGridView1.Rows(r).Cells(5).Value) * 1
                        DataGridView2.Rows(j).Cells(2).Value = (DataGridView2.Rows(j).Cells(2).Value + (DataGridView1.Rows(r).Cells(7).Value) * 1)
                        DataGridView2.Rows(j).Cells(3).Value = (DataGridView2.Rows(j).Cells(3).Value + DataGridView1.Rows(r).Cells(8).Value) * 1
                        DataGridView3.Rows(0).Cells(0).value = (DataGridView3.Rows(0).Cells(0).value + (DataGridView1.Rows(r).Cells(7).Value) * 1)
                        DataGridView3.Rows(0).Cells(1).value = (DataGridView3.Rows(0).Cells(1).value + (DataGridView1.Rows(r).Cells(8).Value) * 1)



                        virgolaTemp = ""
                        ' Pads column 4 to two digits after the comma. "12,5" has its comma at
                        ' Length - 2 and becomes "12,50". "12," has it at Length - 1 and becomes
                        ' "12,00". "12,50" gets nothing appended.
                        QFRM3 = DataGridView1.Rows(r).Cells(4).Value
                        Dim cercavirgolaolo As String() = Split(QFRM3, ",", -1, CompareMethod.Binary)
                        Dim UBOUND0 As Integer = UBound(cercavirgolaolo)
                        Select Case UBOUND0
                            Case 1
                                ' Reached with exactly one comma. The comma's distance from the
                                ' end tells how many decimals follow. Three or more decimals get
                                ' an empty suffix and are not shortened.
                                If QFRM3.LastIndexOf(",") = QFRM3.Length - 2 Then
                                    virgolaTemp = "0"
                                Else
                                    If QFRM3.LastIndexOf(",") = QFRM3.Length - 1 Then
                                        virgolaTemp = "00"
                                    Else
                                        virgolaTemp = ""
                                    End If
                                End If
                            ' Covers the no-comma case, where "12" splits into one piece, UBound
                            ' is 0 and ",00" is appended. It also covers text with more than one
                            ' comma, which gets the same suffix.
                            Case Else
                                virgolaTemp = ",00"
                        End Select
                        DataGridView1.Rows(r).Cells(4).Value = QFRM3 + virgolaTemp


                        ' Column 5 gets the same padding. Only its text changes, not its amount.
                        QFRM3 = DataGridView1.Rows(r).Cells(5).Value
                        virgolaTemp = ""
                        Dim cercavirgola1() As String = Split(QFRM3, ",", -1, CompareMethod.Binary)
                        Dim UBOUND1 As Integer = UBound(cercavirgola1)
                        Select Case UBOUND1
                            Case 1
                                If QFRM3.LastIndexOf(",") = QFRM3.Length - 2 Then
                                    virgolaTemp = "0"
                                Else
                                    If QFRM3.LastIndexOf(",") = QFRM3.Length - 1 Then
                                        virgolaTemp = "00"
                                    Else
                                        virgolaTemp = ""
                                    End If
                                End If
                            Case Else
                                virgolaTemp = ",00"
                        End Select
                        DataGridView1.Rows(r).Cells(5).Value = QFRM3 + virgolaTemp


                        ' Same padding for column 7.
                        QFRM3 = DataGridView1.Rows(r).Cells(7).Value
                        virgolaTemp = ""
                        Dim cercavirgola2() As String = Split(QFRM3, ",", -1, CompareMethod.Binary)
                        Dim UBOUND2 As Integer = UBound(cercavirgola2)
                        Select Case UBOUND2
                            Case 1
                                If QFRM3.LastIndexOf(",") = QFRM3.Length - 2 Then
                                    virgolaTemp = "0"
                                Else
                                    If QFRM3.LastIndexOf(",") = QFRM3.Length - 1 Then
                                        virgolaTemp = "00"
                                    Else
                                        virgolaTemp = ""
                                    End If
                                End If
                            Case Else
                                virgolaTemp = ",00"
                        End Select
                        DataGridView1.Rows(r).Cells(7).Value = QFRM3 + virgolaTemp


                        ' Column 8 was just stored as a number and is turned into padded text
                        ' here. For example, a value that reads 36,6 becomes "36,60".
                        QFRM3 = DataGridView1.Rows(r).Cells(8).Value
                        virgolaTemp = ""
                        Dim cercavirgola3() As String = Split(QFRM3, ",", -1, CompareMethod.Binary)
                        Dim UBOUND3 As Integer = UBound(cercavirgola3)
                        Select Case UBOUND3
                            Case 1
                                If QFRM3.LastIndexOf(",") = QFRM3.Length - 2 Then
                                    virgolaTemp = "0"
                                Else
                                    If QFRM3.LastIndexOf(",") = QFRM3.Length - 1 Then
                                        virgolaTemp = "00"
                                    Else
                                        virgolaTemp = ""
                                    End If
                                End If
                            Case Else
                                virgolaTemp = ",00"
                        End Select
                        DataGridView1.Rows(r).Cells(8).Value = QFRM3 + virgolaTemp


                        ' Pads all four rows of DataGridView2, not only row 2 that was changed.
                        ' This sits inside the row loop, so it runs once per matching row. Values
                        ' that already end in two decimals get an empty suffix, so the repeats
                        ' leave them as they are.
                        QFRM3 = ""
                        For y = 0 To 3
                            For c = 0 To 3
                                ' Column 1 of DataGridView2 is never touched by this method,
                                ' neither by the arithmetic nor by the padding.
                                If c <> 1 Then
                                    QFRM3 = DataGridView2.Rows(y).Cells(c).Value
                                    virgolaTemp = ""
                                    Dim cercavirgola() As String = Split(QFRM3, ",", -1, CompareMethod.Binary)
                                    Dim ubound5 As Integer = UBound(cercavirgola)
                                    Select Case ubound5
                                        Case 1
                                            If QFRM3.LastIndexOf(",") = QFRM3.Length - 2 Then
                                                virgolaTemp = "0"
                                            Else
                                                If QFRM3.LastIndexOf(",") = QFRM3.Length - 1 Then
                                                    virgolaTemp = "00"
                                                Else
                                                    virgolaTemp = ""
                                                End If
                                            End If
                                        Case Else
                                            virgolaTemp = ",00"
                                    End Select
                                    DataGridView2.Rows(y).Cells(c).Value = QFRM3 + virgolaTemp
                                End If
                            Next
                        Next


                        ' Pads the two totals in DataGridView3 row 0, the cells updated alongside
                        ' DataGridView2 row 2.
                        QFRM3 = ""
                        For c = 0 To 1
                            QFRM3 = DataGridView3.Rows(0).Cells(c).Value
                            virgolaTemp = ""
                            Dim cercavirgola() As String = Split(QFRM3, ",", -1, CompareMethod.Binary)
                            Dim ubound5 As Integer = UBound(cercavirgola)
                            Select Case ubound5
                                Case 1
                                    If QFRM3.LastIndexOf(",") = QFRM3.Length - 2 Then
                                        virgolaTemp = "0"
                                    Else
                                        If QFRM3.LastIndexOf(",") = QFRM3.Length - 1 Then
                                            virgolaTemp = "00"
                                        Else
                                            virgolaTemp = ""
                                        End If
                                    End If
                                Case Else
                                    virgolaTemp = ",00"
                            End Select
                            DataGridView3.Rows(0).Cells(c).Value = QFRM3 + virgolaTemp
                        Next


                    End If
                Next
            End If ' fine datagridview1.rowcount > 0

            ' Checks the Err object once the loop has finished. When Err.Number is zero the method
            ' simply ends.
            If Err.Number <> 0 Then

                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")

                ' Appends one line to Error.log in the application's startup folder, creating the
                ' file if it is absent. The line holds day/month/year and hour:minute (not
                ' zero-padded), then the error number, Err.Erl, the form name and the description.
                File.AppendAllText(Application.StartupPath + "\" + "Error.log", _
                                                      DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + CType(Err.Erl, String) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)

                Exit Sub
            End If

        Catch ex As Exception
            ' Inside a Catch, the language sets the Err object from the caught exception, so the
            ' same message and log line are produced. Rows and totals already changed before the
            ' exception keep their new values, and nothing is undone.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")

                File.AppendAllText(Application.StartupPath + "\" + "Error.log", _
                                                      DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + CType(Err.Erl, String) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)

                Exit Sub
            End If
        End Try
    End Sub


End Class
