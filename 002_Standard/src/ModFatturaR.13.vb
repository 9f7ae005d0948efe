' Part of a Windows Forms invoice-entry form built around three grids. DataGridView1 holds the
' invoice lines, DataGridView2 keeps four rows of totals (one per VAT rate), and DataGridView3
' keeps one row of grand totals. inserisciriga turns the input controls into a new last line and
' computes its amount and VAT-inclusive total. aggiornatotali and sistemadecimali work only on the
' last line and the two total grids, so they act on whatever inserisciriga most recently appended.
' Clicking a line copies its cells back into the same input controls.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.IO.StringReader
Imports System.Windows.Forms
Imports System.Runtime.InteropServices.Marshal

Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pads the text of amounts to two decimals with a comma separator. It works on cells 4, 5, 7
    ''' and 8 of the last line, on columns 0, 2 and 3 of all four rate rows, and on both grand-total
    ''' cells. The same padding rule is repeated for each cell.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim decimali As Object, vettdec As String
        decimali = ""
        vettdec = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        ' The rule applies only when the text has exactly one comma. "12,5" becomes "12,50" and
        ' "12," becomes "12,00". "12,345" is left alone. Text with no comma gets ",00", so "12"
        ' becomes "12,00".
        If UBound(Split(vettdec, ",")) = 1 Then
            If vettdec.LastIndexOf(",") = CStr(vettdec).Length - 2 Then
                decimali = "0"
            ElseIf vettdec.LastIndexOf(",") = CStr(vettdec).Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = vettdec & decimali

        vettdec = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)
        decimali = ""
        If UBound(Split(vettdec, ",")) = 1 Then
            If vettdec.LastIndexOf(",") = CStr(vettdec).Length - 2 Then
                decimali = "0"
            ElseIf vettdec.LastIndexOf(",") = CStr(vettdec).Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = vettdec & decimali

        vettdec = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        decimali = ""
        If UBound(Split(vettdec, ",")) = 1 Then
            If vettdec.LastIndexOf(",") = CStr(vettdec).Length - 2 Then
                decimali = "0"
            ElseIf vettdec.LastIndexOf(",") = CStr(vettdec).Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = vettdec & decimali

        vettdec = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)
        decimali = ""
        If UBound(Split(vettdec, ",")) = 1 Then
            If vettdec.LastIndexOf(",") = CStr(vettdec).Length - 2 Then
                decimali = "0"
            ElseIf vettdec.LastIndexOf(",") = CStr(vettdec).Length - 1 Then
                decimali = "00"
            Else
                decimali = ""
            End If
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = vettdec & decimali

        vettdec = ""
        For riga = 0 To 3
            For col = 0 To 3
                ' Column 1 of the rate rows is never padded.
                If col = 1 Then Continue For
                vettdec = CStr(DataGridView2.Rows(riga).Cells(col).Value)
                decimali = ""
                If UBound(Split(vettdec, ",")) = 1 Then
                    If vettdec.LastIndexOf(",") = CStr(vettdec).Length - 2 Then
                        decimali = "0"
                    ElseIf vettdec.LastIndexOf(",") = CStr(vettdec).Length - 1 Then
                        decimali = "00"
                    Else
                        decimali = ""
                    End If
                Else
                    decimali = ",00"
                End If
                DataGridView2.Rows(riga).Cells(col).Value = vettdec & decimali
            Next
        Next

        vettdec = ""
        For col = 0 To 1
            vettdec = CStr(DataGridView3.Rows(0).Cells(col).Value)
            decimali = ""
            If UBound(Split(vettdec, ",")) = 1 Then
                If vettdec.LastIndexOf(",") = CStr(vettdec).Length - 2 Then
                    decimali = "0"
                ElseIf vettdec.LastIndexOf(",") = CStr(vettdec).Length - 1 Then
                    decimali = "00"
                Else
                    decimali = ""
                End If
            Else
                decimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(col).Value = vettdec & decimali
        Next
    End Sub

    ''' <summary>
    ''' Adds the last invoice line's figures into the totals row for its VAT rate and into the grand
    ''' totals. If ComboBox3 matches none of FIVA1 to FIVA4, RigaTotale stays 0, so the amounts go
    ''' into the first rate row.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo Interr
        Dim PercIva As Integer
        Dim RigaTotale As Integer
        RigaTotale = 0
        Select Case ComboBox3.Text
            Case FIVA1
                RigaTotale = 0
                PercIva = FIVA1
            Case FIVA2
                RigaTotale = 1
                PercIva = FIVA2
            Case FIVA3
                RigaTotale = 2
                PercIva = FIVA3
            Case FIVA4
                RigaTotale = 3
                PercIva = FIVA4
        End Select

        DataGridView2.Rows(RigaTotale).Cells(0).Value = (DataGridView2.Rows(RigaTotale).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Cell values are late-bound Objects. Multiplying the line value by 1 makes it numeric
        ' before it is added to the running total.
        DataGridView2.Rows(RigaTotale).Cells(2).Value = DataGridView2.Rows(RigaTotale).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(RigaTotale).Cells(3).Value = (DataGridView2.Rows(RigaTotale).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' Grand totals collect the discount (cell 7) and the line total (cell 8) of every line
        ' passed through here.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
' This label is also reached on normal completion. Err.Number is then 0, so nothing is shown or
' logged.
Interr:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            ' Appends one line to Error.log in the application folder. The line holds the
            ' day/month/year and hour:minute, the error number and the description.
            File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Appends a line to DataGridView1 from the input controls. Cell 1 is the multiplier used
    ''' against the price, cell 4 is the price to 2 decimals, cell 9 is the price to 3 decimals,
    ''' cell 6 is the VAT rate and cell 7 is the discount. Cell 8 gets the VAT-inclusive total after
    ''' the discount.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo Interr
        Dim decimali, vettdec
        Dim val As Double
        Dim prezzoivascontata As Double
        Dim ivasconto As Double
        Dim iva As Integer
        Dim ponderazione As Double
        Dim ivatotale
        Dim nettoapagareinser As Double
        Dim sconto As Double


        DataGridView1.Rows.Add(1)
        ' decimali is "" when the price text already has exactly one comma, otherwise ",00". It is
        ' glued onto the formatted number as text.
        vettdec = Split(CStr(TextBox12.Text), ",")
        If UBound(vettdec) = 1 Then
            decimali = ""
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = CStr(ComboBox2.Text)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = CStr(TextBox10.Text)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = CStr(TextBox11.Text)
        Double.TryParse(CStr(TextBox12.Text), val)
        ' Rounding uses AwayFromZero, so a price of 2.345 is stored as 2.35 here and as 2.345 in
        ' cell 9.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = CStr((Math.Round(val, 2, MidpointRounding.AwayFromZero)).ToString & decimali)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = CStr((Math.Round(val, 3, MidpointRounding.AwayFromZero)).ToString & decimali)
        ' A rate of "0" forces cell 6 to 0, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        ' decimali is recomputed from the discount text. It is this value, not the price one, that
        ' the else branch below reuses.
        vettdec = Split(CStr(TextBox14.Text), ",")
        If UBound(vettdec) = 1 Then
            decimali = ""
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = CStr((1D * CDbl(TextBox14.Text)) & decimali)
        With DataGridView1
            ' The line amount is cell 1 times cell 4, e.g. 3 × 10,00 = 30.
            .Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        End With

        nettoapagareinser = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)

        ' Any discount other than 0, one below 1 included, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            prezzoivascontata = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            sconto = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            ponderazione = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            iva = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            ivasconto = Math.Round((prezzoivascontata * ponderazione - sconto), 2, MidpointRounding.AwayFromZero)
            ivatotale = Math.Round(ivasconto * iva / 100, 2, MidpointRounding.AwayFromZero)
            ' Adds VAT on the price less the per-unit share of the discount, multiplies by cell 1,
            ' then subtracts the whole discount. Example with price 10, cell 1 = 2, discount 4 and
            ' VAT 22: 10 − 4/2 = 8, 8 × 22/100 = 1.76, (10 + 1.76) × 2 = 23.52, and 23.52 − 4 =
            ' 19.52. This equals 16 taxable plus 3.52 VAT.
            ivatotale = Math.Round((((((prezzoivascontata) + ((prezzoivascontata - (sconto / ponderazione)) * iva / 100)) * ponderazione)) - sconto), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = ivatotale
        Else
            Double.TryParse(CStr(TextBox12.Text), val)
            val = CStr((Math.Round(val, 3, MidpointRounding.AwayFromZero)).ToString & decimali)
            ' With no discount, cell 8 is the price plus VAT on the 3-decimal price, rounded to 2,
            ' then multiplied by cell 1 and rounded again. Example with price 10, VAT 22 and cell
            ' 1 = 3: 12.20 × 3 = 36.60.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((val + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
Interr:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filename, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Empties the line inputs after an insert. ComboBox5 keeps its value.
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
    ''' Loads the clicked line back into the inputs and shows Button2. The price box receives cell
    ''' 9, the 3-decimal price, rather than cell 4. The guard only checks that the grid has rows.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount Then
            ComboBox2.SelectedItem = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button2.Visible = True

        End If
    End Sub


End Class
