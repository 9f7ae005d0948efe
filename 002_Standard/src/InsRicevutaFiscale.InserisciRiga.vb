' Keeps a receipt's line grid (DataGridView1) in step with a per-VAT-rate summary (DataGridView2,
' rows 0 to 3) and a grand total (DataGridView3, row 0). inserisciriga builds a new line from the
' input controls, appending it as the last row and computing its taxable amount and its
' VAT-inclusive total. aggiornatotali then adds that last row into the totals, while
' aggiornatotaliMOD adds the currently selected row instead. A click loads a line back into the
' inputs; a confirmed right-click subtracts the line from the same totals and removes it. Every
' routine except cancellariga and the cell-click handler ends at an errore label that shows and
' logs any error it caught.
Imports System.Data.SqlClient
Imports System.Web.Mail
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.ServiceModel
Imports System.Web.UI.WebControls
Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the grid's last row into the totals, so it only reflects a line once inserisciriga has
    ''' appended it; it must not run twice for the same row or the amounts are counted twice.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errore
        Dim iva As Integer
        Dim colIVA As Integer = 0
        iva = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        ' The rate bucket is chosen by matching ComboBox3's text against the four configured
        ' rates; text matching none of them leaves colIVA at 0, so the line lands in the first
        ' bucket.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                colIVA = 0
            Case Principale.IVA2.Text
                colIVA = 1
            Case Principale.IVA3.Text
                colIVA = 2
            Case Principale.IVA4.Text
                colIVA = 3
        End Select
        ' The line's columns 5 (taxable), 7 (discount) and 8 (total) are added to the bucket's
        ' columns 0, 2 and 3; column 1 of the summary is not touched here.
        DataGridView2.Rows(colIVA).Cells(0).Value = (DataGridView2.Rows(colIVA).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1                             'imponibile
        ' Under late binding, multiplying a cell by 1 yields a number, so adding it to the bucket
        ' is arithmetic rather than string joining; inserisciriga stores column 7 as text such as
        ' "2,00".
        DataGridView2.Rows(colIVA).Cells(2).Value = DataGridView2.Rows(colIVA).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1            'quantita
        DataGridView2.Rows(colIVA).Cells(3).Value = (DataGridView2.Rows(colIVA).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1            'totale

        ' DataGridView3 row 0 sums every line regardless of rate: column 0 collects discounts,
        ' column 1 collects line totals.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1

' The label is also reached on normal completion; Err.Number is then 0 and nothing is shown or
' logged.
errore:
        If Err.Number <> 0 Then
            ' Se l'errore non e' quello di uscita del Resume Next allora lo evidenzio
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each caught error appends one line to Error.log in the application folder, stamped
            ' day/month/year and hour:minute, after the message box.
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString() & "/" & Now.Month.ToString() & "/" & Now.Year.ToString() & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Same accumulation as aggiornatotali, but it reads the selected row rather than the last one;
    ''' the bucket still comes from ComboBox3, not from the row's own rate cell.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo errore
        Dim iva As Integer
        Dim colIVA As Integer = 0
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                colIVA = 0
                iva = Principale.IVA1.Text
            Case Principale.IVA2.Text
                colIVA = 1
                iva = Principale.IVA2.Text
            Case Principale.IVA3.Text
                colIVA = 2
                iva = Principale.IVA3.Text
            Case Principale.IVA4.Text
                colIVA = 3
                iva = Principale.IVA4.Text
        End Select
        DataGridView2.Rows(colIVA).Cells(0).Value = (DataGridView2.Rows(colIVA).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1                             'imponibile
        DataGridView2.Rows(colIVA).Cells(2).Value = DataGridView2.Rows(colIVA).Cells(2).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1            'quantita
        DataGridView2.Rows(colIVA).Cells(3).Value = (DataGridView2.Rows(colIVA).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1            'totale

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1

errore:
        If Err.Number <> 0 Then
            ' Se l'errore non e' quello di uscita del Resume Next allora lo evidenzio
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString() & "/" & Now.Month.ToString() & "/" & Now.Year.ToString() & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Appends one line built from the inputs; columns are 0 ComboBox2, 1 quantity, 2 ComboBox5, 3
    ''' TextBox11, 4 price at two decimals, 5 taxable, 6 rate, 7 discount, 8 total, 9 price at three
    ''' decimals.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errore
        Dim Combo As Object

        ' Every following write targets Rows.Count - 1, the row just added.
        DataGridView1.Rows.Add(1)
        ' Text with exactly one comma already has decimals, so no suffix; otherwise ",00" is
        ' appended: "10" becomes "10,00", while "10,5" stays "10,5".
        Dim parts() As String = Split(TextBox12.Text, ",")
        If UBound(parts) = 1 Then
            Combo = ""
        Else
            Combo = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

        Dim vext As Double
        Double.TryParse(TextBox12.Text, vext)
        ' Column 4 keeps two decimals for the taxable product; column 9 keeps three and is the
        ' value the cell-click handler reloads into TextBox12.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(vext, 2, MidpointRounding.AwayFromZero).ToString & Combo
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(vext, 3, MidpointRounding.AwayFromZero).ToString & Combo
        ' A rate of "0" stores 0, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        Dim parts1() As String = Split(TextBox14.Text, ",")
        If UBound(parts1) = 1 Then
            Combo = ""
        Else
            Combo = ",00"
        End If
        ' CDbl raises an error on empty or non-numeric discount text, jumping to errore and
        ' leaving the new row partly filled.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * CDbl(TextBox14.Text) & Combo

        ' Taxable amount is quantity times the two-decimal price, before discount and VAT.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim tot As Double

        tot = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            ' The discount is taken as an amount for the whole line; the formula below spreads it
            ' per unit with sc / qt to tax only the discounted price.
            Dim prezzo As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            Dim sc As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            Dim qt As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            Dim iva As Integer = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            Dim scont As Double = Math.Round(prezzo * qt - sc, 2, MidpointRounding.AwayFromZero)
            Dim impost As Double = Math.Round(scont * iva / 100, 2, MidpointRounding.AwayFromZero)
            ' Example: prezzo 10, sc 2, qt 2, iva 22 gives 10 - 1 = 9, VAT 1,98, (10 + 1,98) * 2 =
            ' 23,96, minus 2 = 21,96, which equals taxable 18 plus 22% VAT of 3,96.
            Dim tota As Object = Math.Round(((prezzo + (prezzo - sc / qt) * iva / 100) * qt) - sc, 2, MidpointRounding.AwayFromZero)

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = tota
        Else
            ' Without a discount the price is re-parsed and rounded to three decimals, matching
            ' column 9.
            Double.TryParse(TextBox12.Text, vext)

            vext = Math.Round(vext, 3, MidpointRounding.AwayFromZero)

            ' Unit price plus VAT on it is rounded to two decimals, then multiplied by quantity
            ' and rounded again: price 10, rate 22, quantity 3 gives 12,20 * 3 = 36,60.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(vext + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

errore:
        If Err.Number <> 0 Then
            ' Se l'errore non e' quello di uscita del Resume Next allora lo evidenzio
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString() & "/" & Now.Month.ToString() & "/" & Now.Year.ToString() & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Clears the entry controls after a line is added; ComboBox5 and the grids are left as they
    ''' are.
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
    ''' Copies the clicked row back into the entry controls for editing; with an empty grid there is
    ''' no current row to read, so it returns early.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount = 0 Then
            Exit Sub
        End If

        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        ' The price comes from column 9, the three-decimal copy, not from the two-decimal display
        ' column 4.
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
        ' Button10 is shown only while a line is loaded; the right-click handler hides it again.
        Button10.Visible = True
    End Sub
    ''' <summary>
    ''' A right-click with at least one row asks for confirmation, then subtracts the current line
    ''' from the totals and removes it.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errore
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If (MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes) Then
                Dim colIVA As Integer = 0
                Dim iva As Integer
                ' The bucket is found from the row's own rate cell, which inserisciriga copied
                ' from ComboBox3, so the line is taken from the same bucket it was added to.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        colIVA = 0
                        iva = Principale.IVA1.Text
                    Case Principale.IVA2.Text
                        colIVA = 1
                        iva = Principale.IVA2.Text
                    Case Principale.IVA3.Text
                        colIVA = 2
                        iva = Principale.IVA3.Text
                    Case Principale.IVA4.Text
                        colIVA = 3
                        iva = Principale.IVA4.Text
                End Select
                ' Each subtraction is rounded to two decimals so stored totals stay at cent
                ' precision after repeated add and remove cycles.
                DataGridView2.Rows(colIVA).Cells(0).Value = Math.Round((DataGridView2.Rows(colIVA).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)    'imponibile
                DataGridView2.Rows(colIVA).Cells(2).Value = Math.Round((DataGridView2.Rows(colIVA).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)         'quantita
                DataGridView2.Rows(colIVA).Cells(3).Value = Math.Round((DataGridView2.Rows(colIVA).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)         'totale

                DataGridView3.Rows(0).Cells(0).Value = Math.Round((DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round((DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' Once the last line is gone, all four rate buckets and the grand total are reset
                ' to "0,00" text and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For i As Integer = 0 To 3
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                    Next

                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If

            End If
            ' Hidden after any right-click on a non-empty grid, whether the deletion was confirmed
            ' or not.
            Button10.Visible = False
        End If
        ' These calls run on every mouse-down, left clicks included; sistemadecimaliMOD is skipped
        ' when no rows remain.
        Call controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
errore:
        If Err.Number <> 0 Then
            ' Se l'errore non e' quello di uscita del Resume Next allora lo evidenzio
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString() & "/" & Now.Month.ToString() & "/" & Now.Year.ToString() & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
End Class
