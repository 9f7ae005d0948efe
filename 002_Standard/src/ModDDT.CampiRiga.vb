' Fills the measure and payment combo boxes of the ModDDT form from the Misura and Pagamento
' tables, limits and checks what can be typed in the quantity, price and amount boxes, and enables
' or disables the buttons from their contents. Each edit to TextBox10, TextBox11, TextBox12,
' TextBox14, ComboBox2 or ComboBox3 runs the same check. That check enables Button5 only when all
' six are filled and TextBox14 is not greater than TextBox12 times TextBox10. Button5 inserts a
' line through inserisciriga. When the grid actually grew, aggiornatotali adds that line into the
' per-rate subtotals of DataGridView2 and the overall totals of DataGridView3. The two loaders
' share objConnection, opening it when closed and closing it when done, and every GoTo error
' handler appends a line to Error.log under the startup path.
Imports MySql.Data.MySqlClient.MySqlConnection
Imports MySql.Data.MySqlClient.MySqlException
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Data
Imports System.IO
Partial Public Class ModDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DataGridView2 holds one subtotal row per rate (0 Esente, 1 for "4", 2 for "10", 3 for "20")
    ''' and DataGridView3 row 0 holds the overall totals, both updated by aggiornatotali.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Swallows every key, so ComboBox2 can only be set by picking one of the names that
    ''' riempiMisura loaded.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Reloads the customer data, then enables Button6 only when DataGridView1 already has lines
    ''' and a payment is chosen in ComboBox4.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub
    Private Sub riempiMisura()


        ' Any failure below jumps to Errore, which reports it, logs it and closes the reader and
        ' connection instead of raising.
        On Error GoTo Errore

        Dim Counter As Integer

        ComboBox2.Items.Clear()

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim mySQL_STR As String

        ' The count is read first and fixes how many rows the second query reads, so ComboBox2
        ' ends up with exactly Counter names; a zero count skips the second query and leaves the
        ' list empty.
        mySQL_STR = "SELECT count(*) FROM Misura "
        Dim myCommand As New OleDb.OleDbCommand(mySQL_STR, objConnection)
        Dim myReader As OleDb.OleDbDataReader = myCommand.ExecuteReader

        myReader.Read()
        Counter = CInt(myReader.Item(0))

        myReader.Close()

        If Counter > 0 Then

            mySQL_STR = "SELECT Nome FROM Misura "
            Dim myCommand_T As New OleDb.OleDbCommand(mySQL_STR, objConnection)
            Dim myReader_T As OleDb.OleDbDataReader = myCommand_T.ExecuteReader

            ' Reads Counter rows without checking Read's result; if the table had fewer rows by
            ' now, reading Item(0) raises and control goes to Errore.
            For i As Integer = 0 To Counter - 1
                myReader_T.Read()

                ComboBox2.Items.Add(myReader_T.Item(0))

            Next
            myReader_T.Close()

        End If

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If


        Exit Sub

Errore:

        Dim MSG = MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                          "Contattare il Fornitore del Software per segnalare l'errore.")

        ' The log line holds day/month/year, hour:minute, Err.Number, Err.Erl and Err.Description,
        ' appended so earlier entries are kept.
        System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & _
                                     DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                     " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                                     " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()

    End Sub
    ''' <summary>
    ''' Same steps as riempiMisura, but it reads the Nome column of Pagamento into ComboBox4, whose
    ''' text Button6's enabling also depends on.
    ''' </summary>
    Private Sub riempiPagamento() 'Pagamento


        On Error GoTo Errore

        Dim Counter As Integer

        ComboBox4.Items.Clear()

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim mySQL_STR As String

        mySQL_STR = "SELECT count(*) FROM Pagamento "
        Dim myCommand As New OleDb.OleDbCommand(mySQL_STR, objConnection)
        Dim myReader As OleDb.OleDbDataReader = myCommand.ExecuteReader

        myReader.Read()
        Counter = CInt(myReader.Item(0))

        myReader.Close()

        If Counter > 0 Then

            mySQL_STR = "SELECT Nome FROM Pagamento "
            Dim myCommand_T As New OleDb.OleDbCommand(mySQL_STR, objConnection)
            Dim myReader_T As OleDb.OleDbDataReader = myCommand_T.ExecuteReader

            For i As Integer = 0 To Counter - 1
                myReader_T.Read()

                ComboBox4.Items.Add(myReader_T.Item(0))

            Next
            myReader_T.Close()

        End If

        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If


        Exit Sub

Errore:

        Dim MSG = MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                          "Contattare il Fornitore del Software per segnalare l'errore.")

        System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & _
                                     DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                     " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                                     " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        If myReader IsNot Nothing AndAlso Not myReader.IsClosed Then myReader.Close()
        If (objConnection.State = ConnectionState.Open) Then objConnection.Close()

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Allows only digits, backspace (code 8) and the comma (code 44), the comma being the
        ' decimal separator everywhere on this form.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim res() As String
        Dim Count As Integer
        If TextBox10.Text = "" Then TextBox10.Text = ""
        ' Splitting on the comma finds how many separators were typed: "1,5" gives two parts and
        ' UBound 1, which is accepted, while "1,2,3" gives UBound 2, so the quantity is cleared
        ' and a message shown.
        res = Split(TextBox10.Text, ",")
        Count = UBound(res)
        If Count > 1 Then
            TextBox10.Text = ""
            Dim msg = MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' When a CDbl below fails, for example on an empty box, Resume Next skips that assignment
        ' and the variable stays 0, so the handler still reaches the enable check.
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text) * 1
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        ' Button5 needs all six fields filled and importo within totale: price "2,50" times
        ' quantity "4" gives totale 10, so an amount of 8 enables it and 12 disables it, when CDbl
        ' reads the comma as decimal separator.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If importo <= totale Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the same Button5 check as TextBox10_TextChanged, so editing TextBox11, which is only
    ''' tested for being non-empty, also re-evaluates the button.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text) * 1
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If importo <= totale Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim res() As String
        Dim Count As Integer
        ' An emptied price becomes "0,00" rather than staying blank, and more than one comma
        ' resets it to "0,00" with a message.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        res = Split(TextBox12.Text, ",")
        Count = UBound(res)
        If Count > 1 Then
            TextBox12.Text = "0,00"
            Dim msg = MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clears the "0,00" placeholder on click so a price can be typed without deleting it
        ' first.
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text) * 1
        ' Reconverts TextBox14 only when it has text, so an empty amount leaves importo at 0.
        If TextBox14.Text <> "" Then
            importo = CDbl(TextBox14.Text)
        End If

        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If importo <= totale Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
        ' Button4 is enabled only for a non-empty price with a rate chosen that is not "Esente".
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim res() As String
        Dim Count As Integer
        ' Same rules as TextBox12_Leave: blank becomes "0,00", and more than one comma resets to
        ' "0,00" with a message.
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        res = Split(TextBox14.Text, ",")
        Count = UBound(res)
        If Count > 1 Then
            TextBox14.Text = "0,00"
            Dim msg = MsgBox("Cifra NON corretta")
        End If
    End Sub


    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text) * 1
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If importo <= totale Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing a measure reruns the Button5 check, since ComboBox2 is one of the six required
    ''' fields.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text)
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If importo <= totale Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim importo As Double = CDbl(TextBox14.Text)
        Dim totale As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If importo <= totale Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
        ' "Esente" shows ComboBox6, TextBox13 and their labels; any other rate hides them only
        ' while ARTIVA is 0, otherwise they keep their current visibility.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True

        Else
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If

        End If
        ' Repeats the Button4 rule from TextBox12_TextChanged because changing the rate can turn
        ' "Esente" on or off.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Button6 is enabled only when Button3 is enabled and a payment is chosen.
        If Button3.Enabled And ComboBox4.Text <> "" Then
            Button6.Enabled = True

        Else
            Button6.Enabled = False

        End If
        ' The row count is taken before inserting so totals are added only if inserisciriga really
        ' added a line; otherwise the subtotals would count a line that isn't in the grid.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub
    ''' <summary>
    ''' posizione picks the DataGridView1 line (default -1 means the last) and segno is 1 to add it
    ''' or -1 to take it back out of the totals.
    ''' </summary>
    Private Sub aggiornatotali(Optional ByVal posizione As Integer = -1, Optional ByVal segno As Integer = 1)

        On Error GoTo errore
        Dim riga As Integer
        Dim indice As Integer = 0
        ' Maps the rate text to its DataGridView2 row; any text other than "Esente", "4", "10" or
        ' "20" leaves indice at 0, so the line goes into the Esente row.
        Select Case ComboBox3.Text
            Case "Esente"
                indice = 0
                riga = 0
            Case "4"
                indice = 1
                riga = 4
            Case "10"
                indice = 2
                riga = 10
            Case "20"
                indice = 3
                riga = 20
        End Select


        ' Adds columns 5, 7 and 8 of the line at posizione (the newest by default), times segno, to
        ' columns 0, 2 and 3 of the matching rate row. Columns 7 and 8 also go into the overall
        ' totals in DataGridView3 row 0.
        If posizione = -1 Then posizione = DataGridView1.Rows.Count - 1
        ' Example: a line at rate "10" with cells 5, 7 and 8 equal to 2, 100 and 20 adds 2, 100
        ' and 20 to row 2 of DataGridView2, and adds 100 and 20 to DataGridView3; with segno -1
        ' the same amounts are subtracted.
        DataGridView2.Rows(indice).Cells(0).Value = (DataGridView2.Rows(indice).Cells(0).Value + segno * DataGridView1.Rows(posizione).Cells(5).Value) * 1
        DataGridView2.Rows(indice).Cells(2).Value = DataGridView2.Rows(indice).Cells(2).Value + (segno * DataGridView1.Rows(posizione).Cells(7).Value)
        DataGridView2.Rows(indice).Cells(3).Value = (DataGridView2.Rows(indice).Cells(3).Value + segno * DataGridView1.Rows(posizione).Cells(8).Value) * 1
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (segno * DataGridView1.Rows(posizione).Cells(7).Value)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (segno * DataGridView1.Rows(posizione).Cells(8).Value)

        Exit Sub

' Only reports and logs; cells already updated before the failing statement keep their new values,
' so the totals can be left partly updated.
errore:

        Dim MSG = MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                         "Contattare il Fornitore del Software per segnalare l'errore.")

        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & _
                                     DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                     " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & _
                                     " - Descrizione Tecnica: " & Err.Description & vbNewLine)

    End Sub


End Class
