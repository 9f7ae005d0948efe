' Keeps part of the form in step as the user edits it. Three text boxes together decide whether
' PictureBox3, Label28 and the two radio buttons show, and which radio button is checked.
' TextBox24 takes TextBox1's text when left blank. A date change rewrites TextBox2, then calls
' MODrighe and afterwards MODrighe2, which moves each DataGridView1 row whose rate lies between
' Principale's IVA2 and IVA4 onto the rate in IVA3. For each such row it takes the row's old
' amounts out of the totals in DataGridView2 and DataGridView3, recomputes the row, adds the
' amounts back and rewrites the amounts as comma-decimal text with two decimals.
Imports MySql.Data.MySqlClient
Imports System.Math, System.IO

Partial Public Class zInsFatturaR
    Inherits System.Windows.Forms.Form

#Region "Simil New"

    ''' <summary>
    ''' Shows the picture, label and radio buttons only when TextBox20, TextBox19 and TextBox21 all
    ''' hold text. When TextBox20 has text but one of the others is empty, RadioButton1 is checked
    ''' while hidden. When TextBox20 is empty, RadioButton2 is checked. The other two boxes run the
    ''' same test, so the result does not depend on which box changed.
    ''' </summary>
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Same three-way test as the TextBox20 handler; a change to it has to be copied into all three
    ''' handlers to keep them agreeing.
    ''' </summary>
    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Third copy of the shared visibility test, run when TextBox21 changes.
    ''' </summary>
    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click

    End Sub

    Private Sub TextBox24_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox24.KeyPress

    End Sub

    ''' <summary>
    ''' Leaving TextBox24 empty or holding only trailing spaces copies TextBox1's text into it; any
    ''' other text is kept. Only spaces are trimmed, so a tab still counts as content.
    ''' </summary>
    Private Sub TextBox24_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox24.Leave
        If TextBox24.Text.TrimEnd(" "c) <> "" Then
        Else
            TextBox24.Text = TextBox1.Text
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds TextBox2 as day/month/year with no zero padding, so the fifth day of the third month
    ''' gives "5/3/" followed by the year. MODrighe2 runs after MODrighe and works on whatever
    ''' MODrighe has left in the grids.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        TextBox2.Text = CStr(DateTimePicker1.Value.Day & "/" & (DateTimePicker1.Value.Month) & "/" & DateTimePicker1.Value.Year)
        MODrighe()
        MODrighe2()
    End Sub

    ''' <summary>
    ''' Walks every DataGridView1 row and moves the picked rows onto the IVA3 rate while keeping the
    ''' summaries consistent. Cells 5, 7 and 8 of the row come off cells 0, 2 and 3 of DataGridView2
    ''' row 2, and cells 7 and 8 come off DataGridView3 row 0. Cell 8 is then recomputed from cells
    ''' 1, 4 and 7 and the new rate, and the same cells are added back.
    ''' </summary>
    Private Sub MODrighe2()
        ' Any runtime error abandons the remaining rows. Rows already finished keep their new
        ' amounts; the row in progress gets its saved values back.
        On Error GoTo errDettaglio
        Dim riga As Integer
        Dim a1 As Object
        Dim A2 As String
        Dim A3 As String
        Dim A4 As String
        Dim a5 As String
        Dim a6 As Integer
        Dim a7 As Integer
        Dim a8 As Integer
        Dim a81 As Double
        Dim a9 As Double
        Dim a10 As Double
        Dim a11 As Object
        Dim a12 As Double
        Dim a13 As Double
        ' Values of the row being changed, captured before any subtraction so errDettaglio can put
        ' them back; sottratto says whether they belong to the current row.
        Dim vecchi As Object() = Nothing
        Dim sottratto As Boolean = False

        If DataGridView1.RowCount > 0 Then
            For riga = 0 To DataGridView1.RowCount - 1
                ' A row is picked when its rate lies strictly between IVA2 and IVA4. The
                ' values are compared as numbers. An empty cell here throws and jumps
                ' to errDettaglio.
                If CDbl(DataGridView1.Rows(riga).Cells(6).Value.ToString) > CDbl(Principale.IVA2.Text) And CDbl(DataGridView1.Rows(riga).Cells(6).Value.ToString) < CDbl(Principale.IVA4.Text) Then

                    a6 = 0
                    ' Only row index 2 of DataGridView2 is touched by this routine; the earlier
                    ' assignment has no effect.
                    a6 = 2
                    a8 = Principale.IVA3.Text

                    ' Order of the saved values: DataGridView2 cells 0, 2 and 3, DataGridView3
                    ' cells 0 and 1, then the row's old rate and old cell 8. errDettaglio reads
                    ' them back in this order.
                    vecchi = New Object() {DataGridView2.Rows(a6).Cells(0).Value, DataGridView2.Rows(a6).Cells(2).Value, DataGridView2.Rows(a6).Cells(3).Value, DataGridView3.Rows(0).Cells(0).Value, DataGridView3.Rows(0).Cells(1).Value, DataGridView1.Rows(riga).Cells(6).Value, DataGridView1.Rows(riga).Cells(8).Value}
                    sottratto = True

                    ' The row's old amounts come off the rate-2 summary row and the totals before
                    ' its rate and amounts are rewritten. They are added back after the
                    ' recalculation. If an error occurs in between, the saved values are put back.
                    DataGridView2.Rows(a6).Cells(0).Value = Math.Round(DataGridView2.Rows(a6).Cells(0).Value - DataGridView1.Rows(riga).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(a6).Cells(2).Value = Math.Round(DataGridView2.Rows(a6).Cells(2).Value - DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(a6).Cells(3).Value = Math.Round(DataGridView2.Rows(a6).Cells(3).Value - DataGridView1.Rows(riga).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(riga).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(riga).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    'decimali a zero troncati Prezzo Netto ,Importo Riga e la relativa iva
                    If UBound(Split(TextBox12.Text, ",")) = 1 Then a1 = "" Else a1 = ",00"


                    'sistema l'aliquiota iva---------------------------------------------------------------
                    DataGridView1.Rows(riga).Cells(6).Value = Principale.IVA3.Text

                    ' When cell 7 is nonzero it is spread per unit. With cell 4 = 10, cell 1 = 3,
                    ' cell 7 = 6 and rate 22, the unit base is 10 − 6/3 = 8 and its tax is 1.76,
                    ' so (10 + 1.76) × 3 − 6 = 29.28, the net 24 plus 22% of it. CInt rounds IVA3
                    ' to a whole number in this branch, while the other branch uses the rate cell
                    ' as stored.
                    If DataGridView1.Rows(riga).Cells(7).Value <> 0 Then
                        a9 = CDbl(DataGridView1.Rows(riga).Cells(4).Value)
                        a13 = CDbl(DataGridView1.Rows(riga).Cells(7).Value)
                        a12 = CDbl(DataGridView1.Rows(riga).Cells(1).Value)
                        a7 = CInt(Principale.IVA3.Text)

                        a10 = Math.Round(((a9) * a12) - a13, 2, MidpointRounding.AwayFromZero)
                        a81 = Math.Round(a10 * a7 / 100, 2, MidpointRounding.AwayFromZero)
                        'Prezzo iva (prezzo totale del prodotto)
                        a11 = Math.Round(((a9 + ((a9 - (a13 / a12)) * a7 / 100))) * a12 - a13, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(riga).Cells(8).Value = a11
                    Else
                        ' Cell 7 is zero here, so this is the unit value plus tax, rounded to
                        ' cents before being multiplied by cell 1. Cell 4 = 10, rate 22 and cell 1
                        ' = 3 give 12.20 × 3 = 36.6. Because the rounding comes first, the product
                        ' can carry more than two decimals.
                        DataGridView1.Rows(riga).Cells(8).Value = Math.Round(((DataGridView1.Rows(riga).Cells(4).Value + ((DataGridView1.Rows(riga).Cells(4).Value) * (DataGridView1.Rows(riga).Cells(6).Value / 100))) - DataGridView1.Rows(riga).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(riga).Cells(1).Value
                    End If
                    'END SISTEMA IVA

                    DataGridView2.Rows(a6).Cells(0).Value = (DataGridView2.Rows(a6).Cells(0).Value + (DataGridView1.Rows(riga).Cells(5).Value)) * 1
                    DataGridView2.Rows(a6).Cells(2).Value = DataGridView2.Rows(a6).Cells(2).Value + ((DataGridView1.Rows(riga).Cells(7).Value) * 1)
                    DataGridView2.Rows(a6).Cells(3).Value = (DataGridView2.Rows(a6).Cells(3).Value + (DataGridView1.Rows(riga).Cells(8).Value)) * 1

                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(riga).Cells(7).Value * 1)
                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(riga).Cells(8).Value * 1)
                    ' From here on the row counts as finished. An error in the padding below no
                    ' longer restores the saved values, so the new rate and amounts stay.
                    sottratto = False

                    a1 = ""
                    ' Pads the cell text to two decimals with a comma separator. "12,5" becomes
                    ' "12,50", "12," becomes "12,00", text with no comma gets ",00" and "12,345"
                    ' is left alone. The test only looks for the comma, so text using a point, or
                    ' holding more than one comma, also gets ",00" appended.
                    A2 = CStr(DataGridView1.Rows(riga).Cells(4).Value)
                    If UBound(Split(A2, ",")) = 1 Then
                        If A2.LastIndexOf(",") = A2.Length - 2 Then
                            a1 = "0"
                        ElseIf A2.LastIndexOf(",") = A2.Length - 1 Then
                            a1 = "00"
                        Else
                            a1 = ""
                        End If
                    Else
                        a1 = ",00"
                    End If
                    'riporta nella Cella
                    DataGridView1.Rows(riga).Cells(4).Value = A2 & a1

                    ' Same padding for cell 5; cells 7 and 8 follow below in the same way.
                    A2 = CStr(DataGridView1.Rows(riga).Cells(5).Value)
                    a1 = ""
                    If UBound(Split(A2, ",")) = 1 Then
                        If A2.LastIndexOf(",") = A2.Length - 2 Then
                            a1 = "0"
                        ElseIf A2.LastIndexOf(",") = A2.Length - 1 Then
                            a1 = "00"
                        Else
                            a1 = ""
                        End If
                    Else
                        a1 = ",00"
                    End If
                    'riporta nella Cella
                    DataGridView1.Rows(riga).Cells(5).Value = A2 & a1

                    A2 = CStr(DataGridView1.Rows(riga).Cells(7).Value)
                    a1 = ""
                    If UBound(Split(A2, ",")) = 1 Then
                        If A2.LastIndexOf(",") = A2.Length - 2 Then
                            a1 = "0"
                        ElseIf A2.LastIndexOf(",") = A2.Length - 1 Then
                            a1 = "00"
                        Else
                            a1 = ""
                        End If
                    Else
                        a1 = ",00"
                    End If
                    'riporta nella Cella
                    DataGridView1.Rows(riga).Cells(7).Value = A2 & a1

                    A2 = CStr(DataGridView1.Rows(riga).Cells(8).Value)
                    a1 = ""
                    If UBound(Split(A2, ",")) = 1 Then
                        If A2.LastIndexOf(",") = A2.Length - 2 Then
                            a1 = "0"
                        ElseIf A2.LastIndexOf(",") = A2.Length - 1 Then
                            a1 = "00"
                        Else
                            a1 = ""
                        End If
                    Else
                        a1 = ",00"
                    End If
                    'riporta nella Cella
                    DataGridView1.Rows(riga).Cells(8).Value = A2 & a1

                    'DataGridView2
                    A2 = ""
                    ' Re-pads all four DataGridView2 rows, not only row 2, in cells 0, 2 and 3;
                    ' column 1 is skipped. This repeats for every picked row of DataGridView1.
                    For riga1 = 0 To 3
                        For riga2 = 0 To 3
                            If riga2 <> 1 Then
                                A2 = CStr(DataGridView2.Rows(riga1).Cells(riga2).Value)
                                a1 = ""
                                If UBound(Split(A2, ",")) = 1 Then
                                    If A2.LastIndexOf(",") = A2.Length - 2 Then
                                        a1 = "0"
                                    ElseIf A2.LastIndexOf(",") = A2.Length - 1 Then
                                        a1 = "00"
                                    Else
                                        a1 = ""
                                    End If
                                Else
                                    a1 = ",00"
                                End If
                                DataGridView2.Rows(riga1).Cells(riga2).Value = A2 & a1
                            End If
                        Next
                    Next

                    'DataGridView3
                    A2 = ""
                    ' Pads both total cells of DataGridView3 row 0 the same way.
                    For riga2 = 0 To 1
                        A2 = CStr(DataGridView3.Rows(0).Cells(riga2).Value)
                        a1 = ""
                        If UBound(Split(A2, ",")) = 1 Then
                            If A2.LastIndexOf(",") = A2.Length - 2 Then
                                a1 = "0"
                            ElseIf A2.LastIndexOf(",") = A2.Length - 1 Then
                                a1 = "00"
                            Else
                                a1 = ""
                            End If
                        Else
                            a1 = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(riga2).Value = A2 & a1
                    Next

                End If
            Next
        End If


        ' Reached when the loop ends without an error; a runtime error jumps straight to
        ' errDettaglio. This check reports only if Err still holds a nonzero number at this point.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & "" & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log line holds day/month/year, hour:minute, the error number, Err.Erl, the form
            ' name and the description. AppendAllText creates Error.log in the startup folder when
            ' it does not exist yet.
            System.IO.File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), _
            CStr(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
        End If
        Exit Sub

errDettaglio:
        ' Restores only when the failure came after the subtraction and before the totals were
        ' added back. riga still points at the failing row, so its rate and cell 8 get their old
        ' values.
        If sottratto Then
            DataGridView2.Rows(a6).Cells(0).Value = vecchi(0)
            DataGridView2.Rows(a6).Cells(2).Value = vecchi(1)
            DataGridView2.Rows(a6).Cells(3).Value = vecchi(2)
            DataGridView3.Rows(0).Cells(0).Value = vecchi(3)
            DataGridView3.Rows(0).Cells(1).Value = vecchi(4)
            DataGridView1.Rows(riga).Cells(6).Value = vecchi(5)
            DataGridView1.Rows(riga).Cells(8).Value = vecchi(6)
        End If
        ' Same message and log entry as the normal-exit check; the routine then ends without going
        ' back into the loop.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & "" & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(String.Concat(Application.StartupPath, "\Error.log"), _
            CStr(Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine))
        End If

    End Sub
End Class
