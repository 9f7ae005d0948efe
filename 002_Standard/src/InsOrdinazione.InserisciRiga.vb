' Builds the lines of an order in DataGridView1 from the input controls and keeps running totals
' of them. inserisciriga turns the inputs into a new last row, working out the line amount, the
' discount and the total with tax. aggiornatotali (last row) or aggiornatotaliMOD (current row)
' then adds that row into one of four per-rate rows of DataGridView2, chosen by matching the rate
' against Principale.IVA1 to IVA4, and into the single row of DataGridView3. A right-click
' deletion subtracts the same cells again before removing the row. The grids and the ARTIVA flag
' are the state these methods share; each error handler appends a line to Error.log next to the
' executable.
Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Late-bound flag: 1 once a row with rate 0 exists (set by inserisciriga and controlloartiva),
    ''' 0 when none does.
    ''' </summary>
    Dim ARTIVA
    ''' <summary>
    ''' Folds the last row of DataGridView1 into the totals, so it only gives the right result once
    ''' inserisciriga has added that row; the pairs added are cell 5 to DataGridView2 cell 0, cell 7
    ''' to cell 2 and cell 8 to cell 3.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errorHandler
        Dim i As Integer
        Dim z As Integer = 0
        i = CInt(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value)
        ' Picks the DataGridView2 row for the rate: IVA1 to IVA4 give rows 0 to 3. A rate matching
        ' none of them leaves z at 0, so its amounts land in the first row.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                z = 0
            Case Principale.IVA2.Text
                z = 1
            Case Principale.IVA3.Text
                z = 2
            Case Principale.IVA4.Text
                z = 3
        End Select
        ' Imponibile: 
        DataGridView2.Rows(z).Cells(0).Value = (DataGridView2.Rows(z).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Cell 7 holds text such as "4,00"; multiplying by 1 turns it into a number, so the
        ' late-bound + adds rather than joining strings.
        DataGridView2.Rows(z).Cells(2).Value = DataGridView2.Rows(z).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        ' Iva:
        DataGridView2.Rows(z).Cells(3).Value = (DataGridView2.Rows(z).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' Imponibile
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        ' Iva:
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

' Execution also falls into this label after a clean run; Err.Number is then 0 and nothing
' happens.
errorHandler:

        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & CStr(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                      "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The True argument appends to the log. Day, month, hour and minute are written
            ' without zero padding.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf, True)

        End If
    End Sub
    ''' <summary>
    ''' Same totals update as aggiornatotali, but it reads DataGridView1.CurrentRow instead of the
    ''' last row. It adds only; it does not take off any amounts counted for that row before.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errorHandler
        Dim i As Integer
        Dim z As Integer = 0
        ' Same rate-to-row mapping as aggiornatotali; an unmatched rate again falls to row 0.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                z = 0
                i = CInt(Principale.IVA1.Text)
            Case Principale.IVA2.Text
                z = 1
                i = CInt(Principale.IVA2.Text)
            Case Principale.IVA3.Text
                z = 2
                i = CInt(Principale.IVA3.Text)
            Case Principale.IVA4.Text
                z = 3
                i = CInt(Principale.IVA4.Text)
        End Select
        ' Imponibile:
        DataGridView2.Rows(z).Cells(0).Value = (DataGridView2.Rows(z).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1

        DataGridView2.Rows(z).Cells(2).Value = (DataGridView2.Rows(z).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1))
        ' Iva:
        DataGridView2.Rows(z).Cells(3).Value = (DataGridView2.Rows(z).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1
        ' Imponibile
        DataGridView3.Rows(0).Cells(0).Value = (DataGridView3.Rows(0).Cells(0).Value) + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        ' Iva:
        DataGridView3.Rows(0).Cells(1).Value = (DataGridView3.Rows(0).Cells(1).Value) + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1
errorHandler:

        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & CStr(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                       "Contattare il Fornitore del Software per segnalare l'errore.")
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf, True)

        End If
    End Sub
    ''' <summary>
    ''' Builds one order line from the inputs. Cells: 0 ComboBox2, 1 quantity, 2 description, 3
    ''' TextBox11, 4 unit price to 2 places, 5 quantity times price, 6 rate, 7 discount amount, 8
    ''' line total with tax, 9 unit price to 3 places.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errorHandler
        Dim vv
        Dim S
        Dim I As Double
        Dim A As Integer
        Dim C As Double
        Dim c2 As Double
        Dim S2 As Double
        Dim m
        ' The row is added first and every later step addresses it as Rows.Count - 1. This lets
        ' the error handler remove exactly this row if any step fails.
        DataGridView1.Rows.Add(1)
        ' vv is the suffix for the price text: no suffix when the input already has one comma.
        ' Otherwise ",00" is added, so "12" is stored as "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            vv = ""
        Else : vv = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        Dim x As Double
        ' If the text does not parse, TryParse leaves x at 0, so the price becomes 0 rather than
        ' raising an error.
        Double.TryParse(TextBox12.Text, x)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = (Math.Round(x, 2, MidpointRounding.AwayFromZero)).ToString() + vv
        ' Cell 9 keeps three decimals for the tax-inclusive total below, and CellClick loads it
        ' back into TextBox12.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = (Math.Round(x, 3, MidpointRounding.AwayFromZero)).ToString() + vv
        ' Rate "0" marks an exempt line: it sets ARTIVA and locks ComboBox6, matching what
        ' controlloartiva does for such rows.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            vv = ""
        Else : vv = ",00"
        End If
        ' CDbl raises an error on an empty discount, so the field must hold at least "0". The
        ' handler takes the row added above off the grid again.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (CDbl(TextBox14.Text) * 1) & vv
        ' 5 = 1*4 (QTA * PUnit)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value) * CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        ' 5 - 7
        S = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If Not CDbl(TextBox14.Text) = 0 Then

            ' This branch works out (qty × price − discount) × (1 + rate/100), with the discount
            ' taken as an amount for the whole line.
            c2 = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value)
            S2 = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
            I = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value)
            A = CInt(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value)

            C = Math.Round((c2 * I - S2), 2, MidpointRounding.AwayFromZero)

            m = Math.Round((C * A) / 100, 2, MidpointRounding.AwayFromZero)

            ' Written as price plus tax on the per-unit net, times qty, minus discount. Example:
            ' price 10, qty 2, discount 4, rate 22: (10 + (10 − 2) × 0,22) × 2 − 4 = 19,52, which
            ' equals 16 × 1,22.
            m = Math.Round(((c2 + ((c2 - (S2 / I)) * A) / 100) * I - S2), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = m
        Else
            ' With no discount, the total reduces to qty × price × (1 + rate/100). Example: price
            ' 10, rate 22, qty 2: (10 + 2,2 − 0) × 2 = 24,40.
            Double.TryParse(TextBox12.Text, x)
            x = Math.Round(x, 3, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(((x + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
errorHandler:

        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & CStr(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                 "Contattare il Fornitore del Software per segnalare l'errore.")
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf, True)
            ' Takes off the row added at the start, so a failed insert leaves no half-filled line
            ' in the grid.
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)

        End If
    End Sub

    ''' <summary>
    ''' Empties the inputs that inserisciriga reads, except ComboBox5, which keeps its text.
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
    ''' Loads the clicked row back into the input controls. TextBox12 gets the 3-decimal price from
    ''' cell 9 rather than the rounded cell 4, and Button10 is then shown.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If Not DataGridView1.RowCount = 0 Then
            ComboBox2.SelectedItem = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString)
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString)
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button10.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' A right-click asks for confirmation, then reverses the row's share of the totals and deletes
    ''' the row. controlloartiva runs after every mouse press on the grid, whatever the button.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errorHandler
        Dim i As Integer
        Dim iva As Integer = 0
        Dim k As Integer
        If (e.Button = Windows.Forms.MouseButtons.Right) And (DataGridView1.Rows.Count > 0) Then

            If MsgBox("Eliminare la riga selezionata? " + vbCrLf + "Descrizione: " + DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The row's own stored rate picks the DataGridView2 row; an unmatched rate leaves
                ' iva at 0.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        iva = 0
                        i = 0
                    Case Principale.IVA2.Text
                        iva = 1
                        i = 4
                    Case Principale.IVA3.Text
                        iva = 2
                        i = 10
                    Case Principale.IVA4.Text
                        iva = 3
                        i = 20
                End Select

                ' Aggiorno Totale:
                DataGridView2.Rows(iva).Cells(0).Value = Math.Round(DataGridView2.Rows(iva).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(iva).Cells(2).Value = Math.Round(DataGridView2.Rows(iva).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(iva).Cells(3).Value = Math.Round(DataGridView2.Rows(iva).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' Aggiorno Imponibile
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                ' The row is removed only after the subtractions, because they read it through
                ' CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' Once no lines remain, every total is reset to the text "0,00", which clears any
                ' rounding left over from the subtractions.
                If DataGridView1.Rows.Count = 0 Then
                    For k = 0 To 3
                        DataGridView2.Rows(k).Cells(0).Value = "0,00"
                        DataGridView2.Rows(k).Cells(2).Value = "0,00"
                        DataGridView2.Rows(k).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button10 is hidden after any right-click on a non-empty grid, even when the answer
            ' is No.
            Button10.Visible = False

        End If
        Call controlloartiva()
        If Not DataGridView1.Rows.Count = 0 Then
            sistemadecimaliMOD()
        End If
errorHandler:

        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & CStr(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                     "Contattare il Fornitore del Software per segnalare l'errore.")
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" + CStr(DateTime.Now.Hour) + ":" + CStr(DateTime.Now.Minute) + " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Erl) + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf, True)

        End If
    End Sub
    ''' <summary>
    ''' Shows the exempt controls if any row has rate 0. With no rows they are hidden and ARTIVA is 0.
    ''' </summary>
    Private Sub controlloartiva()
        Dim riga As Integer
        ' With no rows the loop below does not run, so the controls have to be reset here.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        ' Each non-exempt row hides the controls again. Exit Sub on the first exempt row keeps a
        ' later non-exempt row from undoing the shown state.
        For riga = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(riga).Cells(6).Value = "0" Then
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
End Class
