' Recalculates order-line amounts and keeps the running totals held in DataGridView2 and
' DataGridView3 in step with the lines in DataGridView1. MODrighe runs over every line whose
' percentage rate in column 6 exceeds 19. For each one it removes the line's old amounts from the
' totals, sets the rate to FIVA4, recomputes column 8 and adds the new amounts back. Button2_Click
' handles a single line: it calls aggiornatotaliMOD to add the current row into the totals row
' chosen by ComboBox3, then sistemadecimaliMOD to pad the touched cells to two comma decimals, and
' then sets which buttons are enabled. The padding always runs after the arithmetic, because each
' sum writes a plain number back into a cell.
Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Line columns used here: 1 is the multiplier, 4 the unit amount, 5, 7 and 8 are the amounts
    ''' that feed the totals, and 6 is the percentage rate. Totals for these lines always go to
    ''' DataGridView2 row 3 and to DataGridView3 row 0.
    ''' </summary>
    Private Sub MODrighe()
        ' Any error jumps to errore and ends the whole loop. Rows already changed keep their new
        ' values, and so do totals already adjusted for the failing row.
        On Error GoTo errore
        If DataGridView1.RowCount > 0 Then
            For x = 0 To DataGridView1.RowCount - 1 Step 1
                ' The cell text is converted to a number for the comparison. An empty cell
                ' (Nothing) or non-numeric text raises an error here, which stops the whole pass.
                If DataGridView1.Rows(x).Cells(6).Value.ToString > 19 Then
                    Dim appo1 As Object
                    Dim fiva As New Integer
                    Dim fivaP As New Integer
                    Dim appoggio As Integer = 0
                    appoggio = 3
                    fivaP = 0
                    fiva = FIVA4
                    ' The row's current contribution is subtracted first, so that re-adding the
                    ' recalculated values further down leaves the totals counting only the new
                    ' figures. AwayFromZero rounds a midpoint such as 0.125 up to 0.13 rather than
                    ' to 0.12.
                    DataGridView2.Rows(appoggio).Cells(0).Value = Math.Round((DataGridView2.Rows(appoggio).Cells(0).Value - DataGridView1.Rows(x).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(appoggio).Cells(2).Value = Math.Round((DataGridView2.Rows(appoggio).Cells(2).Value - DataGridView1.Rows(x).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(appoggio).Cells(3).Value = Math.Round((DataGridView2.Rows(appoggio).Cells(3).Value - DataGridView1.Rows(x).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(x).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(x).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        appo1 = ""
                    Else
                        appo1 = ",00"
                    End If
                    ' The rate must be written before the recomputation, because the branch below
                    ' that handles a zero column 7 reads column 6 back from the cell.
                    DataGridView1.Rows(x).Cells(6).Value = FIVA4

                    If DataGridView1.Rows(x).Cells(7).Value <> 0 Then
                        Dim PNETTOr, spesar As Double
                        Dim SCONTOINPER As Double
                        Dim PNETTOCONIGST As New Double
                        Dim TOTIVA As New Double
                        Dim TOTNETTO As Object

                        PNETTOr = DataGridView1.Rows(x).Cells(4).Value
                        spesar = DataGridView1.Rows(x).Cells(7).Value
                        SCONTOINPER = DataGridView1.Rows(x).Cells(1).Value
                        fiva = FIVA4
                        PNETTOCONIGST = Math.Round(((PNETTOr * SCONTOINPER) - spesar), 2, MidpointRounding.AwayFromZero)
                        TOTIVA = Math.Round(((PNETTOCONIGST * fiva) / 100), 2, MidpointRounding.AwayFromZero)
                        ' The rate applies to the unit amount less column 7's share per unit, and
                        ' column 7 is taken off once at the end. For example, with column 4 = 10,
                        ' column 7 = 2, column 1 = 4 and rate 22: 2/4 = 0.5, (10 - 0.5) * 22 / 100
                        ' = 2.09, (10 + 2.09) * 4 = 48.36, and 48.36 - 2 = 46.36.
                        TOTNETTO = Math.Round((((PNETTOr + (((PNETTOr) - (spesar / SCONTOINPER)) * fiva) / 100) * SCONTOINPER) - spesar), 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(x).Cells(8).Value = TOTNETTO
                    Else
                        ' Column 7 is zero on this path, so the result is the unit amount plus the
                        ' rate, rounded, then multiplied by column 1. For example, 10 at 22 gives
                        ' 12.2, and times 3 gives 36.6. The rounding happens before the
                        ' multiplication, unlike the branch above.
                        DataGridView1.Rows(x).Cells(8).Value = Math.Round(((DataGridView1.Rows(x).Cells(4).Value + (DataGridView1.Rows(x).Cells(4).Value * (DataGridView1.Rows(x).Cells(6).Value / 100))) - DataGridView1.Rows(x).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(x).Cells(1).Value
                    End If

                    DataGridView2.Rows(appoggio).Cells(0).Value = (DataGridView2.Rows(appoggio).Cells(0).Value + DataGridView1.Rows(x).Cells(5).Value) * 1
                    ' Multiplying by 1 turns the cell value into a number, so that + adds it
                    ' instead of joining two strings.
                    DataGridView2.Rows(appoggio).Cells(2).Value = (DataGridView2.Rows(appoggio).Cells(2).Value + (DataGridView1.Rows(x).Cells(7).Value * 1))
                    DataGridView2.Rows(appoggio).Cells(3).Value = (DataGridView2.Rows(appoggio).Cells(3).Value + DataGridView1.Rows(x).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(x).Cells(7).Value * 1))
                    DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(x).Cells(8).Value * 1))
                    appo1 = ""

                    Dim App4 As String
                    ' Cells are padded to two decimals with a comma separator. With exactly one
                    ' comma, "12,5" becomes "12,50", "12," becomes "12,00" and "12,345" is left
                    ' unchanged. With no comma at all, "12" becomes "12,00". This depends on
                    ' numbers being rendered with a comma as the decimal separator.
                    App4 = DataGridView1.Rows(x).Cells(4).Value
                    If UBound(Split(App4, ",")) = 1 Then
                        If App4.LastIndexOf(",") = App4.Length - 2 Then
                            appo1 = "0"
                        ElseIf App4.LastIndexOf(",") = App4.Length - 1 Then
                            appo1 = "00"
                        Else
                            appo1 = ""
                        End If
                    Else
                        appo1 = ",00"
                    End If
                    DataGridView1.Rows(x).Cells(4).Value = App4 & appo1

                    Dim App5 As String
                    App5 = DataGridView1.Rows(x).Cells(5).Value
                    appo1 = ""
                    If UBound(Split(App5, ",")) = 1 Then
                        If App5.LastIndexOf(",") = App5.Length - 2 Then
                            appo1 = "0"
                        ElseIf App5.LastIndexOf(",") = App5.Length - 1 Then
                            appo1 = "00"
                        Else
                            appo1 = ""
                        End If
                    Else
                        appo1 = ",00"
                    End If
                    DataGridView1.Rows(x).Cells(5).Value = App5 & appo1

                    Dim App7 As String
                    App7 = DataGridView1.Rows(x).Cells(7).Value
                    appo1 = ""
                    If UBound(Split(App7, ",")) = 1 Then
                        If App7.LastIndexOf(",") = App7.Length - 2 Then
                            appo1 = "0"
                        ElseIf App7.LastIndexOf(",") = App7.Length - 1 Then
                            appo1 = "00"
                        Else
                            appo1 = ""
                        End If
                    Else
                        appo1 = ",00"
                    End If
                    DataGridView1.Rows(x).Cells(7).Value = App7 & appo1

                    Dim App8 As String
                    App8 = DataGridView1.Rows(x).Cells(8).Value
                    appo1 = ""
                    If UBound(Split(App8, ",")) = 1 Then
                        If App8.LastIndexOf(",") = App8.Length - 2 Then
                            appo1 = "0"
                        ElseIf App8.LastIndexOf(",") = App8.Length - 1 Then
                            appo1 = "00"
                        Else
                            appo1 = ""
                        End If
                    Else
                        appo1 = ",00"
                    End If
                    DataGridView1.Rows(x).Cells(8).Value = App8 & appo1

                    Dim App As String = ""
                    ' DataGridView2 rows 0 to 3 are padded in columns 0, 2 and 3. Column 1 is
                    ' skipped and left as it is.
                    For z = 0 To 3 Step 1
                        For y = 0 To 3 Step 1
                            If y <> 1 Then
                                App = DataGridView2.Rows(z).Cells(y).Value

                                appo1 = ""
                                If UBound(Split(App, ",")) = 1 Then
                                    If App.LastIndexOf(",") = App.Length - 2 Then
                                        appo1 = "0"
                                    ElseIf App.LastIndexOf(",") = App.Length - 1 Then
                                        appo1 = "00"
                                    Else
                                        appo1 = ""
                                    End If
                                Else
                                    appo1 = ",00"
                                End If
                                DataGridView2.Rows(z).Cells(y).Value = App & appo1
                            End If
                        Next y
                    Next z


                    App = ""
                    ' Only cells 0 and 1 of DataGridView3 row 0 hold totals, so only those are
                    ' padded.
                    For z = 0 To 1 Step 1
                        App = DataGridView3.Rows(0).Cells(z).Value

                        appo1 = ""
                        If UBound(Split(App, ",")) = 1 Then
                            If App.LastIndexOf(",") = App.Length - 2 Then
                                appo1 = "0"
                            ElseIf App.LastIndexOf(",") = App.Length - 1 Then
                                appo1 = "00"
                            Else
                                appo1 = ""
                            End If
                        Else
                            appo1 = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(z).Value = App & appo1
                    Next
                End If
            Next
        End If
        Exit Sub
errore:
        ' Any nonzero error number counts as True.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the application's startup folder. The
            ' line holds the day/month/year and hour:minute, the error number, Erl, the form name
            ' and the description.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' And binds tighter than Or, so Button6 is enabled by any one of three cases. The first is
        ' Button3 enabled with ComboBox4 filled. The second is TextBox20 filled. The third is
        ' TextBox21 and TextBox19 both filled.
        If Button3.Enabled = True And Not ComboBox4.Text = "" Or Not TextBox20.Text = "" Or Not TextBox21.Text = "" And Not TextBox19.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The totals are updated only when modificariga returns True, but the padding runs in
        ' either case. sistemadecimaliMOD has no handler of its own, and the Resume Next below is
        ' not active yet, so an error raised in it leaves this event handler.
        If modificariga() Then aggiornatotaliMOD()
        sistemadecimaliMOD()
        Button2.Visible = False

        Dim TOTDOC, TTOC As Double
        ' From here on, a failed conversion skips its assignment. For example, non-numeric text in
        ' TextBox14 leaves TOTDOC at 0.
        On Error Resume Next
        TOTDOC = (TextBox14.Text * 1)
        TTOC = (TextBox12.Text * 1) * TextBox10.Text
        ' Button5 is enabled only when all six fields are filled, TextBox14 is numeric, and TOTDOC
        ' does not exceed TextBox12 times TextBox10. For example, 12 against 5 * 3 = 15 enables
        ' it, while 16 does not.
        If Not TextBox10.Text = "" And Not TextBox11.Text = "" And Not TextBox12.Text = "" And Not TextBox14.Text = "" And Not ComboBox2.Text = "" And Not ComboBox3.Text = "" And IsNumeric(TextBox14.Text) And TOTDOC <= TTOC Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Adds the current DataGridView1 row's columns 5, 7 and 8 into one totals row of
    ''' DataGridView2, and its columns 7 and 8 into DataGridView3 row 0. Nothing is subtracted here.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errore
        Dim fivaP, fiva As New Integer
        Dim appoggio As Integer = 0
        Dim fv As String = ComboBox3.Text


        ' The ComboBox3 text is compared with each of FIVA1 to FIVA4 in turn, and these map to
        ' DataGridView2 rows 0 to 3. The first match wins. If nothing matches, appoggio stays 0
        ' and row 0 receives the amounts.
        If fv = CStr(FIVA1) Then
            appoggio = 0
            fivaP = 0
            fiva = FIVA1
        ElseIf fv = CStr(FIVA2) Then
            appoggio = 1
            fivaP = 1
            fiva = FIVA2
        ElseIf fv = CStr(FIVA3) Then
            appoggio = 2
            fivaP = 2
            fiva = FIVA3
        ElseIf fv = CStr(FIVA4) Then
            appoggio = 3
            fivaP = 0
            fiva = FIVA4
        End If


        ' When there is no current row, CurrentRow is Nothing; the error that follows sends
        ' control to errore, which leaves both totals grids unchanged.
        DataGridView2.Rows(appoggio).Cells(0).Value = (DataGridView2.Rows(appoggio).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1

        ' As in MODrighe, multiplying by 1 makes + a numeric addition even when both cells hold
        ' text.
        DataGridView2.Rows(appoggio).Cells(2).Value = (DataGridView2.Rows(appoggio).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))

        DataGridView2.Rows(appoggio).Cells(3).Value = (DataGridView2.Rows(appoggio).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1

        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))

        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1))

        Exit Sub
