' Builds and maintains the lines of an order in DataGridView1 from the form's input controls, and
' keeps the per-rate summary in DataGridView2 (rows 0 to 3) and the totals row in DataGridView3 in
' step when a line is deleted. inserisciriga computes each line's amounts. A click on a line loads
' it back into the inputs, and a right click removes it and subtracts its amounts from the
' summaries. controlloartiva then recomputes the ARTIVA flag, which also decides whether
' ComboBox6, TextBox13, Label17 and Label18 are shown. Every method here reads the same fixed
' column indexes of DataGridView1, so a column change must be made in all of them.
Imports System
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel


Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one line to DataGridView1. Column 1 holds the quantity, 4 and 9 the unit price at 2
    ''' and 3 decimals, 5 quantity times price, 6 the VAT rate, 7 the amount from TextBox14 and 8
    ''' the line total.
    ''' </summary>
    Private Sub inserisciriga()
        ' Any runtime error below jumps to errore, which shows a message and appends a line to
        ' Error.log, and takes the unfinished line off the grid again.
        On Error GoTo errore
        DataGridView1.Rows.Add(1)
        ' Decides whether to append ",00". For "12", Split yields one part, UBound is 0, and the
        ' cell becomes "12,00". For "12,5", UBound is 1 and the text is kept as typed.
        Dim decimali
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            decimali = ""
        Else
            decimali = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        Dim prezzounitario As Double
        Dim prezzonetto As Double
        Dim quantita As Double
        Dim scontodouble As Integer
        Dim scontoimporto As Double
        Double.TryParse(TextBox12.Text, prezzounitario)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Math.Round(prezzounitario, 2, MidpointRounding.AwayFromZero).ToString & decimali
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = Math.Round(prezzounitario, 3, MidpointRounding.AwayFromZero).ToString & decimali

        ' A rate of "0" is stored as the Integer 0 rather than as text. It sets ARTIVA and locks
        ' ComboBox6 at once, before controlloartiva runs.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            decimali = ""
        Else
            decimali = ",00"
        End If
        ' An empty or non-numeric TextBox14 makes CDbl raise an error here, so the line never gets
        ' its totals.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = CDbl(TextBox14.Text * 1) & decimali
        ' The cell values are strings multiplied late-bound. For example, quantity 3 times "10,00"
        ' stores 30.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        prezzonetto = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Any discount other than 0, including one below 1 such as 0,50, takes this branch.
        If CDbl(TextBox14.Text) <> 0 Then
            prezzounitario = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value
            scontoimporto = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
            quantita = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value
            ' The VAT rate goes into an Integer, so a rate with decimals is rounded to a whole
            ' number before it is used.
            scontodouble = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value
            Dim calcoloscontoimporto As Double = Math.Round((prezzounitario * quantita) - scontoimporto, 2, MidpointRounding.AwayFromZero)
            Dim prezzoscontato As Double = Math.Round(calcoloscontoimporto * scontodouble / 100, 2, MidpointRounding.AwayFromZero)
            ' Trace with price 10, quantity 2, column 7 equal to 4 and VAT 20: 10 - 4/2 = 8,
            ' 8*20/100 = 1,6, (10+1,6)*2 = 23,2, then minus 4 gives 19,2.
            Dim importototale As Object = Math.Round(((prezzounitario + (prezzounitario - (scontoimporto / quantita)) * scontodouble / 100) * quantita) - scontoimporto, 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = importototale
        Else
            ' With no amount in TextBox14, the typed price is re-read and rounded to 3 decimals
            ' like column 9. Trace with price 10, VAT 20, quantity 3: 10 + 10*20/100 = 12, minus 0
            ' is 12, times 3 stores 36.
            Double.TryParse(TextBox12.Text, prezzounitario)
            'Modificato 08-07-2013 ---------------------------------------------------------------------------
            prezzounitario = Math.Round(prezzounitario, 3, MidpointRounding.AwayFromZero)
            'Modificato 08-07-2013 ---------------------------------------------------------------------------
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round(Math.Round((prezzounitario + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value, 2, MidpointRounding.AwayFromZero) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
        ' When execution reaches this point normally, no error has been raised, so Err.Number is 0
        ' and the method ends at the Exit Sub below.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
               "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
               "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Clears six input controls after a line is entered; ComboBox5 and ComboBox6 keep their
    ''' values.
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
    ''' The RowCount check keeps CurrentRow from being read on an empty grid. The price is taken
    ''' from column 9, the 3-decimal copy, so re-entering the line keeps that precision.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount = 0 Then Exit Sub
        ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
        TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
        ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
        TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
        TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString
        ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
        TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString
        Button10.Visible = True
    End Sub
    ''' <summary>
    ''' A right click deletes the current row, which is the selected one and not necessarily the row
    ''' under the pointer. Every mouse press on the grid, of any button, then reruns controlloartiva
    ''' and, if rows remain, sistemadecimaliMOD.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo errore
        Dim ind As Integer
        Dim aliquota As Integer
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then
                ind = 0
                ' Maps the rate text to a DataGridView2 row: "Esente" to 0, "4" to 1, "10" to 2,
                ' "20" to 3. Any other text, such as the 0 stored for a zero rate, leaves ind at
                ' 0.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case "Esente"
                        ind = 0
                        aliquota = 0
                    Case "4"
                        ind = 1
                        aliquota = 4
                    Case "10"
                        ind = 2
                        aliquota = 10
                    Case "20"
                        ind = 3
                        aliquota = 20
                End Select
                ' Takes the line's columns 5, 7 and 8 off that rate row's columns 0, 2 and 3,
                ' rounding each result to 2 decimals. For example, 100,00 minus 30 leaves 70.
                DataGridView2.Rows(ind).Cells(0).Value = Math.Round(DataGridView2.Rows(ind).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(ind).Cells(2).Value = Math.Round(DataGridView2.Rows(ind).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView2.Rows(ind).Cells(3).Value = Math.Round(DataGridView2.Rows(ind).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' Also takes the line's column 7 and column 8 amounts off the single totals row in
                ' DataGridView3.
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' When the last line is gone, every summary cell is reset to the text "0,00" and
                ' Button6 is disabled, so no rounding remainder is left behind.
                If DataGridView1.Rows.Count = 0 Then

                    For i As Integer = 0 To 3
                        DataGridView2.Rows(i).Cells(0).Value = "0,00"
                        DataGridView2.Rows(i).Cells(2).Value = "0,00"
                        DataGridView2.Rows(i).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button10 is hidden after any right click on a non-empty grid, also when the answer
            ' is No.
            Button10.Visible = False
        End If

        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
               "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
               "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' ARTIVA ends as 1 when any line has VAT "0", because the loop stops at the first match.
    ''' Otherwise the last line sets it to 0. With no lines it is set to 0 before the loop.
    ''' </summary>
    Private Sub controlloartiva()

        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        ' The cell is compared late-bound, so the Integer 0 that inserisciriga stores for a zero
        ' rate matches "0" here as well.
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit For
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
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", vbYesNo) = vbYes Then
            ' numerofattura is called before the lines and customer fields are cleared.
            numerofattura()
            cancellatutto()
        End If
    End Sub
    ''' <summary>
    ''' Empties the lines, resets the four rate rows and the totals row to "0,00", and clears the
    ''' customer fields. ARTIVA and the state of ComboBox6 are left as they were.
    ''' </summary>
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button10.Visible = False
    End Sub
    Private Sub cancelladaticliente()
        TextBox20.Text = ""
        TextBox19.Text = ""
        TextBox21.Text = ""
        TextBox3.Text = ""
        TextBox22.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox18.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Discards every typed key, so ComboBox4 can change only by picking an item from its list.
        e.Handled = True
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 becomes enabled only when both Button3 and Button5 are enabled. Otherwise any
        ' new selection disables it.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Replaces PrintDialog1 with a new dialog on each click and shows it modally.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub
End Class
