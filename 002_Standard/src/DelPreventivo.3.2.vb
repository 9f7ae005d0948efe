' Manages the line items of a quote form. Key and focus handlers keep three entry boxes numeric,
' with a comma as the decimal separator. Button5 turns the entry controls into a new DataGridView1
' row through inserisciriga, and aggiornatotali then adds that row's amounts into the per-rate
' totals of DataGridView2 and the overall totals of DataGridView3. A right click removes a row
' after subtracting its amounts from the same totals, and controlloartiva then shows or hides the
' fields tied to rate "0" and sets ARTIVA. riempiPagamento fills ComboBox4 from the Pagamento
' table, and errors in the data and row methods are shown to the user and appended to Error.log.
Imports System.IO
Imports System.Data.OleDb
Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the Pagamento rows first, then reads that many Nome values, giving one combo item per
    ''' counted row; a count of zero skips the second query. The connection is opened only if it is
    ''' closed, and it is closed at the end either way, so it is left closed even if the caller had
    ''' it open.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo ErrorHandler
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim objCount As Integer
        Dim sql As String
        Dim objCommand1 As OleDbCommand
        Dim objReader1 As OleDbDataReader
        Dim intLoop As Integer
        Dim messaggio() As String

        ' Clearing first makes a repeated call replace the list instead of appending duplicates.
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sql = "SELECT count(*) FROM Pagamento "
        objCommand = New OleDbCommand(sql, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        objCount = objReader.Item(0)
        ' The first reader is closed before the second query because an OleDb connection allows
        ' one open data reader at a time.
        objReader.Close()

        If objCount > 0 Then
            sql = "SELECT Nome FROM Pagamento "
            objCommand1 = New OleDbCommand(sql, objConnection)
            objReader1 = objCommand1.ExecuteReader()
            ' Reads once per counted row; a count of 3 adds the first three Nome values in the
            ' order the query returns them.
            For intLoop = 0 To objCount - 1
                objReader1.Read()
                ComboBox4.Items.Add(objReader1.Item(0))
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub
' Any runtime error jumps here. Open readers and the connection are closed, then the user sees the
' error number and form name. A line with day/month/year, hour:minute, number, Err.Erl, form name
' and description is appended to Error.log in the startup folder.
ErrorHandler:
        If Err.Number <> 0 Then
            ' The IsClosed checks let the same cleanup run whichever query failed; a reader still
            ' Nothing is skipped.
            If Not objReader Is Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If Not objReader1 Is Nothing AndAlso Not objReader1.IsClosed Then objReader1.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ReDim messaggio(4)
            messaggio(0) = "Unexpected error"
            messaggio(1) = Str$(Err.Number)
            messaggio(2) = " in Form "
            messaggio(3) = Me.Name.ToString
            messaggio(4) = vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Join$(messaggio, ""))
            Dim filepath As String = Application.StartupPath & "\Error.log"
            ReDim messaggio(17)
            messaggio(0) = Date.Now.Day.ToString
            messaggio(1) = "/"
            messaggio(2) = Date.Now.Month.ToString
            messaggio(3) = "/"
            messaggio(4) = Date.Now.Year.ToString
            messaggio(5) = " Ora:"
            messaggio(6) = Date.Now.Hour
            messaggio(7) = ":"
            messaggio(8) = Date.Now.Minute
            messaggio(9) = " - Error Number: "
            messaggio(10) = Err.Number
            messaggio(11) = " Line:"
            messaggio(12) = Err.Erl
            messaggio(13) = " in Form "
            messaggio(14) = Me.Name.ToString
            messaggio(15) = " - Descrizione Tecnica: "
            messaggio(16) = Err.Description
            messaggio(17) = vbNewLine
            ' AppendAllText creates Error.log if it is absent and adds to its end otherwise.
            System.IO.File.AppendAllText(filepath, Join$(messaggio, ""))
            Exit Sub
        End If

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Only digits, backspace (code 8) and comma (code 44) pass; setting Handled drops any
        ' other key before it reaches the box.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim CurWords() As String
        Dim valore As Integer
        ' Split gives UBound 0 with no comma and 1 with one comma; a value such as "1,2,3" gives 2
        ' and is cleared as invalid.
        CurWords = Split(TextBox10.Text, ",")
        valore = UBound(CurWords)
        If valore > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' An empty box becomes "0,00" so the arithmetic in inserisciriga gets a number, and the same
    ''' default replaces any value with more than one comma.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim CurWords() As String
        Dim valore As Integer

        CurWords = Split(TextBox12.Text, ",")
        valore = UBound(CurWords)
        If valore > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox10 and TextBox12: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same rule as TextBox12_Leave: empty or multi-comma input becomes "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim CurWords() As String
        Dim valore As Integer

        CurWords = Split(TextBox14.Text, ",")
        valore = UBound(CurWords)
        If valore > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking into a box that still holds the default "0,00" empties it so the user can type a
    ''' value; any other text is left as it is.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button6 is enabled only while Button3 is enabled and a payment is chosen in ComboBox4.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The count is taken before inserting so totals change only when a row was really added;
        ' on an error inserisciriga removes its partial row, the count is unchanged and the totals
        ' stay untouched.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub


    ''' <summary>
    ''' Adds the last DataGridView1 row into the DataGridView2 row for the ComboBox3 rate: "Esente"
    ''' goes to row 0, "4" to 1, "10" to 2 and "20" to 3. Any other text leaves colonna at 0.
    ''' DataGridView2 cells 0, 2 and 3 receive row cells 5, 7 and 8, and DataGridView3 cells 0 and 1
    ''' receive cells 7 and 8.
    ''' </summary>
    Private Sub aggiornatotali()

        Dim colonna As Integer = 0
        Dim aliquota As Integer
        Select Case ComboBox3.Text
            Case "Esente"
                colonna = 0
                aliquota = 0
            Case "4"
                colonna = 1
                aliquota = 4
            Case "10"
                colonna = 2
                aliquota = 10
            Case "20"
                colonna = 3
                aliquota = 20
        End Select

        DataGridView2.Rows(colonna).Cells(0).Value = (DataGridView2.Rows(colonna).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1

        ' Cells(7) is multiplied by 1 before the addition, so a text value such as "1" becomes a
        ' number and the sum is numeric.
        DataGridView2.Rows(colonna).Cells(2).Value = DataGridView2.Rows(colonna).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)

        DataGridView2.Rows(colonna).Cells(3).Value = (DataGridView2.Rows(colonna).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1)
    End Sub

    ''' <summary>
    ''' Appends a row and fills it from the entry controls: cell 0 from ComboBox2, 1 from TextBox10,
    ''' 2 from ComboBox5, 3 from TextBox11, 4 from TextBox12 and 7 from TextBox14. Cell 6 holds the
    ''' rate; cell 5 is cell 1 times cell 4, and cell 8 is cell 5 minus cell 7, increased by the
    ''' rate percent.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ErrorHandler
        Dim penny As Object
        Dim val1 As Double
        Dim messaggio() As String
        ' The count before adding lets the error handler remove only the row this call added.
        Dim righeprima As Integer = DataGridView1.Rows.Count

        DataGridView1.Rows.Add(1)
        ' A value with exactly one comma is stored as typed; otherwise ",00" is appended, so "10"
        ' becomes "10,00" and "10,5" stays "10,5".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            penny = ""
        Else
            penny = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & penny
        ' Rate "0" stores the number 0, sets ARTIVA to 1 and disables ComboBox6, matching what
        ' controlloartiva does for such a row.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            penny = ""
        Else
            penny = ",00"
        End If
        ' CDbl converts TextBox14 using the current culture, then penny is appended as text;
        ' "1,00" under a comma-decimal culture is stored as "1".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * CDbl(TextBox14.Text)) & penny
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        val1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        ' Worked case under a comma-decimal culture: 2 times "10,50" gives 21 in cell 5; minus 1
        ' in cell 7 gives val1 20; with rate 20, cell 8 is 20 + 20*20/100 = 24.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = val1 + (val1 * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            ' Removing the partial row keeps the grid consistent with the totals, which
            ' Button5_Click then leaves unchanged.
            If DataGridView1.Rows.Count > righeprima Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            ReDim messaggio(4)
            messaggio(0) = "Unexpected error"
            messaggio(1) = Str$(Err.Number)
            messaggio(2) = " in Form "
            messaggio(3) = Me.Name.ToString
            messaggio(4) = vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Join$(messaggio, ""))
            Dim filepath As String = Application.StartupPath & "\Error.log"
            ReDim messaggio(17)
            messaggio(0) = Date.Now.Day.ToString
            messaggio(1) = "/"
            messaggio(2) = Date.Now.Month.ToString
            messaggio(3) = "/"
            messaggio(4) = Date.Now.Year.ToString
            messaggio(5) = " Ora:"
            messaggio(6) = Date.Now.Hour
            messaggio(7) = ":"
            messaggio(8) = Date.Now.Minute
            messaggio(9) = " - Error Number: "
            messaggio(10) = Err.Number
            messaggio(11) = " Line:"
            messaggio(12) = Err.Erl
            messaggio(13) = " in Form "
            messaggio(14) = Me.Name.ToString
            messaggio(15) = " - Descrizione Tecnica: "
            messaggio(16) = Err.Description
            messaggio(17) = vbNewLine
            System.IO.File.AppendAllText(filepath, Join$(messaggio, ""))
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Empties the entry boxes and ComboBox2/ComboBox3; TextBox12 and TextBox14 become empty rather
    ''' than "0,00", and their Leave handlers restore the default only when focus leaves them.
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
    ''' A right click with rows present asks for confirmation, showing the row's cell 2. It
    ''' subtracts the current row's cells 5, 7 and 8 from the totals, using the same rate-to-row
    ''' mapping as aggiornatotali, and then removes the row.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo ErrorHandler
        Dim valore As Integer
        Dim riga As Integer
        Dim colonna As Integer = 0
        Dim aliquota As String
        Dim messaggio() As String

        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The rate is read back from cell 6 as text so it can be matched against the same
                ' strings used when adding.
                aliquota = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                Select Case aliquota
                    Case "Esente"
                        colonna = 0
                        valore = 0
                    Case "4"
                        colonna = 1
                        valore = 4
                    Case "10"
                        colonna = 2
                        valore = 10
                    Case "20"
                        colonna = 3
                        valore = 20
                End Select
                DataGridView2.Rows(colonna).Cells(0).Value = DataGridView2.Rows(colonna).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
                DataGridView2.Rows(colonna).Cells(2).Value = DataGridView2.Rows(colonna).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView2.Rows(colonna).Cells(3).Value = DataGridView2.Rows(colonna).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value

                DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value
                DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the last row is gone, every total is reset to the text "0,00" instead of
                ' keeping the subtraction results, and Button6 is disabled.
                If DataGridView1.Rows.Count = 0 Then
                    For riga = 0 To 3
                        DataGridView2.Rows(riga).Cells(0).Value = "0,00"
                        DataGridView2.Rows(riga).Cells(2).Value = "0,00"
                        DataGridView2.Rows(riga).Cells(3).Value = "0,00"
                    Next
                    DataGridView3.Rows(0).Cells(0).Value = "0,00"
                    DataGridView3.Rows(0).Cells(1).Value = "0,00"
                    Button6.Enabled = False
                End If

            End If
        End If
        ' Runs after every mouse-down, whatever the button and including declined deletions, so
        ' the rate "0" fields always match the current rows.
        controlloartiva()
        Exit Sub