errore:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Pads the current row's columns 4, 5, 7 and 8, the DataGridView2 totals and the DataGridView3
    ''' totals, using the same two-decimal comma rule as MODrighe.
    ''' </summary>
    Private Sub sistemadecimaliMOD()
        Dim appo1 As Object
        Dim App4 As String
        appo1 = ""
        App4 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        ' A cell with more than one comma also falls into this branch, and ",00" is appended to
        ' it.
        If UBound(Split(App4, ",")) = 1 Then
            If App4.LastIndexOf(",") = App4.Length - 2 Then
                appo1 = "0"
            ElseIf App4.LastIndexOf(",") = App4.Length - 1 Then
                appo1 = "00"
            Else
                appo1 = ""
            End If
        Else
            appo1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = App4 & appo1

        Dim App5 As String
        App5 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        appo1 = ""
        If UBound(Split(App5, ",")) = 1 Then
            If App5.LastIndexOf(",") = App5.Length - 2 Then
                appo1 = "0"
            ElseIf App5.LastIndexOf(",") = App5.Length - 1 Then
                appo1 = "00"
            Else
                appo1 = ""
            End If
        Else
            appo1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = App5 & appo1

        Dim App7 As String
        App7 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        appo1 = ""
        If UBound(Split(App7, ",")) = 1 Then
            If App7.LastIndexOf(",") = App7.Length - 2 Then
                appo1 = "0"
            ElseIf App7.LastIndexOf(",") = App7.Length - 1 Then
                appo1 = "00"
            Else
                appo1 = ""
            End If
        Else
            appo1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = App7 & appo1

        Dim App8 As String
        App8 = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        appo1 = ""
        If UBound(Split(App8, ",")) = 1 Then
            If App8.LastIndexOf(",") = App8.Length - 2 Then
                appo1 = "0"
            ElseIf App8.LastIndexOf(",") = App8.Length - 1 Then
                appo1 = "00"
            Else
                appo1 = ""
            End If
        Else
            appo1 = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = App8 & appo1

        Dim App As String = ""
        ' All four DataGridView2 rows are padded, not only the row aggiornatotaliMOD changed.
        ' Column 1 is never touched.
        For z = 0 To 3 Step 1
            For y = 0 To 3 Step 1
                If y <> 1 Then
                    App = DataGridView2.Rows(z).Cells(y).Value

                    appo1 = ""
                    If UBound(Split(App, ",")) = 1 Then
                        If App.LastIndexOf(",") = App.Length - 2 Then
                            appo1 = "0"
                        ElseIf App.LastIndexOf(",") = App.Length - 1 Then
                            appo1 = "00"
                        Else
                            appo1 = ""
                        End If
                    Else
                        appo1 = ",00"
                    End If
                    DataGridView2.Rows(z).Cells(y).Value = App & appo1
                End If
            Next y
        Next z

        App = ""
        ' Cells 0 and 1 of DataGridView3 row 0 are the only totals padded here, matching what
        ' aggiornatotaliMOD updates.
        For z = 0 To 1 Step 1
            App = DataGridView3.Rows(0).Cells(z).Value

            appo1 = ""
            If UBound(Split(App, ",")) = 1 Then
                If App.LastIndexOf(",") = App.Length - 2 Then
                    appo1 = "0"
                ElseIf App.LastIndexOf(",") = App.Length - 1 Then
                    appo1 = "00"
                Else
                    appo1 = ""
                End If
            Else
                appo1 = ",00"
            End If
            DataGridView3.Rows(0).Cells(z).Value = App & appo1
        Next
    End Sub

End Class
