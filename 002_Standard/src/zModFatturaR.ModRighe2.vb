' Handles the invoice form's input events and recalculates invoice rows whose rate falls in a
' given band. ComboBox10 refuses typed keys and calls riempicombofatture on every selection. The
' three text boxes decide whether PictureBox3, Label28 and the radio pair are shown, and which
' radio button is checked. A date change stores the day, month and year and then runs MODrighe and
' MODrighe2 in that order. MODrighe2 gives each matching DataGridView1 row the FIVA3 rate and
' recomputes its total. It removes the row's old figures from the DataGridView2 and DataGridView3
' totals before adding the new ones, then rewrites those figures as comma-decimal text with two
' digits.
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic
Imports Microsoft.Office.Interop

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clause can attach DateTimePicker1_ValueChanged; each
    ''' value change reruns the row recalculation.
    ''' </summary>
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker

    Private Sub ComboBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox10.KeyPress
        ' disables the ability to type in the combobox
        e.Handled = True
    End Sub


    ''' <summary>
    ''' Selection changes made in code also raise this event, so riempicombofatture runs after those
    ''' changes as well.
    ''' </summary>
    Private Sub ComboBox10_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox10.SelectedIndexChanged
        riempicombofatture()

    End Sub

    ''' <summary>
    ''' There are three cases: all three boxes filled shows the controls; TextBox20 filled with
    ''' TextBox19 or TextBox21 empty hides them and checks RadioButton1; TextBox20 empty hides them
    ''' and checks RadioButton2.
    ''' </summary>
    Private Sub TextBox21_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox21.TextChanged
        If Not TextBox20.Text = "" And Not TextBox19.Text = "" And Not TextBox21.Text = "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True

        ElseIf Not TextBox20.Text = "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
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
        ' Runs after every branch, so it sees the radio state just forced above.
        controlloradiobutton()
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        ' Only the day goes into TextBox1; the month and year are kept in the form-level MESER and
        ' ANNOR for later use.
        TextBox1.Text = DateTimePicker1.Value.Day
        MESER = DateTimePicker1.Value.Month
        ANNOR = DateTimePicker1.Value.Year
        ' MODrighe runs first, and MODrighe2 then works on whatever DataGridView1 and the totals
        ' grids hold after it.
        MODrighe()
        MODrighe2()


    End Sub

    Private Sub MODrighe2()
        ' Any runtime error jumps to L0, which leaves the remaining rows unprocessed.
        On Error GoTo L0

        ' With an empty grid nothing is recalculated, and control falls through to L0 with no
        ' error.
        If DataGridView1.RowCount > 0 Then

            Dim e As Integer
            Dim sconto1 As String
            Dim sconto2 As String
            Dim sconto3 As String
            Dim sconto4 As String
            Dim sconto5 As String
            Dim prezzovuoto As Object
            Dim TT As Integer
            Dim JJ As Integer

            Dim TOTAVGIVA As Double
            Dim TOTIVA As Double
            Dim TOTRIGA As Object
            Dim QTAU As Double
            Dim PU As Double
            Dim SCONTOU As Double
            Dim colonnamerce As Integer
            Dim colonnaiva As Integer


            For e = 0 To DataGridView1.RowCount - 1

                ' Only rows whose column 6 value lies strictly between FIVA2 and FIVA4 are
                ' touched; every other row keeps its rate and totals.
                If DataGridView1.Rows(e).Cells(6).Value.ToString > FIVA2 And DataGridView1.Rows(e).Cells(6).Value.ToString < FIVA4 Then

                    Dim row As Integer = 0

                    ' Row 2 of DataGridView2 is the totals line that receives this row's figures.
                    row = 2
                    colonnamerce = FIVA3

                    ' Price and quantity are read before the totals change, so text that is
                    ' not a number stops here and leaves the totals as they were.
                    PU = DataGridView1.Rows(e).Cells(4).Value
                    QTAU = DataGridView1.Rows(e).Cells(1).Value
                    ' The row's old column 5, 7 and 8 values are subtracted first, so that adding
                    ' the recomputed values later replaces its contribution instead of counting it
                    ' twice. An error after this point leaves the totals without this row.
                    DataGridView2.Rows(row).Cells(0).Value = Math.Round(DataGridView2.Rows(row).Cells(0).Value - DataGridView1.Rows(e).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(row).Cells(2).Value = Math.Round(DataGridView2.Rows(row).Cells(2).Value - DataGridView1.Rows(e).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(row).Cells(3).Value = Math.Round(DataGridView2.Rows(row).Cells(3).Value - DataGridView1.Rows(e).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(e).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(e).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    If UBound(Split(TextBox12.Text, ",")) = 1 Then prezzovuoto = "" Else prezzovuoto = ",00"

                    ' The row's rate is set to FIVA3 before the total is recomputed, so both
                    ' branches below use the new rate.
                    DataGridView1.Rows(e).Cells(6).Value = FIVA3
                    If DataGridView1.Rows(e).Cells(7).Value <> 0 Then
                        PU = DataGridView1.Rows(e).Cells(4).Value
                        SCONTOU = DataGridView1.Rows(e).Cells(7).Value
                        QTAU = DataGridView1.Rows(e).Cells(1).Value

                        colonnaiva = FIVA3

                        ' With a discount: price 10, quantity 3, discount 6, rate 22 gives net 24,
                        ' and the total is (10 + (10 - 6/3) * 22/100) * 3 - 6 = 29.28, which is
                        ' net plus 5.28 tax.
                        TOTAVGIVA = Math.Round(PU * QTAU - SCONTOU, 2, MidpointRounding.AwayFromZero)
                        TOTIVA = Math.Round(TOTAVGIVA * colonnaiva / 100, 2, MidpointRounding.AwayFromZero)
                        TOTRIGA = Math.Round((PU + (PU - SCONTOU / QTAU) * colonnaiva / 100) * QTAU - SCONTOU, 2, MidpointRounding.AwayFromZero)
                        DataGridView1.Rows(e).Cells(8).Value = TOTRIGA
                    Else

                        ' With no discount, the gross unit price is rounded first and then
                        ' multiplied: price 10, rate 22 gives 12.20, times 3 gives 36.60.
                        DataGridView1.Rows(e).Cells(8).Value = Math.Round(Math.Round((DataGridView1.Rows(e).Cells(4).Value + DataGridView1.Rows(e).Cells(4).Value * (DataGridView1.Rows(e).Cells(6).Value / 100)) - DataGridView1.Rows(e).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(e).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

                    End If
                    ' The recomputed figures are added back. Where a cell operand is multiplied by
                    ' 1, the product is numeric, so + adds instead of joining text.
                    DataGridView2.Rows(row).Cells(0).Value = (DataGridView2.Rows(row).Cells(0).Value + DataGridView1.Rows(e).Cells(5).Value) * 1
                    DataGridView2.Rows(row).Cells(2).Value = DataGridView2.Rows(row).Cells(2).Value + DataGridView1.Rows(e).Cells(7).Value * 1
                    DataGridView2.Rows(row).Cells(3).Value = (DataGridView2.Rows(row).Cells(3).Value + DataGridView1.Rows(e).Cells(8).Value) * 1
                    DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(e).Cells(7).Value * 1

                    DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(e).Cells(8).Value * 1

                    prezzovuoto = ""
                    ' Pads to two decimals with a comma: "12,5" becomes "12,50", "12," becomes
                    ' "12,00", and a value with no comma such as "12" becomes "12,00". A value
                    ' with more than one comma also gets ",00" added.
                    sconto2 = DataGridView1.Rows(e).Cells(4).Value

                    If UBound(Split(sconto2, ",")) = 1 Then
                        If sconto2.LastIndexOf(",") = sconto2.Length - 2 Then
                            prezzovuoto = "0"
                        ElseIf sconto2.LastIndexOf(",") = sconto2.Length - 1 Then
                            prezzovuoto = "00"
                        Else
                            prezzovuoto = ""
                        End If
                    Else
                        prezzovuoto = ",00"
                    End If
                    DataGridView1.Rows(e).Cells(4).Value = sconto2 & prezzovuoto


                    ' The same padding rule is applied in turn to columns 5, 7 and 8, which leaves
                    ' those cells holding text.
                    sconto1 = DataGridView1.Rows(e).Cells(5).Value
                    prezzovuoto = ""
                    If UBound(Split(sconto1, ",")) = 1 Then
                        If sconto1.LastIndexOf(",") = sconto1.Length - 2 Then
                            prezzovuoto = "0"
                        ElseIf sconto1.LastIndexOf(",") = sconto1.Length - 1 Then
                            prezzovuoto = "00"
                        Else
                            prezzovuoto = ""
                        End If
                    Else
                        prezzovuoto = ",00"
                    End If
                    DataGridView1.Rows(e).Cells(5).Value = sconto1 & prezzovuoto


                    sconto3 = DataGridView1.Rows(e).Cells(7).Value
                    prezzovuoto = ""
                    If UBound(Split(sconto3, ",")) = 1 Then
                        If sconto3.LastIndexOf(",") = sconto3.Length - 2 Then
                            prezzovuoto = "0"
                        ElseIf sconto3.LastIndexOf(",") = sconto3.Length - 1 Then
                            prezzovuoto = "00"
                        Else
                            prezzovuoto = ""
                        End If
                    Else
                        prezzovuoto = ",00"
                    End If
                    DataGridView1.Rows(e).Cells(7).Value = sconto3 & prezzovuoto

                    sconto4 = DataGridView1.Rows(e).Cells(8).Value
                    prezzovuoto = ""
                    If UBound(Split(sconto4, ",")) = 1 Then
                        If sconto4.LastIndexOf(",") = sconto4.Length - 2 Then
                            prezzovuoto = "0"
                        ElseIf sconto4.LastIndexOf(",") = sconto4.Length - 1 Then
                            prezzovuoto = "00"
                        Else
                            prezzovuoto = ""
                        End If
                    Else
                        prezzovuoto = ",00"
                    End If
                    DataGridView1.Rows(e).Cells(8).Value = sconto4 & prezzovuoto


                    sconto5 = ""

                    ' change decimals 

                    For TT = 0 To 3

                        ' Columns 0, 2 and 3 of the first four DataGridView2 rows are padded, and
                        ' column 1 is skipped. The grid needs at least four rows and four columns,
                        ' otherwise the error handler takes over. This repeats for each matching
                        ' row.
                        For JJ = 0 To 3
                            If JJ <> 1 Then
                                sconto5 = DataGridView2.Rows(TT).Cells(JJ).Value
                                prezzovuoto = ""
                                If UBound(Split(sconto5, ",")) = 1 Then
                                    If sconto5.LastIndexOf(",") = sconto5.Length - 2 Then
                                        prezzovuoto = "0"
                                    ElseIf sconto5.LastIndexOf(",") = sconto5.Length - 1 Then
                                        prezzovuoto = "00"
                                    Else
                                        prezzovuoto = ""
                                    End If
                                Else
                                    prezzovuoto = ",00"
                                End If
                                DataGridView2.Rows(TT).Cells(JJ).Value = sconto5 & prezzovuoto

                            End If

                        Next
                    Next
                    sconto5 = ""
                    ' The two totals cells in DataGridView3 row 0 get the same two-decimal
                    ' padding.
                    For JJ = 0 To 1
                        sconto5 = DataGridView3.Rows(0).Cells(JJ).Value
                        prezzovuoto = ""
                        If UBound(Split(sconto5, ",")) = 1 Then
                            If sconto5.LastIndexOf(",") = sconto5.Length - 2 Then
                                prezzovuoto = "0"
                            ElseIf sconto5.LastIndexOf(",") = sconto5.Length - 1 Then
                                prezzovuoto = "00"
                            Else
                                prezzovuoto = ""
                            End If
                        Else
                            prezzovuoto = ",00"
                        End If
                        DataGridView3.Rows(0).Cells(JJ).Value = sconto5 & prezzovuoto
                    Next

                End If
            Next


        End If


L0:
        ' Normal completion also reaches L0 with no error, so the message and log only appear
        ' after a failure. The log line is appended to Error.log in the startup folder with the
        ' day, month, year, hour and minute.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub
End Class
