' Part of the zRevOrdinazione form that keeps the VAT summary grids in step with the order-line
' grid. DataGridView1 holds one line per row, with quantity in column 1, unit price in 4, VAT rate
' in 6, discount amount in 7 and line total in 8. DataGridView2 has one row per rate FIVA1 to
' FIVA4 (rows 0 to 3), where columns 0, 2 and 3 accumulate line columns 5, 7 and 8. DataGridView3
' row 0 holds running totals of columns 7 and 8. Totals are changed incrementally, so a line's
' amounts must be subtracted before they are recomputed and then added back exactly once.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves every line whose rate is above 19 onto the FIVA4 rate, recomputes its total and
    ''' updates the summaries. It then rewrites the touched amounts as comma-decimal text with two
    ''' digits.
    ''' </summary>
    Private Sub MODrighe()
        On Error GoTo gesterr
        Dim inc2 As Integer
        Dim decimalidaInserire2 As Object
        Dim riga As Integer
        Dim appoggio4 As String
        Dim appoggio5 As String
        Dim appoggio7 As String
        Dim appoggio8 As String
        Dim appoggio_inValore As String
        Dim iva As Integer
        Dim InValore As Integer
        ' Index of the DataGridView2 row that receives the moved line.
        Dim Gooffro As Integer
        Dim Lafftotriga As Double
        Dim Lanetto As Double
        Dim Lascontopercentuale As Double
        Dim Latotriga As Object
        Dim Laprezziounitario As Double
        Dim Laquantita As Double
        Dim inc As Integer
        Dim inc1 As Integer
        If Me.DataGridView1.RowCount > 0 Then
            For riga = 0 To Me.DataGridView1.RowCount - 1
                ' The cell text is compared with 19 through late binding, which converts it to a
                ' number. Lines at 19 or below are left untouched.
                If Me.DataGridView1.Rows(riga).Cells(6).Value.ToString > 19 Then
                    Gooffro = 0
                    ' Always row 3, the FIVA4 row, so the assignment of 0 just above has no
                    ' effect.
                    Gooffro = 3
                    InValore = Me.FIVA4
                    ' Takes this line's current amounts out of row 3 and DataGridView3 before the
                    ' line changes, so adding them back below does not count them twice.
                    Me.DataGridView2.Rows(Gooffro).Cells(0).Value = Math.Round(Me.DataGridView2.Rows(Gooffro).Cells(0).Value - Me.DataGridView1.Rows(riga).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    Me.DataGridView2.Rows(Gooffro).Cells(2).Value = Math.Round(Me.DataGridView2.Rows(Gooffro).Cells(2).Value - Me.DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    Me.DataGridView2.Rows(Gooffro).Cells(3).Value = Math.Round(Me.DataGridView2.Rows(Gooffro).Cells(3).Value - Me.DataGridView1.Rows(riga).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    Me.DataGridView3.Rows(0).Cells(0).Value = Math.Round(Me.DataGridView3.Rows(0).Cells(0).Value - Me.DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    Me.DataGridView3.Rows(0).Cells(1).Value = Math.Round(Me.DataGridView3.Rows(0).Cells(1).Value - Me.DataGridView1.Rows(riga).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    If UBound(Split(Me.TextBox12.Text, ",")) = 1 Then
                        decimalidaInserire2 = ""
                    Else
                        decimalidaInserire2 = ",00"
                    End If
                    Me.DataGridView1.Rows(riga).Cells(6).Value = Me.FIVA4
                    ' With a discount, the discount is spread over the quantity before VAT is
                    ' applied. For example, price 10, quantity 2, discount 4 and rate 22 give (10
                    ' + (10 - 4/2) * 22/100) * 2 - 4 = 19.52, which is net 16 plus VAT 3.52.
                    If Me.DataGridView1.Rows(riga).Cells(7).Value <> 0 Then
                        Laprezziounitario = Me.DataGridView1.Rows(riga).Cells(4).Value
                        Lascontopercentuale = Me.DataGridView1.Rows(riga).Cells(7).Value
                        Lafftotriga = Me.DataGridView1.Rows(riga).Cells(1).Value
                        iva = Me.FIVA4
                        Lanetto = Math.Round(((Laprezziounitario * Lafftotriga) - Lascontopercentuale), 2, MidpointRounding.AwayFromZero)
                        ' The net amount and VAT computed here are not written anywhere; only
                        ' Latotriga is stored.
                        Dim ivato As Double = Math.Round(((Lanetto * iva) / 100), 2, MidpointRounding.AwayFromZero)
                        Latotriga = Math.Round(((((Laprezziounitario + ((Laprezziounitario - (Lascontopercentuale / Lafftotriga)) * iva) / 100) * Lafftotriga)) - Lascontopercentuale), 2, MidpointRounding.AwayFromZero)
                        Me.DataGridView1.Rows(riga).Cells(8).Value = Latotriga
                    Else
                        ' With no discount, the gross unit price is rounded first and then
                        ' multiplied by the quantity. For example, price 10 at rate 22 gives 12.2,
                        ' and a quantity of 3 gives 36.6.
                        Me.DataGridView1.Rows(riga).Cells(8).Value = Math.Round(((Me.DataGridView1.Rows(riga).Cells(4).Value + (Me.DataGridView1.Rows(riga).Cells(4).Value * (Me.DataGridView1.Rows(riga).Cells(6).Value / 100))) - (Me.DataGridView1.Rows(riga).Cells(7).Value)), 2, MidpointRounding.AwayFromZero) * (Me.DataGridView1.Rows(riga).Cells(1).Value)
                    End If
                    Me.DataGridView2.Rows(Gooffro).Cells(0).Value = ((Me.DataGridView2.Rows(Gooffro).Cells(0).Value) + Me.DataGridView1.Rows(riga).Cells(5).Value) * 1
                    Me.DataGridView2.Rows(Gooffro).Cells(2).Value = (Me.DataGridView2.Rows(Gooffro).Cells(2).Value) + (Me.DataGridView1.Rows(riga).Cells(7).Value * 1)
                    Me.DataGridView2.Rows(Gooffro).Cells(3).Value = ((Me.DataGridView2.Rows(Gooffro).Cells(3).Value) + Me.DataGridView1.Rows(riga).Cells(8).Value) * 1
                    ' Multiplying by 1 makes the cell value a number, so + adds it instead of
                    ' joining text when the other cell holds a string.
                    Me.DataGridView3.Rows(0).Cells(0).Value = Me.DataGridView3.Rows(0).Cells(0).Value + (Me.DataGridView1.Rows(riga).Cells(7).Value * 1)
                    Me.DataGridView3.Rows(0).Cells(1).Value = Me.DataGridView3.Rows(0).Cells(1).Value + (Me.DataGridView1.Rows(riga).Cells(8).Value * 1)
                    ' Each value below is padded to two decimals after a comma: "12,5" becomes
                    ' "12,50", "12," becomes "12,00", and "12" becomes "12,00". A value with three
                    ' or more decimals, such as "12,345", stays as it is. A value with more than
                    ' one comma also gets ",00" appended.
                    decimalidaInserire2 = ""
                    appoggio4 = Me.DataGridView1.Rows(riga).Cells(4).Value
                    If UBound(Split(appoggio4, ",")) = 1 Then
                        If appoggio4.LastIndexOf(",") = appoggio4.Length - 2 Then
                            decimalidaInserire2 = "0"
                        ElseIf appoggio4.LastIndexOf(",") = appoggio4.Length - 1 Then
                            decimalidaInserire2 = "00"
                        Else
                            decimalidaInserire2 = ""
                        End If
                    Else
                        decimalidaInserire2 = ",00"
                    End If
                    ' From here on the cell holds text, and later arithmetic on it depends on
                    ' late-bound conversion.
                    Me.DataGridView1.Rows(riga).Cells(4).Value = appoggio4 & decimalidaInserire2
                    appoggio5 = Me.DataGridView1.Rows(riga).Cells(5).Value
                    decimalidaInserire2 = ""
                    If UBound(Split(appoggio5, ",")) = 1 Then
                        If appoggio5.LastIndexOf(",") = appoggio5.Length - 2 Then
                            decimalidaInserire2 = "0"
                        ElseIf appoggio5.LastIndexOf(",") = appoggio5.Length - 1 Then
                            decimalidaInserire2 = "00"
                        Else
                            decimalidaInserire2 = ""
                        End If
                    Else
                        decimalidaInserire2 = ",00"
                    End If
                    Me.DataGridView1.Rows(riga).Cells(5).Value = appoggio5 & decimalidaInserire2
                    appoggio7 = Me.DataGridView1.Rows(riga).Cells(7).Value
                    decimalidaInserire2 = ""
                    If UBound(Split(appoggio7, ",")) = 1 Then
                        If appoggio7.LastIndexOf(",") = appoggio7.Length - 2 Then
                            decimalidaInserire2 = "0"
                        ElseIf appoggio7.LastIndexOf(",") = appoggio7.Length - 1 Then
                            decimalidaInserire2 = "00"
                        Else
                            decimalidaInserire2 = ""
                        End If
                    Else
                        decimalidaInserire2 = ",00"
                    End If
                    Me.DataGridView1.Rows(riga).Cells(7).Value = appoggio7 & decimalidaInserire2
                    appoggio8 = Me.DataGridView1.Rows(riga).Cells(8).Value
                    decimalidaInserire2 = ""
                    If UBound(Split(appoggio8, ",")) = 1 Then
                        If appoggio8.LastIndexOf(",") = appoggio8.Length - 2 Then
                            decimalidaInserire2 = "0"
                        ElseIf appoggio8.LastIndexOf(",") = appoggio8.Length - 1 Then
                            decimalidaInserire2 = "00"
                        Else
                            decimalidaInserire2 = ""
                        End If
                    Else
                        decimalidaInserire2 = ",00"
                    End If
                    Me.DataGridView1.Rows(riga).Cells(8).Value = appoggio8 & decimalidaInserire2
                    appoggio_inValore = ""
                    ' Reformats columns 0, 2 and 3 of all four rate rows, not only row 3. Column 1
                    ' is skipped because it is never accumulated.
                    For inc = 0 To 3
                        For inc1 = 0 To 3
                            If inc1 <> 1 Then
                                appoggio_inValore = Me.DataGridView2.Rows(inc).Cells(inc1).Value
                                decimalidaInserire2 = ""
                                If UBound(Split(appoggio_inValore, ",")) = 1 Then
                                    If appoggio_inValore.LastIndexOf(",") = appoggio_inValore.Length - 2 Then
                                        decimalidaInserire2 = "0"
                                    ElseIf appoggio_inValore.LastIndexOf(",") = appoggio_inValore.Length - 1 Then
                                        decimalidaInserire2 = "00"
                                    Else
                                        decimalidaInserire2 = ""
                                    End If
                                Else
                                    decimalidaInserire2 = ",00"
                                End If
                                Me.DataGridView2.Rows(inc).Cells(inc1).Value = appoggio_inValore & decimalidaInserire2
                            End If
                        Next inc1
                    Next inc
                    appoggio_inValore = ""
                    ' Reformats both running totals in DataGridView3.
                    For inc2 = 0 To 1
                        appoggio_inValore = Me.DataGridView3.Rows(0).Cells(inc2).Value
                        decimalidaInserire2 = ""
                        If UBound(Split(appoggio_inValore, ",")) = 1 Then
                            If appoggio_inValore.LastIndexOf(",") = appoggio_inValore.Length - 2 Then
                                decimalidaInserire2 = "0"
                            ElseIf appoggio_inValore.LastIndexOf(",") = appoggio_inValore.Length - 1 Then
                                decimalidaInserire2 = "00"
                            Else
                                decimalidaInserire2 = ""
                            End If
                        Else
                            decimalidaInserire2 = ",00"
                        End If
                        Me.DataGridView3.Rows(0).Cells(inc2).Value = appoggio_inValore & decimalidaInserire2
                    Next inc2
                End If
            Next riga
        End If
        ' Reached on the normal path. Errors jump to gesterr instead, so this only reports when
        ' Err still holds a number.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line to Error.log in the startup folder. Hour and minute are not
            ' zero-padded, so 9 hours and 7 minutes is written as "9:7".
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
gesterr:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Adds the current DataGridView1 line's amounts to the summary row for the rate shown in
    ''' ComboBox3, and to the DataGridView3 totals. It does not subtract anything, so each line must
    ''' be added only once.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo gesterr
        Dim iva As Integer
        Dim VA As String
        Dim Rigaiva As Integer
        Rigaiva = 0
        VA = ComboBox3.Text
        ' The combo text is matched against each rate in order, and the first equal rate wins. If
        ' nothing matches, Rigaiva stays 0 and the amounts go to the FIVA1 row.
        If VA = CStr(Me.FIVA1) Then
            Rigaiva = 0
            iva = Me.FIVA1
        ElseIf VA = CStr(Me.FIVA2) Then
            Rigaiva = 1
            ' iva is set in each branch but is not used afterwards in this method.
            iva = Me.FIVA2
        ElseIf VA = CStr(Me.FIVA3) Then
            Rigaiva = 2
            iva = Me.FIVA3
        ElseIf VA = CStr(Me.FIVA4) Then
            Rigaiva = 3
            iva = Me.FIVA4
        End If
        'AGGIORNAMENTO TOTALE
        Me.DataGridView2.Rows(Rigaiva).Cells(0).Value = ((Me.DataGridView2.Rows(Rigaiva).Cells(0).Value) + Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
        ' This needs a current row. Without one, CurrentRow is Nothing and the error is handled at
        ' gesterr with nothing added.
        Me.DataGridView2.Rows(Rigaiva).Cells(2).Value = (Me.DataGridView2.Rows(Rigaiva).Cells(2).Value) + (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        Me.DataGridView2.Rows(Rigaiva).Cells(3).Value = ((Me.DataGridView2.Rows(Rigaiva).Cells(3).Value) + Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value) * 1

        ' The running totals get the same discount and line-total amounts that were added to the
        ' rate row above.
        Me.DataGridView3.Rows(0).Cells(0).Value = Me.DataGridView3.Rows(0).Cells(0).Value + (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        Me.DataGridView3.Rows(0).Cells(1).Value = Me.DataGridView3.Rows(0).Cells(1).Value + (Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value * 1)

        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
' Same report and log as in MODrighe. An error after some cells are updated leaves the totals
' partly updated.
gesterr:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
End Class
