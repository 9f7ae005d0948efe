Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    '' INSERISCI RIGA
    Private Sub inserisciriga()

        Try
            Dim vDecimali As Object
            Dim valris As Object
            Dim vrTotalePrezzoNegativo As Double

            ' The new row is read back everywhere as Rows.Count - 1, which holds only while the
            ' grid shows no new-row placeholder. If a later step throws, this row stays in the
            ' grid with only the cells set so far.
            DataGridView1.Rows.Add(1)

            ' Exactly one comma means the text already has decimals; otherwise ",00" is appended,
            ' so 12 shows as "12,00". This and the arithmetic below rely on a culture with comma
            ' as decimal separator.
            If UBound(Split(TextBox12.Text, ",")) = 1 Then
                vDecimali = ""
            Else
                vDecimali = ",00"
            End If

            'aggiungi riga
            'intestazione
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

            'prezzo
            Dim vrPrezzoUnitario As Double

            ' An unparseable price leaves 0 here rather than raising.
            Double.TryParse(TextBox12.Text, vrPrezzoUnitario)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(vrPrezzoUnitario, 2, MidpointRounding.AwayFromZero).ToString & vDecimali
            ' Cell 9 keeps three decimals for the VAT formulas and for reloading the editor; cell
            ' 4 keeps two for the taxable amount in cell 5.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(vrPrezzoUnitario, 3, MidpointRounding.AwayFromZero).ToString & vDecimali

            'iva 
            'su nessuna riga
            If ComboBox3.Text = "0" Then
                ' A zero rate is stored as the number 0, other rates as the combo text; the
                ' late-bound comparisons in controlloartiva and the delete handler treat both
                ' alike.
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
                ARTIVA = 1
                ComboBox6.Enabled = False
            Else
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
            End If

            'sconto
            If UBound(Split(TextBox14.Text, ",")) = 1 Then
                vDecimali = ""
            Else
                vDecimali = ",00"
            End If

            'sconto cifra
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & vDecimali

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

            vrTotalePrezzoNegativo = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value

            'metodo per sapere se la riga e contenente lo sconto  o 
            If Int(TextBox14.Text) <> 0 Then
                'se levo input %
                Dim vrPrezzoUnitarioIVAOK As Double
                Dim vrIVAOK As Integer
                Dim vrSconto As Double
                Dim vrQuantita As Double
                Dim vrTotaleSconto As Double
                Dim vrTotaleSeneza105 As Double

                vrPrezzoUnitarioIVAOK = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
                vrSconto = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
                vrQuantita = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
                ' CInt rounds a fractional rate to a whole number here; the Else branch uses cell
                ' 6 as it stands.
                vrIVAOK = CInt(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value)

                'calcola senaza 105 e arrotonda
                vrTotaleSeneza105 = Math.Round(vrPrezzoUnitarioIVAOK * vrQuantita - vrSconto, 2, MidpointRounding.AwayFromZero)
                'calcola iva senza 105
                vrTotaleSconto = Math.Round(vrTotaleSeneza105 * vrIVAOK / 100, 2, MidpointRounding.AwayFromZero)

                ' VAT is taken on the unit price less its share of the discount, and the discount
                ' is then subtracted once from the whole line. Price 10, quantity 2, discount 4,
                ' VAT 22: (10 + (10 - 2) × 0,22) × 2 - 4 = 19,52, which is the net 16 plus 3,52
                ' VAT.
                valris = Math.Round((vrPrezzoUnitarioIVAOK + (vrPrezzoUnitarioIVAOK - vrSconto / vrQuantita) * vrIVAOK / 100) * vrQuantita - vrSconto, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = valris

            Else
                Double.TryParse(TextBox12.Text, vrPrezzoUnitario)
                vrPrezzoUnitario = Math.Round(vrPrezzoUnitario, 3, MidpointRounding.AwayFromZero)
                ' Here cell 7 is subtracted from each unit before multiplying by quantity, and VAT
                ' is on the full price. Price 10, VAT 22, discount 0, quantity 2: (10 + 2,2 - 0) ×
                ' 2 = 24,4.
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(vrPrezzoUnitario + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
            End If

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                ' Err.Erl gives 0 unless the failing statement carries a line label, and none here
                ' do; day and month are written without padding.
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch ex As Exception
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Clears the line editor; ComboBox5 is left as it was.
    ''' </summary>
    Private Sub cancellariga()
        'imposiscivalori di default
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    'clickta al click della riga nel datagridview
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            'scrive nelli textbox le informazioni della riga cliccata (tipo il podre)
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString

            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString

            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString

            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString

            ' Reloads the three-decimal price from cell 9, so editing a line again keeps that
            ' precision.
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString

            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString

            Button2.Visible = True
        End If
    End Sub
    ''CANCELLA RIGA
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Try
            'se si clicka sul pulsante destro del mouse e ci sono righe nel datagridview
            If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
                If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then


                    Dim indice As Integer
                    Dim vrFIVA As Integer
                    Dim indice2 As Integer
                    indice2 = 0
                    Dim valore As String


                    ' The totals are reduced before RemoveAt because they read this row's cells.
                    valore = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString

                    ' The first matching rate wins, so if two rates are equal the lower row index
                    ' is updated.
                    If valore = CStr(FIVA1) Then
                        indice2 = 0
                        vrFIVA = FIVA1
                    ElseIf valore = CStr(FIVA2) Then
                        indice2 = 1
                        vrFIVA = FIVA2
                    ElseIf valore = CStr(FIVA3) Then
                        indice2 = 2
                        vrFIVA = FIVA3
                    ElseIf valore = CStr(FIVA4) Then
                        indice2 = 3
                        vrFIVA = FIVA4

                    End If

                    ' DataGridView2 columns 0, 2 and 3 track taxable amount, discount and gross
                    ' per rate; DataGridView3 row 0 keeps discount and gross overall.
                    DataGridView2.Rows(indice2).Cells(0).Value = Math.Round(DataGridView2.Rows(indice2).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView2.Rows(indice2).Cells(2).Value = Math.Round(DataGridView2.Rows(indice2).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(indice2).Cells(3).Value = Math.Round(DataGridView2.Rows(indice2).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                    'elimina la riga
                    DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                    ' With no lines left the totals are set to exact zero, dropping any rounding
                    ' residue left by the subtractions.
                    If DataGridView1.Rows.Count = 0 Then
                        For indice = 0 To 3
                            DataGridView2.Rows(indice).Cells(0).Value = "0,00"
                            DataGridView2.Rows(indice).Cells(2).Value = "0,00"
                            DataGridView2.Rows(indice).Cells(3).Value = "0,00"
                        Next
                        DataGridView3.Rows(0).Cells(0).Value = "0,00"
                        DataGridView3.Rows(0).Cells(1).Value = "0,00"
                        Button6.Enabled = False
                    End If


                End If
                ' Hidden on every right-click, including when the deletion is declined.
                Button2.Visible = False
            End If

            controlloartiva()

            If DataGridView1.Rows.Count > 0 Then
                sistemadecimaliMOD()
            End If

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Catch ex As Exception
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
                IO.File.AppendAllText(Application.StartupPath & "\Error.log", Now.Day.ToString & "/" & Now.Month.ToString & "/" & Now.Year.ToString & " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub

    'controllo se ci sta l'articolo esente artiva 
    Private Sub controlloartiva()
        ' Stops at the first line with rate 0; each non-zero line before it resets the state. With
        ' no lines the loop does not run, so ARTIVA and the controls keep their previous state.
        Dim i As Integer
        For i = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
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

    'RIMUOVI TUTTI GLI ELEMENTI DELLA FATTURA
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Also clears the customer fields; unlike deleting the last line, Button6 and the zero-VAT
    ''' controls are left as they were.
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

    'PULISCI AREA CLIENTI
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

    'scelta pagamento non from tastiera
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every key handled stops typing, so a payment can only be picked from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Button6 is enabled only while Button3 and Button5 are both enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub
End Class
