' Loads the Misura and Pagamento name lists into combo boxes through the shared OleDb connection
' objConnection, limits and checks comma-decimal amounts typed into three text boxes, and
' processes a line added with Button5. On Button5 the flow runs in a fixed order. First
' inserisciriga runs. Then aggiornatotali adds the new last row of DataGridView1 into a per-rate
' row of DataGridView2 and into the single totals row of DataGridView3. Last, sistemadecimali pads
' those same cells to two decimals. The database routines open objConnection only when it is
' closed and close it when they finish, and errors go to On Error handlers that show a message and
' append a line to Error.log in the startup folder.
Imports System.Data
Imports System.Data.OleDb
Partial Public Class ModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads client data through riempidaticlienti, then enables Button6 only when DataGridView1
    ''' has at least one row and ComboBox4, which riempiPagamento fills from Pagamento, has text.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads client data the same way ComboBox1 does, but leaves Button6 as it is.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub


    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of Misura in two passes: a count(*) query sets the loop
    ''' length, then exactly that many rows are read. If the second query returns fewer rows than
    ''' counted, Dr1(0) raises an error and the handler takes over, keeping the items already added.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo err_handler
        ' Clearing first means each call replaces the list instead of appending to it.
        ComboBox2.Items.Clear()
        Dim Cmd As OleDbCommand
        Dim Dr As OleDbDataReader
        '---select the number of rows in table
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim i As Integer
        Dim numRows As Integer
        Dim sSql As String
        sSql = "SELECT count(*) FROM Misura "
        Cmd = New OleDbCommand(sSql, objConnection)
        Dr = Cmd.ExecuteReader()
        Dr.Read()
        '---imposta il numero di righe nella variabile----'

        numRows = Dr(0)
        ' The count reader must be closed before the next ExecuteReader on the same connection,
        ' because an OleDb connection allows only one open reader at a time.
        Dr.Close()

        If numRows > 0 Then
            sSql = "SELECT Nome FROM Misura "
            Dim Cmd1 As OleDbCommand = New OleDbCommand(sSql, objConnection)
            Dim Dr1 As OleDbDataReader = Cmd1.ExecuteReader()
            For i = 0 To numRows - 1
                Dr1.Read()
                ComboBox2.Items.Add(Dr1(0))

            Next i

            Dr1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
' Closing here keeps a failed load from leaving the connection open for the next routine that
' checks its state.
err_handler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log entry is one line holding day/month/year, hour:minute, the error number,
            ' Err.Erl, the form name and the error description.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Uses the same two-pass load as riempiMisura, here for the Nome column of Pagamento into
    ''' ComboBox4.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo err_handler
        ComboBox4.Items.Clear()
        Dim Cmd As OleDbCommand
        Dim Dr As OleDbDataReader
        '---select the number of rows in table
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim i As Integer
        Dim numRows As Integer
        Dim sSql As String
        sSql = "SELECT count(*) FROM Pagamento "
        Cmd = New OleDbCommand(sSql, objConnection)
        Dr = Cmd.ExecuteReader()
        Dr.Read()
        '---imposta il numero di righe nella variabile----'

        numRows = Dr(0)
        Dr.Close()

        If numRows > 0 Then
            sSql = "SELECT Nome FROM Pagamento "
            Dim Cmd1 As OleDbCommand = New OleDbCommand(sSql, objConnection)
            Dim Dr1 As OleDbDataReader = Cmd1.ExecuteReader()
            For i = 0 To numRows - 1
                Dr1.Read()
                ComboBox4.Items.Add(Dr1(0))

            Next i

            Dr1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
