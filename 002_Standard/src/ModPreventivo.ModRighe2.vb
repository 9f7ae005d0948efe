' For each DataGridView1 row whose column-6 value lies strictly between 9 and 20, MODrighe2 sets
' that column to FIVA3 and recomputes the row's column-8 amount. It keeps the running totals in
' DataGridView2 row 2 and DataGridView3 row 0 in step by taking the row's old amounts out before
' the change and adding the new ones back after it. It then pads the row's amount cells and every
' total cell as comma-decimal text with two decimals. A runtime error sends control to a handler
' that shows a message and appends an entry to Error.log in the startup folder.
Imports System.IO

Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Indexes DataGridView2 rows 0 to 3 and DataGridView3 row 0 directly, so those rows must
    ''' exist. Numeric cells may hold comma-decimal text, which late-bound arithmetic converts
    ''' implicitly.
    ''' </summary>
    Private Sub MODrighe2()
        ' Any error, such as a missing cell or non-numeric text, jumps to errore and skips the
        ' remaining rows. Totals already changed for the current row are left as they are.
        On Error GoTo errore
        Dim ciclo As Integer
        Dim ciclo3, cicloriga, cicloc As Integer
        Dim stringa5 As String
        Dim stringa6 As String
        Dim stringa2 As String
        Dim stringav As Object
        Dim stringa3 As String
        Dim stringa4 As String

        Dim vatime As Integer, vctot As Double
        Dim riga As Integer
        Dim vaimp As Double, ceil As Integer
        Dim vatot As Object
        Dim vqta As Double
        Dim ges1, ges2 As Double
        If DataGridView1.RowCount > 0 Then
            For ciclo = 0 To DataGridView1.RowCount - 1
                ' Column 6 is compared as text against numbers, so late binding converts it to a
                ' number. For example, 10 and 19 match, while 9, 20 and 22 do not.
                If DataGridView1.Rows(ciclo).Cells(6).Value.ToString > 9 And DataGridView1.Rows(ciclo).Cells(6).Value.ToString < 20 Then
                    riga = 0
                    ' Only total row 2 is adjusted, whatever the row's previous rate was.
                    riga = 2
                    vatime = FIVA3
                    DataGridView2.Rows(riga).Cells(0).Value = Math.Round(DataGridView2.Rows(riga).Cells(0).Value - DataGridView1.Rows(ciclo).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(riga).Cells(2).Value = Math.Round(DataGridView2.Rows(riga).Cells(2).Value - DataGridView1.Rows(ciclo).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(riga).Cells(3).Value = Math.Round(DataGridView2.Rows(riga).Cells(3).Value - DataGridView1.Rows(ciclo).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(ciclo).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(ciclo).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        stringav = ""
                    Else
                        stringav = ",00"
                    End If
                    ' The rate is written before the recalculation, so the zero-column-7 branch
                    ' below reads FIVA3 from column 6.
                    DataGridView1.Rows(ciclo).Cells(6).Value = FIVA3
                    ' Column 4 is the unit amount, column 1 the quantity and column 7 the amount
                    ' deducted from the row.
                    If DataGridView1.Rows(ciclo).Cells(7).Value <> 0 Then
                        vaimp = DataGridView1.Rows(ciclo).Cells(4).Value
                        vctot = DataGridView1.Rows(ciclo).Cells(7).Value
                        vqta = DataGridView1.Rows(ciclo).Cells(1).Value
                        ceil = FIVA3
                        ges1 = Math.Round((vaimp * vqta) - vctot, 2, MidpointRounding.AwayFromZero)
                        ges2 = Math.Round((ges1 * ceil / 100), 2, MidpointRounding.AwayFromZero)
                        ' With quantity 2, unit 10, deduction 4 and rate 22: 4/2=2,
                        ' (10-2)*22/100=1.76, (10+1.76)*2=23.52, 23.52-4=19.52. With quantity 0
                        ' the If operator skips the division branch, giving (0-4)*22/100-4=-4.88.
                        vatot = Math.Round(If(vqta = 0, (vaimp * vqta + (vaimp * vqta - vctot) * ceil / 100) - vctot, ((vaimp + (((vaimp - (vctot / vqta)) * ceil) / 100)) * vqta) - vctot), 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(ciclo).Cells(8).Value = vatot
                    Else
                        ' Rounds the per-unit figure before multiplying by quantity, so the
                        ' product is not rounded again. For example, unit 10 with rate 22 gives
                        ' 12.2, and quantity 3 gives 36.6.
                        DataGridView1.Rows(ciclo).Cells(8).Value = Math.Round(((DataGridView1.Rows(ciclo).Cells(4).Value + (DataGridView1.Rows(ciclo).Cells(4).Value * (DataGridView1.Rows(ciclo).Cells(6).Value / 100))) - DataGridView1.Rows(ciclo).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(ciclo).Cells(1).Value
                    End If
                    ' The row now adds back its recalculated values, so totals reflect the new
                    ' column 8.
                    DataGridView2.Rows(riga).Cells(0).Value = (DataGridView2.Rows(riga).Cells(0).Value + DataGridView1.Rows(ciclo).Cells(5).Value) * 1
                    ' Multiplying the text cell by 1 turns it into a number, so + adds instead of
                    ' concatenating two strings.
                    DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + (DataGridView1.Rows(ciclo).Cells(7).Value * 1)
                    DataGridView2.Rows(riga).Cells(3).Value = (DataGridView2.Rows(riga).Cells(3).Value + DataGridView1.Rows(ciclo).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(ciclo).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(ciclo).Cells(8).Value * 1)
                    stringav = ""
                    ' Each amount is padded to two decimals after exactly one comma. "12,5"
                    ' becomes "12,50" and "12," becomes "12,00". "12,34" is unchanged. Text with
                    ' no comma, or with more than one, gets ",00" appended.
                    stringa5 = DataGridView1.Rows(ciclo).Cells(4).Value
                    If UBound(Split(stringa5, ",")) = 1 Then
                        If stringa5.LastIndexOf(",") = stringa5.Length - 2 Then
                            stringav = "0"
                        Else
                            If stringa5.LastIndexOf(",") = stringa5.Length - 1 Then
                                stringav = "00"
                            Else
                                stringav = ""
                            End If
                        End If
                    Else
                        stringav = ",00"
                    End If
                    DataGridView1.Rows(ciclo).Cells(4).Value = (stringa5 & stringav)
                    stringa6 = DataGridView1.Rows(ciclo).Cells(5).Value
                    stringav = ""
                    If UBound(Split(stringa6, ",")) = 1 Then
                        If stringa6.LastIndexOf(",") = stringa6.Length - 2 Then
                            stringav = "0"
                        Else
                            If stringa6.LastIndexOf(",") = stringa6.Length - 1 Then
                                stringav = "00"
                            Else
                                stringav = ""
                            End If
                        End If
                    Else
                        stringav = ",00"
                    End If
                    DataGridView1.Rows(ciclo).Cells(5).Value = (stringa6 & stringav)
                    stringa2 = DataGridView1.Rows(ciclo).Cells(7).Value
                    stringav = ""
                    If UBound(Split(stringa2, ",")) = 1 Then
                        If stringa2.LastIndexOf(",") = stringa2.Length - 2 Then
                            stringav = "0"
                        Else
                            If stringa2.LastIndexOf(",") = stringa2.Length - 1 Then
                                stringav = "00"
                            Else
                                stringav = ""
                            End If
                        End If
                    Else
                        stringav = ",00"
                    End If
                    DataGridView1.Rows(ciclo).Cells(7).Value = ((stringa2 & stringav))
                    stringa3 = DataGridView1.Rows(ciclo).Cells(8).Value
                    stringav = ""
                    If UBound(Split(stringa3, ",")) = 1 Then
                        If stringa3.LastIndexOf(",") = stringa3.Length - 2 Then
                            stringav = "0"
                        Else
                            If stringa3.LastIndexOf(",") = stringa3.Length - 1 Then
                                stringav = "00"
                            Else
                                stringav = ""
                            End If
                        End If
                    Else
                        stringav = ",00"
                    End If
                    DataGridView1.Rows(ciclo).Cells(8).Value = ((stringa3 & stringav))
                    stringa4 = ""
                    ' All four total rows are reformatted, not only row 2. Column 1 is skipped and
                    ' never padded.
                    For cicloriga = 0 To 3
                        For cicloc = 0 To 3
                            If cicloc <> 1 Then
                                stringa4 = DataGridView2.Rows(cicloriga).Cells(cicloc).Value
                                stringav = ""
                                If UBound(Split(stringa4, ",")) = 1 Then
                                    If stringa4.LastIndexOf(",") = stringa4.Length - 2 Then
                                        stringav = "0"
                                    Else
                                        If stringa4.LastIndexOf(",") = stringa4.Length - 1 Then
                                            stringav = "00"
                                        Else
                                            stringav = ""
                                        End If
                                    End If
                                Else
                                    stringav = ",00"
                                End If
                                DataGridView2.Rows(cicloriga).Cells(cicloc).Value = ((stringa4 & stringav))
                            End If
                        Next
                    Next
                    stringa4 = ""
                    ' Both DataGridView3 total cells are padded the same way. This happens once
                    ' per matching row, and values already carrying two decimals pass through
                    ' unchanged.
                    For ciclo3 = 0 To 1
                        stringa4 = DataGridView3.Rows(0).Cells(ciclo3).Value
                        stringav = ""
                        If UBound(Split(stringa4, ",")) = 1 Then
                            If stringa4.LastIndexOf(",") = stringa4.Length - 2 Then
                                stringav = "0"
                            Else
                                If stringa4.LastIndexOf(",") = stringa4.Length - 1 Then
                                    stringav = "00"
                                Else
                                    stringav = ""
                                End If
                            End If
                        Else
                            stringav = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(ciclo3).Value = ((stringa4 & stringav))
                    Next
                End If
            Next
        End If

        Exit Sub
errore:
        ' The message shows the error number and form name. The log line records the day, month,
        ' year, hour and minute, plus the error number, the Erl value, the form name and the
        ' description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        End If
    End Sub
End Class
