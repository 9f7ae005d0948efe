' Fills two lookup combo boxes from the MySQL tables Misura and Pagamento and limits the numeric
' text boxes used to enter an order line. It then turns those inputs into a row of DataGridView1,
' whose amounts are added to per-rate totals in DataGridView2 and grand totals in DataGridView3.
' Button5_Click drives line entry: it calls inserisciriga to build the row and calls
' aggiornatotali only when a row was actually added, because aggiornatotali reads the last row of
' DataGridView1. The database routines share objConnection, opening it when closed and closing it
' when done or on error. Each routine with an error handler shows a message and appends a line to
' Error.log in the application folder.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zDelOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads ComboBox2 with the Nome values from Misura. It first counts the rows, then reads
    ''' that many rows from a second query and adds each Nome as an item. With a count of zero the
    ''' second query is skipped and the list stays empty.
    ''' </summary>
    Private Sub riempiMisura()

        ' Any runtime error jumps to espandi, which closes the shared connection and reports the
        ' error instead of letting it reach the caller.
        On Error GoTo espandi
        ComboBox2.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The connection is opened only if it is closed, and it is closed again at the end on both
        ' the normal and the error path.
        Dim sqlReader As MySqlDataReader
        Dim objRSCommand As MySqlCommand
        Dim stringaQuery As String
        Dim maximum As Integer
        stringaQuery = "SELECT count(*) FROM Misura "
        objRSCommand = New MySqlCommand(stringaQuery, objConnection)
        sqlReader = objRSCommand.ExecuteReader()
        sqlReader.Read()
        ' COUNT(*) comes back from MySQL as a 64-bit value and is converted implicitly on
        ' assignment to Integer.
        maximum = sqlReader.Item(0)
        ' The first reader must be closed before the second command runs, because a
        ' MySqlConnection allows only one open reader at a time.
        sqlReader.Close()
        If maximum > 0 Then
            stringaQuery = "SELECT Nome FROM Misura "
            Dim objRSCommand2 As MySqlCommand
            objRSCommand2 = New MySqlCommand(stringaQuery, objConnection)
            Dim sqlReader2 As MySqlDataReader
            sqlReader2 = objRSCommand2.ExecuteReader()
            ' Each pass moves the reader forward one row, and the count from the first query
            ' decides how many rows are read.
            For inur = 0 To maximum - 1
                sqlReader2.Read()
                ComboBox2.Items.Add(sqlReader2.Item(0))
            Next
            sqlReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' This check is reached only on the normal path, after no error was trapped, so the
        ' reporting that matters is the copy under espandi.
        If Not Err().Number = 0 Then
            MsgBox("Unexpected error" & Str(Err().Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line carries day/month/year and hour:minute without zero padding, plus the
            ' error number, Erl, form name and description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err().Description & vbCrLf)
        End If
        Exit Sub

' Closing the connection here means the next routine finds it closed and opens it afresh.
espandi:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Not Err().Number = 0 Then
            MsgBox("Unexpected error" & Str(Err().Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err().Description & vbCrLf)
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, loading Nome from Pagamento into ComboBox4.
    ''' </summary>
    Private Sub riempiPagamento()

        On Error GoTo espandi
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlReader As MySqlDataReader
        Dim objRSCommand As MySqlCommand
        Dim stringaQuery As String
        Dim maximum As Integer
        stringaQuery = "SELECT count(*) FROM Pagamento "
        objRSCommand = New MySqlCommand(stringaQuery, objConnection)
        sqlReader = objRSCommand.ExecuteReader()
        sqlReader.Read()
        maximum = sqlReader.Item(0)
        sqlReader.Close()
        If maximum > 0 Then
            stringaQuery = "SELECT Nome FROM Pagamento "
            Dim objRSCommand2 As MySqlCommand
            objRSCommand2 = New MySqlCommand(stringaQuery, objConnection)
            Dim sqlReader2 As MySqlDataReader
            sqlReader2 = objRSCommand2.ExecuteReader()
            For inur = 0 To maximum - 1
                sqlReader2.Read()
                ComboBox4.Items.Add(sqlReader2.Item(0))
            Next
            sqlReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Not Err().Number = 0 Then
            MsgBox("Unexpected error" & Str(Err().Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err().Description & vbCrLf)
        End If
        Exit Sub

espandi:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Not Err().Number = 0 Then
            MsgBox("Unexpected error" & Str(Err().Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err().Description & vbCrLf)
        End If
        Exit Sub
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Drops any key that is not a digit, Backspace (code 8) or comma (code 44). Setting
        ' Handled keeps the character out of the box, so "a" is dropped while "7" and "," pass.
        ' Comma serves as the decimal separator in all these fields.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim startParse() As String
        Dim i As Integer
        ' Split gives one more element than there are commas, so UBound equals the comma count.
        ' "3,5" gives 1 and passes, while "3,5,1" gives 2 and clears the box.
        startParse = Split(TextBox10.Text, ",")
        i = UBound(startParse)
        If i > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            ' An empty amount becomes the placeholder "0,00", which the MouseClick handler clears
            ' again so the user can type over it.
            TextBox12.Text = "0,00"
        End If
        Dim startParse() As String
        Dim i As Integer
        startParse = Split(TextBox12.Text, ",")
        i = UBound(startParse)
        If i > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the box only when it still holds the exact placeholder, so a typed value is never
    ''' wiped by a click.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rules as TextBox12: an empty box becomes "0,00", and more than one comma resets it with
    ''' a message.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim startParse() As String
        Dim i As Integer
        startParse = Split(TextBox14.Text, ",")
        i = UBound(startParse)
        If i > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button6 is enabled only when Button3 is enabled and ComboBox4 has a payment choice.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Comparing the row count before and after shows whether inserisciriga kept its row. On
        ' error it removes the row, so the totals never absorb an incomplete line.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub
    Private Sub aggiornatotali()

        Dim rigaIva As Integer = 0
        Dim aliquota As Integer
        ' Picks the DataGridView2 row by the rate text. Text other than the four listed values
        ' leaves rigaIva at 0, so those amounts go into the first row.
        Select Case ComboBox3.Text
            Case "Esente"
                rigaIva = 0
                aliquota = 0
            Case "4"
                rigaIva = 1
                aliquota = 4
            Case "10"
                rigaIva = 2
                aliquota = 10
            Case "20"
                rigaIva = 3
                aliquota = 20
        End Select

        ' Cell 5 (quantity times price) goes into column 0, cell 7 into column 2, and cell 8 (the
        ' amount after the rate) into column 3. For example, a line with 24, "5,00" and 22.8 at
        ' rate 20 adds those three values to row 3.
        DataGridView2.Rows(rigaIva).Cells(0).Value = (DataGridView2.Rows(rigaIva).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying cell 7 by 1 turns its text into a number first, so the late-bound + adds
        ' rather than joining strings.
        DataGridView2.Rows(rigaIva).Cells(2).Value = DataGridView2.Rows(rigaIva).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(rigaIva).Cells(3).Value = (DataGridView2.Rows(rigaIva).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' DataGridView3 keeps one row of running grand totals from cells 7 and 8 across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
    End Sub
    ''' <summary>
    ''' Builds one DataGridView1 row from the entry controls and derives its amounts.
    ''' </summary>
    Private Sub inserisciriga()

        Dim righe As Integer = DataGridView1.Rows.Count
        On Error GoTo nuevo
        ' The row is added before any field is read, so a conversion error leaves a row that nuevo
        ' can remove by comparing against righe.
        DataGridView1.Rows.Add(1)
        Dim startParse() As String
        Dim modProd As Double
        Dim startP As String
        startParse = Split(TextBox12.Text, ",")

        startP = ""
        ' Exactly one comma means the price already has decimals; otherwise ",00" is appended, so
        ' "12" is stored as "12,00" while "12,5" stays as typed.
        If UBound(startParse) = 1 Then
        Else
            startP = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & startP
        ' Exempt lines get rate 0, set ARTIVA to 1 and disable ComboBox6.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If
        startParse = Split(TextBox14.Text, ",")

        startP = ""
        If UBound(startParse) = 1 Then
        Else
            startP = ",00"
        End If


        ' Multiplying by 1 converts TextBox14's text to a number before the suffix is appended, so
        ' "5" becomes "5,00". Text that cannot be converted sends control to nuevo.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & startP


        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value


        ' Example, reading comma as the decimal separator: quantity 2 and price "12,00" give 24 in
        ' cell 5. With "5,00" in cell 7 and rate 20, modProd is 19 and cell 8 is 19 + 19*20/100 =
        ' 22.8.
        modProd = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = modProd + (modProd * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

        If Not Err().Number = 0 Then
            MsgBox("Unexpected error" & Str(Err().Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err().Description & vbCrLf)
        End If
        Exit Sub

nuevo:
        ' Removes the half-filled row only if this call added it, which leaves the grid as it was
        ' before the click.
        If DataGridView1.Rows.Count > righe Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        If Not Err().Number = 0 Then
            MsgBox("Unexpected error" & Str(Err().Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err().Number & " Line:" & Err().Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err().Description & vbCrLf)
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Resets the line-entry fields to empty text; ComboBox5 and ComboBox6 are left unchanged.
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
