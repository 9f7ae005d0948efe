' Handles the invoice-lines grid, DataGridView1. Clicking a row copies its cells into the line
' fields. Right-clicking deletes the current row after confirmation, subtracting its amounts from
' that VAT rate's row in DataGridView2 and from the grand totals in DataGridView3. controlloartiva
' then resets ARTIVA and the zero-VAT fields. Button8 empties the grid, the totals and the
' customer fields. Button10 is shown while a row is loaded and hidden again by a deletion or by
' clearing everything.
Imports System.IO

Partial Public Class InsFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empties the line fields that DataGridView1_CellClick fills, except ComboBox5, which keeps
    ''' its item.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        ' With no rows, CurrentRow is Nothing and the reads below would fail.
        If DataGridView1.RowCount = 0 Then
            Exit Sub
        End If

        ' The loaded row is CurrentRow, not e.RowIndex. Cells map as 0 to ComboBox2, 1 to
        ' TextBox10, 2 to ComboBox5, 3 to TextBox11, 9 to TextBox12, 6 (the VAT rate) to ComboBox3
        ' and 7 to TextBox14. SelectedItem only changes when the text matches an item of the list.
        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        'BUG poteva crashare perchè aveva sia numerico che lettere tolto il n
        ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
        ' Button10 stays visible until a right-click on the grid or cancellatutto hides it.
        Button10.Visible = True

    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Try

            ' Only a right button press acts here, and only when the grid has at least one row.
            If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
                If MsgBox("Eliminare la riga selezionata? " + Chr(13) + Chr(10) + "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then

                    Dim Perc_IVA As Integer, Cella_IVA As Integer
                    'ok testare la selezione del canvas prendere l'iva'
                    Dim iva As String = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    ' The rate text is matched against IVA1 to IVA4 in that order, and the first
                    ' equal one wins. A rate matching none of them keeps Cella_IVA at 0, so its
                    ' amounts come off the first summary row.
                    Cella_IVA = 0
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

                    ' The row's cell 5 comes off the VAT column, cell 7 off the total and cell 8
                    ' off the scorporo of its rate's summary row. Cells 7 and 8 also come off the
                    ' grand totals. Each result is rounded to two decimals away from zero: a total
                    ' of 122.00 less a line of 61.00 leaves 61.00.
                    DataGridView2.Rows(Cella_IVA).Cells(0).Value = Math.Round(DataGridView2.Rows(Cella_IVA).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)

                    DataGridView2.Rows(Cella_IVA).Cells(2).Value = Math.Round(DataGridView2.Rows(Cella_IVA).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView2.Rows(Cella_IVA).Cells(3).Value = Math.Round(DataGridView2.Rows(Cella_IVA).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                    ' The row is removed only after the subtractions, since they read its cells
                    ' through CurrentRow.
                    DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                    ' When the last row goes, the totals are written as the text "0,00" instead of
                    ' the subtracted results, and Button6 is switched off.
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
                ' Any right-click with rows hides Button10, even when the answer is No.
                Button10.Visible = False

            End If

            ' These checks run on every mouse press on the grid, left clicks included, not only
            ' after a deletion.
            controlloartiva()

            Select Case DataGridView1.Rows.Count

                Case Is > 0

                    sistemadecimaliMOD()

                Case Else

            End Select

            ' Err.Number is tested again in Catch, where the caught exception sets it. The message
            ' is appended to Error.log in the startup folder, as day/month/year and hour:minute.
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
    ''' ARTIVA is a form field read outside this method; cell 6 holds each row's VAT rate as text.
    ''' </summary>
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
        ' Rates 22, 0, 10: row 0 resets the fields, row 1 sets ARTIVA to 1 and exits, and row 2 is
        ' never read.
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
    ''' numerofattura runs before the rows and totals are cleared, and only after a Yes.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe della fattura?", MsgBoxStyle.YesNo) = vbYes Then
            numerofattura()
            cancellatutto()
        End If
    End Sub
    ''' <summary>
    ''' Zeroes the four rate rows and both grand totals the same way a deletion of the last row
    ''' does. controlloartiva is not called here, so ARTIVA and the zero-VAT fields keep their
    ''' state.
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
    ''' Both TextBox8 and TextBox9 hold phone numbers.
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

    ''' <summary>
    ''' Discarding every key press means ComboBox4 changes only by choosing an item from its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Button6 follows Button3 and Button5 at the moment of the change; it is enabled only when
    ''' both are.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else

            Button6.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' A new PrintDialog replaces PrintDialog1 on each click, so choices from an earlier dialog are
    ''' not kept.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()


    End Sub

End Class
