' Builds the lines of an order in DataGridView1 from the input controls and keeps two summary
' grids in step with them. DataGridView2 holds one totals row for each of the rates FIVA1 to
' FIVA4, and row 0 of DataGridView3 holds the overall totals. inserisciriga appends and fills a
' row, and aggiornatotali then adds that last row's amounts into the summaries, so it has to run
' only after the row is complete. A right click removes the selected row and takes the same
' amounts back off the same summary row, while the shared flag ARTIVA and ComboBox6 follow whether
' any line carries rate "0". Choosing a code in ComboBox5 fills TextBox11 and TextBox12 from the
' Materiale table, and each routine with an error handler shows a message, appends the error to
' Error.log in the startup folder and then leaves.
Imports MySql.Data.MySqlClient
Imports Microsoft.Office.Interop
Imports System.IO
Partial Public Class zRevOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds the amounts of the last grid row, not the selected one, into the summaries: cells 5, 7
    ''' and 8 go into cells 0, 2 and 3 of the rate row, and cells 7 and 8 go into the overall row.
    ''' Calling it twice for one row counts that row twice.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo ErrorHandler
        Dim pos As Integer = 0
        Dim aliva As Integer
        ' The rate chosen in ComboBox3 selects the summary row. A rate matching none of FIVA1 to
        ' FIVA4 leaves pos at 0, so its amounts land in the first row.
        Select Case ComboBox3.Text
            Case FIVA1
                pos = 0
                aliva = FIVA1
            Case FIVA2
                pos = 1
                aliva = FIVA2
            Case FIVA3
                pos = 2
                aliva = FIVA3
            Case FIVA4
                pos = 3
                aliva = FIVA4
        End Select
        DataGridView2.Rows(pos).Cells(0).Value = (DataGridView2.Rows(pos).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Cell 7 holds text such as "5,00". Multiplying it by 1 turns it into a number, so + adds
        ' it to the running total instead of joining two strings.
        DataGridView2.Rows(pos).Cells(2).Value = DataGridView2.Rows(pos).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView2.Rows(pos).Cells(3).Value = (DataGridView2.Rows(pos).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' The overall row collects only cells 7 and 8; the cell 5 amount goes to the rate row
        ' alone.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1
        Exit Sub
ErrorHandler:
        ' Error handling routine.
        Dim numerroreX, numerore As Integer
        ' The routine ends here without resuming, so any summary cells already updated before the
        ' error keep their new values.
        numerroreX = Err.Number
        MsgBox("Unexpected error" & numerroreX.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim ALog As String
        ALog = (Application.StartupPath + "\Error.log")
        System.IO.File.AppendAllText(ALog, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description + vbCrLf)
    End Sub
    ''' <summary>
    ''' Appends one row built from the input controls and derives its computed cells. Cell 1 times
    ''' cell 4 gives cell 5, and cell 8 comes from one of two formulas chosen by the value in
    ''' TextBox14.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo ErrorHandler
        Dim sconto As Double = CDbl(TextBox14.Text)
        DataGridView1.Rows.Add(1)
        Dim decimali
        ' Split on "," yields one separator only for text with exactly one comma. With a comma
        ' decimal culture, "12" has none and becomes "12,00", while "12,5" keeps its own decimals
        ' and gets no suffix.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            decimali = ""
        Else
            decimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        Dim prezzorivad1, percentualeiva, conversiondiv As Double
        Dim riga6, riga8 As Double
        Dim riga9 As Double
        Double.TryParse(TextBox12.Text, prezzorivad1)
        ' The same parsed value is stored twice: rounded to 2 places in cell 4, which feeds cell
        ' 5, and to 3 places in cell 9, which feeds cell 8 and is what a click on the row copies
        ' back.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = (Math.Round(prezzorivad1, 2, MidpointRounding.AwayFromZero)).ToString & decimali
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value = (Math.Round(prezzorivad1, 3, MidpointRounding.AwayFromZero)).ToString & decimali
        ' Rate "0" stores a numeric 0 and sets ARTIVA at once, matching what controlloartiva later
        ' derives from the whole grid.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        ' The suffix rule for cell 7 depends on commas in TextBox14, not on commas in TextBox12.
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            decimali = ""
        Else
            decimali = ",00"
        End If
        ' An empty or non-numeric TextBox14 has already raised before the row was added.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & decimali
        ' Cells 1 and 4 hold text; late-bound multiplication converts both, so cell 5 ends up
        ' numeric. For example, "4" and "10,00" give 40.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        riga6 = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        ' Any discount other than 0, one below 1 as well, takes the first branch.
        If sconto <> 0 Then
            riga8 = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value)
            riga9 = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
            Dim puc As Double = CDbl(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value)
            Dim percsconto As Integer = CInt(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value)
            Dim irs = Math.Round(((riga8 * puc) - riga9), 2, MidpointRounding.AwayFromZero)
            Dim uivairs = Math.Round((irs * percsconto / 100), 2, MidpointRounding.AwayFromZero)
            ' Example: cell 9 = 10, cell 7 = 2, cell 1 = 4, rate 20. Then 2 / 4 = 0,5, 10 − 0,5 =
            ' 9,5, its 20% is 1,9, and 11,9 × 4 − 2 = 45,6 goes into cell 8. The rate applies to
            ' the price less the per-unit share of cell 7, and cell 7 is then taken once off the
            ' whole line.
            Dim conversionirscon = Math.Round((((riga8 + ((riga8 - (riga9 / puc)) * percsconto / 100)) * puc) - riga9), 2, MidpointRounding.AwayFromZero)
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = conversionirscon
        Else
            ' Here cell 7 is zero, so the line total is simply the 3-place value plus its rate.
            Double.TryParse(TextBox12.Text, prezzorivad1)
            conversiondiv = Math.Round(prezzorivad1, 3, MidpointRounding.AwayFromZero)
            prezzorivad1 = conversiondiv
            ' The unit amount is rounded to 2 places before multiplying, and the product is
            ' rounded again. Example: 10 + 10 × 20 / 100 − 0 = 12, and 12 × 4 = 48.
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Math.Round((Math.Round((prezzorivad1 + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(9).Value * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100)) - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value), 2, MidpointRounding.AwayFromZero)) * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value, 2, MidpointRounding.AwayFromZero)
        End If
        Exit Sub
