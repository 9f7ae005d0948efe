' Builds rows in DataGridView1 and keeps the form's controls in step with each other. A
' prescription row is computed from values on SchedaCliente: the gross price has its percentage
' rate taken out, then quantity, description, rate and totals go into a new last row, and any
' error is shown in a message box and appended to Error.log. Three text-change handlers share one
' rule that shows or hides PictureBox3, Label28 and the radio buttons and decides which radio is
' checked. Other handlers block typing in ComboBox7, let the number in TextBox1 only rise, and
' hint at how to add rows to an empty grid.
Partial Public Class InsFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one visit row to DataGridView1, reading quantity, price, rate and visit type from
    ''' SchedaCliente, and sets ComboBox3 to the same rate.
    ''' </summary>
    Private Sub inseriscirigaPrescrizione()

        ' If any conversion fails, control jumps to errred. The row is added only once the price
        ' and rate have converted.
        On Error GoTo errred

        ' Takes the percentage rate out of the gross price, with Int truncating the rate first.
        ' Example: price 122 and rate 22 give 122 / 1.22 = 100.
        Dim f1 As Double = (SchedaCliente.TextBox90.Text / (1 + (Int(SchedaCliente.ComboBox13.Text) / 100)))
        ' The net price is kept at two decimals for the unit price in cell 4 and at three decimals
        ' for cell 9.
        Dim f2 As Double = Math.Round(f1, 2, MidpointRounding.AwayFromZero)
        Dim f3 As Double = Math.Round(f1, 3, MidpointRounding.AwayFromZero)
        ' Every cell below is written to the last row, so this must be the row just added. A
        ' failure after this point leaves the row in the grid with only the cells set so far.
        DataGridView1.Rows.Add(1)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = "n°"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = SchedaCliente.TextBox89.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ""
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = "Visita Oculistica " & SchedaCliente.ComboBox2.Text

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = f2

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = f3
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = SchedaCliente.ComboBox13.Text
        ComboBox3.Text = SchedaCliente.ComboBox13.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = "0,00"

        ' Cell 5 is quantity times the two-decimal net price, e.g. 2 × 100 = 200.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' Cell 8 adds the rate back onto the net price, subtracts cell 7, rounds to two decimals,
        ' then multiplies by quantity. With price 100, rate 22, cell 7 zero and quantity 2, it is
        ' 122 × 2 = 244.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

errred:
        ' Reached also after a clean run, because control falls through to the label; Err.Number
        ' is then 0 and nothing happens.
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends a dated entry with the error number and description to Error.log in the
            ' application's startup folder.
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", "" & DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else

        End If
    End Sub
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        ' Discards every typed key, so the value can change only by picking from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        numerofattura()
    End Sub

    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        ' All three handlers run this same rule, so the result depends only on the current texts,
        ' not on which box changed. All three filled shows the picture, label and both radios.
        ' TextBox20 filled with another box empty hides them and checks RadioButton1. TextBox20
        ' empty hides them and checks RadioButton2.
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

    Private Sub TextBox19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox19.TextChanged
        ' Same rule as the TextBox20 handler.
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

    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        ' Same rule as the TextBox20 handler.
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

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ' TextBox1's text is passed as the dialog's title, not its default answer. Cancelling
        ' returns an empty string, which fails TryParse and shows the error message.
        Dim str As String = InputBox("Numero Fattura", TextBox1.Text)

        If Integer.TryParse(str, NewNum) Then
            ' Only a larger number replaces TextBox1; an equal or smaller valid number is ignored
            ' without a message.
            If NewNum > Int(TextBox1.Text) Then

                TextBox1.Text = NewNum

            End If
        Else
            MsgBox("Immissione errata!", vbCritical)
        End If
    End Sub

    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        ' The hint appears only while the grid has no rows; clicks on a grid that has rows do
        ' nothing here.
        If DataGridView1.RowCount = 0 Then
            MsgBox("Per inserire una riga usare gli appositi campi in basso e poi premere il tasto ""inserisci riga"".", MsgBoxStyle.Information)
        End If

    End Sub
End Class