err_handler:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and comma (code 44), and swallows every other
    ''' key by setting Handled. Comma is the only decimal separator accepted, so a dot can't be
    ''' typed.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If (Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' On leaving the box, rejects text with more than one comma: "1,5" splits into two parts
    ''' (UBound 1) and stays, while "1,5,2" splits into three parts (UBound 2) and is cleared with a
    ''' message.
    ''' </summary>
    Private Sub TextBox10_Leave(sender As Object, e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim a() As String
        Dim b As Integer
        a = Split(TextBox10.Text, ",")
        b = UBound(a)
        If b > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If (Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs the same check as TextBox10, but resets the box to the "0,00" placeholder both when it
    ''' is left empty and when it holds more than one comma.
    ''' </summary>
    Private Sub TextBox12_Leave(sender As Object, e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then

            TextBox12.Text = "0,00"
        End If
        Dim a() As String
        Dim b As Integer
        a = Split(TextBox12.Text, ",")
        b = UBound(a)
        If b > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears an untouched "0,00" placeholder, so new digits replace it instead of being
    ''' added after it.
    ''' </summary>
    Private Sub TextBox12_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Uses the same digit, backspace and comma filter as TextBox10 and TextBox12.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If (Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors TextBox12_Leave for TextBox14, with the same "0,00" default.
    ''' </summary>
    Private Sub TextBox14_Leave(sender As Object, e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then

            TextBox14.Text = "0,00"
        End If
        Dim a() As String
        Dim b As Integer
        a = Split(TextBox14.Text, ",")
        b = UBound(a)
        If b > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        ' And binds tighter than Or, so this reads as (Button3 enabled and ComboBox4 filled) or
        ' TextBox20 filled or (TextBox21 and TextBox19 both filled). The inner parentheses don't
        ' change that grouping.
        If (Button3.Enabled = True And ComboBox4.Text <> "") Or ((TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "")) Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' Order matters here. aggiornatotali and sistemadecimali both work on the last row of
        ' DataGridView1, which must be the row inserisciriga just added, and the totals are summed
        ' before the cells are padded.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button2.Visible = False

    End Sub
    ''' <summary>
    ''' Pads values to two decimals in comma format in three places: the last row of DataGridView1
    ''' (cells 4, 5, 7, 8), rows 0 to 3 of DataGridView2 (columns 0, 2, 3) and row 0 of
    ''' DataGridView3 (cells 0 and 1). Each value is split on the comma, and the suffix depends on
    ''' where the comma sits.
    ''' </summary>
    Private Sub sistemadecimali()

        Dim decimali As String = ""
        Dim val1 As String = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        Dim y() As String = Split(val1, ",")


        ' Worked cases: "12,5" has its comma at Length-2 and becomes "12,50"; "12," has it at
        ' Length-1 and becomes "12,00"; "12,25" keeps its text; "12" has no comma (UBound 0) and
        ' becomes "12,00". Digits beyond two decimals are left as they are.
        If UBound(y) = 1 Then
            If val1.LastIndexOf(",") = val1.Length - 2 Then
                decimali = "0"
            ElseIf val1.LastIndexOf(",") = val1.Length - 1 Then
                decimali = "00"

            Else
                decimali = ""
            End If

        Else
            decimali = ",00"
        End If


        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = val1 & decimali

        val1 = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)
        decimali = ""

        y = Split(val1, ",")


        If UBound(y) = 1 Then
            If val1.LastIndexOf(",") = val1.Length - 2 Then
                decimali = "0"
            ElseIf val1.LastIndexOf(",") = val1.Length - 1 Then
                decimali = "00"

            Else
                decimali = ""
            End If

        Else
            decimali = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = val1 & decimali

        val1 = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        decimali = ""

        y = Split(val1, ",")


        If UBound(y) = 1 Then
            If val1.LastIndexOf(",") = val1.Length - 2 Then
                decimali = "0"
            ElseIf val1.LastIndexOf(",") = val1.Length - 1 Then
                decimali = "00"

            Else
                decimali = ""
            End If

        Else
            decimali = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = val1 & decimali


        val1 = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)
        decimali = ""

        y = Split(val1, ",")


        If UBound(y) = 1 Then
            If val1.LastIndexOf(",") = val1.Length - 2 Then
                decimali = "0"
            ElseIf val1.LastIndexOf(",") = val1.Length - 1 Then
                decimali = "00"

            Else
                decimali = ""
            End If

        Else
            decimali = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = val1 & decimali
        'datagridview2

        Dim valinds2 As String = ""
        Dim i As Integer
        Dim k As Integer

        ' Rows 0 to 3 are the per-rate rows that aggiornatotali fills, and column 1 is skipped, so
        ' its content is never padded. DataGridView2 needs at least four rows, or the indexing
        ' raises an error, and this method has no handler to catch it.
        For i = 0 To 3
            For k = 0 To 3
                If k <> 1 Then

                    valinds2 = CStr(DataGridView2.Rows(i).Cells(k).Value)
                    decimali = ""


                    y = Split(valinds2, ",")


                    If UBound(y) = 1 Then
                        If valinds2.LastIndexOf(",") = valinds2.Length - 2 Then
                            decimali = "0"
                        ElseIf valinds2.LastIndexOf(",") = valinds2.Length - 1 Then
                            decimali = "00"

                        Else
                            decimali = ""
                        End If

                    Else
                        decimali = ",00"
                    End If


                    DataGridView2.Rows(i).Cells(k).Value = valinds2 & decimali

                End If
            Next k

        Next i
        '-----------datagridview3
        Dim valinds3 As String = ""
        Dim t As Integer
        ' Applies the same padding rule to the two grand-total cells of DataGridView3.
        For t = 0 To 1
            valinds3 = CStr(DataGridView3.Rows(0).Cells(t).Value)
            decimali = ""

            y = Split(valinds3, ",")


            If UBound(y) = 1 Then
                If valinds3.LastIndexOf(",") = valinds3.Length - 2 Then
                    decimali = "0"
                ElseIf valinds3.LastIndexOf(",") = valinds3.Length - 1 Then
                    decimali = "00"

                Else
                    decimali = ""
                End If

            Else
                decimali = ",00"
            End If

            DataGridView3.Rows(0).Cells(t).Value = valinds3 & decimali
        Next t
    End Sub

    ''' <summary>
    ''' Adds the newest DataGridView1 row into running totals. ComboBox3's text picks the
    ''' DataGridView2 row: text matching FIVA1 to FIVA4 selects rows 0 to 3, and text matching none
    ''' of them leaves riga at 0.
    ''' </summary>
    Private Sub aggiornatotali()


        On Error GoTo err_handler
        Dim aliquota As Integer
        Dim riga As Integer = 0

        Dim iva As String
        iva = ComboBox3.Text
        If iva = CStr(FIVA1) Then
            riga = 0
            aliquota = FIVA1
        ElseIf iva = CStr(FIVA2) Then
            riga = 1
            aliquota = FIVA2
        ElseIf iva = CStr(FIVA3) Then
            riga = 2
            aliquota = FIVA3
        ElseIf iva = CStr(FIVA4) Then
            riga = 3
            aliquota = FIVA4
        End If

        ' Multiplying by 1 forces each cell value to a number under late binding, so "+" adds
        ' instead of joining strings. For example, "10,50" * 1 gives 10.5 when the current culture
        ' uses a comma decimal separator. Cell 5 goes into column 0, cell 7 into column 2 and cell
        ' 8 into column 3.
        DataGridView2.Rows(riga).Cells(0).Value = DataGridView2.Rows(riga).Cells(0).Value * 1 + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value * 1
        DataGridView2.Rows(riga).Cells(2).Value = DataGridView2.Rows(riga).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(riga).Cells(3).Value = DataGridView2.Rows(riga).Cells(3).Value * 1 + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1

        ' Row 0 of DataGridView3 holds totals across all rates: cell 0 accumulates cell 7 of each
        ' added row, and cell 1 accumulates cell 8.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
        Exit Sub
err_handler:
        ' Shows the error and logs it in the same one-line format as the loaders, leaving any
        ' totals already updated before the failure in place.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub
End Class