ErrorHandler:
        If Err.Number <> 0 Then
            ReDim messaggio(4)
            messaggio(0) = "Unexpected error"
            messaggio(1) = Str$(Err.Number)
            messaggio(2) = " in Form "
            messaggio(3) = Me.Name.ToString
            messaggio(4) = vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(Join$(messaggio, ""))
            Dim filepath As String = Application.StartupPath & "\Error.log"
            ReDim messaggio(17)
            messaggio(0) = Date.Now.Day.ToString
            messaggio(1) = "/"
            messaggio(2) = Date.Now.Month.ToString
            messaggio(3) = "/"
            messaggio(4) = Date.Now.Year.ToString
            messaggio(5) = " Ora:"
            messaggio(6) = Date.Now.Hour
            messaggio(7) = ":"
            messaggio(8) = Date.Now.Minute
            messaggio(9) = " - Error Number: "
            messaggio(10) = Err.Number
            messaggio(11) = " Line:"
            messaggio(12) = Err.Erl
            messaggio(13) = " in Form "
            messaggio(14) = Me.Name.ToString
            messaggio(15) = " - Descrizione Tecnica: "
            messaggio(16) = Err.Description
            messaggio(17) = vbNewLine
            System.IO.File.AppendAllText(filepath, Join$(messaggio, ""))
            Exit Sub
        End If

    End Sub
    Private Sub controlloartiva()
        Dim righe As Integer
        ' The first row with rate "0" shows the extra fields and stops the loop. With no rows
        ' ARTIVA and the fields are reset as if no row had rate "0".
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        ' Every row that is not "0" hides the fields again, so after the loop they are shown only
        ' if some row holds rate "0".
        For righe = 0 To DataGridView1.RowCount - 1

            If DataGridView1.Rows(righe).Cells(6).Value = "0" Then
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
        Next righe
    End Sub


    ''' <summary>
    ''' Asks for confirmation first; answering No leaves the rows and totals as they are.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MsgBox("Cancellare tutte le righe del preventivo?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            cancellafattura()
        End If


    End Sub
End Class
