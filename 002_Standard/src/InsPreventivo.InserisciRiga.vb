' Keeps a quote's item grid (DataGridView1) and its running totals: DataGridView2 holds one
' subtotal row per rate, indexed 0 to 3 by the four Principale rates, and DataGridView3 row 0
' holds grand totals. inserisciriga builds a row from the entry controls and fills its derived
' columns. aggiornatotali then adds that last row into both totals grids, so it must run after
' inserisciriga and before cancellariga empties ComboBox3. A right-click deletes the current row
' by subtracting the same columns from the same subtotal row. It then recomputes the zero-rate
' state held in the form field ARTIVA.
Imports System.IO

Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

    'Aggiorna totale colonna 5,6,7,8 nella dataGridView3
    Private Sub aggiornatotali()
        ' A runtime error jumps to Errore. Normal completion also falls through into that label,
        ' where Err.Number is 0 and nothing is shown.
        On Error GoTo Errore
        Dim indice As Integer = 0
        Dim ividassuta As Integer
        ividassuta = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value
        ' A rate matching none of the four Principale rates leaves indice at 0. DataGridView2 row
        ' indice then gains column 5 in its column 0, column 7 in column 2 and column 8 in column
        ' 3, and DataGridView3 row 0 gains columns 7 and 8.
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
        'imponibile
        DataGridView2.Rows.Item(indice).Cells(0).Value = (DataGridView2.Rows.Item(indice).Cells(0).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        'sommadisconto =sconto
        DataGridView2.Rows.Item(indice).Cells(2).Value = DataGridView2.Rows.Item(indice).Cells(2).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        'totale
        DataGridView2.Rows.Item(indice).Cells(3).Value = (DataGridView2.Rows.Item(indice).Cells(3).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        'aggiorna imponibile totale
        DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        'aggiorna sconto totale
        DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value * 1
Errore:
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.", , )
            ' On error the day/month/year, hour:minute, error number and description are appended
            ' to Error.log in the startup folder. The routine then ends without rethrowing, so a
            ' failure part-way can leave some totals updated and others not.
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Same accumulation as aggiornatotali, but it reads DataGridView1.CurrentRow instead of the
    ''' last row and only adds, never subtracting values the row held before.
    ''' </summary>
    Private Sub aggiornatotaliMOD()
        On Error GoTo Errore
        Dim indice As Integer = 0
        Dim ividassuta As Integer
        Select Case ComboBox3.Text
            Case Principale.IVA1.Text
                indice = 0
                ividassuta = Principale.IVA1.Text
            Case Principale.IVA2.Text
                indice = 1
                ividassuta = Principale.IVA2.Text
            Case Principale.IVA3.Text
                indice = 2
                ividassuta = Principale.IVA3.Text
            Case Principale.IVA4.Text
                indice = 3
                ividassuta = Principale.IVA4.Text
        End Select
        'imponibile
        DataGridView2.Rows.Item(indice).Cells(0).Value = (DataGridView2.Rows.Item(indice).Cells(0).Value + DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(5).Value) * 1
        'sconto
        DataGridView2.Rows.Item(indice).Cells(2).Value = DataGridView2.Rows.Item(indice).Cells(2).Value + DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        'totale
        DataGridView2.Rows.Item(indice).Cells(3).Value = (DataGridView2.Rows.Item(indice).Cells(3).Value + DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value) * 1
        'aggiorna imponibile nel totale
        DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value + DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value * 1
        'aggiorna sconto nel totale
        DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value + DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value * 1
Errore:
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.", , )
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Appends one row from the entry controls but leaves the totals grids alone. Columns hold: 0
    ''' ComboBox2, 1 TextBox10, 2 ComboBox5, 3 TextBox11, 4 price at 2 decimals, 9 price at 3
    ''' decimals, 6 rate percent, 7 discount, 5 column 1 times column 4, and 8 the total with the
    ''' rate applied.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo Errore
        ' Every following line treats Rows.Count - 1 as the row just added.
        DataGridView1.Rows.Add(1)
        Dim miovar, ivaret As Object
        ' Forcing a non-numeric discount to "0" keeps the later 1 * TextBox14.Text and CDbl calls
        ' from failing.
        If Not IsNumeric(TextBox14.Text) Then TextBox14.Text = "0"

        ' The suffix depends on the comma count. "12,5" splits into two parts and gets no suffix,
        ' while "12" gives one part and gets ",00", so column 4 shows "12,00".
        If Split(TextBox12.Text, ",").GetUpperBound(0) = 1 Then
            miovar = ""
        Else
            miovar = ",00"
        End If

        'Aggiunge la riga al dataGridView1
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        Dim vardaprendere As Double
        ' If parsing fails, vardaprendere stays 0, so an unreadable price is stored as 0.
        Double.TryParse(TextBox12.Text, vardaprendere)
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(4).Value = (Math.Round(vardaprendere, 2, MidpointRounding.AwayFromZero).ToString & miovar) ' andata ad 4 per il calcolo mod subito il 9 dopo 6 prima
        ' Column 9 keeps three decimals. The total in column 8 is computed from it, and CellClick
        ' reloads the price from it.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(9).Value = (Math.Round(vardaprendere, 3, MidpointRounding.AwayFromZero).ToString & miovar)
        ' A rate of "0" is stored as the integer 0 and flags ARTIVA. Any other text is stored as
        ' typed.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If


        ' The discount gets the same suffix rule, so "5" becomes "5,00" in column 7.
        If Split(TextBox14.Text, ",").GetUpperBound(0) = 1 Then
            miovar = ""
        Else
            miovar = ",00"
        End If
        ' Multiplying by 1 forces a numeric conversion; an empty or non-numeric discount was set to
        ' 0 above.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & miovar 'sconto totale
        ' Both cells hold strings, and the late-bound multiply converts them. For example,
        ' quantity "2" times price "12,00" gives 24.
        DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(4).Value ' costo * quantita
        Dim totalepervalutazioneartiva As Double = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then 'sconto non 0 
            Dim valmod As Double = Math.Round(DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(9).Value * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value - DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
            Dim valmodsc As Double = Math.Round(valmod * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value / 100, 2, MidpointRounding.AwayFromZero)
            Dim imponibiletotimp As Double = DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(9).Value
            ' Subtracting the per-unit discount (column 7 divided by column 1) from the unit price
            ' gives the base that the rate is applied to.
            Dim sd As Double = imponibiletotimp + (imponibiletotimp - DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value / DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value) * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value / 100
            ' Algebraically, sd*q - d equals (q*p - d)*(1 + r/100). With p 10, q 2, d 4 and r 20:
            ' sd = 10 + (10 - 2)*0.2 = 11.6, and 11.6*2 - 4 = 19.2, which is (20 - 4)*1.2.
            ivaret = Math.Round(sd * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value - DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value = ivaret
        Else
            ' With no discount, the per-unit gross is rounded to cents before multiplying by the
            ' quantity. For p 10,555, r 20 and q 3: 10.555 + 2.111 = 12.666, rounded to 12.67,
            ' times 3 gives 38.01. Column 7 is "0,00" here, so subtracting it changes nothing.
            Double.TryParse(TextBox12.Text, vardaprendere)
            Dim imponibiletotimp As Double = Math.Round(vardaprendere, 3, MidpointRounding.AwayFromZero)
            DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(imponibiletotimp + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) - DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
Errore:
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.", , )
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Empties the entry controls; ComboBox5 keeps its text.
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
    ''' Copies the current row back into the entry controls for editing. It reads CurrentRow rather
    ''' than e.RowIndex, so a header click reloads whichever row is current.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount = 0 Then Exit Sub
        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        ' The price comes from column 9 rather than column 4, so re-inserting the row keeps its
        ' three decimals.
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        ' The discount comes back with its ",00" suffix. It stays numeric, so inserisciriga
        ' accepts it unchanged.
        TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
        ' Button10 stays visible until the right-click handler hides it.
        Button10.Visible = True
    End Sub

    ''' <summary>
    ''' A right-click with rows present offers to delete CurrentRow, reversing exactly what
    ''' aggiornatotali added for it.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo Errore
        'permette di modificare un riga del grid contenente prodotti
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            Dim risposta As Short
            ' Column 2 is shown so the user can recognise the row to delete.
            risposta = MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo)
            If risposta = vbYes Then
                ' indice stays 0 when the row's rate matches none of the four rates, the same
                ' fallback aggiornatotali uses.
                Dim indice, ividassuta As Integer
                indice = 0
                ividassuta = 0
                ' The rate is matched against the four Principale rates, as in aggiornatotali, so
                ' the subtraction hits the row that the addition did.
                Select Case DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case Principale.IVA1.Text
                        indice = 0
                        ividassuta = 0
                    Case Principale.IVA2.Text
                        indice = 1
                        ividassuta = 4
                    Case Principale.IVA3.Text
                        indice = 2
                        ividassuta = 10
                    Case Principale.IVA4.Text
                        indice = 3
                        ividassuta = 20
                End Select

                'modifica il totale imponibile spunta la somma con il totale che trovo nella relativa iva aggiornando subito la 2a grid
                DataGridView2.Rows.Item(indice).Cells(0).Value = Math.Round(DataGridView2.Rows.Item(indice).Cells(0).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                'modifica il totale sconto in maniera identica 
                DataGridView2.Rows.Item(indice).Cells(2).Value = Math.Round(DataGridView2.Rows.Item(indice).Cells(2).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                'modifica il totale 
                DataGridView2.Rows.Item(indice).Cells(3).Value = Math.Round(DataGridView2.Rows.Item(indice).Cells(3).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' DataGridView3 loses columns 7 and 8, the same columns it gained on insertion.
                ' Each difference is rounded to cents.
                DataGridView3.Rows.Item(0).Cells(0).Value = Math.Round(DataGridView3.Rows.Item(0).Cells(0).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                'modifica il totale sconto 
                DataGridView3.Rows.Item(0).Cells(1).Value = Math.Round(DataGridView3.Rows.Item(0).Cells(1).Value - DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                'cancella effettivamente la riga
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' Once the grid is empty, every subtotal and grand total is rewritten as "0,00",
                ' which discards any leftover rounding difference. Button6 is also disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For p As Integer = 0 To 3
                        DataGridView2.Rows.Item(p).Cells(0).Value = "0,00"
                        DataGridView2.Rows.Item(p).Cells(2).Value = "0,00"
                        DataGridView2.Rows.Item(p).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button10 is hidden on any right-click with rows, whether or not the deletion was
            ' confirmed.
            Button10.Visible = False
        End If
        ' These steps run on every mouse-down, left clicks included, so the zero-rate state is
        ' refreshed even when nothing was deleted.
        Call controlloartiva()
        ' sistemadecimaliMOD is called only while at least one row remains.
        If DataGridView1.Rows.Count > 0 Then sistemadecimaliMOD()
Errore:
        If Err.Number <> Nothing Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.", , )
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
        End If
    End Sub

    ''' <summary>
    ''' The loop stops at the first row whose rate is "0" and shows the article-VAT controls. If no
    ''' row has it, the last iteration leaves ARTIVA at 0 and the controls hidden. With no rows they
    ''' are set so before the loop.
    ''' </summary>
    Private Sub controlloartiva()
        Dim i As Integer = 0
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        ' ARTIVA is a form field that inserisciriga also sets. Rescanning all rows here lets the
        ' removal of the last zero-rate row clear it.
        While i <= DataGridView1.RowCount - 1
            ' Under late binding, the integer 0 stored by inserisciriga compares numerically with
            ' "0", so both stored forms match.
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit While
            Else
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
            i += 1
        End While

    End Sub
End Class
