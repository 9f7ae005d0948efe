' Builds the line-entry part of the receipt form. It fills the ComboBox2 and ComboBox4 lists from
' the Misura and Pagamento tables over the shared objConnection. It limits TextBox10, TextBox12
' and TextBox14 to digits, backspace and a comma, and checks them when focus leaves. Button5 first
' has inserisciriga append one line to DataGridView1 from the entry fields, then has
' aggiornatotali add that last line into the per-rate totals in DataGridView2 and the running
' totals in DataGridView3, so the two calls must run in that order. Database and insertion errors
' are shown to the user and appended to Error.log in the application's startup folder.
Partial Public Class DelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two queries: the first counts the Misura rows, and the second reads exactly that many
    ''' Nome values into ComboBox2, which is emptied first. If the count is zero, the second query
    ''' never runs. The connection is opened only when closed, and it is closed at the end whenever
    ''' it is open.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo Err_Riempi
        Dim cmd As OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim num As Integer
        Dim strsql As String
        Dim cmd1 As OleDb.OleDbCommand
        Dim reader1 As OleDb.OleDbDataReader
        Dim cont As Integer


        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strsql = "SELECT count(*) FROM Misura "
        cmd = New OleDb.OleDbCommand(strsql, objConnection)
        reader = cmd.ExecuteReader()
        reader.Read()
        num = reader(0)
        reader.Close()
        If num > 0 Then
            strsql = "SELECT Nome FROM Misura "

            cmd1 = New OleDb.OleDbCommand(strsql, objConnection)
            reader1 = cmd1.ExecuteReader
            For cont = 0 To num - 1 Step 1
                reader1.Read()
                ComboBox2.Items.Add(reader1(0))
            Next
            reader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

' Shows the error number to the user and appends a line to Error.log holding day/month/year,
' hour:minute, error number, Err.Erl, form name and description.
Err_Riempi:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same count-then-read pattern as riempiMisura, but on the Pagamento table, filling
    ''' ComboBox4.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo Err_Riempi
        Dim cmd As OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim num As Integer
        Dim strsql As String
        Dim cmd1 As OleDb.OleDbCommand
        Dim reader1 As OleDb.OleDbDataReader
        Dim cont As Integer


        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        strsql = "SELECT count(*) FROM Pagamento "
        cmd = New OleDb.OleDbCommand(strsql, objConnection)
        reader = cmd.ExecuteReader()
        reader.Read()
        num = reader(0)
        reader.Close()
        If num > 0 Then
            strsql = "SELECT Nome FROM Pagamento "

            cmd1 = New OleDb.OleDbCommand(strsql, objConnection)
            reader1 = cmd1.ExecuteReader
            For cont = 0 To num - 1 Step 1
                reader1.Read()
                ComboBox4.Items.Add(reader1(0))
            Next
            reader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub

Err_Riempi:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Blocks any key that is not a digit, backspace or character code 44 (the comma), so only
        ' digits and commas reach the box.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = Keys.Back And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim words() As String
        Dim ddd As Integer
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' The comma count is checked by splitting: "1,5" gives two parts (UBound 1) and is kept,
        ' while "1,2,3" gives UBound 2 and the box is cleared.
        words = Split(TextBox10.Text, ",")
        ddd = UBound(words)
        If ddd > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = Keys.Back And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim words() As String
        Dim ddd As Integer
        ' An empty price box is reset to the "0,00" placeholder, which TextBox12_MouseClick
        ' removes again on the next click.
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        words = Split(TextBox12.Text, ",")
        ddd = UBound(words)
        ' More than one comma resets the box to "0,00" and warns the user.
        If ddd > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clears the placeholder only when it is unchanged, so a value the user typed is kept.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = Keys.Back And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim words() As String
        Dim ddd As Integer
        ' Same rule as TextBox12: an empty box becomes "0,00", and more than one comma resets it
        ' with a warning.
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        words = Split(TextBox14.Text, ",")
        ddd = UBound(words)
        If ddd > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button6 is enabled only while Button3 is enabled and a payment has been chosen in
        ' ComboBox4.
        If Button3.Enabled = True And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The row must be inserted before totals are updated, because aggiornatotali reads the
        ' last row of DataGridView1.
        inserisciriga()


        aggiornatotali()

    End Sub

    ''' <summary>
    ''' Maps the rate in ComboBox3 to a DataGridView2 row: "Esente"→0, "4"→1, "10"→2, "20"→3. Any
    ''' other text keeps row 0.
    ''' </summary>
    Private Sub aggiornatotali()
        Dim riga As Integer
        Dim rc As Integer = 0
        Select Case ComboBox3.Text
            Case "Esente"
                rc = 0
                riga = 0
            Case "4"
                rc = 1
                riga = 4
            Case "10"
                rc = 2
                riga = 10
            Case "20"
                rc = 3
                riga = 20
        End Select


        ' Adds the last line's cell 5, 7 and 8 values into cells 0, 2 and 3 of the chosen rate
        ' row.
        DataGridView2.Rows(rc).Cells(0).Value = (DataGridView2.Rows(rc).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1

        DataGridView2.Rows(rc).Cells(2).Value = DataGridView2.Rows(rc).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)

        DataGridView2.Rows(rc).Cells(3).Value = (DataGridView2.Rows(rc).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 row 0 sums cells 7 and 8 across all rates, whatever row rc picked.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)


        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
    End Sub

    ''' <summary>
    ''' Appends one row to DataGridView1, copies the entry fields into cells 0–4 and 6–7, then
    ''' derives the amount in cell 5 and the final amount in cell 8.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo Err_Inserisciriga
        Dim Sconto As Double
        Dim suffisso As Object

        DataGridView1.Rows.Add(1)
        Dim words() As String
        words = Split(TextBox12.Text, ",")
        Dim ddd As Double
        ddd = UBound(words)
        ' A price with no comma gets ",00" appended, so "12" is stored as "12,00" while "12,5" is
        ' stored unchanged.
        If ddd = 1 Then
            suffisso = ""
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & suffisso

        ' An exempt line stores rate 0 in cell 6, sets ARTIVA to 1 and disables ComboBox6. The
        ' three numeric rates are stored as typed.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        words = Split(TextBox14.Text, ",")
        ddd = UBound(words)
        If ddd = 1 Then
            suffisso = ""
        Else
            suffisso = ",00"
        End If
        ' The multiplication binds before &, so the text is converted to a number and then the
        ' suffix is appended: "3" becomes "3,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = 1 * TextBox14.Text & suffisso
        ' Cell 5 = quantity × unit price. For example, quantity 2 and price 12,50 give 25.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        ' Subtracts the TextBox14 amount (cell 7) from cell 5. With 25 and 5 this gives 20.
        Sconto = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        ' Adds the cell 6 percentage on top: 20 + 20 × 10 / 100 = 22. For an exempt line (rate 0)
        ' the result stays 20.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Sconto + (Sconto * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))


        ' On the normal path this check also runs before Exit Sub. It reports only when Err holds
        ' a nonzero number.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

Err_Inserisciriga:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Clears the quantity, description, price and amount boxes and the measure and rate combos. It
    ''' leaves the grids and ComboBox4/ComboBox5 untouched.
    ''' </summary>
    Private Sub cancellariga()
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox14.Text = ""
        ComboBox2.Text = ""
        ComboBox3.Text = ""
    End Sub

End Class
