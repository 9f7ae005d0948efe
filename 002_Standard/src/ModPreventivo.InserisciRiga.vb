' Builds and edits the rows of a quote in DataGridView1 and keeps running totals in DataGridView2
' (one row per rate FIVA1 to FIVA4) and DataGridView3 (one grand-total row). inserisciriga copies
' the entry controls into a new last row, then aggiornatotali adds that row's amounts to the
' totals. A right-click removal subtracts the same cells again, and clearing resets every total to
' "0,00". Columns 1, 4, 5, 6, 7, 8 and 9 hold quantity, two-decimal price, gross amount, rate,
' discount, taxed total and three-decimal price. The form-level ARTIVA flag and ComboBox6 track
' whether any row has rate "0".
Imports System.Data.OleDb
Imports System.IO.Directory
Imports System.IO
Imports System.Drawing.Printing
Imports excel = Microsoft.Office.Interop.Excel
Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    Private Sub aggiornatotali()
        'aggiorna le colonne del plafond utilizzato

        On Error GoTo Err_
        Dim fiva As Integer
        Dim numfattura As Integer = 0

        ' When ComboBox3 matches none of FIVA1 to FIVA4, numfattura stays 0, so the amounts land
        ' in the first totals row.
        Select Case ComboBox3.Text
            Case FIVA1
                numfattura = 0
                fiva = FIVA1
            Case FIVA2
                numfattura = 1
                fiva = FIVA2
            Case FIVA3
                numfattura = 2
                fiva = FIVA3
            Case FIVA4
                numfattura = 3
                fiva = FIVA4
        End Select
        ' Reads the last row of DataGridView1, so this must run after inserisciriga has added and
        ' filled it. Cells 5, 7 and 8 go into totals cells 0, 2 and 3, and multiplying by 1 makes
        ' the cell value take part as a number.
        DataGridView2.Rows(numfattura).Cells(0).Value = ((DataGridView2.Rows(numfattura).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1)
        DataGridView2.Rows(numfattura).Cells(2).Value = DataGridView2.Rows(numfattura).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(numfattura).Cells(3).Value = ((DataGridView2.Rows(numfattura).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1)

        ' The grand total collects only the discount (cell 7) and the taxed total (cell 8), summed
        ' across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

' Normal flow also falls through to this label, and with Err.Number at zero nothing happens. On
' error the user gets a message, and a line with date, time, error number and description is
' appended to Error.log in the startup folder.
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim err_file As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(err_file, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
        End If
    End Sub

    Private Sub inserisciriga()
        ' inserisce al datagridview 1 la riga del preventivo

        On Error GoTo Err_
        Dim fiva As Integer
        Dim ultimaparte As Object
        ' The new row is always the last one, so every later line addresses it as Rows.Count - 1.
        DataGridView1.Rows.Add(1)

        ' "12" splits into one part (UBound 0), so ",00" is appended. "12,5" splits into two parts
        ' (UBound 1), so nothing is appended. Text with two commas also gets ",00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            ultimaparte = ""
        Else
            ultimaparte = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        Dim costounit As Double


        ' On a failed parse costounit stays 0, so the row is still inserted with zero prices in
        ' cells 4 and 9.
        If Not Double.TryParse(TextBox12.Text, costounit) Then MsgBox("Prezzo non valido: la riga viene inserita con importo zero.")
        ' Cell 4 keeps two decimals for display and the gross amount. Cell 9 keeps three and is
        ' what the tax formulas and the cell-click reload use.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round((costounit), 2, MidpointRounding.AwayFromZero).ToString & ultimaparte
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round((costounit), 3, MidpointRounding.AwayFromZero).ToString & ultimaparte

        ' Rate "0" puts the quote in exempt mode with ARTIVA = 1 and ComboBox6 locked, the same
        ' state controlloartiva sets.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If



        ' Applies the same comma test to the discount text before storing it in cell 7.
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            ultimaparte = ""
        Else
            ultimaparte = ",00"
        End If
        ' Multiplying by 1.0 converts the discount text to a number. Empty or non-numeric text
        ' raises an error that jumps to Err_.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = ((1.0 * TextBox14.Text) & ultimaparte)
        ' Gross amount is quantity times the two-decimal price, e.g. 3 × "10,00" gives 30.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        Dim totaledareg As Double = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)

        ' Any discount other than zero, "0,50" included, takes the first branch.
        If CDbl(TextBox14.Text) <> 0 Then


            Dim imponibilenetto As Double
            Dim prezzounitario As Double
            Dim costounitario As Double
            Dim pezzi As Double
            Dim iva As Double
            Dim Vot As Object

            ' The unit price comes from the three-decimal cell 9, not from cell 4.
            prezzounitario = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            costounitario = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            pezzi = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            fiva = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

            imponibilenetto = Math.Round(((prezzounitario * pezzi) - costounitario), 2, MidpointRounding.AwayFromZero)
            iva = Math.Round((imponibilenetto * fiva) / 100, 2, MidpointRounding.AwayFromZero)
            ' Vot works out to (price × quantity − discount) × (1 + rate/100), rounded once. Price
            ' 10, quantity 3, discount 5 and rate 22 give (30 − 5) × 1,22 = 30,50. With quantity 0
            ' the first form avoids dividing by zero and yields −discount × (1 + rate/100).
            Vot = Math.Round(If(pezzi = 0, (prezzounitario * pezzi + (prezzounitario * pezzi - costounitario) * fiva / 100) - costounitario, (((prezzounitario + (prezzounitario - (costounitario / pezzi)) * fiva / 100) * pezzi) - costounitario)), 2, MidpointRounding.AwayFromZero)

            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Vot
        Else

            ' With no discount the price is parsed again and rounded to three decimals. The taxed
            ' unit price is rounded before it is multiplied by quantity: price 10, rate 22,
            ' quantity 3 give 12,20 × 3 = 36,60.
            Double.TryParse(TextBox12.Text, costounit)
            costounit = Math.Round(costounit, 3, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(((costounit + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value) * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

' Same reporting as in aggiornatotali.
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim err_file As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(err_file, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
        End If
    End Sub

    ''' <summary>
    ''' Only empties the entry controls. The grid and the totals are untouched, and ComboBox5 keeps
    ''' its text.
    ''' </summary>
    Private Sub cancellariga()
        ' cancella la riga da datagridview1 
        TextBox10.Text = ""

        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""

        ComboBox3.Text = ""

    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        ' Returns early on an empty grid. Otherwise the current row is copied back into the entry
        ' controls.
        If DataGridView1.RowCount = 0 Then Exit Sub

        ' Uses CurrentRow rather than e.RowIndex. The price box gets the three-decimal cell 9, so
        ' a reloaded price keeps three decimals.
        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
        ' Button2 is shown here and hidden again by the right-click handler and by
        ' cancellafattura.
        Button2.Visible = True

    End Sub
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DataGridView1.MouseDown

        On Error GoTo Err_
        'elimina la riga se clicchi col destro
        'elimina anche gli imponibili dal montante dell plafond 

        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            ' Acts on CurrentRow, the row holding the current cell, which is not necessarily the
            ' row under the pointer.
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim numfattura As Integer = 0
                Dim fiva As Integer
                ' Picks the totals row from the row's own rate cell. As in aggiornatotali, an
                ' unmatched rate falls back to row 0.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case FIVA1
                        numfattura = 0
                        fiva = FIVA1
                    Case FIVA2
                        numfattura = 1
                        fiva = FIVA2
                    Case FIVA3
                        numfattura = 2
                        fiva = FIVA3
                    Case FIVA4
                        numfattura = 3
                        fiva = FIVA4
                End Select

                ' Subtracts the same cells that aggiornatotali added, with each result rounded to
                ' two decimals.
                DataGridView2.Rows(numfattura).Cells(0).Value = Math.Round(DataGridView2.Rows(numfattura).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(numfattura).Cells(2).Value = Math.Round(DataGridView2.Rows(numfattura).Cells(2).Value - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(numfattura).Cells(3).Value = Math.Round(DataGridView2.Rows(numfattura).Cells(3).Value - (DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' After the last row is removed, every total is reset to the string "0,00" and
                ' Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    Dim i As Integer = 0
                    While i <= 3
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                        i += 1
                    End While
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If


            Button2.Visible = False

        End If

        ' Runs on every mouse-down, whatever the button, so the exempt state is re-evaluated after
        ' each click. sistemadecimaliMOD runs only while rows remain.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then sistemadecimaliMOD()
' Same reporting as in aggiornatotali.
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim err_file As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(err_file, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
        End If
    End Sub

    ''' <summary>
    ''' If any row has rate "0", sets ARTIVA to 1, locks ComboBox6 and shows ComboBox6, TextBox13,
    ''' Label17 and Label18. Otherwise ARTIVA is 0 and those controls are hidden.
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
        While i <= DataGridView1.RowCount - 1
            ' The first row with rate "0" switches to exempt mode and stops the loop. On an empty
            ' grid the controls are set to the non-exempt state above.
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
            i += 1
        End While
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'cancella tutto il preventivo
        If (MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo)) = MsgBoxResult.Yes Then cancellafattura()

    End Sub
    ''' <summary>
    ''' Clears all rows, resets the four rate totals and the grand total, and empties the client
    ''' fields. Unlike the right-click path, it leaves Button6, ARTIVA and ComboBox6 as they were.
    ''' </summary>
    Private Sub cancellafattura()

        ' cancella il preventivo
        DataGridView1.Rows.Clear()
        Dim i As Integer = 0
        While i <= 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
            i += 1
        End While
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()

        Button2.Visible = False
    End Sub

    ''' <summary>
    ''' Empties the client detail text boxes. Only cancellafattura calls it here.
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
        TextBox23.Text = ""

    End Sub


    ''' <summary>
    ''' Setting Handled discards every typed character, so the value can change only through the
    ''' list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' impedisce la scrittura nella combobox

        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        'controlla se è attivo e abilita anche il pulsante di preventivo 
        If Button3.Enabled And Button5.Enabled Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each click assigns a new PrintDialog to the field before showing it. The dialog result
        ' is not used here.
        PrintDialog1 = New PrintDialog
        Me.PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        'inserisce il prezzo e la descrizione dell'articolo come da nominativo del prodottto 

        On Error GoTo Err_
        ' The shared connection is opened only if closed and is closed again at the end, so each
        ' lookup opens and closes it.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim cod As String = ComboBox5.Text
        ' OleDb binds "?" placeholders by position, so the name "@CodInterno" is not matched
        ' against the query.
        Dim stringa_sql As String = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim objCommand = New OleDbCommand(stringa_sql, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", cod)
        Dim objReader As OleDbDataReader = Nothing
        objReader = objCommand.ExecuteReader
        ' Only the first matching row is read: column 1 fills TextBox11 and column 3 fills
        ' TextBox12, the price that inserisciriga parses. When no row matches, Read returns False
        ' and reading Item raises an error handled at Err_.
        objReader.Read()
        TextBox11.Text = objReader.Item(1).ToString
        TextBox12.Text = objReader.Item(3).ToString
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
Err_:
        If Err.Number <> 0 Then
            ' On error the reader and the connection are closed before reporting, so the next
            ' lookup finds the connection closed.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim err_file As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(err_file, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' The confirmation is shown whenever emettifattura returns.
        emettifattura()
        MsgBox("Preventivo modificato")
    End Sub

End Class
