' Rows in DataGridView1 whose column 6 percentage lies between FIVA2 and FIVA4 are moved to FIVA3,
' their column 8 amount is recomputed, and the running totals in DataGridView2 and DataGridView3
' are adjusted to match. A date change starts this: it stores the day in TextBox1 and the month
' and year in the shared fields MESER and ANNOR, then calls MODrighe and then MODrighe2. Amounts
' are then rewritten as text with two digits after a comma. The other handlers block typing in
' ComboBox10 and show or hide an option group depending on three text boxes.
Imports System.IO

Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Marking every key press as handled keeps typed characters out of ComboBox10, so its value
    ''' changes only by picking an item or from code.
    ''' </summary>
    Private Sub ComboBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox10.KeyPress

        e.Handled() = True

    End Sub

    Private Sub ComboBox10_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox10.SelectedIndexChanged

        riempicombofatture()
    End Sub

    ''' <summary>
    ''' The PictureBox3, Label28 and radio-button group is shown only when TextBox20, TextBox19 and
    ''' TextBox21 all hold text. When the group is hidden, a default is forced: RadioButton1 if
    ''' TextBox20 has text but another box is empty, and RadioButton2 if TextBox20 is empty.
    ''' controlloradiobutton runs after each change, so it sees the state set here.
    ''' </summary>
    Private Sub TextBox21_TextChanged(sender As Object, e As EventArgs) Handles TextBox21.TextChanged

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

        controlloradiobutton()


    End Sub

    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker1.ValueChanged

        TextBox1.Text = DateTimePicker1.Value.Day

        ' MESER and ANNOR are assigned before MODrighe and MODrighe2 are called, and MODrighe
        ' always runs first.
        MESER = DateTimePicker1.Value.Month

        ANNOR = DateTimePicker1.Value.Year

        MODrighe()
        MODrighe2()


    End Sub

    ''' <summary>
    ''' With On Error GoTo, any runtime failure jumps straight to scappo. Grid values already
    ''' changed stay changed, including totals that were reduced but not yet restored, and any rows
    ''' after the failing one are skipped.
    ''' </summary>
    Private Sub MODrighe2()

        On Error GoTo scappo

        If DataGridView1.RowCount > 0 Then


            Dim X As Integer = 0

            For aa As Integer = X To DataGridView1.RowCount - 1

                ' Both bounds are exclusive, so a row whose percentage equals FIVA2 or FIVA4 is
                ' left alone.
                If DataGridView1.Rows(aa).Cells(6).Value.ToString > FIVA2 And DataGridView1.Rows(aa).Cells(6).Value.ToString < FIVA4 Then

                    Dim cc As Integer
                    Dim ANDIVA As Integer
                    Dim idiva As Integer
                    Dim SOMMA4 As Double
                    Dim IMPONIBILEC As Double
                    Dim IMPONIBILER As Object

                    Dim TTT As Double
                    Dim QQQ As Double

                    Dim IMPORTOP As Double

                    Dim SS As Object

                    cc = 0

                    ' Only row 2 of DataGridView2 is adjusted, whatever the row's old percentage
                    ' was.
                    cc = 2

                    ANDIVA = FIVA3

                    ' Price and quantity are read before the totals change, so text that is
                    ' not a number stops here and leaves the totals as they were.
                    Dim prezzoriga As Double = DataGridView1.Rows(aa).Cells(4).Value
                    Dim quantitariga As Double = DataGridView1.Rows(aa).Cells(1).Value
                    ' Totals are updated by difference. The row's old columns 5, 7 and 8 are
                    ' subtracted here from DataGridView2 row 2 (columns 0, 2 and 3) and from
                    ' DataGridView3 row 0 (columns 0 and 1). The recomputed values are added back
                    ' further down, so other rows never have to be summed again.
                    DataGridView2.Rows(cc).Cells(0).Value = Math.Round(DataGridView2.Rows(cc).Cells(0).Value - DataGridView1.Rows(aa).Cells(5).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView2.Rows(cc).Cells(2).Value = Math.Round(DataGridView2.Rows(cc).Cells(2).Value - DataGridView1.Rows(aa).Cells(7).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView2.Rows(cc).Cells(3).Value = Math.Round(DataGridView2.Rows(cc).Cells(3).Value - DataGridView1.Rows(aa).Cells(8).Value, 2, MidpointRounding.AwayFromZero)



                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(aa).Cells(7).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(aa).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    If UBound(Split(TextBox12.Text, ",")) = 1 Then
                        SS = ""
                    Else
                        SS = ",00"
                    End If


                    ' The new percentage must be written before the Else branch, which reads it
                    ' back from column 6. The first branch takes FIVA3 directly.
                    DataGridView1.Rows(aa).Cells(6).Value = FIVA3

                    ' Column 7 is a per-line amount deducted from price times quantity. When it is
                    ' nonzero, it is spread per unit before the percentage is applied.
                    If DataGridView1.Rows(aa).Cells(7).Value <> 0 Then
                        TTT = DataGridView1.Rows(aa).Cells(4).Value
                        QQQ = DataGridView1.Rows(aa).Cells(7).Value
                        IMPORTOP = DataGridView1.Rows(aa).Cells(1).Value
                        idiva = FIVA3
                        IMPONIBILEC = Math.Round(TTT * IMPORTOP - QQQ, 2, MidpointRounding.AwayFromZero)

                        SOMMA4 = Math.Round(IMPONIBILEC * idiva / 100, 2, MidpointRounding.AwayFromZero)

                        ' Example with price 10, column 7 value 4, quantity 2 and percentage 22:
                        ' 4/2 = 2, and 10 − 2 = 8. Then 8 × 22/100 = 1.76, and 10 + 1.76 = 11.76.
                        ' Finally 11.76 × 2 = 23.52, and 23.52 − 4 = 19.52.
                        IMPONIBILER = Math.Round(((TTT + ((TTT - (QQQ / IMPORTOP)) * idiva / 100))) * IMPORTOP - QQQ, 2, MidpointRounding.AwayFromZero)

                        DataGridView1.Rows(aa).Cells(8).Value = IMPONIBILER
                    Else
                        ' In this branch column 7 is zero, so the amount is price plus the
                        ' percentage, rounded, times quantity, rounded again. For price 10,
                        ' percentage 22 and quantity 3: 10 + 2.2 = 12.2, and 12.2 × 3 = 36.6.
                        DataGridView1.Rows(aa).Cells(8).Value = Math.Round(Math.Round(((DataGridView1.Rows(aa).Cells(4).Value) + (DataGridView1.Rows(aa).Cells(4).Value * (DataGridView1.Rows(aa).Cells(6).Value / 100))) - DataGridView1.Rows(aa).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(aa).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

                    End If


                    ' Column 5 goes back exactly as it was subtracted, so its total only passes
                    ' through the rounding above. These additions are not rounded.
                    DataGridView2.Rows(cc).Cells(0).Value = (DataGridView2.Rows(cc).Cells(0).Value + DataGridView1.Rows(aa).Cells(5).Value) * 1

                    DataGridView2.Rows(cc).Cells(2).Value = DataGridView2.Rows(cc).Cells(2).Value + DataGridView1.Rows(aa).Cells(7).Value * 1

                    DataGridView2.Rows(cc).Cells(3).Value = (DataGridView2.Rows(cc).Cells(3).Value + DataGridView1.Rows(aa).Cells(8).Value) * 1

                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(aa).Cells(7).Value * 1

                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(aa).Cells(8).Value * 1


                    SS = ""


                    Dim Sc, Su, Si, Sr, Sg As String

                    ' Each amount is padded to two decimals after a comma. With exactly one comma,
                    ' "12,5" gains "0", "12," gains "00", and "12,50" falls to Case Else and stays
                    ' unchanged. With no comma, or more than one, ",00" is appended, so "12"
                    ' becomes "12,00". This assumes the cell's text form uses a comma as the
                    ' decimal separator.
                    Sc = DataGridView1.Rows(aa).Cells(4).Value

                    If UBound(Split(Sc, ",")) = 1 Then


                        Select Case Sc.LastIndexOf(",")
                            Case Sc.Length - 2
                                SS = "0"
                            Case Sc.Length - 1
                                SS = "00"
                            Case Else
                                SS = ""


                        End Select

                    Else

                        SS = ",00"


                    End If

                    DataGridView1.Rows(aa).Cells(4).Value = Sc & SS


                    Su = DataGridView1.Rows(aa).Cells(5).Value

                    SS = ""

                    If UBound(Split(Su, ",")) = 1 Then


                        Select Case Su.LastIndexOf(",")
                            Case Su.Length - 2
                                SS = "0"
                            Case Su.Length - 1
                                SS = "00"
                            Case Else
                                SS = ""


                        End Select

                    Else

                        SS = ",00"


                    End If

                    DataGridView1.Rows(aa).Cells(5).Value = Su & SS

                    Si = DataGridView1.Rows(aa).Cells(7).Value

                    SS = ""

                    If UBound(Split(Si, ",")) = 1 Then


                        Select Case Si.LastIndexOf(",")
                            Case Si.Length - 2
                                SS = "0"
                            Case Si.Length - 1
                                SS = "00"
                            Case Else
                                SS = ""


                        End Select

                    Else

                        SS = ",00"


                    End If


                    DataGridView1.Rows(aa).Cells(7).Value = Si & SS


                    Sr = DataGridView1.Rows(aa).Cells(8).Value

                    SS = ""

                    If UBound(Split(Sr, ",")) = 1 Then


                        Select Case Sr.LastIndexOf(",")
                            Case Sr.Length - 2
                                SS = "0"
                            Case Sr.Length - 1
                                SS = "00"
                            Case Else
                                SS = ""


                        End Select

                    Else

                        SS = ",00"


                    End If


                    DataGridView1.Rows(aa).Cells(8).Value = Sr & SS


                    Sg = ""

                    ' Rows 0 to 3 of DataGridView2 are padded in columns 0, 2 and 3; column 1 is
                    ' skipped. This runs again for every matching row. Text that already has two
                    ' decimals is left as it is, so repeating it is harmless.
                    For bb As Integer = 0 To 3

                        For dd As Integer = 0 To 3

                            If dd <> 1 Then

                                Sg = DataGridView2.Rows(bb).Cells(dd).Value

                                SS = ""

                                If UBound(Split(Sg, ",")) = 1 Then

                                    Select Case Sg.LastIndexOf(",")
                                        Case Sg.Length - 2
                                            SS = "0"
                                        Case Sg.Length - 1
                                            SS = "00"
                                        Case Else
                                            SS = ""


                                    End Select

                                Else

                                    SS = ",00"

                                End If

                                DataGridView2.Rows(bb).Cells(dd).Value = Sg & SS

                            End If
                        Next

                    Next
                    Sg = ""

                    ' Both total cells of DataGridView3 row 0 get the same padding rule.
                    For ee As Integer = 0 To 1

                        Sg = DataGridView3.Rows(0).Cells(ee).Value

                        SS = ""

                        If UBound(Split(Sg, ",")) = 1 Then


                            Select Case Sg.LastIndexOf(",")
                                Case Sg.Length - 2
                                    SS = "0"
                                Case Sg.Length - 1
                                    SS = "00"
                                Case Else
                                    SS = ""


                            End Select

                        Else

                            SS = ",00"


                        End If

                        DataGridView3.Rows(0).Cells(ee).Value = Sg & SS



                    Next

                End If
            Next
        End If

scappo:
        ' This label is also reached at the end of a run without errors. Err.Number is then 0, and
        ' nothing is shown or logged.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim scritturaf As String = Application.StartupPath & "\Error.log"
            ' Each failure appends one line to Error.log in the application's startup folder,
            ' creating the file if needed. The line holds the day/month/year, hour:minute, the
            ' error number, Err.Erl, the form name and the error description.
            File.AppendAllText(scritturaf, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else


        End If


    End Sub

End Class
