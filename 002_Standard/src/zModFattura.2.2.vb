' Builds and edits invoice lines in a Windows Forms grid. Input fields become a row holding a
' quantity, two roundings of the price, a VAT rate, an amount and a line total. Clicking a row
' copies it back into the fields, and right-clicking deletes it after confirmation, subtracting
' its values from the four-row per-rate totals grid and the one-row overall totals grid. The
' form-level ARTIVA flag and the visibility of a group of controls follow whether any line has a
' zero rate. Errors in the add and delete paths are shown to the user and appended to Error.log
' beside the executable.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one row from the input controls: cell 0 ComboBox2, 1 TextBox10 (the multiplier), 2
    ''' ComboBox5, 3 TextBox11, 4 and 9 the TextBox12 price rounded to 2 and 3 places, 6 the rate, 7
    ''' the TextBox14 amount, and 5 and 8 derived totals. The click, delete and zero-rate routines
    ''' read these exact cell positions.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo Terr
        Dim FIVA As Integer
        Dim virgola
        Dim valore As Double
        Dim calcolo1 As Double
        Dim calcolo2 As Double
        Dim totale As Object
        Dim sospeso As Double
        Dim resoalfornitore As Double
        Dim totreso As Double
        Dim calcolo As Double

        DataGridView1.Rows.Add(1)
        ' Exactly one comma in the text leaves the suffix empty; any other count appends ",00", so
        ' "12" is shown as "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            virgola = ""
        Else
            virgola = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        ' On unparsable text TryParse leaves valore at 0, so the row gets a zero price instead of
        ' raising an error.
        Double.TryParse(TextBox12.Text, valore)
        Dim arrotondato As Double = Math.Round(valore, 2, MidpointRounding.AwayFromZero)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = arrotondato.ToString & virgola
        Dim arrotondatonet As Double = Math.Round(valore, 3, MidpointRounding.AwayFromZero)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = arrotondatonet.ToString & virgola
        ' A zero or non-numeric rate is stored as 0, sets ARTIVA and locks ComboBox6;
        ' controlloartiva later recomputes this state from all rows.
        If ComboBox3.Text = "0" Or IsNumeric(ComboBox3.Text) = False Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            virgola = ""
        Else
            virgola = ",00"
        End If
        ' CDbl raises an error on empty or non-numeric text, and control then jumps to Terr with
        ' the new row already in the grid and only cells 0 to 6 filled.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * CDbl(TextBox14.Text) & virgola
        ' Cell 5 is cell 1 times the 2-place price, e.g. 2 × 10 = 20; the delete handler subtracts
        ' it from the matching per-rate row.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        calcolo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any nonzero amount, whole or fractional, takes this branch, where it is subtracted
        ' once.
        If CDbl(TextBox14.Text) <> 0 Then
            '*******Resa Fustini
            resoalfornitore = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            sospeso = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            totreso = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            FIVA = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            calcolo1 = Math.Round(resoalfornitore * totreso - sospeso, 2, MidpointRounding.AwayFromZero)
            calcolo2 = Math.Round((calcolo1 * FIVA) / 100, 2, MidpointRounding.AwayFromZero)
            ' Line total when the cell 7 amount is nonzero. VAT is charged on the
            ' cell 9 price less that amount's share per unit, then the amount is taken off once.
            ' With price 10, cell 1 = 2, amount 4 and VAT 22: (10 + (10 - 2) × 0.22) × 2 - 4 =
            ' 19.52.
            totale = Math.Round((resoalfornitore + (resoalfornitore - (sospeso / totreso)) * FIVA / 100) * totreso - sospeso, 2, MidpointRounding.AwayFromZero)
            ' Cell 8 holds the line total that the delete handler subtracts from both totals
            ' grids.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = totale
        Else
            Double.TryParse(TextBox12.Text, valore)
            arrotondato = Math.Round(valore, 3, MidpointRounding.AwayFromZero)
            ' Rebuilds the 3-place price with the same comma rule; the string is converted back to
            ' Double on assignment to valore.
            valore = arrotondato.ToString & IIf(UBound(Split(TextBox12.Text, ",")) = 1, "", ",00")
            ' Here cell 7 is zero, so with price 10, rate 22 and cell 1 = 2: round(10 + 10 × 0.22,
            ' 2) = 12.2, then 12.2 × 2 = 24.4.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(valore + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
        Exit Sub
Terr:
        ' Shows the error number and form name, then appends a line with date, time, number, Erl
        ' and description to Error.log in the startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Empties the entry fields for the next line; ComboBox5 and the grid are left untouched.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    ''' <summary>
    ''' Loads the current row back into the entry fields and shows Button2. TextBox12 receives the
    ''' 3-place price from cell 9, not the 2-place display in cell 4.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ' riempiiva runs before ComboBox3 receives the row's rate, so the rate text is written
            ' last.
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button2.Visible = True
        End If
    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo Terr
        ' Acts only on a right button press with at least one row. Confirming removes the current
        ' row after taking its figures out of the totals.
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo) = vbYes Then
                Dim vaint As Integer
                Dim valind As Integer = 0
                Dim FIVA As String
                Dim i As Integer
                FIVA = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                ' Finds which of the four rate slots matches the row's rate text; the slot index
                ' is the DataGridView2 row. A rate matching none leaves valind at 0, so the first
                ' slot is reduced.
                If FIVA = CStr(FIVA1) Then
                    valind = 0
                    vaint = FIVA1
                ElseIf FIVA = CStr(FIVA2) Then
                    valind = 1
                    vaint = FIVA2
                ElseIf FIVA = CStr(FIVA3) Then
                    valind = 2
                    vaint = FIVA3
                ElseIf FIVA = CStr(FIVA4) Then
                    valind = 3
                    vaint = FIVA4
                End If
                ' Subtracts the row's cell 5, cell 7 and cell 8 from that slot's columns 0, 2 and
                ' 3, each result rounded to 2 places.
                DataGridView2.Rows(valind).Cells(0).Value = Math.Round(DataGridView2.Rows(valind).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(valind).Cells(2).Value = Math.Round(DataGridView2.Rows(valind).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(valind).Cells(3).Value = Math.Round(DataGridView2.Rows(valind).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' The overall totals lose the same cell 7 and cell 8 amounts.
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' After the last row is gone every total is reset to the "0,00" text and Button6
                ' is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For i = 0 To 3
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button2 is hidden after any right-click on a non-empty grid, whether or not the user
            ' confirmed.
            Button2.Visible = False
        End If
        ' Runs on every mouse press, left clicks included, and on the error-free path after a
        ' deletion; sistemadecimaliMOD runs only while rows remain.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then sistemadecimaliMOD()
        Exit Sub
Terr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Scans the rows in order and stops at the first rate of 0, setting ARTIVA to 1 and showing
    ''' ComboBox6 (disabled), TextBox13 and two labels. If no row has rate 0, the last pass leaves
    ''' ARTIVA at 0 and those controls hidden. With no rows nothing changes.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1 Step 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", vbYesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Empties the line grid, writes "0,00" into the four per-rate rows and the overall row, clears
    ''' the customer fields and hides Button2.
    ''' </summary>
    Private Sub cancellafattura()
        Dim i As Integer
        DataGridView1.Rows.Clear()

        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button2.Visible = False
    End Sub

    Private Sub cancelladaticliente()
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox22.Text = ""
        TextBox23.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every key handled blocks typing, so ComboBox4 changes only through selection
        ' from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' "=" binds tighter than "And", so Button6 is enabled only when Button3 and Button5 are
        ' both enabled.
        If Button3.Enabled And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new PrintDialog replaces the previous one on each click, and the dialog result is not
        ' read here.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub
End Class
