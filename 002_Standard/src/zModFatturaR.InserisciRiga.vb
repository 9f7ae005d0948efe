' Builds and removes invoice lines in DataGridView1 and keeps running totals in DataGridView2 (one
' row per rate, FIVA1 to FIVA4) and in the single row of DataGridView3. inserisciriga fills a new
' last row from the entry controls. aggiornatotali adds the last row into the totals, so it counts
' a row only when called after inserisciriga and before another row is added. A right click
' reverses those additions and removes the row, then controlloartiva recomputes the shared ARTIVA
' flag. Choosing a material code loads its description and price from the MySQL table Materiale.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports VB = Microsoft.VisualBasic

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the totals: cells 5, 7 and 8 go to cells 0, 2 and 3
    ''' of the DataGridView2 row picked by ComboBox3, and cells 7 and 8 go to DataGridView3. The
    ''' rate comes from the entry combo, not from the row, so the combo must still hold the rate the
    ''' row was inserted with.
    ''' </summary>
    Private Sub aggiornatotali()
        'aggiorna totali
        On Error GoTo errgah
        Dim vn As Integer
        Dim conto As Integer = 0
        ' Maps the rate text to DataGridView2 rows 0 to 3 for FIVA1 to FIVA4; text matching none
        ' leaves conto at 0, so the amounts land in the first rate row.
        Select Case ComboBox3.Text
            Case FIVA1
                conto = 0
                vn = FIVA1
            Case FIVA2
                conto = 1
                vn = FIVA2
            Case FIVA3
                conto = 2
                vn = FIVA3
            Case FIVA4
                conto = 3
                vn = FIVA4
        End Select
        DataGridView2.Rows(conto).Cells(0).Value = (DataGridView2.Rows(conto).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(conto).Cells(2).Value = DataGridView2.Rows(conto).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(conto).Cells(3).Value = (DataGridView2.Rows(conto).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
' Reached after an error and also by falling through at the end; in the second case Err.Number is
' 0, so nothing is shown or logged.
errgah:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            ' Each error appends one line to Error.log in the startup folder with day/month/year,
            ' hour:minute, error number, Err.Erl, form name and description; AppendAllText creates
            ' the file if it is missing.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
                                " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                                " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Appends one row to DataGridView1 and fills its computed cells: 4 and 9 hold the price at two
    ''' and three decimals, 5 quantity times price, 6 the rate, 7 the discount and 8 the taxed
    ''' total. The totals grids are left to aggiornatotali.
    ''' </summary>
    Private Sub inserisciriga()
        'aggiunta riga dati
        On Error GoTo errgah
        Dim vn As Integer
        ' The row exists before any value is computed, so an error midway leaves a partly filled
        ' last row.
        DataGridView1.Rows.Add(1)
        Dim FRISOCONTROLLO As Object
        ' Split gives an upper bound of 1 only when the text has exactly one comma; otherwise
        ' ",00" is appended, so "12" becomes "12,00" while "12,5" is stored as it rounds.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            FRISOCONTROLLO = ""
        Else
            FRISOCONTROLLO = ",00"
        End If


        '"Codice TIPO Esterno"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        '"Quantità"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        'codice materiale
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        '"Descrizione"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        'prezzo
        Dim pppp As Double
        ' TryParse uses the current culture and leaves pppp at 0 on text that is not a number, so
        ' such text without a comma gives "0,00".
        Double.TryParse(TextBox12.Text, pppp)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(pppp, 2, MidpointRounding.AwayFromZero).ToString & FRISOCONTROLLO
        ' Cell 9 keeps three decimals and is the price used by the discount formula and loaded
        ' back by the row click handler; cell 4 feeds the line amount.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(pppp, 3, MidpointRounding.AwayFromZero).ToString & FRISOCONTROLLO

        'aliquota iva
        If ComboBox3.Text = "0" Then
            ' A zero rate is stored as the number 0 and sets ARTIVA to 1; controlloartiva later
            ' recomputes the flag from all rows.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        'qta
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            FRISOCONTROLLO = ""
        Else
            FRISOCONTROLLO = ",00"
        End If
        ' Multiplying by 1.0 converts the discount text to a Double, and & turns it back into text
        ' with the same comma rule; empty or non-numeric text raises an error here, leaving cells
        ' 5 and 8 unset.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1.0 * TextBox14.Text & FRISOCONTROLLO

        '"Importo TOTALE"
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        'sconto
        Dim prezzos, prezzosconimole, totalesconmole, importotot, quantita As Double
        Dim prez As Object
        prezzos = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any non-zero discount, including one below 1 such as "0,5", takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            ' prezzosconimole takes the unit price (cell 9), importotot the quantity (cell 1) and
            ' quantita the discount (cell 7).
            prezzosconimole = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            quantita = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            importotot = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            vn = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            totalesconmole = Math.Round(prezzosconimole * importotot - quantita, 2, MidpointRounding.AwayFromZero)
            Dim svv As Double = Math.Round(totalesconmole * vn / 100, 2, MidpointRounding.AwayFromZero)
            ' Equals (price × quantity − discount) × (1 + rate/100): price 10, quantity 2,
            ' discount 4, rate 22 gives 10 + (10 − 2) × 22/100 = 11.76, × 2 = 23.52, − 4 = 19.52,
            ' the same as 16 × 1.22. A quantity of 0 makes quantita / importotot infinite, so the
            ' result is NaN rather than a raised error.
            prez = Math.Round(((prezzosconimole) + ((prezzosconimole - (quantita / importotot)) * vn) / 100) * importotot - quantita, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = prez
        Else
            ' With no discount the price is parsed again from the text box and rounded to three
            ' decimals, matching cell 9.
            Double.TryParse(TextBox12.Text, pppp)
            pppp = Math.Round(pppp, 3, MidpointRounding.AwayFromZero)

            ' Adds the tax to the unit price, subtracts the zero discount, rounds to two decimals,
            ' then multiplies by the quantity: price 10, rate 22, quantity 3 gives 12.20 × 3 =
            ' 36.60.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(pppp + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(Me.DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

errgah:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
                                " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                                " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Clears the line entry fields for the next row; ComboBox5, the material code, keeps its
    ''' value.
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
    ''' Loads the clicked row back into the entry controls and shows Button2. The price comes from
    ''' cell 9, the three-decimal copy, so reinserting keeps that precision. Cells read with
    ''' ToString must hold a value, as there is no error handler here.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount <> 0 Then
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            ' The discount cell, the last one an insertion fills, may be empty after a failed one.
            TextBox14.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
            Button2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current row on a confirmed right click, first subtracting its amounts from the
    ''' totals that aggiornatotali built, then resyncs the zero-rate fields and decimals.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errgah

        ' Only a right click on a non-empty grid asks for deletion; any other press goes straight
        ' to the controlloartiva call below.
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells.Item(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'togliere dalla griglia totali iva e riportare a post-iva
                Dim vn As Integer
                Dim conto As Integer = 0
                Dim conto2 As Integer
                ' The totals row comes from the row's own stored rate, not from ComboBox3;
                ' unmatched text again falls back to row 0.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case FIVA1
                        conto = 0
                        vn = FIVA1
                    Case FIVA2
                        conto = 1
                        vn = FIVA2
                    Case FIVA3
                        conto = 2
                        vn = FIVA3
                    Case FIVA4
                        conto = 3
                        vn = FIVA4
                End Select
                ' Subtracts what was added for this row, rounded to two decimals; this must
                ' precede RemoveAt, since the row is read through CurrentRow.
                DataGridView2.Rows(conto).Cells(0).Value = Math.Round(DataGridView2.Rows(conto).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(conto).Cells(2).Value = Math.Round(DataGridView2.Rows(conto).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(conto).Cells(3).Value = Math.Round(DataGridView2.Rows(conto).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)


                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' With the last row gone, the totals are reset to the text "0,00" instead of
                ' keeping rounded remainders, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For conto2 = 0 To 3
                        DataGridView2.Rows(conto2).Cells(0).Value = "0,00"
                        DataGridView2.Rows(conto2).Cells(2).Value = "0,00"
                        DataGridView2.Rows(conto2).Cells(3).Value = "0,00"
                    Next
                    'spese
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    'disabilita button salva
                    Button6.Enabled = False
                End If
            End If
            ' Hidden after each right click on a non-empty grid that raises no error, whether or
            ' not the row was deleted.
            Button2.Visible = False
        End If
        ' Runs for any mouse press that raises no error, so the zero-rate fields follow the rows
        ' that remain; sistemadecimaliMOD runs only when rows remain.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If

errgah:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
                                " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                                " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub

    ''' <summary>
    ''' Shows ComboBox6, TextBox13, Label17 and Label18 and disables ComboBox6 when a row carries
    ''' rate "0"; hides them and re-enables ComboBox6 otherwise.
    ''' </summary>
    Private Sub controlloartiva()
        Dim conta As Integer = 0
        ' ARTIVA ends at 1 if any row has rate "0", since Exit Sub stops later rows from resetting
        ' it. Otherwise, and also with no rows, ARTIVA is set to 0 and the related fields are
        ' hidden.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For conta = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(conta).Cells(6).Value = "0" Then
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

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        'cancella tutta la griglia
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Besides the rows, cancellafattura also clears the customer fields and resets every
            ' total.
            cancellafattura()
        End If
    End Sub

    Private Sub cancellafattura()
        'cancella tutta la griglia
        DataGridView1.Rows.Clear()
        Dim conto2 As Integer
        ' The four rate rows are reset to the text "0,00", matching the reset done when the last
        ' row is deleted.
        For conto2 = 0 To 3
            DataGridView2.Rows(conto2).Cells(0).Value = "0,00"
            DataGridView2.Rows(conto2).Cells(2).Value = "0,00"
            DataGridView2.Rows(conto2).Cells(3).Value = "0,00"
        Next
        'spese
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button2.Visible = False

    End Sub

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

    ''' <summary>
    ''' Marking every key press handled discards typed characters, so the text changes only by
    ''' picking from the list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only when Button3 and Button5 both are; the check runs only when the
        ' selection changes.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' A new instance each click starts from default printer settings.
        PrintDialog1 = New PrintDialog

        PrintDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Looks up the chosen material code and copies its description and price into TextBox11 and
    ''' TextBox12, ready for inserisciriga.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo errgah
        ' The shared connection is opened only if closed, and it is closed again on both the
        ' normal and the error path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim codesterno As String
        Dim conn3 As MySqlCommand
        Dim rsTmp As MySqlDataReader = Nothing
        Dim sSQL2 As String
        codesterno = ComboBox5.Text
        sSQL2 = "SELECT * " & "FROM Materiale " & "WHERE CodEsterno=@codesterno"
        conn3 = New MySqlCommand(sSQL2, objConnection)
        ' The code is passed as a parameter, so the combo text is matched as a value, not as SQL.
        conn3.Parameters.AddWithValue("@codesterno", codesterno)
        rsTmp = conn3.ExecuteReader()
        ' Read's result is not checked: an unknown code leaves no current row, the column access
        ' then throws, and the handler below reports it.
        rsTmp.Read()
        ' Columns are read by position in SELECT *, 1 for description and 4 for price, so they
        ' follow the column order of Materiale.
        TextBox11.Text = rsTmp(1).ToString
        TextBox12.Text = rsTmp(4).ToString
        rsTmp.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errgah:
        If Err.Number <> 0 Then
            If rsTmp IsNot Nothing AndAlso Not rsTmp.IsClosed Then
                rsTmp.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & _
                                " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                                " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        'esegui
        emettifattura()
        MsgBox("Fattura modificata")
    End Sub

End Class
