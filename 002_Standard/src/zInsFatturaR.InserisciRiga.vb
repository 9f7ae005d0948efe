' Manages the invoice line grid (DataGridView1) and the running totals shown beside it.
' inserisciriga builds a row from the entry controls and computes the line amounts. Clicking a row
' copies it back into those controls, and a right-click deletes it after subtracting its amounts
' from the per-rate rows of DataGridView2 and the single row of DataGridView3. controlloartiva
' sets ARTIVA and shows or hides the zero-VAT controls from the grid's contents, and the clearing
' routines reset the lines, totals and customer fields. Column use: 0 ComboBox2, 1 quantity, 2
' ComboBox5, 3 TextBox11, 4 two-decimal price, 5 quantity times price, 6 VAT, 7 discount, 8
' VAT-inclusive total, 9 three-decimal price.
Imports System.IO

Partial Public Class zInsFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one line built from the entry controls and fills columns 0 to 9. Every cell is
    ''' written through Rows.Count - 1, so this relies on the row just added being the last one in
    ''' the grid.
    ''' </summary>
    Private Sub inserisciriga()

        Try

            DataGridView1.Rows.Add(1)

            Dim Decimali
            Dim Perc_Sconto As Integer
            Dim Line_Price As Double
            Dim Price As Double

            ' Price text with exactly one comma, such as "12,5", gets no suffix; "12" has none and
            ' becomes "12" plus ",00".
            If UBound(Split(TextBox12.Text, ",")) = 1 Then
                Decimali = ""
            Else
                Decimali = ",00"
            End If

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text 'qta
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

            ' If the text does not parse, TryParse leaves Price at 0.
            Double.TryParse(TextBox12.Text, Price)


            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(Price, 2, MidpointRounding.AwayFromZero).ToString & Decimali

            ' Column 9 keeps three decimals. Both totals below read it, and a row click copies it
            ' back into TextBox12.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(Price, 3, MidpointRounding.AwayFromZero).ToString & Decimali '3 decimali prezzo


            ' A VAT of "0" stores the number 0, sets ARTIVA to 1 and disables ComboBox6
            ' immediately, before controlloartiva runs.
            If ComboBox3.Text = "0" Then
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
                ARTIVA = 1
                ComboBox6.Enabled = False

            Else
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text 'iva
            End If

            ' Same suffix rule as above, applied to the discount text.
            If UBound(Split(TextBox14.Text, ",")) = 1 Then
                Decimali = ""
            Else
                Decimali = ",00"
            End If

            ' Multiplication binds tighter than &, so "5" becomes 5 & ",00", which gives "5,00".
            ' Text that cannot convert, including an empty box, raises an error and jumps to Catch
            ' after the row has already been added.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text & Decimali) 'sconto


            ' Gross line amount from the stored strings through late-bound conversion, without
            ' rounding. For example, 3 × "10,00" gives 30.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value 'totale lordo

            Dim Imponibile As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value


            ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
            If CDbl(TextBox14.Text) <> 0 Then 'se sconto ciclo

                Dim Prezzo_arr As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value 'prezzo senza decimali
                Dim Sconto1 As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value 'sconto
                Dim quantita As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value

                Perc_Sconto = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

                Dim Prezzo_arr2
                Line_Price = Math.Round(Prezzo_arr * quantita - Sconto1, 2, MidpointRounding.AwayFromZero)
                Dim Line_Sconto1 = Math.Round(Line_Price * Perc_Sconto / 100, 2, MidpointRounding.AwayFromZero)
                ' Algebraically this is (price × quantity − discount) × (1 + VAT/100), rounded
                ' once. For example, price 10, quantity 3, discount 5 and VAT 22 give (10 + 8,3333
                ' × 0,22) × 3 − 5 = 30,5. A quantity of 0 makes Sconto1 / quantita non-finite, and
                ' the result is NaN.
                Prezzo_arr2 = Math.Round((Prezzo_arr + ((Prezzo_arr - (Sconto1 / quantita)) * Perc_Sconto / 100)) * quantita - Sconto1, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Prezzo_arr2

            Else

                ' With no discount, the unit price plus VAT is rounded to cents first and then
                ' multiplied by the quantity. For example, 10 at 22% gives 12,20, and 3 units give
                ' 36,60.
                Double.TryParse(TextBox12.Text, Price)
                Dim Prez = Math.Round(Price, 3, MidpointRounding.AwayFromZero)
                Price = Prez

                'ATTUALE aggiornato da Articolidescrizione:  ok doppio sconto, prezzo senza decimali
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((Price + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)

            End If

            ' The same block is repeated in Catch. It shows a message and appends a line to
            ' Error.log in the startup folder with day/month/year, hour:minute, Err.Number,
            ' Err.Erl, the form name and Err.Description.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim SaveResult As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(SaveResult, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + ControlChars.NewLine)
                Exit Sub
            End If

        Catch
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim SaveResult As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(SaveResult, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + ControlChars.NewLine)
                Exit Sub
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Empties the entry fields of a line. ComboBox5 is left as it is.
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
    ''' Loads the clicked row back into the entry controls. Every cell read must hold a value,
    ''' because .ToString on an empty cell throws, and this handler has no Try.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        If DataGridView1.RowCount = 0 Then
            Exit Sub
        End If

        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        ' TextBox12 is filled from column 9 rather than column 4, so the three-decimal price is
        ' kept if the line is entered again.
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        'BUG poteva crashare perchè aveva sia numerico che lettere tolto il n
        ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
        ' Button10 stays visible until a right-click or cancellatutto hides it.
        Button10.Visible = True

    End Sub

    ''' <summary>
    ''' On a right-click with lines present, confirms the deletion and subtracts the row's amounts
    ''' from the totals before removing it. The final steps after the If run for any mouse button.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Try

            If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
                If MsgBox("Eliminare la riga selezionata? " + Chr(13) + Chr(10) + "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then

                    Dim Perc_IVA As Integer, Cella_IVA As Integer
                    'ok testare la selezione del canvas prendere l'iva'
                    Dim iva As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Cella_IVA = 0
                    ' Maps the row's VAT text to a row of DataGridView2 by comparing it with the
                    ' four rates on Principale. The first equal rate wins, and a rate that matches
                    ' none leaves Cella_IVA at 0, so its amounts come off the first row.
                    Select Case iva

                        Case Principale.IVA1.Text
                            Cella_IVA = 0
                            Perc_IVA = Principale.IVA1.Text
                        Case Principale.IVA2.Text
                            Cella_IVA = 1
                            Perc_IVA = Principale.IVA2.Text
                        Case Principale.IVA3.Text
                            Cella_IVA = 2
                            Perc_IVA = Principale.IVA3.Text
                        Case Principale.IVA4.Text
                            Cella_IVA = 3
                            Perc_IVA = Principale.IVA4.Text
                    End Select

                    ' All subtractions read the row's cells, so they must come before RemoveAt.
                    ' Column 5 comes off cell 0, the discount off cell 2, and the column 8 total
                    ' off cell 3, each rounded to cents.
                    DataGridView2.Rows(Cella_IVA).Cells(0).Value = Math.Round(DataGridView2.Rows(Cella_IVA).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView2.Rows(Cella_IVA).Cells(2).Value = Math.Round(DataGridView2.Rows(Cella_IVA).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(Cella_IVA).Cells(3).Value = Math.Round(DataGridView2.Rows(Cella_IVA).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                    ' When the last line is gone, the totals are set back to the text "0,00"
                    ' instead of the rounded leftovers, and Button6 is disabled.
                    If DataGridView1.Rows.Count = 0 Then
                        For i = 0 To 3
                            DataGridView2.Rows(i).Cells(0).Value = "0,00" 'iva
                            DataGridView2.Rows(i).Cells(2).Value = "0,00" 'totale
                            DataGridView2.Rows(i).Cells(3).Value = "0,00" 'scorporo
                        Next
                        DataGridView3.Rows(0).Cells(0).Value = "0,00" '3 tot-sconto
                        DataGridView3.Rows(0).Cells(1).Value = "0,00" '3 tot-sconto
                        Button6.Enabled = False
                    End If
                End If
                ' Runs whether or not the deletion was confirmed.
                Button10.Visible = False

            End If

            ' Recomputes ARTIVA and the zero-VAT controls from the lines that remain.
            controlloartiva()

            Select Case DataGridView1.Rows.Count

                Case Is > 0

                    ' sistemadecimaliMOD is called only while at least one line remains.
                    sistemadecimaliMOD()

                Case Else

            End Select

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim SaveResult As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(SaveResult, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + ControlChars.NewLine)
                Exit Sub
            End If

        Catch
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                Dim SaveResult As String = Application.StartupPath & "\Error.log"
                File.AppendAllText(SaveResult, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description + ControlChars.NewLine)
                Exit Sub
            End If
        End Try

    End Sub
    Private Sub controlloartiva()
        ' Any zero-VAT line sets ARTIVA to 1, shows the extra fields and stops the loop. Each
        ' non-zero row before it resets them. With no rows they are reset before the loop.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For e = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(e).Cells(6).Value = "0" Then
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

    ''' <summary>
    ''' After confirmation, calls numerofattura and then wipes the lines, totals and customer
    ''' fields, in that order.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = vbYes Then
            numerofattura()
            cancellatutto()
        End If
    End Sub
    ''' <summary>
    ''' Applies the same totals reset as the last-line deletion and also clears the customer fields.
    ''' ARTIVA and the ComboBox6 state are not touched here.
    ''' </summary>
    Private Sub cancellatutto()

        DataGridView1.Rows.Clear()
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00" 'iva
            DataGridView2.Rows(i).Cells(2).Value = "0,00" 'totale
            DataGridView2.Rows(i).Cells(3).Value = "0,00" 'scorporo
        Next

        DataGridView3.Rows(0).Cells(0).Value = "0,00" '3 tot-sconto
        DataGridView3.Rows(0).Cells(1).Value = "0,00" '3 tot-sconto

        cancelladaticliente()
        Button10.Visible = False
    End Sub

    ''' <summary>
    ''' Empties every customer data field of the form.
    ''' </summary>
    Private Sub cancelladaticliente()
        TextBox20.Text = "" 'nome
        TextBox19.Text = "" 'cf
        TextBox21.Text = "" 'piva
        TextBox3.Text = "" 'indirizzo
        TextBox22.Text = "" 'citta
        TextBox4.Text = "" 'cap
        TextBox5.Text = "" 'com
        TextBox18.Text = "" 'pro
        TextBox8.Text = "" 'tel
        TextBox9.Text = "" 'tel
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Discards every typed key, so ComboBox4 can only change through selection from its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else

            Button6.Enabled = False

        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is created on each click, so settings from an earlier showing are not kept.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()


    End Sub

End Class
