' Recomputes the line amounts and per-rate and grand totals of a receipt held in three grids, and
' rewrites their numbers as text with two comma decimals. DataGridView1 holds the lines, with
' quantity in cell 1, unit amount in cell 4, rate in cell 6, deduction in cell 7 and line total in
' cell 8. DataGridView2 holds one summary row per rate, using columns 0, 2 and 3. DataGridView3
' row 0 holds the grand totals. Button2_Click calls modificariga, then aggiornatotaliMOD, then
' sistemadecimaliMOD, so the sums run before the padding turns the values into strings.
Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' For each line whose rate is above 19, sets the rate to FIVA4 and recomputes the line total.
    ''' It takes the line's cells 5, 7 and 8 out of summary row 3 and the grand totals, and adds
    ''' them back after the total changes. It then pads every touched value to two decimals.
    ''' </summary>
    Private Sub MODrighe()

        ' The ErrorHandler label is also reached when the loop finishes normally, so the
        ' Err.Number test there decides whether anything is reported.
        On Error GoTo ErrorHandler
        If DataGridView1.RowCount > 0 Then
            For i As Integer = 0 To DataGridView1.RowCount - 1
                ' The cell text is compared with the number 19 through late binding, so the text
                ' must parse as a number or the handler runs.
                If DataGridView1.Rows(i).Cells(6).Value.ToString > 19 Then
                    Dim Indice As Integer = 0
                    ' Row 3 is the summary row that aggiornatotaliMOD fills for FIVA4.
                    Dim check As Integer = 3
                    Dim Lines() As String
                    Dim decimali As Object
                    Dim iva As Integer = FIVA4
                    ' Removing the old amounts before the rate changes keeps row 3 and the grand
                    ' totals equal to the sum of the lines. The same amounts are added back at the
                    ' end of this block.
                    DataGridView2.Rows(check).Cells(0).Value = Math.Round((DataGridView2.Rows(check).Cells(0).Value - DataGridView1.Rows(i).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(check).Cells(2).Value = Math.Round((DataGridView2.Rows(check).Cells(2).Value - DataGridView1.Rows(i).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(check).Cells(3).Value = Math.Round((DataGridView2.Rows(check).Cells(3).Value - DataGridView1.Rows(i).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(i).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(i).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        decimali = ""
                    Else
                        decimali = ",00"
                    End If
                    ' The rate is stored before the total is recomputed, because the Else branch
                    ' reads cell 6 to get the rate.
                    DataGridView1.Rows(i).Cells(6).Value = FIVA4
                    If DataGridView1.Rows(i).Cells(7).Value <> 0 Then
                        Dim x As Double = DataGridView1.Rows(i).Cells(4).Value
                        Dim y As Double = DataGridView1.Rows(i).Cells(7).Value
                        Dim Qta As Double = DataGridView1.Rows(i).Cells(1).Value
                        Dim iivaD As Integer = iva
                        ' For x=10, Qta=2 and y=4, this gives 10*2-4 = 16.
                        Dim ImponibileRIGADOPOSCONTODIFATTURA As Double = Math.Round((x * Qta) - y, 2, MidpointRounding.AwayFromZero)
                        Dim IVARIGADOPOSCONTODIFATTURA As Double = Math.Round((ImponibileRIGADOPOSCONTODIFATTURA * iivaD) / 100, 2, MidpointRounding.AwayFromZero)
                        ' The gross unit amount is the net unit amount x - y/Qta times the rate,
                        ' added to x. This is then scaled by quantity and the deduction is taken
                        ' off. With x=10, Qta=2, y=4 and rate 22: (10 + 8*22/100)*2 - 4 = 11.76*2
                        ' - 4 = 19.52, which is 16 taxable plus 3.52 tax.
                        Dim TotRIGADOPOSCONTODIFATTURA As Object = Math.Round(((x + (((x - (y / Qta)) * iivaD) / 100)) * Qta) - y, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(i).Cells(8).Value = TotRIGADOPOSCONTODIFATTURA
                    Else
                        ' This branch runs only when the deduction is zero. The per-unit gross is
                        ' rounded before multiplying by quantity, so with unit 10, rate 22 and
                        ' quantity 3 the result is 12.2*3 = 36.6.
                        DataGridView1.Rows(i).Cells(8).Value = Math.Round(((DataGridView1.Rows(i).Cells(4).Value + (DataGridView1.Rows(i).Cells(4).Value * (DataGridView1.Rows(i).Cells(6).Value / 100))) - DataGridView1.Rows(i).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(i).Cells(1).Value
                    End If

                    DataGridView2.Rows(check).Cells(0).Value = (DataGridView2.Rows(check).Cells(0).Value + DataGridView1.Rows(i).Cells(5).Value) * 1
                    ' Multiplying the cell by 1 makes it numeric, so + adds it to a summary cell
                    ' that may hold padded text instead of joining two strings.
                    DataGridView2.Rows(check).Cells(2).Value = DataGridView2.Rows(check).Cells(2).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                    DataGridView2.Rows(check).Cells(3).Value = (DataGridView2.Rows(check).Cells(3).Value + DataGridView1.Rows(i).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(i).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(i).Cells(8).Value * 1)

                    decimali = ""
                    ' The value is split on the comma to count decimal separators. Exactly one
                    ' comma gives UBound 1, and no comma gives UBound 0.
                    Lines = Split(DataGridView1.Rows(i).Cells(4).Value, ",")
                    If UBound(Lines) = 1 Then
                        ' A comma second from the end means one decimal digit, so "12,5" becomes
                        ' "12,50". A trailing comma gets "00", so "12," becomes "12,00".
                        If DataGridView1.Rows(i).Cells(4).Value.LastIndexOf(",") = DataGridView1.Rows(i).Cells(4).Value.Length - 2 Then
                            decimali = "0"
                        ElseIf DataGridView1.Rows(i).Cells(4).Value.LastIndexOf(",") = DataGridView1.Rows(i).Cells(4).Value.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        ' Text with no comma, or with more than one comma, gets ",00" appended, so
                        ' "12" becomes "12,00".
                        decimali = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(4).Value = DataGridView1.Rows(i).Cells(4).Value & decimali

                    Dim x2 As String = DataGridView1.Rows(i).Cells(5).Value
                    decimali = ""
                    Lines = Split(x2, ",")
                    If UBound(Lines) = 1 Then
                        If x2.LastIndexOf(",") = x2.Length - 2 Then
                            decimali = "0"
                        ElseIf x2.LastIndexOf(",") = x2.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(5).Value = x2 & decimali

                    Dim x3 As String = DataGridView1.Rows(i).Cells(7).Value
                    decimali = ""
                    Lines = Split(x3, ",")
                    If UBound(Lines) = 1 Then
                        If x3.LastIndexOf(",") = x3.Length - 2 Then
                            decimali = "0"
                        ElseIf x3.LastIndexOf(",") = x3.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(7).Value = x3 & decimali

                    Dim x4 As String = DataGridView1.Rows(i).Cells(8).Value
                    decimali = ""
                    Lines = Split(x4, ",")
                    If UBound(Lines) = 1 Then
                        If x4.LastIndexOf(",") = x4.Length - 2 Then
                            decimali = "0"
                        ElseIf x4.LastIndexOf(",") = x4.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView1.Rows(i).Cells(8).Value = x4 & decimali

                    Dim XXX As String = ""
                    ' Column 1 of the summary grid is skipped, so only the three amount columns of
                    ' all four rate rows are padded.
                    For h As Integer = 0 To 3
                        For t As Integer = 0 To 3
                            If t <> 1 Then
                                XXX = DataGridView2.Rows(h).Cells(t).Value
                                decimali = ""
                                Lines = Split(XXX, ",")
                                If UBound(Lines) = 1 Then
                                    If XXX.LastIndexOf(",") = XXX.Length - 2 Then
                                        decimali = "0"
                                    ElseIf XXX.LastIndexOf(",") = XXX.Length - 1 Then
                                        decimali = "00"
                                    Else
                                        decimali = ""
                                    End If
                                Else
                                    decimali = ",00"
                                End If
                                DataGridView2.Rows(h).Cells(t).Value = XXX & decimali
                            End If
                        Next
                    Next
                    XXX = ""
                    ' Pads both grand-total cells with the same one-comma rule used for the lines.
                    For h As Integer = 0 To 1
                        XXX = DataGridView3.Rows(0).Cells(h).Value
                        decimali = ""
                        Lines = Split(XXX, ",")
                        If UBound(Lines) = 1 Then
                            If XXX.LastIndexOf(",") = XXX.Length - 2 Then
                                decimali = "0"
                            ElseIf XXX.LastIndexOf(",") = XXX.Length - 1 Then
                                decimali = "00"
                            Else
                                decimali = ""
                            End If
                        Else
                            decimali = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(h).Value = XXX & decimali
                    Next
                End If
            Next
        End If
ErrorHandler:
        If Err.Number <> 0 Then
            ' Shows the error number and form name, then appends a dated line to Error.log in the
            ' application folder. The True argument appends to the file instead of overwriting it.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Call My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)
        Else
        End If

    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click


        ' VB's And binds tighter than Or, so Button6 is enabled when ComboBox4 is filled and
        ' Button3 is enabled, or TextBox20 alone is filled, or TextBox21 and TextBox19 are both
        ' filled.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") And ComboBox4.Text <> "" Then
            ' The Button6 state is set from the fields before the row is changed and the totals
            ' are updated.
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The order matters: the totals are added while the cells still hold the values left by
        ' modificariga, and the padding runs last because it turns those values into strings.
        modificariga()
        aggiornatotaliMOD()
        sistemadecimaliMOD()
        ' Hiding Button2 right away means the same edit cannot be added to the totals twice by a
        ' second click.
        Button2.Visible = False
        ' From here on, an error skips to the next statement. An empty or non-numeric TextBox14
        ' leaves decrigasoldiACCONTO at 0, and the field checks below still keep Button5
        ' disabled.
        On Error Resume Next
        Dim decrigasoldiACCONTO As Double = TextBox14.Text * 1
        ' The upper limit for TextBox14 is TextBox12 times TextBox10. For "50" and "2", the limit
        ' is 100, so "80" enables Button5 and "120" does not.
        Dim MaxaccontoBASEIVA As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And IsNumeric(TextBox14.Text) And ComboBox2.Text <> "" And ComboBox3.Text <> "" And decrigasoldiACCONTO <= MaxaccontoBASEIVA Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Adds the current line's cells 5, 7 and 8 to the summary row for the rate chosen in
    ''' ComboBox3, and adds cells 7 and 8 to the grand totals. The additions are not rounded here.
    ''' </summary>
    Private Sub aggiornatotaliMOD()

        On Error GoTo ErrorHandler
        Dim Indice As Integer = 0
        Dim check As Integer
        Dim Stringiva As String = ComboBox3.Text
        ' The text is compared with the four FIVA values in order. If none matches, Indice stays 0
        ' and the first summary row gets the amounts.
        Select Case Stringiva
            Case FIVA1
                Indice = 0
                check = FIVA1
            Case FIVA2
                Indice = 1
                check = FIVA2
            Case FIVA3
                Indice = 2
                check = FIVA3
            Case FIVA4
                Indice = 3
                check = FIVA4
        End Select
        ' CurrentRow must be set. Without a current row the access fails and the handler below
        ' reports it, and no totals are changed.
        DataGridView2.Rows(Indice).Cells(0).Value = DataGridView2.Rows(Indice).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value * 1)
        DataGridView2.Rows(Indice).Cells(2).Value = DataGridView2.Rows(Indice).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView2.Rows(Indice).Cells(3).Value = DataGridView2.Rows(Indice).Cells(3).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)
        ' Column 0 of the grand totals collects cell 7 and column 1 collects cell 8, matching
        ' columns 2 and 3 of the summary row.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Call My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)
        Else
        End If

    End Sub

    ''' <summary>
    ''' Pads the current line's cells 4, 5, 7 and 8, all amount cells of the four summary rows, and
    ''' both grand-total cells to two decimals using the one-comma rule. It has no error handler, so
    ''' any failure goes to the caller.
    ''' </summary>
    Private Sub sistemadecimaliMOD()

        Dim decimali As Object = ""
        ' Assigning the cell value to a String converts a number to text in the current culture.
        ' The padding is only right where that text uses a comma as the decimal separator.
        Dim x As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        Dim Lines() As String = Split(x, ",")
        If UBound(Lines) = 1 Then
            If x.LastIndexOf(",") = x.Length - 2 Then
                decimali = "0"
            ElseIf x.LastIndexOf(",") = x.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = x & decimali
        Dim x2 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
        decimali = ""
        Lines = Split(x2, ",")
        If UBound(Lines) = 1 Then
            If x2.LastIndexOf(",") = x2.Length - 2 Then
                decimali = "0"
            ElseIf x2.LastIndexOf(",") = x2.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = x2 & decimali
        Dim x3 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
        decimali = ""
        Lines = Split(x3, ",")
        If UBound(Lines) = 1 Then
            If x3.LastIndexOf(",") = x3.Length - 2 Then
                decimali = "0"
            ElseIf x3.LastIndexOf(",") = x3.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = x3 & decimali
        Dim x4 As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
        decimali = ""
        Lines = Split(x4, ",")
        If UBound(Lines) = 1 Then
            If x4.LastIndexOf(",") = x4.Length - 2 Then
                decimali = "0"
            ElseIf x4.LastIndexOf(",") = x4.Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = x4 & decimali
        Dim XXX As String = ""
        ' Rows 0 to 3 are the four rate rows. Column 1 is left unchanged.
        For i As Integer = 0 To 3
            For y As Integer = 0 To 3
                If y <> 1 Then
                    XXX = DataGridView2.Rows(i).Cells(y).Value
                    decimali = ""
                    Lines = Split(XXX, ",")
                    If UBound(Lines) = 1 Then
                        If XXX.LastIndexOf(",") = XXX.Length - 2 Then
                            decimali = "0"
                        ElseIf XXX.LastIndexOf(",") = XXX.Length - 1 Then
                            decimali = "00"
                        Else
                            decimali = ""
                        End If
                    Else
                        decimali = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(y).Value = XXX & decimali
                End If
            Next
        Next
        XXX = ""
        ' Both grand-total cells of DataGridView3 row 0 are padded last, after the summary rows.
        For i As Integer = 0 To 1
            XXX = DataGridView3.Rows(0).Cells(i).Value
            decimali = ""
            Lines = Split(XXX, ",")
            If UBound(Lines) = 1 Then
                If XXX.LastIndexOf(",") = XXX.Length - 2 Then
                    decimali = "0"
                ElseIf XXX.LastIndexOf(",") = XXX.Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = XXX & decimali
        Next

    End Sub


End Class
