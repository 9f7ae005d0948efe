' Keeps the line items of a receipt grid and the running totals grouped by VAT rate. inserisciriga
' builds a new row in DataGridView1 from the input controls and computes its taxed total.
' aggiornatotaliMOD adds the current row's amounts into DataGridView2 (one row per rate) and
' DataGridView3 (overall). Clicking a row loads it back into the inputs, and cancellariga clears
' them. All of these methods depend on the same column layout: cell 1 is the multiplier, 4 and 9
' hold the price at 2 and 3 decimals, 5 is multiplier × price, 6 the VAT rate, 7 the discount and
' 8 the taxed total.
Imports System.IO
Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the amounts of DataGridView1's current row, not necessarily the last added one, into
    ''' the per-rate totals row and the grand totals.
    ''' </summary>
    Private Sub aggiornatotaliMOD()

        On Error GoTo ErrorHandler
        Dim IVA As Integer
        Dim RIGATOT As Integer
        ' Picks the totals row by matching ComboBox3 against the four rates shown on Principale.
        ' If nothing matches, RIGATOT stays 0 and the amounts go into the first row.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                RIGATOT = 0
                IVA = Principale.IVA1.Text
            Case Principale.IVA2.Text
                RIGATOT = 1
                IVA = Principale.IVA2.Text
            Case Principale.IVA3.Text
                RIGATOT = 2
                IVA = Principale.IVA3.Text
            Case Principale.IVA4.Text
                RIGATOT = 3
                IVA = Principale.IVA4.Text
        End Select
        DataGridView2.Rows(RIGATOT).Cells(0).Value = (DataGridView2.Rows(RIGATOT).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
        ' Multiplying the Object cell value by 1 turns it into a number, so the + that follows
        ' adds instead of joining text.
        DataGridView2.Rows(RIGATOT).Cells(2).Value = DataGridView2.Rows(RIGATOT).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView2.Rows(RIGATOT).Cells(3).Value = (DataGridView2.Rows(RIGATOT).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1
        ' Row 0 of DataGridView3 holds the discount total in cell 0 and the taxed total in cell 1,
        ' across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)


' Normal flow also reaches this label. Err.Number is then 0, so nothing runs.
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ende As String = Application.StartupPath & "\Error.log"
            Dim scrive As String
            ' The log line holds day/month/year and hour:minute, the error number, Erl, the form
            ' name and the description. It is appended to Error.log in the startup folder.
            scrive = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(ende, scrive)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Appends one receipt line built from the input controls and fills its cells from 0 to 9. The
    ''' taxed total in cell 8 is worked out in one of two ways, depending on whether a discount was
    ''' entered.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ErrorHandler
        Dim coma
        Dim vuoto As String
        Dim TOT As Double
        Dim TOTORIG As Double
        Dim RIDUZIONE As Double
        Dim PREZZO As Double
        Dim subVAL As Double
        Dim NUMERONE As Double
        Dim SCONTO As Double
        Dim NUMERO As Double
        Dim TOT1 As Double
        Dim TOT2 As Double
        Dim arrotondato As Double
        Dim IMP2 As Double
        Dim IMP22 As Object
        Dim IVA As Integer
        Dim rigaAggiunta As Boolean = False
        DataGridView1.Rows.Add(1)
        ' Set only after Add succeeds, so the error handler removes a row only when this call
        ' created one.
        rigaAggiunta = True
        ' Exactly one comma means the user typed decimals, so nothing is appended. For "12", the
        ' cell gets "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            coma = ""
        Else
            coma = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

        Double.TryParse(TextBox12.Text, PREZZO)
        arrotondato = Math.Round(PREZZO, 2, MidpointRounding.AwayFromZero)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = arrotondato.ToString & coma
        ' Cell 9 keeps the 3-decimal price. Both total formulas below use it, and a row click
        ' reloads it.
        arrotondato = Math.Round(PREZZO, 3, MidpointRounding.AwayFromZero)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = arrotondato.ToString & coma

        ' A rate of "0" sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            coma = ""
        Else
            coma = ",00"
        End If
        ' 1 * converts the discount text to a number. Text that is not numeric raises an error,
        ' and the handler then removes the row.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * (TextBox14.Text)) & coma
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        NUMERONE = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        If CDbl(TextBox14.Text) <> 0 Then
            IMP2 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            TOT2 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            TOT1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            IVA = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            subVAL = Math.Round(((IMP2 * TOT1) - TOT2), 2, MidpointRounding.AwayFromZero)
            PREZZO = Math.Round((subVAL * IVA) / 100, 2, MidpointRounding.AwayFromZero)
            ' Spreads the discount over the units, taxes the reduced unit price, then takes out
            ' the discount. With price 10, multiplier 2, discount 4 and rate 22: (10 + (10 − 2) ×
            ' 22/100) × 2 − 4 = 11.76 × 2 − 4 = 19.52, which is 16 net plus 3.52 VAT.
            IMP22 = Math.Round((IMP2 + ((IMP2 - (TOT2 / TOT1)) * IVA) / 100) * TOT1 - TOT2, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = IMP22
        Else
            If UBound(Split(TextBox12.Text, ",")) = 1 Then
                coma = ""
            Else
                coma = ",00"
            End If
            Double.TryParse(TextBox12.Text, PREZZO)
            arrotondato = Math.Round(PREZZO, 3, MidpointRounding.AwayFromZero)
            ' Assigning the text back to the Double converts it to a number again.
            PREZZO = (arrotondato.ToString & coma)

            ' Tax is added per unit and rounded before multiplying. For price 10, rate 22, no
            ' discount and multiplier 2: round(10 + 2.2 − 0) × 2 = 24.4.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((PREZZO + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If


ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ende As String = Application.StartupPath & "\Error.log"
            Dim scrive As String
            scrive = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            File.AppendAllText(ende, scrive)
            ' Removes the partly filled row so that a failed insert leaves no half-built line.
            If rigaAggiunta AndAlso DataGridView1.Rows.Count > 0 Then
                DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            End If
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Clears the inputs for the next line. ComboBox5 keeps its value.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Stops when the grid has no rows, since CurrentRow would then have no row to read.
        If Me.DataGridView1.RowCount = 0 Then Exit Sub
        Me.ComboBox2.SelectedItem = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        Me.TextBox10.Text = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        Me.ComboBox5.SelectedItem = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        Me.TextBox11.Text = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        ' The price box gets the 3-decimal cell 9, not the 2-decimal display price in cell 4.
        Me.TextBox12.Text = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        Me.ComboBox3.Text = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        Me.TextBox14.Text = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
        Me.Button10.Visible = True
    End Sub

End Class
