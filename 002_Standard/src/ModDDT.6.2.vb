' Writes the values edited in the form's input controls back into the currently selected row of
' DataGridView1 and then recomputes that row's amount and its total with tax. Column 1 holds the
' quantity, column 4 the unit price, 5 the amount, 6 the tax rate, 7 the discount and 8 the total
' with tax. Any runtime error jumps to a handler that shows a message box and appends a line to
' Error.log beside the executable.
Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    Private Sub modificariga()
        On Error GoTo hell


        Dim virgolatexte As Object
        Dim virgolasconto As Object


        ' Split on comma yields two parts only when the text has exactly one comma. So "5,5" is
        ' kept as is, while "5" becomes "5,00"; "1,2,3" would also get ",00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            virgolatexte = ""
        Else
            virgolatexte = ",00"
        End If

        ' Every write targets CurrentRow, so a row must be selected before this runs or the error
        ' handler is reached.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value = TextBox12.Text & virgolatexte


        ' The exempt choice zeroes the rate, sets ARTIVA to 1 and disables ComboBox6. Text outside
        ' the listed values leaves cell 6 unchanged.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False

        End If
        If ComboBox3.Text() = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text() = "20" Then
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value = ComboBox3.Text

        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            virgolasconto = ""
        Else
            virgolasconto = ",00"
        End If

        ' Multiplication binds tighter than &, so the discount text is turned into a number first
        ' and the decimal suffix is appended to its string form.
        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value = 1 * TextBox14.Text & virgolasconto


        DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
        Dim primovalore As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value

        ' Any discount other than 0, one below 1 as well, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim calcolosconti As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            Dim scontovalore As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
            Dim qnt As Double = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
            Dim tassa As Integer
            Select Case ComboBox3.Text
                Case "Esente"
                    tassa = 0
                Case "4"
                    tassa = 4
                Case "10"
                    tassa = 10
                Case "20"
                    tassa = 20
                Case Else

            End Select
            ' Worked example with price 10, quantity 2, discount 2 and rate 10: totaleesente is
            ' 18, and totaleconIva is (10 + (10 - 1) * 0.1) * 2 - 2 = 19.8, which equals 18 * 1.1.
            Dim totaleesente As Double = Math.Round(calcolosconti * qnt - scontovalore, 2, MidpointRounding.AwayFromZero)
            Dim ImpostaIva As Double = Math.Round(totaleesente * tassa / 100, 2, MidpointRounding.AwayFromZero)
            Dim totaleconIva As Object = Math.Round((calcolosconti + ((calcolosconti - scontovalore / qnt) * tassa / 100)) * qnt - scontovalore, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = totaleconIva
        Else
            ' With no discount, price plus tax minus the discount cell is rounded per unit, then
            ' multiplied by quantity. For example, 10 at rate 10 with quantity 3 gives 11 * 3 =
            ' 33.
            DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value = Math.Round((DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value * (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value
        End If


' Normal execution also falls through to this label, but there Err.Number is 0, so nothing is
' reported.
hell:
        Dim errore As Int32 = Err.Number
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & errore.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'Write error in file
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString _
                & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
