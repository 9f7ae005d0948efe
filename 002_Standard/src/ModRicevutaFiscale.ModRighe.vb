' Recalculates and formats the item rows and rate totals of this form using three grids.
' DataGridView1 holds one row per item, DataGridView2 holds four summary rows (one per rate, FIVA1
' to FIVA4), and row 0 of DataGridView3 holds the grand totals. After an edit, Button2_Click calls
' modificariga, adds the current row's amounts into the matching summary row with
' aggiornatotaliMOD, then pads the changed values to two decimals with sistemadecimaliMOD.
' MODrighe does the same for every row whose rate is above 19: it removes the row's amounts from
' the totals, switches the row to FIVA4, recomputes its total and adds the amounts back. Values
' are kept as text with a comma decimal separator and turned back into numbers by late-bound
' arithmetic.
Imports System.Data.OleDb

Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks all item rows and, for each one whose rate in cell 6 is above 19, moves it to FIVA4,
    ''' recomputes its total in cell 8 and re-pads that row and every total. An error jumps to
    ''' errHand, so rows already handled keep their changes and the rest are not processed.
    ''' </summary>
    Private Sub MODrighe()
        On Error GoTo errHand
        If DataGridView1.RowCount > 0 Then
            For i As Integer = 0 To DataGridView1.RowCount - 1
                ' CDbl of the cell text raises an error on an empty or non-numeric rate, which
                ' ends the whole loop through errHand.
                If CDbl(DataGridView1.Rows(i).Cells(6).Value.ToString) > 19 Then
                    Dim p As Integer
                    p = 0
                    ' p is fixed at 3, the summary row that aggiornatotaliMOD uses for FIVA4, so
                    ' the row's amounts are taken out of and put back into that row only.
                    p = 3

                    Dim a9 As Integer = FIVA4

                    ' Rounding to two places away from zero gives cent values, e.g. 0.125 becomes
                    ' 0.13 instead of 0.12. It also leaves the cell holding a Double, which the
                    ' later additions rely on.
                    DataGridView2.Rows(p).Cells(0).Value = Math.Round(DataGridView2.Rows(p).Cells(0).Value - DataGridView1.Rows(i).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(p).Cells(2).Value = Math.Round(DataGridView2.Rows(p).Cells(2).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(p).Cells(3).Value = Math.Round(DataGridView2.Rows(p).Cells(3).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(i).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    Dim sp As Object
                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        sp = ""

                    Else
                        sp = ",00"
                    End If
                    ' The rate is replaced before the total is computed because the Else branch
                    ' below reads the new rate back from cell 6.
                    DataGridView1.Rows(i).Cells(6).Value = FIVA4

                    ' A row with a nonzero cell 7 takes the formula that works per unit. Other
                    ' rows apply the rate to cell 4 directly.
                    If DataGridView1.Rows(i).Cells(7).Value <> 0 Then
                        Dim ricariu As Double
                        Dim forziu As Double
                        Dim quantiu As Double
                        Dim pzunitario As Integer
                        ricariu = DataGridView1.Rows(i).Cells(4).Value
                        forziu = DataGridView1.Rows(i).Cells(7).Value
                        quantiu = DataGridView1.Rows(i).Cells(1).Value
                        ' Held as Integer, so a fractional FIVA4 would be rounded to a whole
                        ' percentage before use.
                        pzunitario = FIVA4
                        Dim rr As Double = Math.Round((ricariu * quantiu) - forziu, 2, MidpointRounding.AwayFromZero)

                        Dim tt As Double = Math.Round(((rr * pzunitario) / 100), 2, MidpointRounding.AwayFromZero)

                        ' The rate is applied to cell 4 minus the per-unit share of cell 7, then
                        ' cell 7 is taken off the whole: with cell 4 = 10, cell 7 = 2, quantity 2
                        ' and rate 10, (10 + 0.9) * 2 - 2 = 19.8.
                        Dim av As Object = Math.Round((((ricariu + (((ricariu - (forziu / quantiu)) * pzunitario) / 100))) * quantiu) - forziu, 2, MidpointRounding.AwayFromZero)

                        DataGridView1.Rows(i).Cells(8).Value = av
                    Else
                        ' Rounding happens on the unit value before multiplying by quantity: cell
                        ' 4 = 10, rate 10, cell 7 = 0, quantity 2 gives Round(11) * 2 = 22.
                        DataGridView1.Rows(i).Cells(8).Value = Math.Round(DataGridView1.Rows(i).Cells(4).Value + ((DataGridView1.Rows(i).Cells(4).Value * (DataGridView1.Rows(i).Cells(6).Value / 100))) - DataGridView1.Rows(i).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
                    End If


                    ' Cells 5 and 7 are added back unchanged, so columns 0 and 2 return to their
                    ' earlier values apart from rounding, while column 3 moves by new total minus
                    ' old (old 20, new 19.8 lowers it by 0.2). The subtraction above made these
                    ' cells Doubles, so + adds numerically.
                    DataGridView2.Rows(p).Cells(0).Value = (DataGridView2.Rows(p).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                    DataGridView2.Rows(p).Cells(2).Value = DataGridView2.Rows(p).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                    DataGridView2.Rows(p).Cells(3).Value = (DataGridView2.Rows(p).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1

                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)

                    sp = ""
                    ' Pads to two decimals after a comma: "12,5" gets "0", "12," gets "00",
                    ' "12,50" is left as it is, and text with no comma or more than one gets
                    ' ",00", e.g. "12" becomes "12,00".
                    Dim a As String = DataGridView1.Rows(i).Cells(4).Value
                    If UBound(Split(a, ",")) = 1 Then
                        If a.LastIndexOf(",") = a.Length - 2 Then
                            sp = "0"
                        ElseIf a.LastIndexOf(",") = a.Length - 1 Then
                            sp = "00"
                        Else
                            sp = ""
                        End If
                    Else
                        sp = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(4).Value = a & sp

                    'Righe prezzo

                    'PREZZO
                    Dim b As String = DataGridView1.Rows(i).Cells(5).Value
                    sp = ""
                    If UBound(Split(b, ",")) = 1 Then
                        If b.LastIndexOf(",") = b.Length - 2 Then
                            sp = "0"
                        ElseIf b.LastIndexOf(",") = b.Length - 1 Then
                            sp = "00"
                        Else
                            sp = ""
                        End If
                    Else
                        sp = ",00"
                    End If
                    ' The same padding as cell 4, applied to cell 5.
                    DataGridView1.Rows(i).Cells(5).Value = b & sp

                    'Forziere
                    Dim c As String = DataGridView1.Rows(i).Cells(7).Value
                    sp = ""
                    If UBound(Split(c, ",")) = 1 Then
                        If c.LastIndexOf(",") = c.Length - 2 Then
                            sp = "0"
                        ElseIf c.LastIndexOf(",") = c.Length - 1 Then
                            sp = "00"
                        Else
                            sp = ""
                        End If
                    Else
                        sp = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(7).Value = c & sp

                    'TotRiga
                    Dim d As String = DataGridView1.Rows(i).Cells(8).Value
                    sp = ""
                    If UBound(Split(d, ",")) = 1 Then
                        If d.LastIndexOf(",") = d.Length - 2 Then
                            sp = "0"
                        ElseIf d.LastIndexOf(",") = d.Length - 1 Then
                            sp = "00"
                        Else
                            sp = ""
                        End If
                    Else
                        sp = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(8).Value = d & sp

                    'RIEPILOGO
                    Dim e As String = ""
                    ' Pads columns 0, 2 and 3 of all four summary rows. Column 1 is skipped and
                    ' keeps its value.
                    For n As Integer = 0 To 3
                        For u As Integer = 0 To 3
                            If u <> 1 Then
                                e = DataGridView2.Rows(n).Cells(u).Value
                                sp = ""
                                If UBound(Split(e, ",")) = 1 Then
                                    If e.LastIndexOf(",") = e.Length - 2 Then
                                        sp = "0"
                                    ElseIf e.LastIndexOf(",") = e.Length - 1 Then
                                        sp = "00"
                                    Else
                                        sp = ""
                                    End If
                                Else
                                    sp = ",00"
                                End If
                                DataGridView2.Rows(n).Cells(u).Value = e & sp
                            End If
                        Next
                    Next

                    e = ""
                    ' Pads both grand totals in DataGridView3, which the steps above changed.
                    For u As Integer = 0 To 1
                        e = DataGridView3.Rows(0).Cells(u).Value
                        sp = ""
                        If UBound(Split(e, ",")) = 1 Then
                            If e.LastIndexOf(",") = e.Length - 2 Then
                                sp = "0"
                            ElseIf e.LastIndexOf(",") = e.Length - 1 Then
                                sp = "00"
                            Else
                                sp = ""
                            End If
                        Else
                            sp = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(u).Value = e & sp
                    Next
                End If
            Next
        End If

        Exit Sub
' Shows the error number and appends one line to Error.log in the application folder, with
' day/month/year, hour:minute, the error details and the form name. AppendAllText creates the file
' if needed.
errHand:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText((Application.StartupPath & "\Error.log"), (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        End If
    End Sub

    ''' <summary>
    ''' Applies an edited item row. It sets Button6 from the payment fields, updates totals and
    ''' formatting, hides Button2, then sets Button5 from the item entry fields.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' And binds tighter than Or, so the second group is true when TextBox20 is filled, or when
        ' both TextBox21 and TextBox19 are filled; either way a payment must be chosen.
        If (Button3.Enabled And ComboBox4.Text <> "") Or ((TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") And ComboBox4.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Totals are added before padding so that sistemadecimaliMOD also formats the summary and
        ' grand-total cells that aggiornatotaliMOD has just changed.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()

        Button2.Visible = False

        On Error Resume Next 'non da errore se i campi dell'aggiunta/modifica riga sono vuoti
        Dim A, B As Double
        ' If a conversion fails, Resume Next skips the assignment and A or B stays 0. With
        ' TextBox14 "12", TextBox12 "5" and TextBox10 "3", 12 <= 15 enables Button5, while "16"
        ' would disable it.
        A = CDbl(TextBox14.Text) * CDbl(1)
        B = (CDbl(TextBox12.Text) * CDbl(1)) * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And A <= B Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Adds the current row's cells 5, 7 and 8 into the summary row chosen by ComboBox3, and cells
    ''' 7 and 8 into the grand totals. Nothing is subtracted first, so running it twice for one row
    ''' counts that row twice.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errHand
        Dim posizione, fiva As Integer
        posizione = 0
        ' If ComboBox3 matches none of FIVA1 to FIVA4, posizione stays 0 and the amounts go to the
        ' first summary row.
        Select Case ComboBox3.Text
            Case FIVA1
                posizione = 0
                fiva = FIVA1
            Case FIVA2
                posizione = 1
                fiva = FIVA2
            Case FIVA3
                posizione = 2
                fiva = FIVA3
            Case FIVA4
                posizione = 3
                fiva = FIVA4
        End Select
        ' Righe riepilogo

        DataGridView2.Rows(posizione).Cells(0).Value = DataGridView2.Rows(posizione).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
        ' Multiplying by 1 makes the cell a number, so + adds instead of joining two strings;
        ' without it "10,00" + "5,00" would give "10,005,00".
        DataGridView2.Rows(posizione).Cells(2).Value = DataGridView2.Rows(posizione).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView2.Rows(posizione).Cells(3).Value = DataGridView2.Rows(posizione).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)
        Exit Sub
errHand:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText((Application.StartupPath & "\Error.log"), (Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf))
        End If
    End Sub

    ''' <summary>
    ''' Applies the comma padding rule to the current row's cells 4, 5, 7 and 8 and to every summary
    ''' and grand-total value, leaving them as text. It needs DataGridView1 to have a current row,
    ''' and any error here goes up to the caller.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim sp As Object = ""
        ' A Double in the cell turns into text in the current culture, so with a comma separator
        ' 12.5 reads as "12,5" and gets a "0" appended.
        Dim a As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        If UBound(Split(a, ",")) = 1 Then
            If a.LastIndexOf(",") = a.Length - 2 Then
                sp = "0"
            ElseIf a.LastIndexOf(",") = a.Length - 1 Then
                sp = "00"
            Else
                sp = ""
            End If
        Else
            sp = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = a & sp

        'PREZZO
        Dim b As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        sp = ""
        If UBound(Split(b, ",")) = 1 Then
            If b.LastIndexOf(",") = b.Length - 2 Then
                sp = "0"
            ElseIf b.LastIndexOf(",") = b.Length - 1 Then
                sp = "00"
            Else
                sp = ""
            End If
        Else
            sp = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = b & sp

        'Forziere
        Dim c As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        sp = ""
        If UBound(Split(c, ",")) = 1 Then
            If c.LastIndexOf(",") = c.Length - 2 Then
                sp = "0"
            ElseIf c.LastIndexOf(",") = c.Length - 1 Then
                sp = "00"
            Else
                sp = ""
            End If
        Else
            sp = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = c & sp

        'TotRiga
        Dim d As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        sp = ""
        If UBound(Split(d, ",")) = 1 Then
            If d.LastIndexOf(",") = d.Length - 2 Then
                sp = "0"
            ElseIf d.LastIndexOf(",") = d.Length - 1 Then
                sp = "00"
            Else
                sp = ""
            End If
        Else
            sp = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = d & sp

        'RIEPILOGO
        Dim e As String = ""
        ' Four summary rows, one per rate, padded in columns 0, 2 and 3 only.
        For n As Integer = 0 To 3
            For u As Integer = 0 To 3
                If u <> 1 Then
                    e = DataGridView2.Rows(n).Cells(u).Value
                    sp = ""
                    If UBound(Split(e, ",")) = 1 Then
                        If e.LastIndexOf(",") = e.Length - 2 Then
                            sp = "0"
                        ElseIf e.LastIndexOf(",") = e.Length - 1 Then
                            sp = "00"
                        Else
                            sp = ""
                        End If
                    Else
                        sp = ",00"
                    End If
                    DataGridView2.Rows(n).Cells(u).Value = e & sp
                End If
            Next
        Next

        e = ""
        ' Pads both grand totals, including those aggiornatotaliMOD has just increased.
        For u As Integer = 0 To 1
            e = DataGridView3.Rows(0).Cells(u).Value
            sp = ""
            If UBound(Split(e, ",")) = 1 Then
                If e.LastIndexOf(",") = e.Length - 2 Then
                    sp = "0"
                ElseIf e.LastIndexOf(",") = e.Length - 1 Then
                    sp = "00"
                Else
                    sp = ""
                End If
            Else
                sp = ",00"
            End If
            DataGridView3.Rows(0).Cells(u).Value = e & sp
        Next
    End Sub
End Class
