' Builds and edits the form's line grid, DataGridView1, and keeps the VAT totals in DataGridView2
' and DataGridView3 in step with it. inserisciriga turns the entry fields into a new last row,
' filling columns 0 to 9 with quantity, price, VAT, discount and computed amounts. aggiornatotali
' then adds that last row's amounts into one of four VAT rows and into the grand totals, and a
' right-click delete subtracts the same cells again. aggiornatotali reads the last row and
' ComboBox3, so it must run after inserisciriga and before cancellariga clears ComboBox3. ARTIVA
' and the ComboBox6/TextBox13 fields follow whether any row carries VAT "0".
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.ComponentModel

Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

#Region "Subroutine"

    ''' <summary>
    ''' Adds the newest row of DataGridView1 to the totals, so it counts only the last row and must
    ''' be called once per inserted row.
    ''' </summary>
    Private Sub aggiornatotali()

        On Error GoTo errore
        Dim iva As Integer = 0
        Dim tmpiva As Integer


        ' ComboBox3.Text picks one of the four VAT rows of DataGridView2; when no case matches,
        ' iva keeps its initial 0 and the amounts go to the first row.
        Select Case ComboBox3.Text
            Case FIVA1
                iva = 0
                tmpiva = FIVA1
            Case FIVA2
                iva = 1
                tmpiva = FIVA2
            Case FIVA3
                iva = 2
                tmpiva = FIVA3
            Case FIVA4
                iva = 3
                tmpiva = FIVA4
        End Select

        ' Columns 5, 7 and 8 of the line become columns 0, 2 and 3 of the VAT row; the "* 1"
        ' forces the late-bound value to a number, because column 7 is stored as text such as
        ' "5,00".
        DataGridView2.Rows(iva).Cells(0).Value = (DataGridView2.Rows(iva).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(iva).Cells(2).Value = (DataGridView2.Rows(iva).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(iva).Cells(3).Value = (DataGridView2.Rows(iva).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1


        ' DataGridView3 row 0 holds the running discount total in column 0 and the VAT-inclusive
        ' total in column 1, summed over every line regardless of VAT.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1


errore:

        ' The label is also reached when no error occurred, so only a non-zero Err.Number shows
        ' the message and appends a dated entry to Error.log in the startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath + "\Error.log", System.DateTime.Now.Day.ToString() + "/" _
            + System.DateTime.Now.Month.ToString() + "/" _
                + System.DateTime.Now.Year.ToString() + " Ora:" _
                    & System.DateTime.Now.Hour & ":" _
                        & System.DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - " & "Descrizione Tecnica: " & Err.Description() + vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Appends one row and fills it from the entry fields; columns 0, 1, 2 and 3 hold the field
    ''' text, 4 and 9 hold the price, 6 holds VAT, 7 the discount, 5 quantity times price and 8 the
    ''' VAT-inclusive total.
    ''' </summary>
    Private Sub inserisciriga()

        On Error GoTo errore

        DataGridView1.Rows.Add(1)

        Dim decimali1 As String
        ' The suffix depends on the typed text: exactly one comma means a decimal part was typed,
        ' so "12,5" stays "12,5" while "12" becomes "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            decimali1 = ""
        Else
            decimali1 = ",00"
        End If

        'riempo DAtagrid1 
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text 'Descrizione1
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text 'QTA
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text 'Codice Esterno
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text 'Descrizione
        Dim numimponibile As Double
        Double.TryParse(TextBox12.Text, numimponibile)
        ' TryParse uses the current culture and leaves 0 on failure, so an empty price gives
        ' "0,00" rather than an error.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(numimponibile, 2, MidpointRounding.AwayFromZero).ToString() & decimali1 'Prezzo N 
        ' Column 9 keeps the price to three decimals; the later computations and CellClick read
        ' this column, not column 4.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(numimponibile, 3, MidpointRounding.AwayFromZero).ToString() & decimali1 'Prezzo scontato

        ' A VAT of "0" is stored as the number 0 and locks ComboBox6, and ARTIVA becomes 1 for the
        ' row just added.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0 'Iva 
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text 'Iva 
        End If

        'Riga sconto

        Dim decimali2 As String
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            decimali2 = ""
        Else
            decimali2 = ",00"
        End If
        ' Multiplying by 1 converts the discount text to a number, which throws on empty or
        ' non-numeric text and jumps to the handler, leaving columns 5, 7 and 8 of the new row
        ' unset; "5" is stored as "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & decimali2 'Importo sconto 


        ' Late-bound multiplication turns the two text cells into a Double, e.g. quantity "2" and
        ' price "12,50" give 25.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        Dim totimponibilepreSconto As Double = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) - (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)

        'Sconto unit 
        If CDbl(TextBox14.Text) <> 0 Then
            'precprasconto senza iva 
            Dim preciano As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            ' This branch runs for any non-zero discount, including one below 1 such as 0,50.
            ' Quantity must be non-zero, because sconto / qta is a Double division.
            Dim sconto As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            Dim qta As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ' Converting to Integer rounds the VAT value, so the percentage used here has no
            ' decimal part.
            Dim ivaTMP As Integer = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value

            Dim imp As Double = Math.Round(preciano * qta - sconto, 2, MidpointRounding.AwayFromZero)
            Dim impiva As Double = Math.Round(imp * ivaTMP / 100, 2, MidpointRounding.AwayFromZero)
            Dim impivainclusa
            ' Spreads the discount over the quantity before adding VAT; with price 10, quantity 2,
            ' discount 4 and VAT 22, 10 - 4/2 = 8, 8 * 22/100 = 1,76, (10 + 1,76) * 2 - 4 = 19,52,
            ' the same as (20 - 4) * 1,22.
            impivainclusa = Math.Round((preciano + ((preciano - (sconto / qta)) * (ivaTMP) / 100)) * qta - sconto, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = impivainclusa
        Else
            Double.TryParse(TextBox12.Text, numimponibile)

            'prezzo scontato unitario senza iva caso di sconto a volume 
            numimponibile = Math.Round(numimponibile, 3, MidpointRounding.AwayFromZero).ToString() & decimali1

            ' With no discount, the unit price plus VAT is rounded to two decimals before it is
            ' multiplied by the quantity: price 10, VAT 22, quantity 2 gives 12,2 and then 24,4.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((numimponibile + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If


errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath + "\Error.log", System.DateTime.Now.Day.ToString() + "/" _
            + System.DateTime.Now.Month.ToString() + "/" _
                + System.DateTime.Now.Year.ToString() + " Ora:" _
                    & System.DateTime.Now.Hour & ":" _
                        & System.DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - " & "Descrizione Tecnica: " & Err.Description() + vbCrLf)
        End If

    End Sub

    ''' <summary>
    ''' Clears the entry fields after a row is added; ComboBox5, the external code, keeps its value.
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
    ''' Copies the current row back into the entry fields and shows Button2; it reads
    ''' DataGridView1.CurrentRow, not e.RowIndex.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount = 0 Then Exit Sub

        ' There is no error trap here. The discount cell, the last one an insertion fills, may be
        ' empty after a failed one, so it is read with Convert.ToString.
        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        ' The price field gets column 9, the three-decimal price, so editing a row starts from the
        ' value the totals were computed with.
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        TextBox14.Text = Convert.ToString(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value)

        Button2.Visible = True

    End Sub


    ''' <summary>
    ''' A right click offers to delete the current row and undoes its share of the totals before
    ''' removing it.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        On Error GoTo errore

        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then

            ' The prompt shows column 2 of the current row, which inserisciriga fills from
            ' ComboBox5.
            If MsgBox("Eliminare la riga selezionata? " + vbCrLf + "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then
                Dim iva As Integer = 0
                Dim tmpiva2 As Integer

                ' The VAT row is found from the line's own column 6, so the subtraction hits the
                ' same DataGridView2 row that aggiornatotali added to when that column matches one
                ' of the four cases.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case FIVA1
                        iva = 0
                        tmpiva2 = FIVA1
                    Case FIVA2
                        iva = 1
                        tmpiva2 = FIVA2
                    Case FIVA3
                        iva = 2
                        tmpiva2 = FIVA3
                    Case FIVA4
                        iva = 3
                        tmpiva2 = FIVA4
                End Select
                ' Subtracts the same cells that aggiornatotali added and rounds each result to two
                ' decimals, so the totals stay exact to the cent.
                DataGridView2.Rows(iva).Cells(0).Value = Math.Round(DataGridView2.Rows(iva).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(iva).Cells(2).Value = Math.Round(DataGridView2.Rows(iva).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(iva).Cells(3).Value = Math.Round(DataGridView2.Rows(iva).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' With no rows left, every total goes back to the text "0,00" and Button6 is
                ' disabled.
                If DataGridView1.Rows.Count = 0 Then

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

            ' Runs after either answer to the prompt, so any right click hides the button that
            ' CellClick showed.
            Button2.Visible = False

        End If

        'controllo righe art iva 
        controlloartiva()

        ' This check and controlloartiva sit outside the right-click test, so they also run on
        ' every left mouse press.
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If

errore:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath + "\Error.log", System.DateTime.Now.Day.ToString() + "/" _
            + System.DateTime.Now.Month.ToString() + "/" _
                + System.DateTime.Now.Year.ToString() + " Ora:" _
                    & System.DateTime.Now.Hour & ":" _
                        & System.DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - " & "Descrizione Tecnica: " & Err.Description() + vbCrLf)
        End If

    End Sub


    ''' <summary>
    ''' The first row with VAT "0" sets ARTIVA to 1 and shows the related fields, then stops.
    ''' Otherwise, and also on an empty grid, ARTIVA is set to 0 and the related fields are
    ''' hidden.
    ''' </summary>
    Private Sub controlloartiva()

        ' The loop does not run on an empty grid, so this block sets the hidden state for that
        ' case.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For indicerighe = 0 To DataGridView1.RowCount - 1
            ' inserisciriga stores the number 0 for zero-VAT rows, and the late-bound comparison
            ' with "0" converts the text to a number, so those rows still match.
            If DataGridView1.Rows(indicerighe).Cells(6).Value = "0" Then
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

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If

    End Sub

    ''' <summary>
    ''' Clears all rows, sets the four VAT rows and the grand totals to "0,00", and empties the
    ''' customer fields through cancelladaticliente.
    ''' </summary>
    Private Sub cancellafattura()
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
    ''' Discarding every typed character means ComboBox4's value can only change by choosing from
    ''' its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new PrintDialog is created on each click, so choices made in an earlier dialog are not
        ' kept.
        PrintDialog1 = New System.Windows.Forms.PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged

        On Error GoTo errore

        ' The shared connection is opened only if it is closed, and it is closed again both after
        ' the read and in the handler.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim parametro As String = ComboBox5.Text
        ' OleDb binds "?" placeholders by position, so the parameter name passed to AddWithValue
        ' is not used for matching.
        Dim sSQL As String = "SELECT * FROM Materiale WHERE CodEsterno=?"
        Dim com As New OleDbCommand(sSQL, objConnection)
        com.Parameters.AddWithValue("?", parametro)
        Dim rsQuery As OleDbDataReader
        rsQuery = com.ExecuteReader
        ' Only the first matching row is used; column 1 fills the description and column 4 the
        ' price. With no match Read returns False and the Item access throws into the handler.
        rsQuery.Read()
        TextBox11.Text = rsQuery.Item(1).ToString
        TextBox12.Text = rsQuery.Item(4).ToString

        rsQuery.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


errore:

        If Err.Number <> 0 Then
            ' rsQuery is Nothing if the error came before ExecuteReader, hence the check before
            ' closing it.
            If rsQuery IsNot Nothing AndAlso Not rsQuery.IsClosed Then rsQuery.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath + "\Error.log", System.DateTime.Now.Day.ToString() + "/" _
                               + System.DateTime.Now.Month.ToString() + "/" _
                               + System.DateTime.Now.Year.ToString() + " Ora:" _
                               & System.DateTime.Now.Hour & ":" _
                               & System.DateTime.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - " & "Descrizione Tecnica: " & Err.Description() + vbCrLf)
        End If

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation message is shown once emettifattura returns.
        emettifattura()
        MsgBox("Fattura modificata")
    End Sub
#End Region


End Class
