' Recalculates and reformats the quote lines in DataGridView1 and the running totals in
' DataGridView2 (rows 0 to 3, one per VAT rate FIVA1 to FIVA4) and DataGridView3 (row 0, two grand
' totals). MODrighe walks every line, moves those whose rate is above 19 onto FIVA4 and recomputes
' their total. Button2_Click handles a single edited line: it calls modificariga, then
' aggiornatotaliMOD to add the current row to the totals, then sistemadecimaliMOD to pad the
' amounts to two decimals. The order matters because totals are summed as numbers before the cells
' are rewritten as comma-decimal strings. The error handlers show a message and append a line to
' Error.log in the startup folder.
Imports System.IO

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lines with a column-6 rate of 19 or less are skipped. For each other line, its columns 5, 7
    ''' and 8 are taken out of DataGridView2 row 3 and DataGridView3, the rate is set to FIVA4, and
    ''' column 8 is recomputed. The columns are then added back and every amount is re-padded.
    ''' Columns 5 and 7 go out and come back unchanged, so the totals move only by the change in
    ''' column 8.
    ''' </summary>
    Private Sub MODrighe()
        ' Any error jumps to errHand. A normal run also falls through to that label, but
        ' Err.Number is then 0 and nothing happens.
        On Error GoTo errHand
        Dim appopp As String
        Dim dimx, x, iva As Integer
        Dim y, qty, sconto As Double
        Dim montesc, montoiva As Double
        Dim montot

        Dim iiii, kkkk As Integer
        Dim oo As Object
        Dim iiiik As Integer
        Dim app As String = ""
        If DataGridView1.RowCount > 0 Then
            For dimx = 0 To DataGridView1.RowCount - 1
                montesc = 0 ' Imposto lo sconto a 0
                montoiva = 0

                ' Column 6 is converted through its string form. An empty or non-numeric cell
                ' raises an error, which sends control to errHand and abandons the remaining rows.
                If CType(DataGridView1.Rows(dimx).Cells(6).Value.ToString, Double) > 19 Then ' Il codice è ESENTE IVA
                    ' x ends up as 3, the DataGridView2 row that holds the FIVA4 totals. This row
                    ' both loses and regains the line's amounts below.
                    x = 0 : x = 3 : iva = FIVA4
                    ' The line's current contribution is removed first, so adding the recomputed
                    ' values afterwards does not count it twice.
                    DataGridView2.Rows(x).Cells(0).Value = Math.Round((DataGridView2.Rows(x).Cells(0).Value - DataGridView1.Rows(dimx).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(x).Cells(2).Value = Math.Round((DataGridView2.Rows(x).Cells(2).Value - DataGridView1.Rows(dimx).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(x).Cells(3).Value = Math.Round((DataGridView2.Rows(x).Cells(3).Value - DataGridView1.Rows(dimx).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(dimx).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(dimx).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        oo = ""
                    Else
                        oo = ",00"
                    End If
                    DataGridView1.Rows(dimx).Cells(6).Value = FIVA4
                    If DataGridView1.Rows(dimx).Cells(7).Value <> 0 Then ' C'è uno sconto a valore
                        y = CType(DataGridView1.Rows(dimx).Cells(4).Value, Double)
                        sconto = CType(DataGridView1.Rows(dimx).Cells(7).Value, Double)
                        qty = CType(DataGridView1.Rows(dimx).Cells(1).Value, Double)

                        iiiik = FIVA4 : montesc = Math.Round((((y * qty) - 0) - sconto), 2, MidpointRounding.AwayFromZero)
                        montoiva = Math.Round(((montesc * iiiik) / 100), 2, MidpointRounding.AwayFromZero)
                        ' The total is price*qty plus VAT on (price*qty minus discount), minus the
                        ' discount. The qty = 0 branch writes the same sum without sconto/qty to
                        ' avoid dividing by zero. Example with price 10, qty 3, discount 6 and a
                        ' rate of 10: (10 + (10 - 2)*0.1)*3 - 6 = 32.4 - 6 = 26.4.
                        montot = Math.Round(If(qty = 0, (y * qty + (y * qty - sconto) * iiiik / 100) - sconto, ((((y + ((y - (sconto / qty)) * iiiik / 100)) * qty)) - 0) - sconto), 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(dimx).Cells(8).Value = montot
                    Else ' NON ho lo sconto a Valore
                        ' Without a value discount, column 7 is 0. The unit price plus VAT is
                        ' rounded first and then multiplied by the quantity. For example, price
                        ' 12.5 at rate 10 gives 13.75, and for qty 2 that gives 27.5.
                        DataGridView1.Rows(dimx).Cells(8).Value = Math.Round((((DataGridView1.Rows(dimx).Cells(4).Value + ((DataGridView1.Rows(dimx).Cells(4).Value * (DataGridView1.Rows(dimx).Cells(6).Value / 100))))) - DataGridView1.Rows(dimx).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(dimx).Cells(1).Value
                    End If

                    DataGridView2.Rows(x).Cells(0).Value = (DataGridView2.Rows(x).Cells(0).Value + DataGridView1.Rows(dimx).Cells(5).Value) * 1
                    DataGridView2.Rows(x).Cells(2).Value = DataGridView2.Rows(x).Cells(2).Value + (DataGridView1.Rows(dimx).Cells(7).Value * 1)
                    DataGridView2.Rows(x).Cells(3).Value = (DataGridView2.Rows(x).Cells(3).Value + DataGridView1.Rows(dimx).Cells(8).Value) * 1

                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(dimx).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(dimx).Cells(8).Value * 1)

                    ' Padding rule, repeated below for each amount. With exactly one comma, "12,5"
                    ' becomes "12,50", "12," becomes "12,00" and "12,50" is kept. With no comma,
                    ' ",00" is appended, so "12" becomes "12,00". A value with two or more commas
                    ' also gets ",00".
                    oo = ""
                    Dim appo As String
                    appo = DataGridView1.Rows(dimx).Cells(4).Value
                    If UBound(Split(appo, ",")) = 1 Then
                        If appo.LastIndexOf(",") = appo.Length - 2 Then
                            oo = "0"
                        ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                            oo = "00"
                        Else
                            oo = ""
                        End If
                    Else
                        oo = ",00"
                    End If
                    DataGridView1.Rows(dimx).Cells(4).Value = appo & oo

                    oo = "" : appo = DataGridView1.Rows(dimx).Cells(5).Value
                    If UBound(Split(appo, ",")) = 1 Then
                        If appo.LastIndexOf(",") = appo.Length - 2 Then
                            oo = "0"
                        ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                            oo = "00"
                        Else
                            oo = ""
                        End If
                    Else
                        oo = ",00"
                    End If
                    DataGridView1.Rows(dimx).Cells(5).Value = appo & oo

                    oo = "" : appopp = DataGridView1.Rows(dimx).Cells(7).Value
                    If UBound(Split(appopp, ",")) = 1 Then
                        If appopp.LastIndexOf(",") = appopp.Length - 2 Then
                            oo = "0"
                        ElseIf appopp.LastIndexOf(",") = appopp.Length - 1 Then
                            oo = "00"
                        Else
                            oo = ""
                        End If
                    Else
                        oo = ",00"
                    End If
                    DataGridView1.Rows(dimx).Cells(7).Value = appopp & oo

                    oo = "" : appopp = DataGridView1.Rows(dimx).Cells(8).Value
                    If UBound(Split(appopp, ",")) = 1 Then
                        If appopp.LastIndexOf(",") = appopp.Length - 2 Then
                            oo = "0"
                        ElseIf appopp.LastIndexOf(",") = appopp.Length - 1 Then
                            oo = "00"
                        Else
                            oo = ""
                        End If
                    Else
                        oo = ",00"
                    End If
                    DataGridView1.Rows(dimx).Cells(8).Value = appopp & oo

                    app = "" : oo = ""
                    ' The same padding is applied to columns 0, 2 and 3 of all four rate rows;
                    ' column 1 is never touched. Because this sits inside the row loop, the totals
                    ' are re-padded once for every matched line.
                    For iiii = 0 To 3
                        For kkkk = 0 To 3
                            If kkkk <> 1 Then
                                app = DataGridView2.Rows(iiii).Cells(kkkk).Value : oo = ""
                                If UBound(Split(app, ",")) = 1 Then
                                    If app.LastIndexOf(",") = app.Length - 2 Then
                                        oo = "0"
                                    ElseIf app.LastIndexOf(",") = app.Length - 1 Then
                                        oo = "00"
                                    Else
                                        oo = ""
                                    End If
                                Else
                                    oo = ",00"
                                End If
                                DataGridView2.Rows(iiii).Cells(kkkk).Value = app & oo
                            End If
                        Next
                    Next
                    app = "" : oo = ""
                    ' DataGridView3 row 0 holds two totals, in cells 0 and 1, which are padded the
                    ' same way.
                    For iiii = 0 To 1
                        app = DataGridView3.Rows(0).Cells(iiii).Value : oo = ""
                        If UBound(Split(app, ",")) = 1 Then
                            If app.LastIndexOf(",") = app.Length - 2 Then
                                oo = "0"
                            ElseIf app.LastIndexOf(",") = app.Length - 1 Then
                                oo = "00"
                            Else
                                oo = ""
                            End If
                        Else
                            oo = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(iiii).Value = app & oo
                    Next

                End If
            Next
        End If
errHand:
        ' After a failure, the user sees the error number, and one line is appended to Error.log.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathLog As String = Application.StartupPath & "\Error.log"
            ' Day, month, hour and minute are written without zero-padding; for example, minute 7
            ' appears as "7".
            File.AppendAllText(PathLog, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString _
                               & "/" & Date.Now.Year.ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & _
                               " - Error Number: " & Err.Number & " Line:" & Err.Erl & _
            " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Handles confirmation of an edited line. It first refreshes the state of Button6, then
    ''' recalculates, then refreshes the state of Button5.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' And binds tighter than Or in VB, so the second group reads as TextBox20 non-empty Or
        ' (TextBox21 and TextBox19 both non-empty).
        If (Button3.Enabled = True And ComboBox4.Text <> "") Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Totals must be updated before sistemadecimaliMOD turns the cells into padded strings.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button2.Visible = False
        Dim appoImp, appoCoan As Double
        ' From here on, a failed conversion is ignored. If TextBox14, TextBox12 or TextBox10 is
        ' not numeric, the matching variable keeps its default of 0.
        On Error Resume Next
        appoImp = (TextBox14.Text * 1)
        appoCoan = ((TextBox12.Text * 1) * TextBox10.Text)
        ' Button5 is enabled only when the fields are filled, TextBox14 is numeric, and the amount
        ' does not exceed TextBox12 times TextBox10. For example, 3 times 4 gives a cap of 12, so
        ' 12 enables Button5 and 15 disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And appoImp <= appoCoan Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Adds the current row's columns 5, 7 and 8 to the DataGridView2 row for the rate chosen in
    ''' ComboBox3. It also adds columns 7 and 8 to the DataGridView3 totals. It only adds and never
    ''' subtracts.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errHand
        Dim iiiiik, appoPer As Integer
        Dim appoIva As String
        iiiiik = 0 : appoPer = 0 : appoIva = ComboBox3.Text

        ' Maps the rate text to a DataGridView2 row: FIVA1 to 0, FIVA2 to 1, FIVA3 to 2 and FIVA4
        ' to 3. Text matching none of them leaves the index at 0.
        If appoIva = CStr(FIVA1) Then
            iiiiik = 0 : appoPer = FIVA1
        ElseIf appoIva = CStr(FIVA2) Then
            iiiiik = 1 : appoPer = FIVA2
        ElseIf appoIva = CStr(FIVA3) Then
            iiiiik = 2 : appoPer = FIVA3
        ElseIf appoIva = CStr(FIVA4) Then
            iiiiik = 3 : appoPer = FIVA4
        End If

        ' Multiplying by 1 makes the right-hand operand numeric. This way, + adds instead of
        ' concatenating when both cells hold strings. If there is no current row, CurrentRow.Index
        ' fails and control goes to errHand.
        DataGridView2.Rows(iiiiik).Cells(0).Value = DataGridView2.Rows(iiiiik).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
        DataGridView2.Rows(iiiiik).Cells(2).Value = DataGridView2.Rows(iiiiik).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView2.Rows(iiiiik).Cells(3).Value = DataGridView2.Rows(iiiiik).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        ' DataGridView3 accumulates columns 7 and 8 of the lines across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

