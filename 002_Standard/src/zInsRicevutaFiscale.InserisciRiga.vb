' Builds and maintains a receipt's line items and the running totals shown beside them.
' inserisciriga appends a row to DataGridView1 from the input controls, working out the rounded
' price, discount and VAT-inclusive total. aggiornatotali then adds that last row into a
' per-VAT-rate summary and a grand-total row. The per-rate summary is DataGridView2, with one row
' per rate from Principale.IVA1 to IVA4, and the grand total is DataGridView3. aggiornatotaliMOD
' adds the selected row the same way, clicking a row copies it back into the inputs, and a
' confirmed right-click subtracts the row from both summaries before deleting it. The summaries
' hold only running sums, so every addition must be matched by a subtraction on the same cells.
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Image
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Font
Imports Font = System.Drawing.Font
Imports System.Windows.Forms.DataGridViewColumn
Imports System.ComponentModel


Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the last DataGridView1 row into the summaries, so it must run after inserisciriga has
    ''' filled that row and while ComboBox3 still shows the rate used for it.
    ''' </summary>
    Private Sub aggiornatotali()
        ' Any runtime error jumps to errore, skipping the remaining additions; totals already
        ' updated stay updated.
        On Error GoTo errore
        Dim ivanumero As Integer = 0
        Dim ivatxt As Integer
        ivatxt = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        ' The rate text picks the DataGridView2 row (IVA1 to row 0 up to IVA4 to row 3); if
        ' ComboBox3 matches none of the four, ivanumero stays 0 and the amounts go to the first
        ' row.
        Select Case ComboBox3.Text
            Case Is = Principale.IVA1.Text
                ivanumero = 0
            Case Is = Principale.IVA2.Text
                ivanumero = 1
            Case Is = Principale.IVA3.Text
                ivanumero = 2
            Case Is = Principale.IVA4.Text
                ivanumero = 3
        End Select

        ' Mapping used by every total method: cell 0 sums line totals (cell 5), cell 2 sums
        ' discounts (cell 7), cell 3 sums VAT-inclusive totals (cell 8); multiplying by 1 forces
        ' the grid value to a number so the sum is arithmetic.
        DataGridView2.Rows(ivanumero).Cells(0).Value = (DataGridView2.Rows(ivanumero).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(ivanumero).Cells(2).Value = DataGridView2.Rows(ivanumero).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(ivanumero).Cells(3).Value = (DataGridView2.Rows(ivanumero).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' DataGridView3 row 0 keeps the grand totals across all rates: discounts in cell 0 and
        ' VAT-inclusive totals in cell 1.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
' Normal completion also falls through to this label; Err.Number is then 0 and nothing is shown or
' logged.
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " " & _
                   "in Form" & " " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends one line to Error.log in the application folder with day/month/year,
            ' hour:minute, error number, Err.Erl and description; AppendAllText creates the file
            ' if it does not exist.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & _
                                                                       "/" & DateTime.Now.Month.ToString & _
                                                                       "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Same additions as aggiornatotali but taken from DataGridView1.CurrentRow, for a row that is
    ''' not necessarily the last one.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errore
        Dim ivanumero As Integer = 0
        Dim ivatxt As Integer
        Select Case ComboBox3.Text
            Case Is = Principale.IVA1.Text
                ivanumero = 0
                ivatxt = Principale.IVA1.Text
            Case Is = Principale.IVA2.Text
                ivanumero = 1
                ivatxt = Principale.IVA2.Text
            Case Is = Principale.IVA3.Text
                ivanumero = 2
                ivatxt = Principale.IVA3.Text
            Case Is = Principale.IVA4.Text
                ivanumero = 3
                ivatxt = Principale.IVA4.Text
        End Select
        ' CurrentRow must be set when this runs; with no current row the access raises an error
        ' and the handler below reports it.
        DataGridView2.Rows(ivanumero).Cells(0).Value = (DataGridView2.Rows(ivanumero).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
        DataGridView2.Rows(ivanumero).Cells(2).Value = DataGridView2.Rows(ivanumero).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView2.Rows(ivanumero).Cells(3).Value = (DataGridView2.Rows(ivanumero).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " " & _
                   "in Form" & " " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & _
                                                                       "/" & DateTime.Now.Month.ToString & _
                                                                       "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Appends a line item from the input controls and computes its derived cells: price (4), price
    ''' to three decimals (9), VAT rate (6), discount (7), line total (5) and VAT-inclusive total
    ''' (8).
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errore
        Dim eurozero
        ' The row is added before any value is read, so every later step writes to Rows.Count - 1;
        ' if a conversion fails midway, the partially filled row remains in the grid.
        DataGridView1.Rows.Add(1)
        ' One comma in the price text means decimals were typed, so nothing is appended; otherwise
        ' ",00" is appended, e.g. "12" is shown as "12,00", while "12,5" stays "12,5".
        If UBound(Split(TextBox12.Text, ",", Compare:=vbBinaryCompare)) = 1 Then
            eurozero = ""
        Else
            eurozero = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text  '<--- Prodotto
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text '<--- Quantità
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text  '<--- UM
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text  '<--- Descrizione
        Dim euro As Double
        Dim euro2 As Double
        ' On unparsable text TryParse sets euro to 0, so the row gets a zero price rather than an
        ' error.
        Double.TryParse(TextBox12.Text, euro)
        ' Cell 4 keeps two decimals for display and cell 9 keeps three for the VAT arithmetic,
        ' e.g. 1,005 shows as "1,01" in cell 4 but stays "1,005" in cell 9 (assuming a comma
        ' decimal culture).
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(euro, 2, MidpointRounding.AwayFromZero).ToString & eurozero '<--- Prezzo
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(euro, 3, MidpointRounding.AwayFromZero).ToString & eurozero '<--- Prezzo alto
        ' A zero rate is stored as the number 0, sets the form flag ARTIVA and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0 '<--- IVA
            ARTIVA = True
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text '<--- IVA
        End If
        If UBound(Split(TextBox14.Text, ",", Compare:=vbBinaryCompare)) = 1 Then
            eurozero = ""
        Else
            eurozero = ",00"
        End If
        ' "1 *" converts the discount text to a number before the ",00" padding is appended; an
        ' empty or non-numeric discount raises a conversion error here and ends the method through
        ' the handler.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * (TextBox14.Text)) & eurozero '<--- Sconto
        ' Quantity times the two-decimal price; both cells hold strings, so the multiplication
        ' converts them to numbers.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value '<--- Totale
        Dim totale As Double
        totale = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value '<--- Totale
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Dim prezzo As Double
            Dim sconto As Double
            Dim quantita As Double
            Dim iva As Integer
            Dim risultato As Double
            Dim risultato2 As Double
            Dim risultato3 As Object
            ' The three-decimal price from cell 9 is used so VAT is computed on the unrounded unit
            ' price.
            prezzo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            sconto = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

            quantita = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ' Stored as Integer, so the rate taken from cell 6 is a whole number.
            iva = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

            risultato = Math.Round((prezzo * quantita) - sconto, 2, MidpointRounding.AwayFromZero)
            risultato2 = Math.Round((risultato * iva) / 100, 2, MidpointRounding.AwayFromZero)
            ' Spreads the discount across units, adds VAT on the discounted unit price, then
            ' rounds once for the whole line, e.g. price 10, quantity 2, discount 2, VAT 22: (10 +
            ' (10 - 1) * 22 / 100) * 2 - 2 = 21,96.
            risultato3 = Math.Round((prezzo + (((prezzo - (sconto / quantita)) * iva) / 100)) * quantita - sconto, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = risultato3 '<--- Totale
        Else
            Double.TryParse(TextBox12.Text, euro)
            ' Without a discount, VAT is added per unit and rounded to cents before multiplying by
            ' quantity, e.g. price 1,005, VAT 22, quantity 3: 1,005 + 0,2211 = 1,2261, rounded to
            ' 1,23, times 3 gives 3,69.
            euro2 = Math.Round(euro, 3, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(euro2 + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero) '<--- Totale
        End If
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " " & _
                   "in Form" & " " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & _
                                                                       "/" & DateTime.Now.Month.ToString & _
                                                                       "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Empties the entry fields after a row is handled; the unit combo ComboBox5 is left as it is.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Parsed as (RowCount = 0) = False, so the fields are loaded only when the grid has rows.
        If DataGridView1.RowCount = 0 = False Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            ' The price field is refilled from the three-decimal cell 9 rather than the displayed
            ' cell 4, so re-entering it keeps full precision.
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button10.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' A right-click with at least one row offers to delete the current row, undoing its share of
    ''' the summaries first.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errore
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(3).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim ivanumero As Integer = 0
                Dim ivatxt As Integer
                ' The summary row is chosen from the rate stored in the row itself, not from
                ' ComboBox3, so the subtraction hits the same bucket the row was added to.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case Is = Principale.IVA1.Text
                        ivanumero = 0
                        ivatxt = Principale.IVA1.Text
                    Case Is = Principale.IVA2.Text
                        ivanumero = 1
                        ivatxt = Principale.IVA2.Text
                    Case Is = Principale.IVA3.Text
                        ivanumero = 2
                        ivatxt = Principale.IVA3.Text
                    Case Is = Principale.IVA4.Text
                        ivanumero = 3
                        ivatxt = Principale.IVA4.Text
                End Select
                ' Mirrors the additions in aggiornatotali cell for cell, rounding each result to
                ' two decimals so repeated subtraction does not leave floating-point residue.
                DataGridView2.Rows(ivanumero).Cells(0).Value = Math.Round(DataGridView2.Rows(ivanumero).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(ivanumero).Cells(2).Value = Math.Round(DataGridView2.Rows(ivanumero).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(ivanumero).Cells(3).Value = Math.Round(DataGridView2.Rows(ivanumero).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                ' Removal comes after the subtractions, because they read the values through
                ' CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' With no rows left, all four rate rows and the grand totals are reset to "0,00",
                ' removing any residue, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    Dim i2 As Integer = 0
                    Do
                        DataGridView2.Rows(i2).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i2).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i2).Cells(3).Value = "0,00"
                        i2 = i2 + 1
                    Loop Until i2 > 3
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button10 is hidden after any right-click on a non-empty grid, whether or not the
            ' deletion was confirmed.
            Button10.Visible = False
        End If
        ' Runs on every mouse press, any button; sistemadecimaliMOD runs only while rows remain.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " " & _
                   "in Form" & " " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & _
                                                                       "/" & DateTime.Now.Month.ToString & _
                                                                       "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

End Class
