' Builds and edits the line items of a quote on this form. inserisciriga turns the input controls
' into a new last row of DataGridView1. aggiornatotali reads only that last row, so it must run
' after it, and adds its amounts into the per-rate totals of DataGridView2 and the grand totals of
' DataGridView3. A right-click subtracts the same cells back out before removing a row, so both
' paths must map a rate to the same one of the four DataGridView2 rows. ARTIVA and the exempt-rate
' controls are set when an exempt row is added and recomputed by controlloartiva after a mouse
' press on the grid. Picking a code in ComboBox5 fills description and price from the Materiale
' table through the shared objConnection.
Imports MySql.Data.MySqlClient

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Adds cell 5 of the last DataGridView1 row to column 0, cell 7 to column 2 and cell 8 to
    ''' column 3 of the rate's DataGridView2 row, and cells 7 and 8 to columns 0 and 1 of
    ''' DataGridView3. Right-click removal subtracts exactly these cells, so the two lists must
    ''' change together.
    ''' </summary>
    Private Sub aggiornatotali()
        'Serve ad aggiungere la riga appena inserita anche ai totali
        On Error GoTo err_aggiornatotali

        Dim importo As Integer
        Dim c_iva As Integer = 0
        ' Maps the rate text to a DataGridView2 row index; a rate matching none of FIVA1 to FIVA4
        ' leaves c_iva at 0, so its amounts land in the first row.
        Select Case ComboBox3.Text
            Case FIVA1
                c_iva = 0
                importo = FIVA1
            Case FIVA2
                c_iva = 1
                importo = FIVA2
            Case FIVA3
                c_iva = 2
                importo = FIVA3
            Case FIVA4
                c_iva = 3
                importo = FIVA4
        End Select
        'I tre coeff. di aggiornamento sono diversi e combinati fra loro, in maniera incrociata: attenzione!
        DataGridView2.Rows.Item(c_iva).Cells(0).Value = (DataGridView2.Rows.Item(c_iva).Cells(0).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells.Item(5).Value) * 1
        DataGridView2.Rows.Item(c_iva).Cells(2).Value = DataGridView2.Rows.Item(c_iva).Cells(2).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells.Item(7).Value * 1
        DataGridView2.Rows.Item(c_iva).Cells(3).Value = (DataGridView2.Rows.Item(c_iva).Cells(3).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells.Item(8).Value) * 1
        ' DataGridView3 has a single row for the whole quote, so every rate adds into row 0.
        DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value + (DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells.Item(7).Value * 1)
        DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value + DataGridView1.Rows.Item(DataGridView1.Rows.Count - 1).Cells.Item(8).Value * 1

