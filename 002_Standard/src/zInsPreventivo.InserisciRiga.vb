' Builds a list of line items in DataGridView1 from the input fields and keeps running totals in
' step with it. DataGridView2 has one row per rate on Principale, with net, discounts and gross in
' cells 0, 2 and 3, and DataGridView3 row 0 holds overall discounts and gross. inserisciriga
' appends a row and computes its amounts, then aggiornatotali adds that last row into the totals,
' while aggiornatotaliMOD adds the current row instead. Clicking a row copies it back into the
' fields, and a confirmed right-click subtracts it from the totals before removing it. ARTIVA and
' a few extra controls follow whether any row has rate "0".
Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds 1 while a row with rate "0" exists and 0 otherwise; inserisciriga and controlloartiva
    ''' set it.
    ''' </summary>
    Private ARTIVA As Object
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

    Private Sub aggiornatotali()
        On Error GoTo errore
        Dim ivaoriginale As Integer
        Dim indice As Integer = 0
        indice = 0
        ivaoriginale = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
        ' The rate text picks the totals row: IVA1 to IVA4 on Principale map to rows 0 to 3, and a
        ' rate matching none of them leaves indice at 0, so the amounts land in the first row.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                indice = 0

            Case Principale.IVA2.Text
                indice = 1
            Case Principale.IVA3.Text
                indice = 2
            Case Principale.IVA4.Text
                indice = 3
        End Select
        ' Reads the last grid row, so this must run right after inserisciriga has appended one;
        ' calling it twice adds the same row twice.
        DataGridView2.Rows(indice).Cells(0).Value = (DataGridView2.Rows(indice).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1 ' aggiorno totale al netto di iva
        ' Multiplying by 1 makes the cell value numeric, so + adds it to the stored total even
        ' when the total is a string such as "0,00".
        DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)   ' + al totale sconti non iva

        DataGridView2.Rows(indice).Cells(3).Value = (DataGridView2.Rows(indice).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1 ' aggiorn al lordo
        ' DataGridView3 keeps rate-independent totals: cell 0 gets the row discount and cell 1 the
        ' row gross.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)   ' + al totale sconti nonrigtotali
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)   ' + al totale sconti nonrigtotali

        Exit Sub
errore:
        ' Any failure shows a message and appends one line to Error.log in the startup folder; the
        ' procedure then ends, and totals already updated before the failing step stay changed.
        If Err.Number <> 0 Then
            Dim Message = "Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Message, MsgBoxStyle.OkOnly)

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If


    End Sub
    Private Sub aggiornatotaliMOD()
        On Error GoTo errore
        Dim ivaoriginale As Integer
        Dim indice As Integer = 0
        indice = 0

        ' Same rate-to-row mapping as aggiornatotali, with the same fallback to row 0.
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                indice = 0
                ivaoriginale = Principale.IVA1.Text
            Case Principale.IVA2.Text
                indice = 1
                ivaoriginale = Principale.IVA2.Text
            Case Principale.IVA3.Text
                indice = 2
                ivaoriginale = Principale.IVA3.Text
            Case Principale.IVA4.Text
                indice = 3
                ivaoriginale = Principale.IVA4.Text


        End Select
        ' Uses the selected row rather than the last one, so the current row must be set before
        ' this runs.
        DataGridView2.Rows(indice).Cells(0).Value = (DataGridView2.Rows(indice).Cells(0).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1 ' aggiorno totale al netto di iva
        DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)   ' + al totale sconti non iva

        DataGridView2.Rows(indice).Cells(3).Value = (DataGridView2.Rows(indice).Cells(3).Value + DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1 ' aggiorn al lordo
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value * 1)   ' + al totale sconti nonrigtotali
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value * 1)   ' + al totale sconti nonrigtotali

        Exit Sub
