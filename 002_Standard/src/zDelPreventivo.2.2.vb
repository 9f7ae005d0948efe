Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Math
Imports System.IO

Partial Public Class zDelPreventivo
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error GoTo err_label
        Dim Aliquota As Integer
        Dim indice As Integer
        Dim tipoaliquota As Integer
        If e.Button = Windows.Forms.MouseButtons.Right And Me.DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo) = vbYes Then
                indice = 0
                ' The rate text picks the DataGridView2 row: "Esente" is row 0, "4" row 1, "10"
                ' row 2, "20" row 3. Any other text leaves indice at 0, so the amounts come off
                ' the exempt row.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value.ToString
                    Case "Esente"
                        indice = 0
                        Aliquota = 0
                    Case "4"
                        indice = 1
                        Aliquota = 4
                    Case "10"
                        indice = 2
                        Aliquota = 10
                    Case "20"
                        indice = 3
                        Aliquota = 20
                End Select
                ' Columns 4, 6 and 7 of the line are its taxable amount, total and VAT. They come
                ' off columns 0, 2 and 3 of its rate row. For example, a 20% line with 100
                ' taxable, 20 VAT and 120 total lowers row 3 by 100, 120 and 20.
                Me.DataGridView2.Rows(indice).Cells(0).Value = Me.DataGridView2.Rows(indice).Cells(0).Value - Me.DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value  'mi calcolo l'imponibile dell'aliquota interessata
                Me.DataGridView2.Rows(indice).Cells(2).Value = Me.DataGridView2.Rows(indice).Cells(2).Value - Me.DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value  'mi calcolo il totale dell'aliquota interessata
                Me.DataGridView2.Rows(indice).Cells(3).Value = Me.DataGridView2.Rows(indice).Cells(3).Value - Me.DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value 'mi calcolo il solo iva dell'aliquota interessata

                ' The document totals drop by the same line total and VAT, so 120 and 20 in the
                ' example above.
                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - Me.DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value 'sul totale documento imponibile e totale
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - Me.DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value 'sul totale iva
                ' The row is removed only after the subtractions, because they read their amounts
                ' from the current row.
                Me.DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)

                ' Once the last line is gone, all totals are reset to the text "0,00" so no
                ' rounding leftovers remain, and deleting the quote is no longer offered.
                If DataGridView1.Rows.Count = 0 Then     '-----se righe azzerate allora azzera anche i conti che sono in fondo 
                    ' This assumes DataGridView2 holds exactly four rows, one per rate.
                    For I = 0 To 3  'legge per ogni riga
                        Me.DataGridView2.Rows(I).Cells(0).Value = "0,00" 'cella imponibile
                        Me.DataGridView2.Rows(I).Cells(2).Value = "0,00" 'cella totale per iva
                        Me.DataGridView2.Rows(I).Cells(3).Value = "0,00" 'cella iva
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
        End If
        ' This runs on every mouse press, even without a right click or when the user answers No.
        controlloartiva()
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Errors are appended to Error.log in the program folder. The date and time are
            ' written without zero padding.
            Dim percorso_file As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(percorso_file, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
err_label:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso_file As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(percorso_file, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' The loop stops at the first line whose total (column 6) is "0". That sets ARTIVA to 1,
    ''' disables ComboBox6 and shows TextBox13 and its labels. A line with a non-zero total undoes
    ''' this only if no zero line comes after it. With no lines, the loop never runs and the
    ''' previous state stays.
    ''' </summary>
    Private Sub controlloartiva()
        Dim I As Integer = 0
        For tt = I To DataGridView1.RowCount - 1 'legge per ogni riga
            If DataGridView1.Rows(tt).Cells(6).Value = "0" Then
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
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' All lines are cleared only after the user confirms.
        If MsgBox("Cancellare tutte le righe del preventivo?", vbYesNo) = vbYes Then
            cancellafattura()
        End If

    End Sub
    ''' <summary>
    ''' This clears every line and resets the rate and document totals to "0,00" before the customer
    ''' fields are emptied.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo err_label
        Me.DataGridView1.Rows.Clear()
        For I = 0 To 3
            DataGridView2.Rows(I).Cells(0).Value = "0,00" 'cella imponibile
            DataGridView2.Rows(I).Cells(2).Value = "0,00" 'cella totale per iva
            DataGridView2.Rows(I).Cells(3).Value = "0,00" 'cella iva
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""

        cancelladaticliente()
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso_file As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(percorso_file, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
err_label:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso_file As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(percorso_file, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub
    Private Sub cancelladaticliente()

        Me.ComboBox8.Text = ""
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

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Typed keys are swallowed, so the value can change only by picking from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Deleting is allowed only while both Button3 and Button5 are enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only the first matching Materiale row is read. Columns 1 and 5 are taken by position, so
    ''' they depend on the table's column order. If no row matches, reading the item raises an error
    ''' and control jumps to err_label.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo err_label
        ' The connection is opened only for this lookup and closed again below.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As MySqlCommand
        Dim objReader As MySqlDataReader
        Dim exp As String
        Dim StrQuery As String
        Dim StrQuery2 As String
        exp = Me.ComboBox5.Text
        StrQuery = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        objCommand = New MySqlCommand(StrQuery, objConnection)
        ' The code is passed as a parameter, so its text is never spliced into the SQL.
        objCommand.Parameters.AddWithValue("@CodInterno", exp)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        TextBox11.Text = objReader.Item(1).ToString
        TextBox12.Text = objReader.Item(5).ToString
        objReader.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso_file As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(percorso_file, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
err_label:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso_file As String = Application.StartupPath & "\Error.log"
            IO.File.AppendAllText(percorso_file, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' The prompt shows the quote number from ComboBox7 and the year from ComboBox1. After
    ''' deleting, the list is refilled so the removed quote no longer appears.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If (MsgBox("Eliminare il preventivo N°" & Me.ComboBox7.Text & " dell'anno " & Me.ComboBox1.Text & " ?", vbYesNo)) = vbYes Then
            eliminafattura()
            Me.riempicombofatture()
        End If
        ' These are disabled whether or not the user confirmed, so a quote must be chosen again
        ' before another delete.
        ComboBox7.Enabled = False
        ComboBox9.Enabled = False
        Button6.Enabled = False
    End Sub
End Class