' The label is also reached on normal completion; Err.Number is then 0 and nothing is shown or
' logged.
err_aggiornatotali:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each failure appends one line to Error.log in the application folder with
            ' day/month/year, hour:minute, error number and description.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No error
        End If

    End Sub

    ''' <summary>
    ''' Fills one new DataGridView1 row: cells 0 to 3 copy the text fields, cells 4 and 9 hold the
    ''' TextBox12 price rounded to 2 and 3 decimals, cell 6 the rate, cell 7 TextBox14, cell 5 the
    ''' product of cells 1 and 4, and cell 8 the amount with the rate applied. Totals are not
    ''' touched here.
    ''' </summary>
    Private Sub inserisciriga()
        ' Serve ad aggiungere la riga nell'apposita griglia delle righe fatture (DataGridView1)'
        On Error GoTo err_inserisciriga
        Dim dopocifra As Object
        Dim importo As Double
        Dim importounat As Double
        ' Every following line writes to Rows.Count - 1, so the row just added must stay last
        ' until this method ends.
        DataGridView1.Rows.Add(1)
        'QUESTE TRE RIGHE CHE di seguito servono come dopocifre
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            dopocifra = ""
        Else
            dopocifra = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        ' When parsing fails TryParse leaves importo at 0, so a text such as "abc" is stored as
        ' "0,00" in cells 4 and 9.
        If Not Double.TryParse(TextBox12.Text, importo) Then MsgBox("Prezzo non valido: la riga viene inserita con importo zero.")
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(importo, 2, MidpointRounding.AwayFromZero).ToString & dopocifra
        'Importo non IVATO ROUND 3
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(importo, 3, MidpointRounding.AwayFromZero).ToString & dopocifra
        ' A rate of "0" stores the number 0 in cell 6, sets ARTIVA to 1 and disables ComboBox6;
        ' this method does not make the other exempt controls visible.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        'DUE RIGHE CHE SEGUONO RIGUARDANO LE QUANTITA'
        'QUESTE TRE RIGHE CHE di seguito servono come dopocifre
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            dopocifra = ""
        Else
            dopocifra = ",00"
        End If
        ' 1 * turns the text into a number before the suffix is joined, so "2" becomes "2,00". A
        ' non-numeric TextBox14 makes CType throw; the jump to the handler leaves the new row in
        ' the grid with only the cells filled so far.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * CType(TextBox14.Text, Double)) & dopocifra
        ' Late-bound multiplication of the two text cells, e.g. "2" and "12,00" give the number
        ' 24.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim imponibile As Double = CType(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, Double) 'Imponibile tutto l'articolo con IVA
        ' Any discount other than zero, "0,50" included, takes the first branch.
        If CDbl(TextBox14.Text) <> 0 Then
            'PRIMA RIGA CON quantità espresse con numeri interi
            Dim imponibile_unitario As Double = CType(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value, Double)
            Dim quantita As Double = CType(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, Double)
            Dim prezzo_unitario As Double = CType(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, Double)
            ' The rate is read back from cell 6, so an exempt row uses 0 here and importoivato
            ' reduces to cell 9 * cell 1 - cell 7.
            Dim iva As Integer = CType(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value, Integer)
            Dim imponibile_unitarioareale As Double = Math.Round(((imponibile_unitario * prezzo_unitario) - quantita), 2, MidpointRounding.AwayFromZero)
            Dim importoiva As Double = Math.Round(((imponibile_unitarioareale * iva) / 100), 2, MidpointRounding.AwayFromZero)
            ' Algebraically this is (cell 9 * cell 1 - cell 7) * (1 + iva/100), rounded once. For
            ' example, 10, 2, 1 and 22 give (20 - 1) * 1,22 = 23,18. A zero in cell 1 takes the
            ' same expression with the quantity multiplied through.
            Dim importoivato = Math.Round(If(prezzo_unitario = 0, (imponibile_unitario * prezzo_unitario + (imponibile_unitario * prezzo_unitario - quantita) * iva / 100) - quantita, ((imponibile_unitario + ((imponibile_unitario - (quantita / prezzo_unitario)) * iva / 100)) * prezzo_unitario) - quantita), 2, MidpointRounding.AwayFromZero)
            ' In both branches cell 8 receives a Double rounded to 2 decimals, which the totals
            ' add and subtract without the * 1 used for cell 7.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = importoivato
        Else
            ' This branch is used when TextBox14 is 0. Here cell 7 is taken off each unit before
            ' multiplying by cell 1. For example, price 10, rate 22 and cell 1 2 give
            ' (10 + 2,2 - 0) * 2 = 24,4.
            Double.TryParse(TextBox12.Text, importo)
            ' The price is parsed again from TextBox12 rather than read from cell 9; both are the
            ' 3-decimal rounding of the same text.
            Dim importounit As Double = Math.Round(importo, 3, MidpointRounding.AwayFromZero)
            importounat = importounit
            'SECONDA RIGA CON quantità espresse con numeri decimali
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((importounat + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
        'FINE - DUE RIGHE CHE SEGUONO RIGUARDANO LE QUANTITA'
err_inserisciriga:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No error
        End If
    End Sub

    ''' <summary>
    ''' Empties the input fields for the next row; ComboBox5 keeps its value.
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
    ''' Copies the current row back into the input controls for editing and shows Button2. TextBox12
    ''' gets the 3-decimal price from cell 9, not the 2-decimal cell 4. The row is taken from
    ''' CurrentRow, not from e.RowIndex.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        'Serve a mettere nelle 8 textbox la riga da modificare'
        If DataGridView1.RowCount = 0 Then
            'niente
        Else
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
            Button2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' A right-click with at least one row asks for confirmation, subtracts the row's cells 5, 7
    ''' and 8 from the totals aggiornatotali added them to, rounding each result to 2 decimals, and
    ''' removes the row. Any mouse press, confirmed or not, ends with controlloartiva and, if rows
    ''' remain, sistemadecimaliMOD.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        'modificato per rimuovere e non cancellare le righe in fattura'
        On Error GoTo err_DataGridView1_MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                'If sistema quantita' nelle choice degli aggiornatotali - metodo robusto'
                Dim F_RicavoIva As Integer = 0
                Dim importo As Integer
                ' Same rate-to-index mapping as aggiornatotali, read from the row's cell 6; a rate
                ' matching none of FIVA1 to FIVA4 is subtracted from DataGridView2 row 0.
                Select Case DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case FIVA1
                        F_RicavoIva = 0
                        importo = FIVA1
                    Case FIVA2
                        F_RicavoIva = 1
                        importo = FIVA2
                    Case FIVA3
                        F_RicavoIva = 2
                        importo = FIVA3
                    Case FIVA4
                        F_RicavoIva = 3
                        importo = FIVA4
                End Select
                DataGridView2.Rows(F_RicavoIva).Cells(0).Value = Math.Round(DataGridView2.Rows(F_RicavoIva).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(F_RicavoIva).Cells(2).Value = Math.Round(DataGridView2.Rows(F_RicavoIva).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(F_RicavoIva).Cells(3).Value = Math.Round(DataGridView2.Rows(F_RicavoIva).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                ' Removal comes after the subtractions because they read the row through
                ' CurrentRow.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the last row goes, the totals are reset to the text "0,00" for
                ' DataGridView2 rows 0 to 3 and the DataGridView3 row, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    Dim i As Integer = 0
                    Do
                        DataGridView2.Rows.Item(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows.Item(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows.Item(i).Cells(3).Value = "0,00"
                        i = i + 1
                    Loop Until i > 3
                    DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            Else
                'no
            End If
            ' Button2 is hidden after any right-click on a non-empty grid, whether the removal was
            ' confirmed or not.
            Button2.Visible = False
        End If
        Call controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If

err_DataGridView1_MouseDown:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No error
        End If
    End Sub

    ''' <summary>
    ''' The loop stops at the first exempt row (rate "0") and leaves the exempt controls shown;
    ''' otherwise the last row leaves them hidden. With no rows the controls are set to the
    ''' non-exempt state.
    ''' </summary>
    Private Sub controlloartiva()
        'Questa sub controlla se c'è una riga inserita IVA ART TOTALMENTE ESENTE'
        Dim i As Integer = 0
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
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

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Empties the quote: rows are cleared, the four DataGridView2 rows and the DataGridView3 row
    ''' go back to "0,00", and the customer fields are emptied. Unlike removing the last row by
    ''' right-click, it neither disables Button6 nor runs controlloartiva, so ARTIVA and the exempt
    ''' controls keep their state.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        Dim i As Integer = 0
        ' Loop Until i > 3 runs for i = 0 to 3, so DataGridView2 must have at least four rows.
        Do
            DataGridView2.Rows.Item(i).Cells(0).Value = "0,00"
            DataGridView2.Rows.Item(i).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(i).Cells(3).Value = "0,00"
            i = i + 1
        Loop Until i > 3
        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"
        Call cancelladaticliente()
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

    Private Sub ComboBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every key press as handled keeps typed text out, so ComboBox4 changes only
        ' through its list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only if both Button3 and Button5 are enabled at the moment the
        ' selection changes.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' A new PrintDialog replaces the form's field on each click before being shown modally.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub


    ''' <summary>
    ''' Looks up the picked code in Materiale and fills TextBox11 from column 1 and TextBox12 from
    ''' column 3 of the first matching row; with SELECT * these positions follow the table's column
    ''' order.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo err_ComboBox5_SelectedIndexChanged
        'inizio a riempire le textbox'
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim myCommand As MySqlCommand
        Dim myReader As MySqlDataReader
        Dim mySQL As String
        Dim parametro As String = ComboBox5.Text
        mySQL = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        myCommand = New MySqlCommand(mySQL, objConnection)
        ' The code is passed as a parameter, not joined into the SQL text.
        myCommand.Parameters.AddWithValue("@CodInterno", parametro)
        myReader = myCommand.ExecuteReader()

        ' If no row matches, Read returns False and reading myReader(1) raises an error, so the
        ' handler runs and both text boxes keep their previous values.
        myReader.Read()
        TextBox11.Text = myReader(1).ToString
        TextBox12.Text = myReader(3).ToString
        myReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
err_ComboBox5_SelectedIndexChanged:
        If Err.Number <> 0 Then
            ' The normal-path closing lines were skipped by the jump, so the reader and connection
            ' are closed here.
            If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'No error
        End If

    End Sub

    ''' <summary>
    ''' Runs emettifattura and then shows the confirmation message.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Preventivo modificato")
    End Sub

End Class