errore:
        If Err.Number <> 0 Then
            Dim Message = "Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Message, MsgBoxStyle.OkOnly)

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If


    End Sub
    Private Sub inserisciriga()

        On Error GoTo errore
        ' Exactly one row is added; every write below targets the last row, which is taken to be
        ' this new one.
        DataGridView1.Rows.Add(1)

        Dim punto As Object = ""
        ' A non-numeric discount becomes "0", so the CDbl and arithmetic on it below do not fail.
        If Not IsNumeric(TextBox14.Text) Then TextBox14.Text = "0"
        Dim totriga As Double
        Dim scontonrig As Double
        Dim imoninclsc As Double
        Dim imponibileriga As Double
        Dim ivariga As Integer
        ' The suffix depends on the comma count: "12,5" splits into two parts, so no suffix is
        ' added, while "12" gives one part and gets ",00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            punto = ""
        Else
            punto = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        Dim untot As Double
        ' If the price does not parse, untot stays 0 and the row is stored with price 0.
        Double.TryParse(TextBox12.Text, untot)
        ' Cell 4 holds the price at two decimals as text, e.g. "12" becomes "12,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(untot, 2, MidpointRounding.AwayFromZero).ToString & punto

        ' Cell 9 keeps three decimals, e.g. "12,3456" becomes "12,346"; CellClick copies this
        ' value back into TextBox12.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(untot, 3, MidpointRounding.AwayFromZero).ToString & punto
        ' Rate "0" is stored as integer 0 and sets the ARTIVA flag, which controlloartiva later
        ' rebuilds from all rows.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False

        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        ' The discount gets the same comma-based suffix rule as the price.
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            punto = ""
        Else
            punto = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = CDbl(TextBox14.Text * 1) & punto
        ' Net amount is quantity times the two-decimal price, e.g. 2 × "12,00" gives 24.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        totriga = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            ' aggiorno lo sconto calcolato nella riga successiva
            imoninclsc = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            ' The gross below uses the three-decimal price from cell 9, not the two-decimal one.
            scontonrig = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            imponibileriga = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ivariga = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

            Dim Nimponibileriga As Double = Math.Round(imoninclsc * imponibileriga - scontonrig, 2, MidpointRounding.AwayFromZero)

            Dim ImportoIVA As Double = Math.Round(Nimponibileriga * ivariga / 100, 2, MidpointRounding.AwayFromZero)

            ' Algebraically this equals (p·q − d)·(1 + rate/100): with p 10, q 2, d 4 and rate 22,
            ' (10 + 8·0,22)·2 − 4 = 19,52, i.e. net 16 plus 3,52 tax.
            Dim ilRa As Object = Math.Round((imoninclsc + (imoninclsc - (scontonrig / imponibileriga)) * ivariga / 100) * imponibileriga - scontonrig, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = ilRa
        Else

            ' senza nessuno sconto lascio i 3 decimali e migliora il calcolo totali fattura
            Double.TryParse(TextBox12.Text, untot)
            ' The discount is 0 in this branch, so the gross per unit is price plus tax, rounded
            ' to two decimals before multiplying by quantity.
            untot = Math.Round(untot, 3, MidpointRounding.AwayFromZero)

            ' Example: price 10,125, rate 22, quantity 3: 10,125 + 2,2275 = 12,3525, rounded to
            ' 12,35, times 3 gives 37,05.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(untot + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

        End If
        ' Jumps over the handler so a successful run shows no message.
        GoTo fineregola
errore:
        If Err.Number <> 0 Then
            Dim Message = "Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Message, MsgBoxStyle.OkOnly)

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
fineregola:
    End Sub
    Private Sub cancellariga()
        ' Clears the entry fields for the next row; ComboBox5 keeps its text.
        TextBox10.Text = "" : TextBox11.Text = "" : TextBox12.Text = "" : TextBox14.Text = "" : ComboBox2.Text = "" : ComboBox3.Text = ""

    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Loads the clicked row into the entry fields and shows Button10; each cell is read
        ' through ToString, so every one of these cells must hold a value.
        If DataGridView1.RowCount <> 0 Then
            '  riporta dentro le caselle dei dati la riga selezionata

            ComboBox2.SelectedItem = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString)
            TextBox10.Text = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString)
            ComboBox5.SelectedItem = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString)
            TextBox11.Text = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString)
            ' The price field gets the three-decimal value from cell 9, not the two-decimal one
            ' from cell 4.
            TextBox12.Text = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString)
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = CStr(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString)
            Button10.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Right-click offers to delete the current row; the ARTIVA check and sistemadecimaliMOD below
    ''' run on every mouse-down, whatever the button.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        On Error GoTo errore
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo) = vbYes Then
                Dim indice As Integer = 0
                Dim iva As Integer
                ' The rate is matched against the four rates on Principale, as in aggiornatotali;
                ' any other rate leaves indice at 0 and the amounts come off the first totals row.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        indice = 0
                        iva = 0
                    Case Principale.IVA2.Text
                        indice = 1
                        iva = 4
                    Case Principale.IVA3.Text
                        indice = 2
                        iva = 10

                    Case Principale.IVA4.Text
                        indice = 3
                        iva = 20
                End Select
                ' mi riporto tutto a zero in base alla iva indicata
                DataGridView2.Rows(indice).Cells(0).Value = Math.Round(DataGridView2.Rows(indice).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(indice).Cells(2).Value = Math.Round(DataGridView2.Rows(indice).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(indice).Cells(3).Value = Math.Round(DataGridView2.Rows(indice).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' Removal comes after the totals update, since the subtractions read the row's
                ' cells through CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' With no rows left the totals are reset to the string "0,00" instead of relying
                ' on the subtractions, which may leave rounding residue.
                If DataGridView1.Rows.Count = 0 Then ' ultima riga eliminata allora azzero tutto
                    Dim y As Integer
                    For y = 0 To 3
                        DataGridView2.Rows(y).Cells(0).Value = "0,00"
                        DataGridView2.Rows(y).Cells(2).Value = "0,00"
                        DataGridView2.Rows(y).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False


                End If
            End If
            ' Button10 is hidden after any right-click on a non-empty grid, even when deletion is
            ' declined.
            Button10.Visible = False
        End If
        controlloartiva()

        ' sistemadecimaliMOD is called only while rows remain.
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()

        End If
        Exit Sub

errore:
        If Err.Number <> 0 Then
            Dim Message = "Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Message, MsgBoxStyle.OkOnly)

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' ARTIVA becomes 1 and the extra fields are shown as soon as any row has rate "0"; otherwise
    ''' each row sets it back to 0. With no rows ARTIVA is 0 and the fields are hidden.
    ''' </summary>
    Private Sub controlloartiva()
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For i As Integer = 0 To (DataGridView1.RowCount - 1)
            ' inserisciriga stores integer 0 for rate "0"; the late-bound comparison converts the
            ' string, so both 0 and "0" match.
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            End If
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        Next
    End Sub

End Class
