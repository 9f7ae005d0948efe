' Builds a document's rows in DataGridView1 from entry controls, keeping per-VAT-rate totals in
' rows 0 to 3 of DataGridView2 and grand totals in row 0 of DataGridView3. inserisciriga appends a
' row, and a cell click copies a row back into the entry fields for editing. A right-click
' deletion subtracts the row's amounts from both totals grids before removing it, then calls
' controlloartiva to re-check for zero-VAT rows, which sets ARTIVA and toggles the exemption
' controls. cancellafattura empties the rows, resets the totals to "0,00" and clears the customer
' fields. The error-trapped methods run under On Error Resume Next and, at the end, show a message
' and append a line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Data.SqlClient
Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Appends one row whose columns hold: 0 ComboBox2, 1 quantity, 2 ComboBox5, 3 TextBox11, 4
    ''' price at 2 decimals, 5 quantity times price, 6 VAT rate, 7 TextBox14, 8 total with VAT, 9
    ''' price at 3 decimals.
    ''' </summary>
    Private Sub inserisciriga()
        'Inserimento di una nuova riga nella griglia.
        Dim Prezzo_Non_Scontato As Double
        Dim Prezzo_Tot_Non_Scontato As Double
        Dim Quantita As Double
        ' Any failing line is skipped and execution continues, so the row can be left partly
        ' filled; Err keeps the last error, which is checked at the end.
        On Error Resume Next
        DataGridView1.Rows.Add(1)
        'AGGIUNTO IL 31-01-07  x mettere ',00'
        Dim Stringafinale As Object

        ' Exactly one comma gives UBound 1 and no suffix, so "12,5" stays as typed, while "12"
        ' becomes "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            Stringafinale = ""
        Else : Stringafinale = ",00"
        End If


        ' Rows.Count - 1 is used as the index of the row just added by Rows.Add.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text

        Dim ss As Double
        Dim num As Double
        Dim nume As Double
        Dim IVAui As Integer
        Dim importocomplessiva
        Dim decimali As Double

        Dim t1 As Double
        Double.TryParse(TextBox12.Text, t1)
        'ARROTONDATO -14-
        decimali = Math.Round(t1, 2, MidpointRounding.AwayFromZero)
        ' Column 4 shows the price at 2 decimals, while column 9 keeps 3 decimals and is the one
        ' read back for the VAT total and for editing.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = decimali.ToString & Stringafinale


        ''ARROTONDATO -14-
        decimali = Math.Round(t1, 3, MidpointRounding.AwayFromZero)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = decimali.ToString & Stringafinale

        ' A zero rate stores the number 0, sets ARTIVA so exemption applies, and locks ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        'AGGIUNTO IL 31-01-07  x mettere ',00'

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            Stringafinale = ""
        Else : Stringafinale = ",00"
        End If
        ' Multiplying by 1 turns the text into a number before the suffix is appended, so "5" is
        ' stored as "5,00"; non-numeric text raises an error that Resume Next skips, leaving the
        ' cell unset.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & Stringafinale

        'Calcolo tot riga e tot riga +iva  
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ss = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any discount other than zero, 0,50 included, takes the first branch.
        If CDbl(TextBox14.Text) <> 0 Then
            Prezzo_Non_Scontato = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            Prezzo_Tot_Non_Scontato = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            Quantita = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ' Assigning to an Integer rounds a fractional rate to a whole number.
            IVAui = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

            'ARROTONDATO -14'
            num = Math.Round(((Prezzo_Non_Scontato * Quantita) - Prezzo_Tot_Non_Scontato), 2, MidpointRounding.AwayFromZero)
            nume = Math.Round(((num * IVAui) / 100), 2, MidpointRounding.AwayFromZero)

            'ARROTONDATO -14-
            importocomplessiva = Math.Round(((((Prezzo_Non_Scontato + (((Prezzo_Non_Scontato - (Prezzo_Tot_Non_Scontato / Quantita)) * IVAui) / 100)) * Quantita)) - Prezzo_Tot_Non_Scontato), 2, MidpointRounding.AwayFromZero)

            ' Example: column 9 = 10, quantity 2, column 7 = 4, VAT 22 gives (10 + (10 - 4/2) *
            ' 22/100) * 2 - 4 = (10 + 1,76) * 2 - 4 = 19,52.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = importocomplessiva
        Else
            ' The price is parsed again and rounded to 3 decimals to match column 9; example: 10,
            ' VAT 22, quantity 2 gives round(10 + 10 * 0,22 - 0, 2) * 2 = 24,4.
            Double.TryParse(TextBox12.Text, t1)

            'ARROTONDATO -14-
            decimali = Math.Round(t1, 3, MidpointRounding.AwayFromZero)
            t1 = decimali


            ''ARROTONDATO -14- , INSERITA RIGA TRANSFER
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((t1 + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
        If Err.Number <> 0 Then GoTo Errore 'Presenza Errore

        Exit Sub
' Reached only through the GoTo above; reports the error and logs day/month/year, hour:minute,
' number and description.
Errore:
        'Presenza Errore  
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub
    ''' <summary>
    ''' Clears the entry fields after a row is inserted; ComboBox5 is left as it was.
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
    ''' Loads the current row into the entry fields and shows Button2.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        'Riporta i valori della riga selezionata nei campi di modifica

        If DataGridView1.RowCount = 0 Then Exit Sub
        ' A cell whose Value is Nothing makes ToString throw, and this handler sets no error trap.
        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString

        TextBox10.Text = (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString)

        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString

        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString

        ' TextBox12 receives column 9, the 3-decimal price, so the precision is kept when the row
        ' is inserted again.
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString

        Button2.Visible = True

    End Sub

    ''' <summary>
    ''' Right-click deletion of the current row; the totals are reduced before the row is removed,
    ''' so both totals grids stay in step with the remaining rows.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        Dim IndiceRiga As Integer
        Dim ValoreControListIndex As Integer
        Dim Art As String
        On Error Resume Next
        ' The row acted on is CurrentRow, not the row under the mouse, since the event's
        ' coordinates are not read.
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                'IDENTIFICARE L'ARTICOLO E AGGIORNARE LE CELLE APPROPRIATE
                'verifichiamo quale art iva è e decidere che riga aggiornare
                IndiceRiga = 0
                Art = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                ' The row's VAT rate text picks which DataGridView2 row (0 to 3, for FIVA1 to
                ' FIVA4) holds its totals; a rate matching none of them falls back to row 0.
                If Art = CStr(FIVA1) Then

                    IndiceRiga = 0
                    ValoreControListIndex = FIVA1

                ElseIf Art = CStr(FIVA2) Then
                    IndiceRiga = 1
                    ValoreControListIndex = FIVA2

                ElseIf Art = CStr(FIVA3) Then
                    IndiceRiga = 2
                    ValoreControListIndex = FIVA3

                ElseIf Art = CStr(FIVA4) Then
                    IndiceRiga = 3
                    ValoreControListIndex = FIVA4
                End If


                'sottraiamo gli importi della riga dai totali
                DataGridView2.Rows(IndiceRiga).Cells(0).Value = Math.Round(DataGridView2.Rows(IndiceRiga).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView2.Rows(IndiceRiga).Cells(2).Value = Math.Round(DataGridView2.Rows(IndiceRiga).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(IndiceRiga).Cells(3).Value = Math.Round(DataGridView2.Rows(IndiceRiga).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' The grand totals lose the row's column 7 and column 8 amounts, the same ones
                ' taken from the rate row.
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)


                ' Removal comes after the subtractions because those read the row through
                ' CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                If DataGridView1.Rows.Count = 0 Then

                    ' With no rows left, every total is reset to the text "0,00" so leftover
                    ' rounding differences do not remain.
                    For IndiceRiga = 0 To 3
                        DataGridView2.Rows(IndiceRiga).Cells(0).Value = "0,00"
                        DataGridView2.Rows(IndiceRiga).Cells(2).Value = "0,00"
                        DataGridView2.Rows(IndiceRiga).Cells(3).Value = "0,00"

                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False

                End If
            End If
            ' Button2 is hidden after any right-click, even when the deletion is declined.
            Button2.Visible = False
        End If
        ' Runs on every mouse press, with any button and whether or not a row was removed.
        Call controlloartiva()
        If DataGridView1.Rows.Count > 0 Then Call sistemadecimaliMOD()
        If Err.Number <> 0 Then GoTo Errore 'Presenza Errore
        Exit Sub
Errore:
        'Presenza Errore
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
        System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

    End Sub
    ''' <summary>
    ''' Starts from the non-exempt state, then switches to the exempt one as soon as any row has
    ''' rate "0".
    ''' </summary>
    Private Sub controlloartiva()
        'Se una riga ha IVA 0 (esente) mostra i campi per l'esenzione
        ARTIVA = 0
        ComboBox6.Enabled = True
        ComboBox6.Visible = False
        TextBox13.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        ' The first zero-rate row exits the loop with the exempt state set; with an empty grid the
        ' defaults set above remain.
        For IndiceRiga = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(IndiceRiga).Cells(6).Value = "0" Then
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
    ''' Clears everything only after the user confirms.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'Cancella fattura 
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call cancellafattura()

        End If
    End Sub
    ''' <summary>
    ''' Assumes DataGridView2 has at least four rows and DataGridView3 at least one.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()

        For CICLO = 0 To 3
            DataGridView2.Rows(CICLO).Cells(0).Value = "0,00"
            DataGridView2.Rows(CICLO).Cells(2).Value = "0,00"
            DataGridView2.Rows(CICLO).Cells(3).Value = "0,00"

        Next

        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        Call cancelladaticliente()
        Button2.Visible = False
    End Sub
    Private Sub cancelladaticliente()
        'Cancellazione dati cliente 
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

    ''' <summary>
    ''' Swallowing every typed character leaves list selection as the only way to change ComboBox4.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        'Impedisce la digitazione
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' Button6 is enabled only when both Button3 and Button5 are enabled, checked only when the
        ' ComboBox4 selection changes.
        If Button3.Enabled = True And Button5.Enabled = True Then

            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is created on each click, and the ShowDialog result is not read here.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub
End Class
