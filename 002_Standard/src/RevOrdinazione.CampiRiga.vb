' Runs the row-entry part of the RevOrdinazione form. It fills ComboBox2 and ComboBox4 from the
' Nome column of the Misura and Pagamento tables, and it lets the quantity and amount boxes take
' only digits, backspace and a comma. After nearly every edit it checks again whether Button5 and
' Button4 may be enabled. Clicking Button5 calls inserisciriga; only when that adds a row to
' DataGridView1 does it recalculate totals with aggiornatotali and then pad the grids to two
' decimals with sistemadecimali. The fill routines share the form's objConnection: each opens it
' when closed, closes it afterwards, and reports failures through a message box and an Error.log
' file.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class RevOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ComboBox2 receives the Misura names and ComboBox4 the Pagamento names; both lists are
    ''' cleared before each reload, so repeated calls do not duplicate entries.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Swallowing every key press means ComboBox3 (and ComboBox2 below) can change only by picking
    ''' a listed item, so the handlers that test their text only ever see list values.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(sender As Object, e As System.EventArgs) Handles Button3.Click
        My.Forms.ModCliente.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        ' riempidaticlienti refreshes first; Button6 is then enabled only when DataGridView1
        ' already has at least one row and a ComboBox4 entry is chosen.
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Reloads ComboBox2 in two steps: a count(*) query fixes how many rows to read, then a second
    ''' reader copies exactly that many Nome values. Any error jumps to L0, which closes the
    ''' connection and logs the error; items added before the failure stay in the list.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo L0
        ComboBox2.Items.Clear()
        ' The connection is opened only when closed, and both the normal path and the error path
        ' close it again.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim conteggio As Integer
        Dim sql As String = "SELECT count(*) FROM Misura "
        cmd = New OleDbCommand(sql, objConnection)
        reader = cmd.ExecuteReader()
        reader.Read()
        conteggio = CInt(reader(0))
        reader.Close()
        If conteggio > 0 Then
            sql = "SELECT Nome FROM Misura "
            Dim cmdNomi As New OleDbCommand(sql, objConnection)
            Dim readerNomi As OleDbDataReader = cmdNomi.ExecuteReader()
            ' Read is called exactly conteggio times and its return value is not checked, so the
            ' number of items added equals the count from the first query.
            For i As Integer = 0 To conteggio - 1
                readerNomi.Read()
                ComboBox2.Items.Add(readerNomi(0))
            Next
            readerNomi.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Normal completion also falls through to L0, where Err.Number is 0, so the block below runs only
