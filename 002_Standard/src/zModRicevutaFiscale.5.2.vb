' Keeps the edit view of a fiscal receipt (Ricevuta Fiscale) in step as lines change.
' DataGridView1 holds the receipt lines, DataGridView2 holds four per-VAT summary rows matched to
' FIVA1 through FIVA4, and DataGridView3 row 0 holds the grand totals. Deleting a line subtracts
' its amounts from both summaries, and clearing the receipt resets them to "0,00". Choosing an
' internal code fills product fields from the MySQL Materiale table over the shared objConnection.
' Runtime errors are shown to the user and appended to Error.log in the startup folder.
Imports System.IO
Imports System.Data.SqlClient
Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports Microsoft.Office.Interop

Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        ' Any runtime error jumps to Handlerr, which shows the error number and appends a dated
        ' line with Err.Erl and the description to Error.log.
        On Error GoTo Handlerr
        If e.Button = MouseButtons.Right And Me.DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, vbYesNo) = MsgBoxResult.Yes Then
                Dim CodIVA As Integer
                Dim Var1 As Integer
                Dim varrr As String
                ' Cell 6 holds the line's VAT code, compared as text with FIVA1 to FIVA4 to pick
                ' summary row 0 to 3; if none matches, Var1 keeps its default 0 and row 0 is
                ' adjusted.
                varrr = Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                If varrr = CStr(FIVA1) Then
                    Var1 = 0
                    CodIVA = FIVA1
                ElseIf varrr = CStr(FIVA2) Then
                    Var1 = 1
                    CodIVA = FIVA2
                ElseIf varrr = CStr(FIVA3) Then
                    Var1 = 2
                    CodIVA = FIVA3
                ElseIf varrr = CStr(FIVA4) Then
                    Var1 = 3
                    CodIVA = FIVA4
                End If

                ' Line cells 5, 7 and 8 come off summary cells 0, 2 and 3, and cells 7 and 8 also
                ' come off the grand totals; for example 122.00 minus 22.50 gives 99.50, and a
                ' midpoint such as 0.125 rounds away from zero to 0.13.
                Me.DataGridView2.Rows(Var1).Cells(0).Value = Math.Round((Me.DataGridView2.Rows(Var1).Cells(0).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value), 2, MidpointRounding.AwayFromZero)
                Me.DataGridView2.Rows(Var1).Cells(2).Value = Math.Round((Me.DataGridView2.Rows(Var1).Cells(2).Value - Me.DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                Me.DataGridView2.Rows(Var1).Cells(3).Value = Math.Round((Me.DataGridView2.Rows(Var1).Cells(3).Value - Me.DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)

                Me.DataGridView3.Rows(0).Cells(0).Value = Math.Round((Me.DataGridView3.Rows(0).Cells(0).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value), 2, MidpointRounding.AwayFromZero)
                Me.DataGridView3.Rows(0).Cells(1).Value = Math.Round((Me.DataGridView3.Rows(0).Cells(1).Value - Me.DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value), 2, MidpointRounding.AwayFromZero)
                ' The row is removed only after the subtractions, because they all read it through
                ' CurrentRow.
                Me.DataGridView1.Rows.RemoveAt(Me.DataGridView1.CurrentRow.Index)

                ' With no lines left the summaries are rewritten as "0,00" text rather than left
                ' with rounding residue, and Button6, which calls emettifattura, is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For Me1 As Integer = 0 To 3
                        DataGridView2.Rows(Me1).Cells(0).Value = "0,00"
                        DataGridView2.Rows(Me1).Cells(2).Value = "0,00"
                        DataGridView2.Rows(Me1).Cells(3).Value = "0,00"
                    Next

                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If
            End If
            ' Button2 is hidden on every right click over a non-empty grid, even when the user
            ' answers No.
            Button2.Visible = False
        End If

        ' Runs on every mouse button press to refresh ARTIVA; decimals are reformatted only while
        ' lines remain.
        Call controlloartiva()

        If Me.DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
        ' On the normal path Err.Number is normally 0, so this logs only if an error number is
        ' still set.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(strFileName, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

Handlerr:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(strFileName, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
            Exit Sub
        Else
            Err.Clear()
        End If

        Exit Sub

    End Sub
    ''' <summary>
    ''' Sets ARTIVA to 1 and shows ComboBox6 locked, with TextBox13 and both labels, as soon as any
    ''' line has VAT code "0", then stops. Otherwise each row sets ARTIVA to 0 and hides them. For
    ''' codes "22" then "0", the first row sets 0 and the second sets 1. With no rows, the previous
    ''' state is kept.
    ''' </summary>
    Private Sub controlloartiva()
        For Me1 As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(Me1).Cells(6).Value = "0" Then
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

        ' Clearing is only done after the user confirms with Yes.
        If MsgBox("Cancellare tutte le righe della Ricevuta Fiscale?", vbYesNo) = MsgBoxResult.Yes Then
            Call cancellafattura()
        End If

    End Sub
    ''' <summary>
    ''' Does the same reset as deleting the last line, for the fixed four summary rows, and also
    ''' empties the customer text boxes.
    ''' </summary>
    Private Sub cancellafattura()

        Me.DataGridView1.Rows.Clear()

        For MeTS As Integer = 0 To 3
            DataGridView2.Rows(MeTS).Cells(0).Value = "0,00"
            DataGridView2.Rows(MeTS).Cells(2).Value = "0,00"
            DataGridView2.Rows(MeTS).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        Call Me.cancelladaticliente()

        Button2.Visible = False
    End Sub

    Private Sub cancelladaticliente()
        Me.TextBox20.Text = ""
        Me.TextBox19.Text = ""
        Me.TextBox21.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox18.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox22.Text = ""
        Me.TextBox23.Text = ""
    End Sub


    ''' <summary>
    ''' Swallowing every key makes ComboBox4 selectable from its list only.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only while both Button3 and Button5 are already enabled.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else : Button6.Enabled = False
        End If
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' A new PrintDialog replaces the PrintDialog1 field on each click before it is shown.
        PrintDialog1 = New System.Windows.Forms.PrintDialog
        PrintDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Handlerr
        ' The shared objConnection is opened only if closed, and is closed again at the end and in
        ' the handler.
        If objConnection.State = ConnectionState.Closed Then : objConnection.Open()
        End If
        Dim sSQL As String
        Dim myCommand As MySqlCommand
        Dim ComboString As String
        Dim reader As MySqlDataReader
        ComboString = Me.ComboBox5.Text
        sSQL = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        myCommand = New MySqlCommand(sSQL, objConnection)
        myCommand.Parameters.AddWithValue("@CodInterno", ComboString)

        ' Only the first matching row is read. Columns 1 and 3 are taken by position from SELECT
        ' *, so they depend on the table's column order. If no row matches, reader.Item raises an
        ' error and the handler runs.
        reader = myCommand.ExecuteReader()
        reader.Read()
        TextBox11.Text = reader.Item(1).ToString
        TextBox12.Text = reader.Item(3).ToString
        reader.Close()

        If objConnection.State = ConnectionState.Open Then : objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(strFileName, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

Handlerr:
        If Err.Number <> 0 Then
            ' Closing here keeps a failed lookup from leaving the shared connection open for the
            ' next caller.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strFileName As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(strFileName, System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
            Exit Sub
        Else
            Err.Clear()
        End If

    End Sub


    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation message is shown after emettifattura returns.
        Call Me.emettifattura()
        MsgBox("Ricevuta Fiscale modificata")
    End Sub

End Class
