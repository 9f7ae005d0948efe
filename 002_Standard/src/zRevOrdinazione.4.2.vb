' Moves line items to the third VAT rate and rebuilds the form's totals. MODrighe2 walks the item
' rows of DataGridView1. For each row whose rate is above 19, it first takes the row's old amounts
' out of summary row 2 of DataGridView2 and out of the totals row of DataGridView3. It then sets
' the rate to FIVA3, recomputes the row total and adds the new amounts back. After that it
' rewrites the row's amounts and the summary cells as comma-decimal text with two decimals, and it
' sends any runtime error to a message box and to Error.log beside the executable.
Imports System.IO
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports Excel = Microsoft.Office.Interop.Excel
Imports IMAPI_CDBurner

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

#Region " Multi Aliquota Iva 3 "

    ''' <summary>
    ''' DataGridView2 needs rows 0 to 3 with four cells each, and DataGridView3 needs a row 0 with
    ''' two cells. Cells are read both as numbers and as strings through implicit conversion, so
    ''' their text must parse under the current culture.
    ''' </summary>
    Private Sub MODrighe2()
        On Error GoTo MODrighe2_Error
        Dim r As Integer
        Dim aliq As Integer

        Dim zeroImp As String

        Dim position As Integer = 0
        Dim txt As String = ""
        Dim txt2 As String = ""

        Dim rr As Integer
        Dim cc As Integer
        If DataGridView1.RowCount > 0 Then
            For r = 0 To DataGridView1.RowCount - 1

                ' The text of cell 6 is compared as a number, so "22" qualifies while "19" or "10"
                ' does not. A row already at FIVA3 is processed again and its totals are
                ' recomputed in place.
                If DataGridView1.Rows(r).Cells(6).Value.ToString > 19 Then
                    position = 0
                    position = 2
                    aliq = FIVA3
                    ' The row's old net (cell 5), discount (cell 7) and total (cell 8) leave
                    ' summary row 2 and the grand totals before cell 8 is overwritten. Doing this
                    ' after the overwrite would subtract the new total and leave the old one
                    ' counted.
                    DataGridView2.Rows(position).Cells(0).Value = Math.Round(DataGridView2.Rows(position).Cells(0).Value - DataGridView1.Rows(r).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(position).Cells(2).Value = Math.Round(DataGridView2.Rows(position).Cells(2).Value - DataGridView1.Rows(r).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(position).Cells(3).Value = Math.Round(DataGridView2.Rows(position).Cells(3).Value - DataGridView1.Rows(r).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(r).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(r).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    If UBound(Split(TextBox12.Text, ",")) = 1 Then zeroImp = "" Else zeroImp = ",00"

                    DataGridView1.Rows(r).Cells(6).Value = FIVA3

                    If DataGridView1.Rows(r).Cells(7).Value <> 0 Then

                        Dim imp As Double
                        Dim sconto As Double
                        Dim prezzo As Double
                        Dim ivaz As Integer
                        Dim riducoregainsconto As Double
                        Dim imponibile As Double
                        Dim ivaG As Double
                        imp = DataGridView1.Rows(r).Cells(4).Value
                        sconto = DataGridView1.Rows(r).Cells(7).Value
                        prezzo = DataGridView1.Rows(r).Cells(1).Value
                        ivaz = FIVA3
                        imponibile = Math.Round((imp * prezzo) - sconto, 2, MidpointRounding.AwayFromZero)
                        ivaG = Math.Round((imponibile * ivaz) / 100, 2, MidpointRounding.AwayFromZero)

                        ' VAT applies to cell 4 times cell 1 less the discount (cell 7), and then
                        ' the whole discount is taken off. For example, cell 4 = 10, cell 1 = 2,
                        ' discount 4 and rate 22 give 20 + 16 × 22 / 100 − 4 = 19.52. It does not
                        ' divide by cell 1, so a quantity of 0 gives a finite value.
                        riducoregainsconto = Math.Round(imp * prezzo + (imp * prezzo - sconto) * ivaz / 100 - sconto, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(r).Cells(8).Value = riducoregainsconto

                    Else

                        ' With no discount, the total is cell 4 plus its VAT, rounded to two
                        ' decimals and then multiplied by cell 1. For cell 4 = 10, rate 22 and
                        ' cell 1 = 3, that gives 12.20 × 3 = 36.6. Rounding comes before the
                        ' multiplication, so the result can carry more than two decimals.
                        DataGridView1.Rows(r).Cells(8).Value = Math.Round((DataGridView1.Rows(r).Cells(4).Value + (DataGridView1.Rows(r).Cells(4).Value * (DataGridView1.Rows(r).Cells(6).Value / 100))) - DataGridView1.Rows(r).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(r).Cells(1).Value

                    End If

                    ' The recomputed amounts are added back without rounding, so the summary sums
                    ' keep whatever precision cell 8 has.
                    DataGridView2.Rows(position).Cells(0).Value = (DataGridView2.Rows(position).Cells(0).Value + DataGridView1.Rows(r).Cells(5).Value) * 1
                    DataGridView2.Rows(position).Cells(2).Value = DataGridView2.Rows(position).Cells(2).Value + (DataGridView1.Rows(r).Cells(7).Value * 1)
                    DataGridView2.Rows(position).Cells(3).Value = (DataGridView2.Rows(position).Cells(3).Value + DataGridView1.Rows(r).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(r).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(r).Cells(8).Value * 1)

                    zeroImp = ""

                    ' Padding works on the cell's text. With exactly one comma, "12,5" gets "0",
                    ' "12," gets "00" and "12,50" is left as it is. With no comma, or more than
                    ' one, ",00" is appended, so "12" becomes "12,00". Numeric values become text
                    ' here, so later arithmetic on these cells converts back from this string.
                    txt = DataGridView1.Rows(r).Cells(4).Value
                    If UBound(Split(txt, ",")) = 1 Then
                        If txt.LastIndexOf(",") = txt.Length - 2 Then
                            zeroImp = "0"
                        ElseIf txt.LastIndexOf(",") = txt.Length - 1 Then
                            zeroImp = "00"
                        Else
                            zeroImp = ""
                        End If
                    Else
                        zeroImp = ",00"
                    End If
                    DataGridView1.Rows(r).Cells(4).Value = txt & zeroImp

                    txt = DataGridView1.Rows(r).Cells(5).Value
                    zeroImp = ""
                    If UBound(Split(txt, ",")) = 1 Then
                        If txt.LastIndexOf(",") = txt.Length - 2 Then
                            zeroImp = "0"
                        ElseIf txt.LastIndexOf(",") = txt.Length - 1 Then
                            zeroImp = "00"
                        Else
                            zeroImp = ""
                        End If
                    Else
                        zeroImp = ",00"
                    End If
                    DataGridView1.Rows(r).Cells(5).Value = txt & zeroImp

                    txt = DataGridView1.Rows(r).Cells(7).Value
                    zeroImp = ""
                    If UBound(Split(txt, ",")) = 1 Then
                        If txt.LastIndexOf(",") = txt.Length - 2 Then
                            zeroImp = "0"
                        ElseIf txt.LastIndexOf(",") = txt.Length - 1 Then
                            zeroImp = "00"
                        Else
                            zeroImp = ""
                        End If
                    Else
                        zeroImp = ",00"
                    End If
                    DataGridView1.Rows(r).Cells(7).Value = txt & zeroImp

                    ' Cell 8 is padded last, after it has gone into the summaries, so the totals
                    ' were built from its numeric value rather than the padded text.
                    txt = DataGridView1.Rows(r).Cells(8).Value
                    zeroImp = ""
                    If UBound(Split(txt, ",")) = 1 Then
                        If txt.LastIndexOf(",") = txt.Length - 2 Then
                            zeroImp = "0"
                        ElseIf txt.LastIndexOf(",") = txt.Length - 1 Then
                            zeroImp = "00"
                        Else
                            zeroImp = ""
                        End If
                    Else
                        zeroImp = ",00"
                    End If
                    DataGridView1.Rows(r).Cells(8).Value = txt & zeroImp

                    txt2 = ""

                    '******** 2° griglia condizione di pagamento

                    For rr = 0 To 3

                        ' Column 1 of the payment-condition grid is skipped, and columns 0, 2 and
                        ' 3 are reformatted. All four rows are reformatted for every matching
                        ' item, not just row 2.
                        For cc = 0 To 3
                            If cc <> 1 Then
                                txt2 = DataGridView2.Rows(rr).Cells(cc).Value
                                zeroImp = ""
                                If UBound(Split(txt2, ",")) = 1 Then
                                    If txt2.LastIndexOf(",") = txt2.Length - 2 Then
                                        zeroImp = "0"
                                    ElseIf txt2.LastIndexOf(",") = txt2.Length - 1 Then
                                        zeroImp = "00"
                                    Else
                                        zeroImp = ""
                                    End If
                                Else
                                    zeroImp = ",00"
                                End If
                                DataGridView2.Rows(rr).Cells(cc).Value = txt2 & zeroImp
                            End If
                        Next
                    Next

                    '******** 3° griglia totali 

                    txt2 = ""
                    ' Both totals cells are reformatted for each matching row, so after the loop
                    ' they hold comma-decimal text.
                    For cc = 0 To 1

                        txt2 = DataGridView3.Rows(0).Cells(cc).Value
                        zeroImp = ""
                        If UBound(Split(txt2, ",")) = 1 Then
                            If txt2.LastIndexOf(",") = txt2.Length - 2 Then
                                zeroImp = "0"
                            ElseIf txt2.LastIndexOf(",") = txt2.Length - 1 Then
                                zeroImp = "00"
                            Else
                                zeroImp = ""
                            End If
                        Else
                            zeroImp = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(cc).Value = txt2 & zeroImp

                    Next
                End If
            Next
        End If

        If Err.Number <> 0 Then

            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")

            'Scrittura sul file Error.log
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub

        End If

        ' Normal completion leaves here so that control does not fall into the handler below.
        Exit Sub

' Any runtime error in the loop jumps here. The handler shows a message and appends
' day/month/year, hour:minute, the error number and the description to Error.log in the
' application folder, then stops. Rows after the failing one keep their old rate, and the
' summaries may hold that row's subtraction without its re-addition.
MODrighe2_Error:

        If Err.Number <> 0 Then

            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")

            'Scrittura sul file Error.log
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub

        End If

    End Sub

#End Region

End Class
