' Manages the line grid of a quote form and keeps its totals grids in step. DataGridView1 holds
' the quote lines, DataGridView2 rows 0 to 3 hold one total per tax rate, and DataGridView3 row 0
' holds the grand totals; deleting a line subtracts its amounts from both before removing it.
' Other handlers clear the whole quote and its customer fields, fill material fields from the
' Materiale table, and emit the quote by issuing, printing, clearing and renumbering in that
' order. Database handlers open the shared objConnection only when it is closed and close it again
' afterwards, and errors are shown and appended to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown

        On Error GoTo WheelMouseDown_Error

        ' Only a right click acts, and only when lines exist, so the dialog never reads CurrentRow
        ' on an empty grid.
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbCrLf & "Descrizione: " & Me.DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                Dim riga As String
                Dim RigaScontin As Integer = 0
                Dim valoreaggiuntivo As Integer

                ' Column 6 holds the line's tax rate as text and picks the DataGridView2 row to
                ' reduce: the four Principale rates are rows 0 to 3, as when the row was added. Any
                ' other text leaves the index at 0, so the first row is reduced.
                riga = DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                Select Case riga
                    Case Principale.IVA1.Text
                        RigaScontin = 0
                        valoreaggiuntivo = 0

                    Case Principale.IVA2.Text
                        RigaScontin = 1
                        valoreaggiuntivo = 4

                    Case Principale.IVA3.Text
                        RigaScontin = 2
                        valoreaggiuntivo = 10

                    Case Principale.IVA4.Text
                        RigaScontin = 3
                        valoreaggiuntivo = 20

                End Select
                ' Cells 5, 7 and 8 of the line are subtracted from cells 0, 2 and 3 of its rate
                ' row, each rounded to 2 decimals away from zero. For example, a rate total of
                ' 100.00 minus a line amount of 25.50 gives 74.50, and a midpoint such as 0.125
                ' becomes 0.13.
                With DataGridView2
                    .Rows(RigaScontin).Cells(0).Value = Math.Round(.Rows(RigaScontin).Cells(0).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                    .Rows(RigaScontin).Cells(2).Value = Math.Round(.Rows(RigaScontin).Cells(2).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    .Rows(RigaScontin).Cells(3).Value = Math.Round(.Rows(RigaScontin).Cells(3).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)

                End With
                ' The grand totals drop by the same cell 7 and cell 8 amounts that were taken from
                ' the rate row.
                With Me.DataGridView3
                    .Rows(0).Cells(0).Value = Math.Round(.Rows(0).Cells(0).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                    .Rows(0).Cells(1).Value = Math.Round(.Rows(0).Cells(1).Value - Me.DataGridView1.Rows(Me.DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                End With

                ' Removal has to come after the subtractions, because they read the amounts
                ' through CurrentRow, which points elsewhere once the row is gone.
                Me.DataGridView1.Rows.RemoveAt(Me.DataGridView1.CurrentRow.Index)

                ' When the last line is deleted, every total is written back as the text "0,00"
                ' rather than left as the result of repeated subtraction. Button6 is also disabled
                ' so an empty quote can't be emitted.
                If Me.DataGridView1.Rows.Count = 0 Then

                    For n As Integer = 0 To 3

                        Me.DataGridView2.Rows(n).Cells(0).Value = "0,00"
                        Me.DataGridView2.Rows(n).Cells(2).Value = "0,00"
                        Me.DataGridView2.Rows(n).Cells(3).Value = "0,00"

                    Next
                    Me.DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    Me.DataGridView3.Rows(0).Cells(1).Value = "0,00"

                    Me.Button6.Enabled = False

                End If
            End If
            ' This runs for any right click on a non-empty grid, including one where the deletion
            ' was declined.
            Button10.Visible = False
        End If
        ' This runs on every mouse down, left clicks included, so the extra tax controls follow
        ' the lines that remain.
        controlloartiva()
        ' Decimal formatting is applied only while lines remain; the empty case already set the
        ' "0,00" text above.
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\Error.log"
            File.AppendAllText(sPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub

WheelMouseDown_Error:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\Error.log"
            File.AppendAllText(sPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

    End Sub

    Private Sub controlloartiva()
        ' The loop stops at the first line whose tax cell is "0" and leaves the extra tax controls
        ' shown. Otherwise the last line sets the state. With no lines, it is reset before the
        ' loop.
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        For n As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(n).Cells(6).Value = "0" Then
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
        Next n


    End Sub

    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Nothing is cleared unless the user confirms; numerofattura runs before the grids and
        ' customer fields are emptied.
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            numerofattura()
            cancellatutto()

        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Resets the quote to empty: all lines, the four rate rows, the grand totals and the customer
    ''' text fields.
    ''' </summary>
    Private Sub cancellatutto()

        Me.DataGridView1.Rows.Clear()


        For n As Integer = 0 To 3
            Me.DataGridView2.Rows(n).Cells(0).Value = "0,00"
            Me.DataGridView2.Rows(n).Cells(2).Value = "0,00"
            Me.DataGridView2.Rows(n).Cells(3).Value = "0,00"

        Next
        Me.DataGridView3.Rows(0).Cells(0).Value = "0,00"
        Me.DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Me.Button10.Visible = False

    End Sub
    Private Sub cancelladaticliente()
        Me.TextBox20.Text = ""
        Me.TextBox19.Text = ""
        Me.TextBox21.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox22.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox18.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox9.Text = ""

    End Sub
    ''' <summary>
    ''' Setting Handled discards every typed character, so the text can't be changed by typing;
    ''' arrow keys don't raise KeyPress and still move the selection.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' The comparison binds tighter than And, so this reads Button3.Enabled And
        ' (Button5.Enabled = True). Button6 is enabled only when both buttons are enabled.
        If Me.Button3.Enabled And Me.Button5.Enabled = True Then

            Me.Button6.Enabled = True
        Else
            Me.Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog is assigned on each click, so settings picked in an earlier showing are not
        ' carried over.
        PrintDialog1 = New PrintDialog
        PrintDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo Comb5Index_Error

        If objConnection.State = ConnectionState.Closed Then

            objConnection.Open()

        End If

        Dim s As String
        s = ComboBox5.Text
        ' The combo text is passed as a parameter rather than joined into the SQL text.
        Dim sSQL As String = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        Dim objCommand As New MySqlCommand(sSQL, objConnection)
        objCommand.Parameters.AddWithValue("@CodInterno", s)
        Dim objReader As MySqlDataReader 'DataReader
        objReader = objCommand.ExecuteReader
        ' Only the first matching row is used. If no row matches, Read returns False and reading
        ' column 1 raises an error, which jumps to the handler below.
        objReader.Read()
        Me.TextBox11.Text = objReader(1).ToString
        Me.TextBox12.Text = objReader(3).ToString
        objReader.Close()

        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\Error.log"
            File.AppendAllText(sPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub




Comb5Index_Error:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\Error.log"
            File.AppendAllText(sPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        ' On the error path the reader may still be open; it is closed before the connection so
        ' the connection can be reused.
        If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' The remaining steps run only when emettifattura returns True.
        If Not emettifattura() Then Exit Sub
        MsgBox("Preventivo emesso")
        ' Clearing comes after the print request, so the lines and customer fields are still on
        ' the form while richiedistampa runs.
        richiedistampa()
        cancellatutto()
        riempicomboclienti()
        numerofattura()

    End Sub
    Private Sub controlloDS()
        On Error GoTo controlloDS_Error


        Dim objCmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()

        End If

        objCmd.Connection = objConnection
        ' This counts the rows of company data needed for the quote header; the form can't
        ' continue without at least one.
        Dim sSQL = "SELECT count(*) FROM DatiPreventivi"

        Dim objCommand As New MySqlCommand(sSQL, objConnection)
        Dim objReader As MySqlDataReader 'DataReader

        objReader = objCommand.ExecuteReader
        objReader.Read()

        Dim Dati
        ' Dati is untyped, so the count is compared with 0 through late binding.
        Dati = objReader(0)
        objReader.Close()

        If Dati = 0 Then
            ' Both answers close this form. Yes first opens DatiFatt as an MDI child of Principale
            ' so the data can be entered.
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere il preventivo è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                DatiFatt.MdiParent = Principale
                DatiFatt.Show()
                Me.Close()

            Else
                Me.Close()

            End If
        End If
        ' The connection is closed here even after Me.Close has been called above.
        If objConnection.State = ConnectionState.Open Then

            objConnection.Close()

        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\Error.log"
            File.AppendAllText(sPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        Exit Sub

controlloDS_Error:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sPath As String
            sPath = Application.StartupPath & "\Error.log"
            File.AppendAllText(sPath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

    End Sub

End Class