errHand:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathLog As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(PathLog, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString _
                               & "/" & Date.Now.Year.ToString & " Ora:" & CStr(Date.Now.Hour) & ":" & CStr(Date.Now.Minute) & _
                               " - Error Number: " & Err.Number & " Line:" & Err.Erl & _
            " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Applies the two-decimal padding to columns 4, 5, 7 and 8 of the current row and to all
    ''' totals. It has no error handler of its own, so a missing current row or a non-string value
    ''' fails in the caller.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim app As Object = ""
        Dim appo As String
        appo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        ' The padding rule is the same as in MODrighe: exactly one comma gets the missing zeros,
        ' and anything else gets ",00" appended.
        If UBound(Split(appo, ",")) = 1 Then
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                app = "0"
            ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                app = "00"
            Else
                app = ""
            End If
        Else
            app = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = appo & app

        app = "" : appo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        If UBound(Split(appo, ",")) = 1 Then
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                app = "0"
            ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                app = "00"
            Else
                app = ""
            End If
        Else
            app = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = appo & app

        app = "" : appo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        If UBound(Split(appo, ",")) = 1 Then
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                app = "0"
            ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                app = "00"
            Else
                app = ""
            End If
        Else
            app = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = appo & app

        app = "" : appo = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        If UBound(Split(appo, ",")) = 1 Then
            If appo.LastIndexOf(",") = appo.Length - 2 Then
                app = "0"
            ElseIf appo.LastIndexOf(",") = appo.Length - 1 Then
                app = "00"
            Else
                app = ""
            End If
        Else
            app = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = appo & app

        ' The totals are re-padded after aggiornatotaliMOD has summed them: columns 0, 2 and 3 of
        ' DataGridView2 rows 0 to 3, then DataGridView3 cells 0 and 1.
        Dim iiii, kkkk As Integer
        Dim app1 As String, oo As Object : app1 = "" : oo = ""
        For iiii = 0 To 3
            For kkkk = 0 To 3
                If kkkk <> 1 Then
                    app1 = DataGridView2.Rows(iiii).Cells(kkkk).Value : oo = ""
                    If UBound(Split(app1, ",")) = 1 Then
                        If app1.LastIndexOf(",") = app1.Length - 2 Then
                            oo = "0"
                        ElseIf app1.LastIndexOf(",") = app1.Length - 1 Then
                            oo = "00"
                        Else
                            oo = ""
                        End If
                    Else
                        oo = ",00"
                    End If
                    DataGridView2.Rows(iiii).Cells(kkkk).Value = app1 & oo
                End If
            Next
        Next
        app1 = "" : oo = ""
        For iiii = 0 To 1
            app1 = DataGridView3.Rows(0).Cells(iiii).Value : oo = ""
            If UBound(Split(app1, ",")) = 1 Then
                If app1.LastIndexOf(",") = app1.Length - 2 Then
                    oo = "0"
                ElseIf app1.LastIndexOf(",") = app1.Length - 1 Then
                    oo = "00"
                Else
                    oo = ""
                End If
            Else
                oo = ",00"
            End If
            DataGridView3.Rows(0).Cells(iiii).Value = app1 & oo
        Next
    End Sub
End Class
