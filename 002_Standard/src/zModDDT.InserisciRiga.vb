' Manages the item lines of the DDT edit form. inserisciriga builds a DataGridView1 row from the
' entry controls and computes its amount cells 5 and 8. A cell click loads a row back into those
' controls. A right click deletes the row and subtracts its cells 5, 7 and 8 from the per-rate
' totals in DataGridView2 and the overall totals in DataGridView3. ARTIVA is set when an exempt
' row is added and recomputed by controlloartiva after deletions. Choosing a ComboBox5 entry fills
' the code and description from the MySQL Materiale table, and errors are shown and appended to
' Error.log.
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.IO


Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets the Handles clauses in this class bind to these controls, such as
    ''' ComboBox5_SelectedIndexChanged below.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Appends one row to DataGridView1 and fills it cell by cell, reading earlier cells back to
    ''' compute cells 5 and 8; only DataGridView1 is written here, the totals grids are not touched.
    ''' </summary>
    Private Sub inserisciriga()
        ' inserisce la riga nella griglia 2 e 3

        On Error GoTo err_

        ' CDbl follows the current culture, so with a comma-decimal locale "2,5" reads as 2.5;
        ' empty or non-numeric text jumps to err_ before any row is added.
        Dim scontoInserito As Double = CDbl(TextBox14.Text)
        ' From here on an error leaves the new row in the grid with only the cells filled so far.
        DataGridView1.Rows.Add(1)
        ' inserisce riga nella griglia 1

        Dim ss As Object
        ' Split gives upper bound 1 only when the text holds exactly one comma: "12,5" gets no
        ' suffix, "12" becomes "12,00", and text with two commas also gets ",00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            ss = ""
        Else
            ss = ",00"
        End If

        'TARIFFA TOTALE
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        'PREZZO PER UNITA’
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text 'qnt e/o peso
        'UNITA DI MISURA
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text 'qnt e/o peso desc
        'CODICE RIFERIMENTO
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text 'codice riferimento
        'DESCRIZIONE
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & ss 'descrizione
        'AL LAVORO 
        If ComboBox3.Text = "Esente" Then
            ' Exempt rows store numeric 0 in cell 6, not the word Esente; CellClick maps "0" back
            ' to Esente and controlloartiva searches for it.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0 'sconto 1
            ARTIVA = 1 'per richiamare nell'emissione fattura
            ComboBox6.Enabled = False
        End If
        ' Cell 6 gets a value only for Esente or one of these three rates; any other ComboBox3
        ' text leaves it unset.
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text 'sconto 1
        End If

        'SCONTO 2
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            ss = ""
        Else
            ss = ",00"
        End If
        ' Multiplication binds tighter than &, so the text is converted to a number first and then
        ' joined with the suffix: "5" becomes "5,00" while "5,5" stays "5,5".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & ss   'sconto 2
        'TARIFFA  
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        'imposibile
        Dim impo As Double
        ' Cell 5 has just been set to cell 1 times cell 4 through late-bound conversion of their
        ' text; impo is that product less cell 7, e.g. 2 × 10 − 4 = 16.
        impo = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        'IMPONIBILE 
        'riga fattura solo se riga non ha iva
        If CDbl(TextBox14.Text) <> 0 Then

            Dim IMPONIBILE As Double
            Dim Percentuale As Integer
            Dim Imposta As Double

            ' Non-zero discount branch: tariffa is cell 4, PU is cell 1, Sconto2 is cell 7.
            ' Rounding is AwayFromZero, so 0.125 becomes 0.13 rather than 0.12.
            Dim tariffa As Double = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
            Dim Sconto2 As Double = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
            Dim PU As Double = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value)
            Dim valoresconto As Object
            ' Percentuale stays 0 for Esente and for any text not listed.
            Select Case ComboBox3.Text
                Case "Esente"
                    Percentuale = 0
                Case "4"
                    'NORMALE 4%
                    Percentuale = 4
                Case "10"
                    'RIDOTTA 10%
                    Percentuale = 10
                Case "20"
                    'ORDINARIA 20%
                    Percentuale = 20
            End Select
            'IMPONIBILE
            IMPONIBILE = Math.Round(tariffa * PU - Sconto2, 2, MidpointRounding.AwayFromZero)
            Imposta = Math.Round(IMPONIBILE * Percentuale / 100, 2, MidpointRounding.AwayFromZero)
            ' The rate is applied to tariffa less the per-unit discount, while tariffa itself is
            ' kept whole: tariffa 10, PU 2, Sconto2 4, rate 10 gives (10 + (10 − 4/2) × 10/100) ×
            ' 2 − 4 = 10.8 × 2 − 4 = 17.60, stored in cell 8.
            valoresconto = Math.Round((tariffa + (tariffa - Sconto2 / PU) * Percentuale / 100) * PU - Sconto2, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = valoresconto 'impornibile
        Else
            ' Zero-discount branch: cell 4 is raised by the rate in cell 6, cell 7 is subtracted,
            ' the result is rounded and only then multiplied by cell 1. Cell 4 = 10, rate 10,
            ' quantity 2 gives round(10 + 1 − 0) × 2 = 22. An exempt row has 0 in cell 6, so the
            ' result is cell 4 × cell 1.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value 'impornibile
        End If

        Exit Sub
' Shows the error number and form name, then appends one entry to Error.log in the application
' folder with an unpadded day/month/year, hour:minute, Err.Number, Err.Erl and Err.Description;
' with no Resume the Sub then ends.
err_:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim errorLogFile As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(errorLogFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


    End Sub

    ''' <summary>
    ''' Empties the entry fields for the next row; ComboBox5 and ComboBox6 keep their current
    ''' values.
    ''' </summary>
    Private Sub cancellariga()

        'DATI VUOTI
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""

    End Sub

    ''' <summary>
    ''' Copies the current row (CurrentRow, not e.RowIndex) back into the entry controls and shows
    ''' Button2; cell 4 comes back with any ",00" suffix that was added on insert.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' With no rows CurrentRow is Nothing, so the handler stops before reading it.
        If DataGridView1.RowCount = 0 Then Exit Sub

        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value.ToString
        If DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString = "0" Then
            ComboBox3.SelectedItem = "Esente"
        Else
            ComboBox3.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString   'sconto 1
        End If
        TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString   'sconto 2

        Button2.Visible = True

    End Sub

    ''' <summary>
    ''' On a confirmed right click, removes the current row after taking its amounts out of the
    ''' totals; controlloartiva runs on every mouse-down, left clicks included.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        'DESCRIZIONE NORMALE
        On Error GoTo err_

        ' Controllo dell'evento MouseDown se il pulsante premuto è 'destro'.
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            ' The prompt shows cell 2 of the current row, the ComboBox5 text stored by
            ' inserisciriga.
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo) = vbYes Then

                ' GRIGLIA selects the DataGridView2 row holding the totals for this rate: Esente
                ' 0, 4 → 1, 10 → 2, 20 → 3. Exempt rows store 0 in cell 6, which matches no Case,
                ' so GRIGLIA keeps its starting 0 and still lands on the exempt row.
                Dim GRIGLIA As Integer = 0
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString 'aliquota
                    Case "Esente"
                        GRIGLIA = 0 'ESENTE
                    Case "4"
                        GRIGLIA = 1 'NORMALE 4%
                    Case "10"
                        GRIGLIA = 2 'RIDOTTA 10%
                    Case "20"
                        GRIGLIA = 3 'ORDINARIA 20%
                End Select
                'sottrae dalla griglia 2
                DataGridView2.Rows.Item(GRIGLIA).Cells(0).Value = DataGridView2.Rows.Item(GRIGLIA).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                ' DataGridView2 columns 0, 2 and 3 lose the row's cells 5, 7 and 8; column 1 is
                ' left alone. Late binding converts text totals such as "0,00" under the current
                ' culture before subtracting.
                DataGridView2.Rows.Item(GRIGLIA).Cells(2).Value = DataGridView2.Rows.Item(GRIGLIA).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows.Item(GRIGLIA).Cells(3).Value = DataGridView2.Rows.Item(GRIGLIA).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                'sottrao dalla griglia 3
                DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                ' The removal must come after the subtractions, which read the row through
                ' CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' Once the last row is gone every total is rewritten as "0,00" text instead of
                ' keeping subtraction leftovers, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    'RIPORTA ZERO
                    Dim i As Integer
                    For i = 0 To 3
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button2 is hidden whether the user answered yes or no.
            Button2.Visible = False

        End If

        controlloartiva()

        Exit Sub
err_:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim errorLogFile As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(errorLogFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)


    End Sub

    ''' <summary>
    ''' Sets the exempt flag and shows the related controls as soon as any row holds 0 in cell 6.
    ''' The loop ends at that row. With no rows the flag is cleared and the related controls are
    ''' hidden.
    ''' </summary>
    Private Sub controlloartiva()
        Dim ix As Integer
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For ix = 0 To DataGridView1.RowCount - 1
            ' Late binding makes the numeric 0 stored by inserisciriga compare equal to "0"; a
            ' cell that was never set does not match.
            If DataGridView1.Rows(ix).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
            Else
                ' Each non-matching row clears the flag and a matching row ends the loop, so the
                ' result depends only on whether some row holds "0".
                ARTIVA = 0
                ComboBox6.Enabled = True
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If
        Next ix
    End Sub

    ''' <summary>
    ''' Nothing is cleared unless the user answers Yes.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del DDT?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Empties DataGridView1, resets the four rate rows of DataGridView2 and the DataGridView3
    ''' totals to "0,00", and clears TextBox23 and the customer fields; ARTIVA and Button6 are left
    ''' as they are.
    ''' </summary>
    Private Sub cancellafattura()
        'AGGIORNA TABELLA INVIO
        DataGridView1.Rows.Clear()
        'RIPORTA ZERO
        Dim i As Integer
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""
        cancelladaticliente()
        Button2.Visible = False

    End Sub

    ''' <summary>
    ''' Clears the customer data text boxes.
    ''' </summary>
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

    End Sub

    ''' <summary>
    ''' Marking every key press handled blocks typing, so ComboBox4 changes only by picking from its
    ''' list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Button6 is enabled only if Button3 and Button5 are both enabled when the selection changes;
    ''' later changes to those buttons are not rechecked here.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        If (Button3.Enabled = True) And (Button5.Enabled = True) Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog replaces PrintDialog1 on each click, so earlier choices in it are not
        ' carried over.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Uses the selected ComboBox5 text as the CodInterno key into Materiale and copies the code
    ''' and description of the match into TextBox11 and TextBox12.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        On Error GoTo err_

        'PRENDE UNITA DI MISURA===================================================
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim stringa As String
        Dim vartxt As String
        Dim comando As MySqlCommand
        Dim lettore As MySqlDataReader

        'PRENDE PREZZO DI VENDITA DAL MATERIALE ARCODICE
        vartxt = ComboBox5.Text
        ' The key is passed as a parameter, so it is not spliced into the SQL text.
        stringa = "SELECT * FROM Materiale WHERE CodInterno=@codinterno"
        comando = New MySqlCommand(stringa, objConnection)
        comando.Parameters.AddWithValue("@codinterno", vartxt)
        lettore = comando.ExecuteReader()
        ' When no row matches, Read returns False, the following Item access raises an error, and
        ' err_ closes the reader and connection.
        lettore.Read()


        ' Columns are read by position, so these values depend on the column order of Materiale.
        TextBox11.Text = lettore.Item(1).ToString 'codice interno
        TextBox12.Text = lettore.Item(3).ToString 'descrizione

        lettore.Close()

        ' The connection is closed on exit even if it was already open on entry.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub
err_:
        ' lettore is still Nothing if the failure came before ExecuteReader returned.
        If lettore IsNot Nothing AndAlso Not lettore.IsClosed Then lettore.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim errorLogFile As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(errorLogFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)

    End Sub

    ''' <summary>
    ''' Runs emettifattura, then shows the confirmation, then calls
    ''' NumerazioniDateContabilità.ricerca; the message appears only if emettifattura returns
    ''' without raising.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        'MODIFICA DDt

        'modifica ddt
        emettifattura()

        MsgBox("DDT modificato")
        NumerazioniDateContabilità.ricerca()


    End Sub

End Class