' after a real error.
L0:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            ' The log line holds the date and time without zero padding (a 9:05 error gives
            ' "Ora:9:5"), followed by the error number, Err.Erl, the form name and the
            ' description. It is appended to Error.log in the startup folder.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Same two-query pattern and error path as riempiMisura, filling ComboBox4 from the Pagamento
    ''' names.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo L0
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim cmd As OleDbCommand
        Dim reader As OleDbDataReader
        Dim conteggio As Integer
        Dim sql As String = "SELECT count(*) FROM Pagamento "
        cmd = New OleDbCommand(sql, objConnection)
        reader = cmd.ExecuteReader()
        reader.Read()
        conteggio = CInt(reader(0))
        reader.Close()
        If conteggio > 0 Then
            sql = "SELECT Nome FROM Pagamento "
            Dim cmdNomi As New OleDbCommand(sql, objConnection)
            Dim readerNomi As OleDbDataReader = cmdNomi.ExecuteReader()
            For i As Integer = 0 To conteggio - 1
                readerNomi.Read()
                ComboBox4.Items.Add(readerNomi(0))
            Next
            readerNomi.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        If Err.Number <> 0 Then
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", MsgBoxStyle.OkOnly)
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & CStr(DateTime.Now.Hour) & ":" & CStr(DateTime.Now.Minute) & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through digits, backspace (8) and comma (44); any other character is marked handled
        ' and never reaches the box.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(sender As Object, e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim numVirgole As Integer
        ' Splitting on commas yields one more part than there are commas, so UBound equals the
        ' comma count: "1,5" gives 1 and is kept, while "1,5,2" gives 2, which clears the box and
        ' shows a message.
        Dim parti() As String = Split(TextBox10.Text, ",")
        numVirgole = UBound(parti)
        If numVirgole > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub TextBox10_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        ' Under On Error Resume Next, a CDbl that fails on empty or non-numeric text skips the
        ' assignment and leaves the variable at 0, so the test below still runs.
        Dim importo As Double = CDbl(TextBox14.Text) * 1
        ' totale is the unit value times the quantity, parsed with the current culture. For
        ' example, with TextBox12 "2,50" and TextBox10 "4" on a comma-decimal culture totale is
        ' 10, so TextBox14 "12" disables Button5 and "10" allows it.
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        ' Button5 needs TextBox10, TextBox11, TextBox12, TextBox14, ComboBox2 and ComboBox3 all
        ' filled, TextBox14 numeric, and importo not greater than totale. The same test is
        ' repeated in each handler below so the button follows whichever field changed.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And Not (importo > totale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same Button5 test, triggered by edits to TextBox11.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text) * 1
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And Not (importo > totale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty box becomes the "0,00" placeholder, and more than one comma resets it with a
    ''' message. The MouseClick handler clears "0,00" again, so typing starts from an empty box.
    ''' </summary>
    Private Sub TextBox12_Leave(sender As Object, e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim numVirgole As Integer
        Dim parti() As String = Split(TextBox12.Text, ",")
        numVirgole = UBound(parti)
        If numVirgole > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub TextBox12_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text) * 1
        ' Reading TextBox14 again only when it is not empty gives the same value as the line
        ' above; an empty box still leaves importo at 0.
        If TextBox14.Text <> "" Then
            importo = CDbl(TextBox14.Text)
        End If
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And Not (importo > totale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Button4 depends on TextBox12 and ComboBox3: it is enabled when TextBox12 has text and
        ' ComboBox3 holds a value other than "Esente".
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same digit, backspace and comma filter as TextBox10.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same placeholder and single-comma rule as TextBox12_Leave.
    ''' </summary>
    Private Sub TextBox14_Leave(sender As Object, e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim numVirgole As Integer
        Dim parti() As String = Split(TextBox14.Text, ",")
        numVirgole = UBound(parti)
        If numVirgole > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub TextBox14_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text) * 1
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And Not (importo > totale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Selecting in ComboBox2 or ComboBox3 runs the Button5 test again, because both combos are
    ''' among its required fields.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text)
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And Not (importo > totale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text)
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And IsNumeric(TextBox14.Text) And Not (importo > totale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' A ComboBox3 value of "0" shows ComboBox6, TextBox13 and the two labels. Any other value
        ' hides them only when ARTIVA is 0; otherwise their visibility stays as it was.
        If ComboBox3.Text = "0" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        ElseIf ARTIVA = 0 Then
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As System.EventArgs) Handles Button5.Click
        ' And binds tighter than Or, so this reads (Button3 enabled And ComboBox4 set) Or
        ' TextBox20 set Or (TextBox21 set And TextBox19 set). It is decided before the row is
        ' inserted and whether or not insertion succeeds.
        If Button3.Enabled And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The row count taken before inserisciriga is the only sign of success: if it is
        ' unchanged, nothing was added, and totals, padding and Button2 are left alone.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count = righe Then Exit Sub
        aggiornatotali()
        ' Runs after aggiornatotali, so the padding applies to whatever the grids hold once totals
        ' are recalculated.
        sistemadecimali()
        Button2.Visible = False
    End Sub

    ''' <summary>
    ''' Pads amounts to two decimals as text in several places: cells 4, 5, 7 and 8 of the last
    ''' DataGridView1 row, cells 0, 2 and 3 of the first four DataGridView2 rows, and the first two
    ''' cells of DataGridView3's first row. There is no error handler here, so all those rows and
    ''' cells must exist.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim suffisso As Object = ""
        Dim valore4 As String = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        ' With exactly one comma, "3,5" gets "0" and becomes "3,50", "3," gets "00", and "3,50" is
        ' left unchanged. With no comma, "3" becomes "3,00"; a value with two or more commas also
        ' gets ",00" appended.
        If UBound(Split(valore4, ",")) = 1 Then
            If valore4.LastIndexOf(",") = valore4.Length - 2 Then
                suffisso = "0"
            ElseIf valore4.LastIndexOf(",") = valore4.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = valore4 & suffisso

        Dim valore5 As String = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)
        suffisso = ""
        If UBound(Split(valore5, ",")) = 1 Then
            If valore5.LastIndexOf(",") = valore5.Length - 2 Then
                suffisso = "0"
            ElseIf valore5.LastIndexOf(",") = valore5.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = valore5 & suffisso

        Dim valore7 As String = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        suffisso = ""
        If UBound(Split(valore7, ",")) = 1 Then
            If valore7.LastIndexOf(",") = valore7.Length - 2 Then
                suffisso = "0"
            ElseIf valore7.LastIndexOf(",") = valore7.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = valore7 & suffisso

        Dim valore8 As String = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)
        suffisso = ""
        If UBound(Split(valore8, ",")) = 1 Then
            If valore8.LastIndexOf(",") = valore8.Length - 2 Then
                suffisso = "0"
            ElseIf valore8.LastIndexOf(",") = valore8.Length - 1 Then
                suffisso = "00"
            Else
                suffisso = ""
            End If
        Else
            suffisso = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = valore8 & suffisso

        Dim valore As String = ""
        For riga As Integer = 0 To 3
            For colonna As Integer = 0 To 3
                ' Column 1 of DataGridView2 is skipped and keeps its value unchanged.
                If colonna <> 1 Then
                    valore = CStr(DataGridView2.Rows(riga).Cells(colonna).Value)
                    suffisso = ""
                    If UBound(Split(valore, ",")) = 1 Then
                        If valore.LastIndexOf(",") = valore.Length - 2 Then
                            suffisso = "0"
                        ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                            suffisso = "00"
                        Else
                            suffisso = ""
                        End If
                    Else
                        suffisso = ",00"
                    End If
                    DataGridView2.Rows(riga).Cells(colonna).Value = valore & suffisso
                End If
            Next
        Next

        valore = ""
        ' Applies the same padding to the two cells of DataGridView3's first row.
        For cella As Integer = 0 To 1
            valore = CStr(DataGridView3.Rows(0).Cells(cella).Value)
            suffisso = ""
            If UBound(Split(valore, ",")) = 1 Then
                If valore.LastIndexOf(",") = valore.Length - 2 Then
                    suffisso = "0"
                ElseIf valore.LastIndexOf(",") = valore.Length - 1 Then
                    suffisso = "00"
                Else
                    suffisso = ""
                End If
            Else
                suffisso = ",00"
            End If
            DataGridView3.Rows(0).Cells(cella).Value = valore & suffisso
        Next
    End Sub
End Class
