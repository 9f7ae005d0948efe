' Fills the measure and payment drop-downs from MySQL tables and limits the quantity and amount
' boxes to digits and one decimal comma. It also turns the entry fields into a line of
' DataGridView1, whose values are then added into the per-rate totals in DataGridView2 and the
' grand totals in DataGridView3. Button5 drives line entry: it calls inserisciriga, and calls
' aggiornatotali only if that left a new row, because aggiornatotali always reads the last row.
' The two loaders share the form's objConnection, opening it only when it is closed and closing it
' again before returning, on error as well.
Imports MySql.Data.MySqlClient

Partial Public Class zDelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of table Misura. A count query runs first so the loop
    ''' knows how many rows to read; when the count is zero, the second query is skipped and the
    ''' list stays empty. On any error the handler shows a message and appends a dated line with
    ''' Err.Number and Err.Erl to Error.log in the application folder. It then closes any reader
    ''' still open and the connection.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo funzioneInterna_Error
        Dim objCommand As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim intNumRecord As Integer
        Dim stringaSql As String
        Dim objCommand2 As MySqlCommand
        Dim objDataReader2 As MySqlDataReader

        ComboBox2.Items.Clear()

        ' Opened only when closed, and closed again below, so the shared connection ends up closed
        ' once the list is filled.
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        stringaSql = "SELECT count(*) FROM Misura "
        objCommand = New MySqlCommand(stringaSql, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        intNumRecord = objDataReader(0)
        ' The count reader must be closed before the second command runs, because a MySQL
        ' connection allows only one open reader at a time.
        objDataReader.Close()
        If (intNumRecord > 0) Then
            stringaSql = "SELECT Nome FROM Misura "
            objCommand2 = New MySqlCommand(stringaSql, objConnection)
            objDataReader2 = objCommand2.ExecuteReader()
            For k As Integer = 0 To intNumRecord - 1
                objDataReader2.Read()
                ComboBox2.Items.Add(objDataReader2(0))
            Next
            objDataReader2.Close()
        End If

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub
funzioneInterna_Error:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        ' Depending on where the error occurred, each reader may be Nothing or already closed, so
        ' both checks are needed before Close.
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
        If objDataReader2 IsNot Nothing AndAlso Not objDataReader2.IsClosed Then objDataReader2.Close()
        If (objConnection.State <> ConnectionState.Closed) Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as riempiMisura, but it reads Nome from table Pagamento into ComboBox4.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo funzioneInterna_Error
        Dim objCommand As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim intNumRecord As Integer
        Dim stringaSql As String
        Dim objCommand2 As MySqlCommand
        Dim objDataReader2 As MySqlDataReader

        ComboBox4.Items.Clear()

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        stringaSql = "SELECT count(*) FROM Pagamento "
        objCommand = New MySqlCommand(stringaSql, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        intNumRecord = objDataReader(0)
        objDataReader.Close()
        If (intNumRecord > 0) Then
            stringaSql = "SELECT Nome FROM Pagamento "
            objCommand2 = New MySqlCommand(stringaSql, objConnection)
            objDataReader2 = objCommand2.ExecuteReader()
            For k As Integer = 0 To intNumRecord - 1
                objDataReader2.Read()
                ComboBox4.Items.Add(objDataReader2(0))
            Next
            objDataReader2.Close()
        End If

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub
funzioneInterna_Error:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
        If objDataReader2 IsNot Nothing AndAlso Not objDataReader2.IsClosed Then objDataReader2.Close()
        If (objConnection.State <> ConnectionState.Closed) Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and the comma (code 44) used as decimal
    ''' separator; setting Handled swallows any other key.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
        Exit Sub
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim MyArray() As String

        ' Splitting on the comma makes UBound equal to the number of commas, so "2,5" gives 1 and
        ' is kept, while "2,5,1" gives 2 and is cleared with a warning.
        MyArray = Split(TextBox10.Text, ",")
        Dim m As Integer = UBound(MyArray, 1)
        If m > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox10: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' An emptied amount box falls back to "0,00"; more than one comma resets it to the same value
    ''' and shows a warning.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim MyArray() As String

        MyArray = Split(TextBox12.Text, ",")
        Dim m As Integer = UBound(MyArray, 1)
        If m > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click so the user types over it; Leave restores it if
    ''' nothing is entered.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as TextBox10 and TextBox12.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same empty and multiple-comma handling as TextBox12_Leave.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim MyArray() As String

        MyArray = Split(TextBox14.Text, ",")
        Dim m As Integer = UBound(MyArray, 1)
        If m > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Button6 is enabled only while Button3 is enabled and a payment is chosen in ComboBox4.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' inserisciriga removes its own row on error, so comparing the count before and after
        ' shows whether a line was really added; totals are updated only then.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then
            aggiornatotali()
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Adds the last row of DataGridView1 into the totals. ComboBox3 picks the DataGridView2 row:
    ''' Esente gives row 0, 4 gives row 1, 10 gives row 2, 20 gives row 3, and any other text leaves
    ''' RigaMod at 0. Cells 5, 7 and 8 of the line go into columns 0, 2 and 3 of that row, and cells
    ''' 7 and 8 also go into DataGridView3 row 0, columns 0 and 1.
    ''' </summary>
    Private Sub aggiornatotali()
        Dim RigaMod As Integer = 0
        Dim rif As Integer
        Select Case ComboBox3.Text
            Case Is = "Esente"
                RigaMod = 0
                rif = 0
            Case Is = "4"
                RigaMod = 1
                rif = 4
            Case Is = "10"
                RigaMod = 2
                rif = 10
            Case Is = "20"
                RigaMod = 3
                rif = 20
        End Select
        DataGridView2.Rows(RigaMod).Cells(0).Value = (DataGridView2.Rows(RigaMod).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying cell 7 by 1 turns its stored text, such as "5,00", into a number before it
        ' is added.
        DataGridView2.Rows(RigaMod).Cells(2).Value = (DataGridView2.Rows(RigaMod).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1))
        DataGridView2.Rows(RigaMod).Cells(3).Value = (DataGridView2.Rows(RigaMod).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)
    End Sub
    ''' <summary>
    ''' Builds one grid line from the entry fields. Cell 5 is quantity times unit price, and cell 8
    ''' is cell 5 minus cell 7, increased by the rate in cell 6. Example: quantity 2, price "10,00",
    ''' TextBox14 "5,00" and rate 20 give cell 5 = 20, difference 15 and cell 8 = 18.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo funzioneInterna_Error
        Dim righe As Integer = DataGridView1.Rows.Count
        DataGridView1.Rows.Add(1)
        Dim Zeri As Object
        ' Exactly one comma means decimals were typed; otherwise ",00" is appended, so "10" is
        ' stored as "10,00" and "10,5" stays as it is.
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            Zeri = ""
        Else
            Zeri = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & Zeri

        ' Esente stores rate 0, so for such a line cell 8 equals the plain difference.
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        ' The same one-comma test decides the suffix for the TextBox14 value.
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            Zeri = ""
        Else
            Zeri = ",00"
        End If
        ' Multiplying by 1 converts the text to a number before the suffix is added, so "5"
        ' becomes "5,00". The conversion reads the comma as a decimal separator only under a
        ' culture that uses it.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & Zeri
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim iva As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = iva + (iva * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub
' On error the half-filled row is removed, leaving the row count unchanged, so Button5_Click skips
' the totals.
funzioneInterna_Error:
        If (Err.Number <> 0) Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If DataGridView1.Rows.Count > righe Then
            DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' Empties the line entry fields, including the measure and rate selections, ready for the next
    ''' line.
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
