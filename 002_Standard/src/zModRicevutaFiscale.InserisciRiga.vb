' Edits the line items of a receipt form and keeps its VAT totals in step with them. inserisciriga
' appends a line to DataGridView1 from the entry controls and computes its net and VAT-inclusive
' amounts. aggiornatotali then adds that last line into the DataGridView2 row for its rate (four
' rows, picked by FIVA1 to FIVA4) and into the overall totals in DataGridView3. A right-click
' deletion subtracts the same cells from the same totals before removing the row, and
' cancellafattura resets everything to "0,00". The comma checks and "0,00" literals assume a comma
' as the decimal separator, and ARTIVA plus the zero-rate controls are kept in line by
' controlloartiva.
Imports System.IO

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the amounts of the last grid row to the running totals, so it expects that row to be
    ''' the one inserisciriga has just filled; calling it twice for one row counts that row twice.
    ''' Cells 5, 7 and 8 go into columns 0, 2 and 3 of the rate's DataGridView2 row, and cells 7 and
    ''' 8 go into DataGridView3.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errman
        Dim rypn As Integer
        Dim fiva As Integer = 0
        ' The four rate values pick rows 0 to 3 of DataGridView2; a rate matching none of them
        ' leaves fiva at 0, so its amounts go into the first row.
        Select Case ComboBox3.Text
            Case FIVA1
                fiva = 0
                rypn = FIVA1
            Case FIVA2
                fiva = 1
                rypn = FIVA2
            Case FIVA3
                fiva = 2
                rypn = FIVA3
            Case FIVA4
                fiva = 3
                rypn = FIVA4
        End Select
        DataGridView2.Rows(fiva).Cells(0).Value = (DataGridView2.Rows(fiva).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the cell by 1 turns it into a number, so + adds to the total instead of
        ' joining two strings.
        DataGridView2.Rows(fiva).Cells(2).Value = DataGridView2.Rows(fiva).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(fiva).Cells(3).Value = (DataGridView2.Rows(fiva).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        'prezzi senza iva
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        Exit Sub
' Any runtime error above jumps here. The user sees the error number and form name, and a line
' with day/month/year, hour:minute, Err.Number, Err.Erl and the description is appended to
' Error.log in the startup folder. The procedure then ends, and updates already made stay in
' place.
errman:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Appends one line from the entry controls and fills its computed cells. Every write targets
    ''' the last row, so the added row must be last. Cells: 0 from ComboBox2, 1 quantity from
    ''' TextBox10, 2 code from ComboBox5, 3 from TextBox11, 4 and 9 price at 2 and 3 decimals, 6
    ''' rate, 7 discount, 5 quantity times cell 4, 8 total with VAT.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo errman
        Dim quanto As String
        DataGridView1.Rows.Add(1)
        ' "12,5" splits into two parts (UBound 1) and gets no suffix. "12" gets ",00", giving
        ' "12,00". Text with two or more commas also gets ",00".
        If UBound(Split(TextBox12.Text, ",", -1)) = 1 Then
            quanto = ""
        Else
            quanto = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        'prezzo e sconto
        Dim neiprice As Double
        ' Text that is not a number leaves neiprice at 0, so the price cells show "0,00".
        Double.TryParse(TextBox12.Text, neiprice)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = (Math.Round(neiprice, 2, MidpointRounding.AwayFromZero)).ToString & quanto
        ' Cell 9 keeps three decimals; the VAT formulas below and DataGridView1_CellClick read
        ' this cell, not cell 4.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = (Math.Round(neiprice, 3, MidpointRounding.AwayFromZero)).ToString & quanto



        'iva
        If ComboBox3.Text = "0" Then
            ' A zero rate is stored as the number 0, sets ARTIVA to 1 and disables ComboBox6, as
            ' controlloartiva does when it finds a zero-rate row.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        'sconto
        If UBound(Split(TextBox14.Text, ",", -1)) = 1 Then
            quanto = ""
        Else
            quanto = ",00"
        End If
        ' Multiplying by 1 converts the text, so "0" becomes "0,00" and "2,5" stays "2,5". Empty
        ' or non-numeric discount text raises an error here and jumps to errman, with the row
        ' already added and partly filled.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & quanto
        'tot senza iva
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value 'decimali
        'tot con iva
        Dim totconiva As Double
        Dim totalesenzaiva As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any nonzero discount, including one such as "0,50", takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            ' The discount in cell 7 is a total for the line; it is spread per unit (tot / nuovo)
            ' before VAT, so VAT falls on the discounted price. Example: price 10, quantity 2,
            ' discount 4, rate 22 gives (10 + (10 - 2) * 0,22) * 2 - 4 = 19,52, the net 16 plus
            ' 3,52 VAT.
            Dim prezzo As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            Dim tot As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            Dim nuovo As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ' iva is an Integer, so a rate with decimals in cell 6 is rounded to a whole number
            ' before use.
            Dim iva As Integer = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            Dim testo As Double = Math.Round(prezzo * nuovo - tot, 2, MidpointRounding.AwayFromZero)
            totconiva = Math.Round(testo * iva / 100, 2, MidpointRounding.AwayFromZero)
            Dim totale As Object = Math.Round((prezzo + (((prezzo - (tot / nuovo)) * iva / 100))) * nuovo - tot, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = totale
        Else
            ' The price is parsed again from the text and rounded to three decimals, matching cell
            ' 9.
            Double.TryParse(TextBox12.Text, neiprice)
            neiprice = Math.Round(neiprice, 3, MidpointRounding.AwayFromZero)
            ' With no discount the VAT is added per unit, the discount is subtracted,
            ' and the result is multiplied by the quantity. Example: price 10, rate 22, discount
            ' 0, quantity 2 gives (10 + 2,2) * 2 = 24,40.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round(((neiprice + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)), 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If

        Exit Sub
errman:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    ''' <summary>
    ''' Empties the line-entry controls; ComboBox5 and the grids keep their values.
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
    ''' Copies the current row back into the entry controls for editing, taking the price from the
    ''' three-decimal cell 9, and shows Button2. The row comes from CurrentRow, not from the cell
    ''' given in e.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount = 0 Then
            Exit Sub
        Else
            ComboBox2.SelectedItem = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value)
            TextBox10.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)
            ComboBox5.SelectedItem = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value)
            TextBox11.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value)
            TextBox12.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value)
            ComboBox3.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value)
            TextBox14.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)
            Button2.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' A right-click with at least one row offers to delete the current row. On Yes its amounts
    ''' come out of the totals before RemoveAt, because the subtraction reads them from the row
    ''' itself. Every mouse down, left clicks included, then reruns controlloartiva and, if rows
    ''' remain, sistemadecimaliMOD.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errman
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim rypn As Integer 'aliquota iva 
                Dim fiva As Integer = 0 'aliquota iva 
                Dim index As Integer
                ' Matching as in aggiornatotali, but on the row's own cell 6, takes the amounts
                ' out of the same DataGridView2 row they were added to.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case FIVA1
                        fiva = 0
                        rypn = FIVA1
                    Case FIVA2
                        fiva = 1
                        rypn = FIVA2
                    Case FIVA3
                        fiva = 2
                        rypn = FIVA3
                    Case FIVA4
                        fiva = 3
                        rypn = FIVA4
                End Select
                'prezzi imponibili
                DataGridView2.Rows(fiva).Cells(0).Value = Math.Round(DataGridView2.Rows(fiva).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                ' Each difference is rounded to two decimals, so the totals stay at two decimals
                ' after a removal.
                DataGridView2.Rows(fiva).Cells(2).Value = Math.Round(DataGridView2.Rows(fiva).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(fiva).Cells(3).Value = Math.Round(DataGridView2.Rows(fiva).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                'prezzi senza iva
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' When the last row goes, all four rate rows and the overall totals are reset to
                ' the "0,00" text. Button6 stays disabled until ComboBox4_SelectedIndexChanged
                ' enables it.
                If DataGridView1.Rows.Count = 0 Then
                    index = 0
                    Do While index <= 3
                        DataGridView2.Rows(index).Cells(0).Value = "0,00"
                        DataGridView2.Rows(index).Cells(2).Value = "0,00"
                        DataGridView2.Rows(index).Cells(3).Value = "0,00"
                        index = index + 1
                    Loop
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button2 is hidden after any right-click on a non-empty grid, confirmed or not.
            Button2.Visible = False
        End If
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
        Exit Sub
errman:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If

    End Sub
    ''' <summary>
    ''' The first row whose cell 6 equals "0" sets ARTIVA to 1, shows the zero-rate controls and
    ''' ends the scan. Rows before it reset ARTIVA to 0 and hide them, so the result is 1 only if
    ''' some row has rate 0. The integer 0 from inserisciriga compares equal to "0" here. With no
    ''' rows, ARTIVA and the controls keep their state.
    ''' </summary>
    Private Sub controlloartiva()
        Dim index As Integer = 0
        For index = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(index).Cells(6).Value = "0" Then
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
        Next index
    End Sub

    ''' <summary>
    ''' Asks for confirmation before wiping every line and the text boxes cleared by
    ''' cancelladaticliente.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Resets rows 0 to 3 of DataGridView2, so that grid must have at least four rows, and row 0 of
    ''' DataGridView3 to "0,00" after emptying the lines. It then clears the text boxes and hides
    ''' Button2.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        Dim rowindex As Integer = 0
        Do While rowindex <= 3
            DataGridView2.Rows(rowindex).Cells(0).Value = "0,00"
            DataGridView2.Rows(rowindex).Cells(2).Value = "0,00"
            DataGridView2.Rows(rowindex).Cells(3).Value = "0,00"
            rowindex = rowindex + 1
        Loop
        'prezzi senza iva
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        cancelladaticliente()
        Button2.Visible = False
    End Sub

    ''' <summary>
    ''' Clears twelve text boxes at once; cancellafattura calls it after the grids are reset.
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
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Swallowing every keypress blocks typing, so ComboBox4 changes only by list selection or
        ' code.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Comparison binds tighter than And, so this reads Button3.Enabled And (Button5.Enabled =
        ' True); Button6 is enabled only when both buttons are.
        If Button3.Enabled And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is made on each click, so choices from an earlier dialog are not carried
        ' over.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Looks up the selected code in Materiale and copies columns 1 and 3 of the first match into
    ''' TextBox11 and TextBox12. Columns are taken by position from SELECT *, so reordering the
    ''' table changes what is copied. objConnection is opened if closed and closed afterwards, even
    ''' if it was open on entry.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo errman
        Dim mycmd As MySql.Data.MySqlClient.MySqlCommand
        Dim myread As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cod As String = ComboBox5.Text
        Dim mylinesql As String = "SELECT * FROM Materiale WHERE CodInterno=@cod"
        mycmd = New MySql.Data.MySqlClient.MySqlCommand(mylinesql, objConnection)
        mycmd.Parameters.AddWithValue("@cod", cod)
        myread = mycmd.ExecuteReader
        ' With no match Read returns False and the Item access raises an error, which goes to
        ' errman and leaves both text boxes unchanged.
        myread.Read()
        TextBox11.Text = ((myread.Item(1))).ToString
        TextBox12.Text = ((myread.Item(3))).ToString
        myread.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errman:
        ' The reader and connection are closed before reporting, so an error does not leave
        ' objConnection open.
        If Not myread Is Nothing Then myread.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\" & "Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Calls emettifattura, then shows the confirmation. Button6 is disabled when the last row is
    ''' deleted and enabled again from ComboBox4_SelectedIndexChanged.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Ricevuta Fiscale modificata")
    End Sub

End Class
