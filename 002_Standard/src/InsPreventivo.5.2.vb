' Manages a quote entry form whose line grid DataGridView1 feeds two totals grids: DataGridView2
' holds one row per VAT rate (four rows) and DataGridView3 holds a single overall row. Deleting a
' line by right click subtracts its amounts from both totals grids. Clearing or issuing the quote
' resets the totals to "0,00" and empties the customer fields. The ARTIVA flag and the exemption
' controls follow from the VAT text of the remaining lines. The shared objConnection is opened on
' demand and closed at the end of each database method, and errors are shown and appended to
' Error.log in the startup folder.
Imports System.Drawing.Printing
Partial Public Class InsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any mouse button reaches controlloartiva at the end, but only a right click on a non-empty
    ''' grid offers deletion; Button10 is hidden after that prompt whether or not the user confirms.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo gestioneerrore
        Dim ivaporz
        Dim indexiva As Integer
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                indexiva = 0
                ' Column 6 holds the VAT label. The four Principale rates map to rows 0 to 3 of
                ' DataGridView2, as when the row was added, and any other text leaves indexiva at 0.
                ivaporz = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                If ivaporz = Principale.IVA1.Text Then
                    indexiva = 0
                    ivaporz = 0
                ElseIf ivaporz = Principale.IVA2.Text Then
                    indexiva = 1
                    ivaporz = 4
                ElseIf ivaporz = Principale.IVA3.Text Then
                    indexiva = 2
                    ivaporz = 10
                ElseIf ivaporz = Principale.IVA4.Text Then
                    indexiva = 3
                    ivaporz = 20
                End If

                ' Each amount of the removed line comes off the total of its VAT row: cell 5 from
                ' cell 0, cell 7 from cell 2 and cell 8 from cell 3, rounded to two places with
                ' halves away from zero; for example a rate total of 120 minus a line of 45.5
                ' leaves 74.5.
                DataGridView2.Rows(indexiva).Cells(0).Value = Math.Round(DataGridView2.Rows(indexiva).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView2.Rows(indexiva).Cells(2).Value = Math.Round(DataGridView2.Rows(indexiva).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)

                DataGridView2.Rows(indexiva).Cells(3).Value = Math.Round(DataGridView2.Rows(indexiva).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' The overall row loses the same cell 7 and cell 8 amounts that were taken from
                ' the rate row.
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                ' Removal comes after all subtractions, because they read the amounts from the
                ' current row's cells.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' With the last line gone, the totals are rewritten as "0,00" text rather than
                ' left as computed differences, and Button6 is disabled so Button6_Click cannot be
                ' triggered on an empty quote.
                If DataGridView1.Rows.Count = 0 Then
                    Dim y As Integer = 0
                    ' Rows 0 to 3, one for each VAT rate.
                    Do Until y = 4

                        DataGridView2.Rows(y).Cells(0).Value = "0,00"
                        DataGridView2.Rows(y).Cells(2).Value = "0,00"
                        DataGridView2.Rows(y).Cells(3).Value = "0,00"

                        y = y + 1
                    Loop
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False

                End If
            End If
            Button10.Visible = False
        End If

        ' Runs even when nothing was deleted, refreshing ARTIVA and the exemption controls from
        ' the remaining lines; sistemadecimaliMOD is skipped when the grid is empty.
        Call controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            Call sistemadecimaliMOD()

        End If

        ' Reached on the normal path; if Err still holds a code, it shows the same message and
        ' writes the same log entry as the handler, then leaves.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
' After showing the error and appending a dated entry to Error.log, Resume Next continues with the
' statement after the one that failed, so the later steps of the method still run.
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Resume Next
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Sets ARTIVA to 1 and shows the exemption controls as soon as one row has VAT text "0";
    ''' otherwise, with no rows too, ARTIVA ends at 0 with them hidden.
    ''' </summary>
    Private Sub controlloartiva()
        Dim w As Integer = 0

        ' With no rows the loop below runs zero times, so this block is what resets ARTIVA and
        ' hides the exemption controls.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For i As Integer = w To DataGridView1.RowCount - 1
            ' Only the literal text "0" counts; the first match sets the flag and leaves, and each
            ' non-matching row before it resets the state again.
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
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Call numerofattura()
            Call cancellatutto()
        End If
    End Sub

    ''' <summary>
    ''' Empties the line grid, resets the four rate rows and the overall row to "0,00", clears the
    ''' customer fields and hides Button10; Button6 is left as it is.
    ''' </summary>
    Private Sub cancellatutto()
        DataGridView1.Rows.Clear()
        Dim z As Integer = 0

        Do Until z = 4
            DataGridView2.Rows(z).Cells(0).Value = "0,00"
            DataGridView2.Rows(z).Cells(2).Value = "0,00"
            DataGridView2.Rows(z).Cells(3).Value = "0,00"

            z = z + 1

        Loop
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        Call cancelladaticliente()
        Button10.Visible = False

    End Sub
    ''' <summary>
    ''' Clears the ten customer text boxes.
    ''' </summary>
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
        ' Marking every key press as handled stops typed characters from changing the text, so the
        ' value comes from choosing an item in the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only when both Button3 and Button5 are enabled at the moment the
        ' selection changes.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Mostra la finestra di stampa
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo gestioneerrore
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim testo As String
        testo = ComboBox5.Text
        ' OleDb binds ? placeholders by position, so the name given to the parameter plays no part
        ' in matching.
        Dim cmd As String = "SELECT * FROM Materiale WHERE CodInterno=?"
        Dim comando As New OleDb.OleDbCommand(cmd, objConnection)
        comando.Parameters.AddWithValue("@CodInterno", testo)

        Dim reader As OleDb.OleDbDataReader = comando.ExecuteReader()
        ' The first matching row supplies column 1 for TextBox11 and column 3 for TextBox12; if no
        ' row matches, those reads fail and each goes through gestioneerrore, after which the
        ' reader and connection are still closed.
        reader.Read()
        TextBox11.Text = reader(1).ToString
        TextBox12.Text = reader(3).ToString
        reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
' Same handling as in DataGridView1_MouseDown: report, log, then continue with the next statement.
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Resume Next
            Exit Sub
        End If
    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' cancellatutto runs only after emettifattura and richiedistampa, so both see the lines
        ' and customer fields still on the form; numerofattura comes last, after the customer list
        ' is reloaded.
        Call emettifattura()
        MsgBox("Preventivo emesso")
        Call richiedistampa()
        Call cancellatutto()
        Call riempicomboclienti()
        Call numerofattura()
    End Sub
    Private Sub controlloDS()
        On Error GoTo gestioneerrore
        Dim str As String
        Dim Rcmd As OleDb.OleDbCommand
        Dim Reader As OleDb.OleDbDataReader
        Dim n As Object
        Dim myCommand As New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        myCommand.Connection = objConnection

        ' The row count of Datipreventivi decides whether the form may stay open; zero rows means
        ' no company data exists for the header.
        str = "SELECT count(*) FROM Datipreventivi"
        Rcmd = New OleDb.OleDbCommand(str, objConnection)
        Reader = Rcmd.ExecuteReader()

        Reader.Read()
        n = Reader(0)
        Reader.Close()

        ' Either answer closes this form, and Yes first opens DatiFatt as an MDI child of
        ' Principale; Close does not end this method, so the connection is still closed below.
        If n = 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere il preventivo è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()
            Else
                Me.Close()
            End If
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
' As in the other handlers, a failure is reported and logged, and Resume Next carries on, so the
' connection close can still run.
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Resume Next
            Exit Sub
        End If
    End Sub

End Class