ErrorHandler:
        ' Error handling routine.
        Dim numerroreX, numerore As Integer
        ' An error after Rows.Add leaves a partly filled row at the end of the grid.
        numerroreX = Err.Number
        MsgBox("Unexpected error" & numerroreX.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim ALog As String
        ALog = (Application.StartupPath + "\Error.log")
        System.IO.File.AppendAllText(ALog, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description + vbCrLf)
    End Sub
    ''' <summary>
    ''' Clears the entry fields for the next line. ComboBox5 keeps its value.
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
    ''' Copies the current row back into the entry controls and shows Button2. It uses CurrentRow
    ''' rather than the clicked cell's row, and does nothing on an empty grid.
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.RowCount = 0 Then
        Else
            ComboBox2.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(0).Value.ToString
            TextBox10.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value.ToString
            ComboBox5.SelectedItem = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value.ToString
            TextBox11.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value.ToString
            ' Cell 9 is the 3-place value, so re-entering a row keeps its third decimal.
            TextBox12.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(9).Value.ToString

            ComboBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
            TextBox14.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value.ToString

            Button2.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' A right click on a non-empty grid asks for confirmation and then undoes what aggiornatotali
    ''' added for the current row before removing it.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo ErrorHandler
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " + vbCrLf + "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = vbYes Then
                Dim pos As Integer = 0
                Dim aliva As Integer
                ' The rate is matched against FIVA1 to FIVA4, as in aggiornatotali, so the amounts
                ' come off the row that they were added to.
                Select Case DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(6).Value.ToString
                    Case CStr(FIVA1)
                        pos = 0
                        aliva = 0
                    Case CStr(FIVA2)
                        pos = 1
                        aliva = 4
                    Case CStr(FIVA3)
                        pos = 2
                        aliva = 10
                    Case CStr(FIVA4)
                        pos = 3
                        aliva = 20
                End Select
                ' Each subtraction is rounded to 2 places, unlike the additions in aggiornatotali,
                ' so totals built from 3-place values are brought back to 2 places on removal.
                DataGridView2.Rows(pos).Cells(0).Value = Math.Round(DataGridView2.Rows(pos).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(pos).Cells(2).Value = Math.Round(DataGridView2.Rows(pos).Cells(2).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView2.Rows(pos).Cells(3).Value = Math.Round(DataGridView2.Rows(pos).Cells(3).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(0).Value = Math.Round(DataGridView3.Rows(0).Cells(0).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(7).Value, 2, MidpointRounding.AwayFromZero)
                DataGridView3.Rows(0).Cells(1).Value = Math.Round(DataGridView3.Rows(0).Cells(1).Value - DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(8).Value, 2, MidpointRounding.AwayFromZero)
                ' The row is removed only after all five subtractions, because they read its
                ' cells.
                DataGridView1.Rows.RemoveAt(DataGridView1.CurrentRow.Index)
                ' When the last row goes, every summary cell is reset to "0,00", which also clears
                ' any rounding remainder, and Button6 is disabled.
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
            Button2.Visible = False
        End If
        ' This runs on every mouse down, left clicks included, so ARTIVA and the ComboBox6 group
        ' are recomputed even when nothing is deleted.
        controlloartiva()
        If DataGridView1.Rows.Count > 0 Then
            sistemadecimaliMOD()
        End If
        Exit Sub
ErrorHandler:
        ' Error handling routine.
        Dim numerroreX, numerore As Integer
        ' An error part way through keeps the subtractions already made and leaves the row in the
        ' grid.
        numerroreX = Err.Number
        MsgBox("Unexpected error" & numerroreX.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim ALog As String
        ALog = (Application.StartupPath + "\Error.log")
        System.IO.File.AppendAllText(ALog, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description + vbCrLf)
    End Sub
    ''' <summary>
    ''' Stops at the first row with rate "0", setting ARTIVA = 1 and showing the extra fields.
    ''' ARTIVA ends as 0 only if no row has that rate. On an empty grid ARTIVA is reset to 0 and
    ''' ComboBox6 enabled.
    ''' </summary>
    Private Sub controlloartiva()
        If DataGridView1.RowCount = 0 Then
            ARTIVA = 0
            ComboBox6.Enabled = True
        End If
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' Cells set to numeric 0 by inserisciriga still match "0", because the late-bound
            ' comparison converts the string to a number.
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
        If MsgBox("Cancellare tutte le righe dell'ordinazione?", MsgBoxStyle.YesNo) = vbYes Then
            cancellafattura()
        End If
    End Sub
    ''' <summary>
    ''' Empties the order lines, zeroes every summary cell and the customer fields, and hides
    ''' Button2. ARTIVA and ComboBox6 are left as they were.
    ''' </summary>
    Private Sub cancellafattura()
        DataGridView1.Rows.Clear()
        For i As Integer = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        cancelladaticliente()
        Button2.Visible = False
    End Sub
    ''' <summary>
    ''' Clears the customer input fields. It is reached only through cancellafattura.
    ''' </summary>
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
    ''' Swallows every typed key, so ComboBox4 can change only by picking from its list.
    ''' </summary>
    Private Sub ComboBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox4.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Button6 is enabled only when Button3 and Button5 are both enabled at the moment of the
    ''' selection change.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If Button3.Enabled = True And Button5.Enabled = True Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new dialog replaces the previous one on each click. Nothing here reads the dialog's
        ' result.
        PrintDialog1 = New PrintDialog()
        PrintDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' Looks up the code chosen in ComboBox5 with a parameterised query and copies columns 1 and 4
    ''' of the first matching row into TextBox11 and TextBox12.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        On Error GoTo ErrorHandler
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim tes As String
        tes = ComboBox5.Text
        Dim query As String = "SELECT * FROM Materiale WHERE CodInterno=@CodInterno"
        Dim cmd As MySqlCommand = New MySqlCommand(query, objConnection)
        cmd.Parameters.AddWithValue("@CodInterno", tes)
        Dim reader As MySqlDataReader = cmd.ExecuteReader()
        ' If no row matches, reading reader(1) raises, and the handler closes the reader and the
        ' connection before reporting.
        reader.Read()
        TextBox11.Text = reader(1).ToString
        TextBox12.Text = reader(4).ToString
        reader.Close()
        ' The shared connection is closed after every lookup, even when it was already open on
        ' entry.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
ErrorHandler:
        ' Error handling routine.
        If reader IsNot Nothing AndAlso Not reader.IsClosed Then reader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Dim numerroreX, numerore As Integer
        numerroreX = Err.Number
        MsgBox("Unexpected error" & numerroreX.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim ALog As String
        ALog = (Application.StartupPath + "\Error.log")
        System.IO.File.AppendAllText(ALog, Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " + CStr(Err.Number) + " Line:" + CStr(Err.Erl) + " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description + vbCrLf)
    End Sub
    ''' <summary>
    ''' The confirmation message follows emettifattura unconditionally once that call returns.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        emettifattura()
        MsgBox("Ordinazione modificata")
    End Sub
End Class
