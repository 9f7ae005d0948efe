' Handles the line items of an invoice entry form. inserisciriga reads the entry controls and
' appends a row to DataGridView1 with quantity, price, VAT rate, value discount and a
' VAT-inclusive total, and switches the form to manual VAT when the rate is 0 or not numeric.
' Clicking a row copies it back into the entry controls. Right-clicking deletes it and subtracts
' its amounts from the per-rate totals in DataGridView2 and the overall totals in DataGridView3.
' controlloartiva then recomputes ARTIVA from the remaining rows, and cancellatutto resets the
' grids, the customer fields and NewNum.
Imports System.IO
Imports System.Math

Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form


#Region "griglia"
    ''' <summary>
    ''' Every new row is written as the last row, so each cell reference uses Rows.Count - 1. Cell 4
    ''' holds the price rounded to 2 decimals and cell 9 the same price rounded to 3. Cell 5 is
    ''' quantity times price, cell 7 the value discount and cell 8 the line total including VAT.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo gesterr
        DataGridView1.Rows.Add(1)
        Dim decimali As Object, decimaliMOD, importo, ScontoVal, ImpScon, Privo, Iva, IvaUni As Double, Ivatot As Integer, ImpIVA As Double, totale As Object
        ' Exactly one comma in the text gives an upper bound of 1, and then no suffix is added.
        ' Without a comma, ",00" is appended, so the text "12" is stored as "12,00".
        If UBound(Split(TextBox12.Text, ",", -1)) = 1 Then
            decimali = ""
        Else : decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        ' If parsing fails, TryParse leaves importo at 0, so an invalid price is stored as 0
        ' rather than raising an error.
        Double.TryParse(TextBox12.Text, importo)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Round(importo, 2, MidpointRounding.AwayFromZero).ToString & decimali
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Round(importo, 3, MidpointRounding.AwayFromZero).ToString & decimali

        ' VB's Or evaluates both sides. Both an empty box and a typed non-number land in the
        ' manual-VAT branch.
        If ComboBox3.Text = "0" Or Not IsNumeric(ComboBox3.Text) Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1 'FATTURA BLOCCATA PER INSERIMENTO MANUALE IVA
            ComboBox6.Enabled = False
        Else : DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",", -1)) = 1 Then
            decimali = ""
        Else
            decimali = ",00"
        End If
        ' Multiplying by 1 converts the text to a number through implicit conversion. Text that
        ' cannot be converted raises an error that jumps to gesterr after the row has already been
        ' added.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & decimali 'SCONTO IN VALORE

        ' Taxable amount before discount, for example quantity 3 times price 10,00 gives 30.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Privo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            IvaUni = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            ScontoVal = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            Iva = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            IVATOT = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            ' Discounted taxable amount for the line, rounded to cents. For price 10, quantity 2
            ' and discount 2 this gives 18.
            ImpScon = Round(IvaUni * Iva - ScontoVal, 2, MidpointRounding.AwayFromZero)
            ImpIVA = Round(ImpScon * IVATOT / 100, 2, MidpointRounding.AwayFromZero)
            ' VAT is charged on the unit price less its share of the discount, then the whole
            ' discount is taken off. For price 10, quantity 2, discount 2 and rate 22: 10 - 2/2 =
            ' 9, VAT per unit is 1,98, (10 + 1,98) × 2 - 2 = 21,96, which is 18 net plus 3,96 VAT.
            totale = Round(((IvaUni + ((IvaUni - (ScontoVal / Iva))) * IVATOT / 100)) * Iva - ScontoVal, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = totale
        Else
            Double.TryParse(TextBox12.Text, importo)
            decimaliMOD = Round(importo, 3, MidpointRounding.AwayFromZero)
            importo = decimaliMOD
            ' Without a discount, the gross unit price is rounded to cents before it is multiplied
            ' by the quantity. For price 10, rate 22 and quantity 3: 10 + 2,2 = 12,2, then 12,2 ×
            ' 3 = 36,6.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Round(Round((((importo) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

' Normal completion also falls through to this label. In that case Err.Number is 0 and nothing is
' shown or logged.
gesterr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line per error to Error.log in the application's startup folder,
            ' creating the file if it does not exist.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Clears the entry fields for the next line. ComboBox5 keeps its value.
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
    ''' The price is reloaded from cell 9, the 3-decimal copy, rather than from cell 4. The row is
    ''' chosen by CurrentRow, not by the clicked cell's index. Button10 is shown only while a row is
    ''' loaded into the controls.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button10.Visible = True
        End If
    End Sub

    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo gesterr
        ' And is not short-circuiting, but both conditions are plain values here, so evaluating
        ' both has no side effect.
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then
                Dim i As Integer = 0, z, id As Integer
                Dim aliquota As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                ' The row's VAT rate is matched against the four rates on Principale to find its
                ' row in DataGridView2. Because i starts at 0, a rate matching none of them is
                ' subtracted from row 0.
                If aliquota = Principale.IVA1.Text Then
                    i = 0
                    id = Principale.IVA1.Text
                ElseIf aliquota = Principale.IVA2.Text Then
                    i = 1
                    id = Principale.IVA2.Text
                ElseIf aliquota = Principale.IVA3.Text Then
                    i = 2
                    id = Principale.IVA3.Text
                ElseIf aliquota = Principale.IVA4.Text Then
                    i = 3
                    id = Principale.IVA4.Text
                End If
                ' The row's amounts are subtracted before the row is removed, because the
                ' subtractions read them through CurrentRow.
                DataGridView2.Rows(i).Cells(0).Value = Round(DataGridView2.Rows(i).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(i).Cells(2).Value = Round(DataGridView2.Rows(i).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(i).Cells(3).Value = Round(DataGridView2.Rows(i).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(0).Value = Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' Once the last line is gone, all four rate rows and the totals are reset to
                ' "0,00" instead of keeping rounding residue, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    z = 0
                    Do Until z = 4
                        DataGridView2.Rows(z).Cells(0).Value = "0,00"  'ART %
                        DataGridView2.Rows(z).Cells(2).Value = "0,00"  'PRIVO
                        DataGridView2.Rows(z).Cells(3).Value = "0,00"  'IVA
                        z = z + 1
                    Loop
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Runs on any right-click over a non-empty grid, even when the deletion is declined.
            Button10.Visible = False
        End If
        ' Runs on every mouse button press, including left-clicks. sistemadecimaliMOD is called
        ' only while rows remain.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then sistemadecimaliMOD()
gesterr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Sets ARTIVA to 0 and hides ComboBox6, TextBox13, Label17 and Label18 unless some line has
    ''' VAT rate "0". In that case ARTIVA becomes 1 and those controls are shown, with ComboBox6
    ''' locked.
    ''' </summary>
    Private Sub controlloartiva()
        Dim z As Integer
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For z = 0 To DataGridView1.RowCount - 1
            ' The first line with rate "0" switches to manual VAT and ends the scan. An empty grid
            ' is reset before the loop.
            If DataGridView1.Rows(z).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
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

    ''' <summary>
    ''' numerofattura runs before the grids are cleared.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = vbYes Then
            numerofattura()
            cancellatutto()
        End If
    End Sub

    ''' <summary>
    ''' Assumes DataGridView2 has at least four rows, one per rate IVA1 to IVA4, and that
    ''' DataGridView3 has a first row holding the overall totals.
    ''' </summary>
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()
        Dim z As Integer = 0
        Do Until z = 4
            DataGridView2.Rows(z).Cells(0).Value = "0,00"
            DataGridView2.Rows(z).Cells(2).Value = "0,00"
            DataGridView2.Rows(z).Cells(3).Value = "0,00"
            z = z + 1
        Loop
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button10.Visible = False
        ' NewNum is reset together with the lines, so a cleared invoice starts from 0.
        NewNum = 0
    End Sub

    Private Sub cancelladaticliente()
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox22.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
    End Sub
#End Region

    ''' <summary>
    ''' Marking every key press as handled blocks typing, so ComboBox4 changes only by choosing from
    ''' its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Button6 is enabled only when Button3 and Button5 are both enabled at the moment of
    ''' selection. Otherwise it is disabled.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else : Button6.Enabled = False
        End If
    End Sub


    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click 'STAMPA FT
        ' A new PrintDialog is created on each click, replacing the previous instance.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub

End Class
