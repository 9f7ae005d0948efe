' Builds line items in a Windows Forms grid: loads the Misura and Pagamento names from MySQL into
' combo boxes, limits the numeric text boxes to digits and a comma decimal, and enables Button5
' only while every row field is filled and TextBox14 does not exceed TextBox12 × TextBox10.
' Button5 then appends a computed row to DataGridView1 through inserisciriga and adds that row's
' figures to the per-rate totals in DataGridView2 and the overall totals in DataGridView3 through
' aggiornatotali. The loaders share objConnection, opening it only when it is closed and closing
' it when done. ARTIVA links row insertion to whether the extra fields stay visible.
Imports MySql.Data.MySqlClient
Imports MySql.Data

Partial Public Class zDelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection string is read from the Principale text boxes once, when this form instance
    ''' is created, so later edits there do not reach this connection until a new form instance is
    ''' made.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Discarding every typed character leaves the user only the list entries to choose from.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Swallows typed characters in the same way as the handlers above, so the text can change only
    ''' by picking a list item.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Button6 needs both a row in DataGridView1 and a payment chosen in ComboBox4; this repeats
    ''' the check after riempidaticlienti runs, because a customer can be picked before or after
    ''' rows exist.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Button3.Enabled = True

        riempidaticlienti()

        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Toggling the checkbox reloads the customer data so the display follows the new option.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Refills ComboBox2 from scratch, so calling it again never duplicates entries.
    ''' </summary>
    Private Sub riempiMisura()

        On Error GoTo ErrorHandler

        ComboBox2.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sql As String
        Dim objCommand As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim NoRecords As Int32

        ' First: Load Category Items
        sql = "SELECT count(*) FROM Misura "
        objCommand = New MySqlCommand(sql, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        NoRecords = objDataReader(0)
        objDataReader.Close()
        If NoRecords > 0 Then
            sql = "SELECT Nome FROM Misura "
            objCommand = New MySqlCommand(sql, objConnection)
            objDataReader = objCommand.ExecuteReader()
            For i = 0 To NoRecords - 1
                objDataReader.Read()
                ComboBox2.Items.Add(objDataReader(0))
            Next
            objDataReader.Close()
        End If

        ' Success falls through into ErrorHandler with Err.Number at 0, so only the empty Else
        ' branch runs and nothing is logged.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


' On failure, releases the reader and connection first so a later call can open them again, then
' shows the error number and appends one line to Error.log in the startup folder.
ErrorHandler:
        ' Error-handling routine.
        If Err.Number <> 0 Then
            If Not objDataReader Is Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathFile As String
            PathFile = Application.StartupPath + "\Error.log"
            ' The eighteen pieces are joined into one line shaped as day/month/year
            ' Ora:hour:minute - Error Number: n Line: erl in Form name - Descrizione Tecnica:
            ' text, ending with a line break.
            Dim MsgErr(17) As String
            MsgErr(0) = Date.Now.Day.ToString
            MsgErr(1) = "/"
            MsgErr(2) = Date.Now.Month.ToString
            MsgErr(3) = "/"
            MsgErr(4) = Date.Now.Year.ToString
            MsgErr(5) = " Ora:"
            MsgErr(6) = DateTime.Now.Hour
            MsgErr(7) = ":"
            MsgErr(8) = DateTime.Now.Minute
            MsgErr(9) = " - Error Number: "
            MsgErr(10) = Err.Number
            MsgErr(11) = " Line:"
            MsgErr(12) = Err.Erl
            MsgErr(13) = " in Form "
            MsgErr(14) = Me.Name.ToString()
            MsgErr(15) = " - Descrizione Tecnica: "
            MsgErr(16) = Err.Description
            MsgErr(17) = vbCrLf
            System.IO.File.AppendAllText(PathFile, String.Concat(MsgErr))
        Else
            ' Other error-handling routines go here.
        End If

    End Sub

    ''' <summary>
    ''' Works like riempiMisura, but loads the Pagamento names into ComboBox4; the payment choice
    ''' also gates Button6.
    ''' </summary>
    Private Sub riempiPagamento()

        On Error GoTo ErrorHandler

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim sql As String
        Dim objCommand As MySqlCommand
        Dim objDataReader As MySqlDataReader
        Dim NoRecords As Int32

        ' First: Load Category Items
        sql = "SELECT count(*) FROM Pagamento "
        objCommand = New MySqlCommand(sql, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        NoRecords = objDataReader(0)
        objDataReader.Close()
        If NoRecords > 0 Then
            sql = "SELECT Nome FROM Pagamento "
            objCommand = New MySqlCommand(sql, objConnection)
            objDataReader = objCommand.ExecuteReader()
            For i = 0 To NoRecords - 1
                objDataReader.Read()
                ComboBox4.Items.Add(objDataReader(0))
            Next
            objDataReader.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()


' Same cleanup and log format as riempiMisura, so every failure adds one line to Error.log.
ErrorHandler:
        ' Error-handling routine.
        If Err.Number <> 0 Then
            If Not objDataReader Is Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathFile As String
            PathFile = Application.StartupPath + "\Error.log"
            Dim MsgErr(17) As String
            MsgErr(0) = Date.Now.Day.ToString
            MsgErr(1) = "/"
            MsgErr(2) = Date.Now.Month.ToString
            MsgErr(3) = "/"
            MsgErr(4) = Date.Now.Year.ToString
            MsgErr(5) = " Ora:"
            MsgErr(6) = DateTime.Now.Hour
            MsgErr(7) = ":"
            MsgErr(8) = DateTime.Now.Minute
            MsgErr(9) = " - Error Number: "
            MsgErr(10) = Err.Number
            MsgErr(11) = " Line:"
            MsgErr(12) = Err.Erl
            MsgErr(13) = " in Form "
            MsgErr(14) = Me.Name.ToString()
            MsgErr(15) = " - Descrizione Tecnica: "
            MsgErr(16) = Err.Description
            MsgErr(17) = vbCrLf
            System.IO.File.AppendAllText(PathFile, String.Concat(MsgErr))
        Else
            ' Other error-handling routines go here.
        End If

    End Sub

    ''' <summary>
    ''' Lets through digits, backspace (code 8) and the comma (code 44); any other key is dropped,
    ''' so a decimal must use a comma.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' After the text is split on commas, an upper bound above 1 means two or more commas; for
    ''' example "1,2,3" gives 2, so the quantity is cleared and the user is warned.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim s() As String = Split(TextBox10.Text, ",")
        Dim UB As Integer = UBound(s)
        If UB > 1 Then TextBox10.Text = "" : MsgBox("Quantità NON corretta")
    End Sub

    ''' <summary>
    ''' Conversions run under On Error Resume Next, so an empty or unparsable box leaves its
    ''' variable at 0 and the check goes on; for example quantity 2, TextBox12 "10,50" and TextBox14
    ''' "5" give 5 ≤ 21, so Button5 turns on once the other fields are filled.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim Netto As Double = TextBox14.Text * 1
        Dim Percentuale As Double = TextBox12.Text * 1 * TextBox10.Text
        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And (Netto <= Percentuale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same check as the TextBox10 handler, run so that clearing TextBox11 also turns Button5 off.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim Netto As Double = TextBox14.Text * 1
        Dim Percentuale As Double = TextBox12.Text * 1 * TextBox10.Text
        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And (Netto <= Percentuale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' An empty box goes back to the "0,00" placeholder, and a value with more than one comma is
    ''' reset to it after a warning.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim s() As String = Split(TextBox12.Text, ",")
        Dim UB As Integer = UBound(s)
        If UB > 1 Then TextBox12.Text = "0,00" : MsgBox("Cifra NON corretta")
    End Sub
    ''' <summary>
    ''' Clearing the placeholder on click lets the user type a new figure without deleting "0,00"
    ''' first.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub
    ''' <summary>
    ''' Same enablement rule as the other entry handlers; the price multiplies the quantity to give
    ''' the upper limit for TextBox14.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim Netto As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then Netto = TextBox14.Text

        Dim Percentuale As Double = TextBox12.Text * 1 * TextBox10.Text
        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And (Netto <= Percentuale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox10: digits, backspace and comma only.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If IsNumeric(e.KeyChar) = False And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same empty and multiple-comma handling as TextBox12_Leave, for TextBox14.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim s() As String = Split(TextBox14.Text, ",")
        Dim UB As Integer = UBound(s)
        If UB > 1 Then TextBox14.Text = "0,00" : MsgBox("Cifra NON corretta")
    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub
    ''' <summary>
    ''' Re-runs the Button5 check because TextBox14 is the value compared against price times
    ''' quantity.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim Netto As Double = TextBox14.Text * 1
        Dim Percentuale As Double = TextBox12.Text * 1 * TextBox10.Text
        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And (Netto <= Percentuale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Picking a measure can complete the required fields, so the same Button5 rule is applied
    ''' here.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim Netto As Double = TextBox14.Text
        Dim Percentuale As Double = TextBox12.Text * 1 * TextBox10.Text
        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And (Netto <= Percentuale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Applies the Button5 rule, then shows the extra ComboBox6 and TextBox13 fields for "Esente";
    ''' for any other rate they are hidden only while ARTIVA is still 0, and once inserisciriga sets
    ''' it to 1 they stay visible.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim Netto As Double = TextBox14.Text
        Dim Percentuale As Double = TextBox12.Text * 1 * TextBox10.Text
        If (TextBox10.Text <> "") And (TextBox11.Text <> "") And (TextBox12.Text <> "") And (TextBox14.Text <> "") And (ComboBox2.Text <> "") And (ComboBox3.Text <> "") And (Netto <= Percentuale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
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
    End Sub
    ''' <summary>
    ''' Order matters: inserisciriga must append the row before aggiornatotali runs, because
    ''' aggiornatotali always reads the last row of DataGridView1. Button6 also needs Button3
    ''' enabled, which happens once a customer is selected.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        inserisciriga()
        aggiornatotali()

    End Sub

    ''' <summary>
    ''' Adds the newest DataGridView1 row to the DataGridView2 row chosen by the rate in ComboBox3,
    ''' and to the single DataGridView3 row.
    ''' </summary>
    Private Sub aggiornatotali()

        Dim Ali As Integer
        Dim Inde As Integer = 0

        ' Maps the rate to a summary row: "Esente" to 0, "4" to 1, "10" to 2 and "20" to 3; any
        ' other text keeps Inde at its starting 0.
        Select Case ComboBox3.Text
            Case "Esente"
                Inde = 0
                Ali = 0

            Case "4"
                Inde = 1
                Ali = 4
            Case "10"
                Inde = 2
                Ali = 10
            Case "20"
                Inde = 3
                Ali = 20
        End Select

        ' The cell map is row cell 5 (quantity × price) into summary cell 0, cell 7 (TextBox14)
        ' into summary cell 2, and cell 8 (final amount) into summary cell 3; multiplying by 1
        ' turns the grid's object values into numbers.
        DataGridView2.Rows(Inde).Cells(0).Value = (DataGridView2.Rows(Inde).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(Inde).Cells(2).Value = DataGridView2.Rows(Inde).Cells(2).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1)
        DataGridView2.Rows(Inde).Cells(3).Value = (DataGridView2.Rows(Inde).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' DataGridView3 keeps grand totals for all rates: cell 0 sums the TextBox14 amounts and
        ' cell 1 sums the final amounts.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value) * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + ((DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1)
    End Sub

    ''' <summary>
    ''' Appends one row built from the entry fields and computes its amounts. If an error occurs
    ''' partway, the row already added stays in the grid with whatever cells were filled before the
    ''' error.
    ''' </summary>
    Private Sub inserisciriga()

        On Error GoTo ErrorHandler

        DataGridView1.Rows.Add(1)

        ' A price with no comma gets ",00" added for display; for example "10" is stored as
        ' "10,00", while "10,5" is kept as it is.
        Dim s() As String = Split(TextBox12.Text, ",")
        Dim UB As Integer = UBound(s)
        Dim XD

        If UB = 1 Then
            XD = ""
        Else
            XD = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = (TextBox12.Text & XD)
        ' Rate "0" stores 0, sets ARTIVA to 1 so the extra fields are no longer hidden, and
        ' disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        Dim ss() As String = Split(TextBox14.Text, ",")
        Dim ubb As Integer = UBound(ss)
        Dim XE

        If ubb = 1 Then
            XE = ""
        Else
            XE = ",00"
        End If

        ' Multiplying by 1 turns TextBox14 into a number before the optional ",00" is added, so
        ' "5" becomes "5,00".
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = ((TextBox14.Text * 1) & XE)

        ' Cell 5 is quantity × price, and cell 8 is (cell 5 − cell 7) raised by the rate
        ' percentage; for example 2 × 10,50 = 21, minus 1 gives 20, and at rate 20 the result is
        ' 24.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim imppo As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = imppo + (imppo * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

' Unlike the loaders, this handler has no database objects to release; it only reports the error
' and appends the same log line.
ErrorHandler:
        ' Error-handling routine.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PathFile As String
            PathFile = Application.StartupPath + "\Error.log"
            Dim MsgErr(17) As String
            MsgErr(0) = Date.Now.Day.ToString
            MsgErr(1) = "/"
            MsgErr(2) = Date.Now.Month.ToString
            MsgErr(3) = "/"
            MsgErr(4) = Date.Now.Year.ToString
            MsgErr(5) = " Ora:"
            MsgErr(6) = DateTime.Now.Hour
            MsgErr(7) = ":"
            MsgErr(8) = DateTime.Now.Minute
            MsgErr(9) = " - Error Number: "
            MsgErr(10) = Err.Number
            MsgErr(11) = " Line:"
            MsgErr(12) = Err.Erl
            MsgErr(13) = " in Form "
            MsgErr(14) = Me.Name.ToString()
            MsgErr(15) = " - Descrizione Tecnica: "
            MsgErr(16) = Err.Description
            MsgErr(17) = vbCrLf
            System.IO.File.AppendAllText(PathFile, String.Concat(MsgErr))
        Else
            ' Other error-handling routines go here.
        End If

    End Sub

    ''' <summary>
    ''' Empties the entry fields. Setting the text box values fires their TextChanged handlers,
    ''' which see empty fields and turn Button5 off.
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
