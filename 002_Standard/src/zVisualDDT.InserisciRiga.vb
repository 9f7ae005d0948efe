' Manages the line-entry side of the DDT form: it adds rows to DataGridView1 from the entry
' controls, clears those controls, resets the grids and customer fields, and fills item fields
' from the Materiale table. inserisciriga builds each new row from the entry controls and works
' out its amount and totals, and cancellariga empties the entry controls for the next line.
' controlloartiva and inserisciriga share the ARTIVA field and ComboBox6 state. objConnection is
' opened and closed within each lookup. Three methods share one error pattern: show a message box,
' then append one line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds free text that cancellafattura clears together with the total grids.
    ''' </summary>
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Fills cells 0–4 and 7 from the entry controls, sets cell 6 from ComboBox3, then derives
    ''' cells 5 and 8 from the stored cell values rather than from the text boxes.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ErrorHandler
        ' Every cell below is written to the last row, taken to be the one just added. An error
        ' after the row is added removes it again in the handler.
        Dim RIGA As Integer = -1
        Dim SCONTO As Double = 1 * TextBox14.Text
        ' RIGA stays -1 until Rows.Add returns the new row's index, so the handler can tell
        ' whether there is a row to remove.
        RIGA = DataGridView1.Rows.Add(1)
        Dim VIRGOLA
        ' Text with exactly one comma is kept as typed; any other comma count gets ",00" appended,
        ' so "12" becomes "12,00" and "12,5" stays unchanged.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then VIRGOLA = "" Else VIRGOLA = ",00"

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & VIRGOLA
        ' Only "Esente", "4", "10" and "20" set cell 6; any other ComboBox3 text leaves it empty.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then VIRGOLA = "" Else VIRGOLA = ",00"
        ' 1 * turns the discount text into a number before the comma check result is appended; an
        ' empty or non-numeric discount raises an error before the row is added, so no row is left
        ' half filled.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = SCONTO & VIRGOLA
        ' Cell 5 is cell 1 times cell 4, and late binding turns both cell texts into numbers.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim TotaleRiga As Double
        ' The discount in cell 7 is subtracted as an amount, not a percentage: quantity 2 and
        ' price 10 give 20, and a discount of 5 leaves 15.
        TotaleRiga = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Cell 6 is applied as a percentage on the discounted amount: 15 at rate 10 gives 15 + 1.5
        ' = 16.5.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = TotaleRiga + TotaleRiga * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            ' Removing by the saved index undoes the add, so a failed calculation leaves no
            ' partial row in the grid.
            If RIGA >= 0 Then DataGridView1.Rows.RemoveAt(RIGA)
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Log lines look like "Ora:9:5 - Error Number: 13 ...". Hour and minute are not
            ' zero-padded, and each call appends one line ended by vbCrLf.
            Dim FILENAME As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            Dim ERRSTRING(17) As String
            ERRSTRING(0) = Date.Now.Day.ToString
            ERRSTRING(1) = "/"
            ERRSTRING(2) = Date.Now.Month.ToString
            ERRSTRING(3) = "/"
            ERRSTRING(4) = Date.Now.Year.ToString
            ERRSTRING(5) = " Ora:"
            ERRSTRING(6) = Date.Now.Hour
            ERRSTRING(7) = ":"
            ERRSTRING(8) = Date.Now.Minute
            ERRSTRING(9) = " - Error Number: "
            ERRSTRING(10) = Err.Number
            ERRSTRING(11) = " Line:"
            ERRSTRING(12) = Err.Erl
            ERRSTRING(13) = " in Form "
            ERRSTRING(14) = Me.Name.ToString
            ERRSTRING(15) = " - Descrizione Tecnica: "
            ERRSTRING(16) = Err.Description
            ERRSTRING(17) = vbCrLf
            File.AppendAllText(FILENAME, Join(ERRSTRING, ""))
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Clears the quantity, description, price, discount, ComboBox2 and rate fields. ComboBox5 and
    ''' ComboBox6 keep their values.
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
    ''' Scans the grid for a row whose cell 6 is zero. If it finds one, it sets ARTIVA to 1 and
    ''' shows the exemption controls, with ComboBox6 disabled.
    ''' </summary>
    Private Sub controlloartiva()
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' Late binding compares the integer 0 that inserisciriga stores for "Esente"
            ' numerically with "0", so such rows match.
            If DataGridView1.Rows(i).Cells(6).Value = "0" Then
                ARTIVA = 1
                ComboBox6.Enabled = False
                ComboBox6.Visible = True
                TextBox13.Visible = True
                Label17.Visible = True
                Label18.Visible = True
                Exit Sub
            End If
            ' Each non-matching row resets the flag and hides the controls, and the first match
            ' then overrides this and exits. On an empty grid the loop never runs, so the earlier
            ' state is kept.
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        Next
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Nothing is cleared unless the user answers Yes.
        If MsgBox("Cancellare tutte le righe del DDT?", vbYesNo) = MsgBoxResult.Yes Then cancellafattura()
    End Sub

    ''' <summary>
    ''' Empties DataGridView1, writes "0,00" into the totals grids, clears TextBox23, and finally
    ''' clears the customer fields.
    ''' </summary>
    Private Sub cancellafattura()
        On Error GoTo ErrorHandler
        DataGridView1.Rows.Clear()
        ' Assumes DataGridView2 has at least four rows and DataGridView3 at least one. Otherwise
        ' the error jumps to the handler, and cancelladaticliente below is skipped.
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        TextBox23.Text = ""

        cancelladaticliente()
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILENAME As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            Dim ERRSTRING(17) As String
            ERRSTRING(0) = Date.Now.Day.ToString
            ERRSTRING(1) = "/"
            ERRSTRING(2) = Date.Now.Month.ToString
            ERRSTRING(3) = "/"
            ERRSTRING(4) = Date.Now.Year.ToString
            ERRSTRING(5) = " Ora:"
            ERRSTRING(6) = Date.Now.Hour
            ERRSTRING(7) = ":"
            ERRSTRING(8) = Date.Now.Minute
            ERRSTRING(9) = " - Error Number: "
            ERRSTRING(10) = Err.Number
            ERRSTRING(11) = " Line:"
            ERRSTRING(12) = Err.Erl
            ERRSTRING(13) = " in Form "
            ERRSTRING(14) = Me.Name.ToString
            ERRSTRING(15) = " - Descrizione Tecnica: "
            ERRSTRING(16) = Err.Description
            ERRSTRING(17) = vbCrLf
            File.AppendAllText(FILENAME, Join(ERRSTRING, ""))
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Clears ComboBox8 and the customer text boxes. Its only caller here is cancellafattura.
    ''' </summary>
    Private Sub cancelladaticliente()
        ComboBox8.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
    End Sub

    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        ' Marking every key as handled blocks typing, so ComboBox4 changes only through list
        ' selection.
        e.Handled = True
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Button6 is enabled only when both Button3 and Button5 are already enabled at the moment
        ' the selection changes.
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' A new PrintDialog replaces the previous instance each time, so settings from an earlier
        ' opening are not kept.
        PrintDialog1 = New PrintDialog()

        PrintDialog1.ShowDialog()

    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ErrorHandler
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL As String
        Dim STRINGA As String = ComboBox5.Text
        SQL = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        Dim COMANDO As New MySqlCommand(SQL, objConnection)
        COMANDO.Parameters.AddWithValue("@CodInterno", STRINGA)
        Dim DataReader As MySqlDataReader = Nothing
        DataReader = COMANDO.ExecuteReader()
        ' If no Materiale row has this code, Read returns False and reading DataReader(1) raises
        ' an error. The handler then leaves TextBox11 and TextBox12 unchanged.
        DataReader.Read()
        TextBox11.Text = DataReader(1).ToString
        TextBox12.Text = DataReader(5).ToString
        DataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
ErrorHandler:
        ' The reader is closed before the connection so that neither is left open after a failed
        ' lookup.
        If DataReader IsNot Nothing AndAlso Not DataReader.IsClosed Then DataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILENAME As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            Dim ERRSTRING(17) As String
            ERRSTRING(0) = Date.Now.Day.ToString
            ERRSTRING(1) = "/"
            ERRSTRING(2) = Date.Now.Month.ToString
            ERRSTRING(3) = "/"
            ERRSTRING(4) = Date.Now.Year.ToString
            ERRSTRING(5) = " Ora:"
            ERRSTRING(6) = Date.Now.Hour
            ERRSTRING(7) = ":"
            ERRSTRING(8) = Date.Now.Minute
            ERRSTRING(9) = " - Error Number: "
            ERRSTRING(10) = Err.Number
            ERRSTRING(11) = " Line:"
            ERRSTRING(12) = Err.Erl
            ERRSTRING(13) = " in Form "
            ERRSTRING(14) = Me.Name.ToString
            ERRSTRING(15) = " - Descrizione Tecnica: "
            ERRSTRING(16) = Err.Description
            ERRSTRING(17) = vbCrLf
            File.AppendAllText(FILENAME, Join(ERRSTRING, ""))
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The confirmation appears only after emettifattura returns normally.
        emettifattura()
        MsgBox("DDT modificato")
    End Sub

End Class
