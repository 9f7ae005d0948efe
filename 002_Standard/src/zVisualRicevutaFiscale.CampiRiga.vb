' Handles entry of one receipt line on the form and keeps its running totals. The unit and payment
' combos are filled from the MySQL tables Misura and Pagamento over the shared objConnection,
' which each loader opens if it is closed and closes again afterwards. Every edit to quantity,
' price or amount, and every change of the unit or VAT combo, re-runs the same check that enables
' Button5. Clicking Button5 appends the line through inserisciriga. Only if a row was really added
' does aggiornatotali add that last row to the per-rate grid DataGridView2 and the grand-total
' grid DataGridView3.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.IO


Partial Public Class zVisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Grand-total grid that uses only row 0; its columns 0 and 1 accumulate cells 7 and 8 of every
    ''' line added.
    ''' </summary>
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Per-rate totals grid with row 0 for Esente and rows 1, 2 and 3 for the rates 4, 10 and 20;
    ''' aggiornatotali adds into its columns 0, 2 and 3.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Payment methods loaded by riempiPagamento; a non-empty text here is required before Button6
    ''' is enabled.
    ''' </summary>
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    ''' <summary>
    ''' VAT choice whose text, "Esente" or one of "4", "10", "20", selects the row of DataGridView2
    ''' that a line is added to.
    ''' </summary>
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Marking every key as handled stops typing, so the value can only come from the list;
    ''' ComboBox2 and ComboBox1 below do the same.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub


    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Shows the ModCliente default instance modelessly, so this form stays usable while it is
    ''' open.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        My.Forms.ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Choosing a customer enables Button3 and reloads the customer data; Button6 becomes usable
    ''' only when DataGridView1 already has rows and a payment method is set, so two rows with an
    ''' empty ComboBox4 keep it disabled.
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
    ''' Toggling the check box reloads the customer data through riempidaticlienti.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the Nome of each Misura row: it counts the rows first, then reads
    ''' exactly that many names from a second query, so an empty table leaves the list empty and
    ''' skips the second query.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo errorHandler
        ComboBox2.Items.Clear()

        ' The connection is shared; it is opened here only if closed and closed again at the end
        ' of the normal path.
        If objConnection.State = ConnectionState.Closed Then
            Call objConnection.Open()
        End If

        Dim SelectQuery As String
        SelectQuery = "SELECT count(*) FROM Misura "


        Dim mysqlComm As New MySqlCommand(SelectQuery, objConnection)
        Dim reader As MySqlDataReader
        reader = mysqlComm.ExecuteReader()

        Dim record As Integer

        ' count(*) returns a single row, so one Read is enough; the reader must be closed before
        ' the next command runs on the same connection.
        reader.Read()
        record = CInt(reader.Item(0))
        reader.Close()

        If record > 0 Then

            SelectQuery = "SELECT Nome FROM Misura "

            Dim mysqlComm2 As New MySqlCommand(SelectQuery, objConnection)
            Dim reader2 As MySqlDataReader
            reader2 = mysqlComm2.ExecuteReader()

            Dim i As Integer

            ' The loop runs record times; with record 3 it reads and adds three names.
            For i = 0 To record - 1
                reader2.Read()
                ComboBox2.Items.Add(reader2.Item(0))
            Next
            reader2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            Call objConnection.Close()

        End If

' The label is also reached when no error occurred; Err.Number is 0 then, and nothing is shown or
' logged.
errorHandler:
        If Err.Number <> 0 Then
            ' On failure the user sees the error number and form name, and a line with
            ' day/month/year, hour:minute, error number, form name and description is appended to
            ' Error.log in the application's startup folder.
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            '''''' modifiche del 020613 ''''''
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " + "Descrizione Tecnica: " + Err.Description + vbCrLf)
            '''''' fine modifiche del 020613 ''''''


        End If

    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, filling ComboBox4 with the Nome of each
    ''' Pagamento row.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errorHandler
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            Call objConnection.Open()
        End If

        Dim SelectQuery As String
        SelectQuery = "SELECT count(*) FROM Pagamento "


        Dim mysqlComm As New MySqlCommand(SelectQuery, objConnection)
        Dim reader As MySqlDataReader
        reader = mysqlComm.ExecuteReader()

        Dim record As Integer

        reader.Read()
        record = CInt(reader.Item(0))
        reader.Close()

        If record > 0 Then

            SelectQuery = "SELECT Nome FROM Pagamento "

            Dim mysqlComm2 As New MySqlCommand(SelectQuery, objConnection)
            Dim reader2 As MySqlDataReader
            reader2 = mysqlComm2.ExecuteReader()

            Dim i As Integer

            For i = 0 To record - 1
                reader2.Read()
                ComboBox4.Items.Add(reader2.Item(0))
            Next
            reader2.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            Call objConnection.Close()

        End If

errorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            '''''' modifiche del 020613 ''''''
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " + "Descrizione Tecnica: " + Err.Description + vbCrLf)
            '''''' fine modifiche del 020613 ''''''


        End If

    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and comma (code 44), the decimal separator
    ''' these fields use; a dot or a letter is discarded.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rejects a quantity with more than one comma: splitting "2,5" on "," gives UBound 1 and is
    ''' kept, while "2,5,1" gives 2, which clears the field and shows a warning.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave

        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim strVals() As String
        strVals = Split(TextBox10.Text, ",")
        Dim motmax As Integer

        motmax = UBound(strVals)
        If motmax > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' Button5 is enabled only when every box and both combos are non-empty and the amount in
    ''' TextBox14 does not exceed price TextBox12 times quantity TextBox10; with price 2,50,
    ''' quantity 3 and amount 7,00, b is 7.5 and the button is enabled, while amount 8,00 disables
    ''' it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' Resume Next keeps a failed conversion, such as from an empty box, from stopping the
        ' handler; the variable being assigned then stays 0.
        On Error Resume Next
        Dim a As Double
        a = TextBox14.Text * 1
        Dim b As Double
        b = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same check, run when TextBox11 changes; TextBox11 has no key filter and only needs to be
    ''' non-empty.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim a As Double
        a = TextBox14.Text * 1
        Dim b As Double
        b = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' An empty price becomes the placeholder 0,00, and a value with two or more commas is reset to
    ''' it with a warning.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then : TextBox12.Text = ("0,00") : End If
        Dim strVals() As String
        strVals = Split(TextBox12.Text, ",")
        Dim motmax As Integer

        motmax = UBound(strVals)
        If motmax > 1 Then
            TextBox12.Text = ("0,00")
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking clears the 0,00 placeholder so typing starts from empty; Leave puts it back if
    ''' nothing was entered.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = ("0,00") Then TextBox12.Text = ""
    End Sub

    ''' <summary>
    ''' Same enabling rule, triggered by price changes.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim a As Double
        a = TextBox14.Text * 1
        If TextBox14.Text <> "" Then : a = CDbl(TextBox14.Text) : End If
        Dim b As Double
        b = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then : TextBox14.Text = ("0,00") : End If
        Dim strVals() As String
        strVals = Split(TextBox14.Text, ",")
        Dim motmax As Integer

        motmax = UBound(strVals)
        If motmax > 1 Then
            TextBox14.Text = ("0,00")
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = ("0,00") Then TextBox14.Text = ""
    End Sub

    ''' <summary>
    ''' Same enabling rule, triggered by amount changes, so lowering the amount below price times
    ''' quantity can re-enable Button5.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim a As Double
        a = TextBox14.Text * 1
        Dim b As Double
        b = TextBox12.Text * 1 * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Picking a unit re-runs the Button5 check, since ComboBox2 must be non-empty.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim a As Double
        a = TextBox14.Text
        Dim b As Double
        b = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        On Error Resume Next
        Dim a As Double
        a = TextBox14.Text
        Dim b As Double
        b = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And a <= b Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' "Esente" shows ComboBox6, TextBox13 and their labels; any other choice hides them only
        ' while ARTIVA is 0, and otherwise leaves their visibility as it is.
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
    ''' Here Button6 depends on Button3 being enabled, which choosing a customer in ComboBox1 does,
    ''' together with a payment method being set.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        If Button3.Enabled And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The order matters: inserisciriga must append the new line before aggiornatotali reads
        ' the last row; a line it could not add is not counted.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()

        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the line just appended to DataGridView1 into the totals; it always reads the last row,
    ''' so it must run right after a successful inserisciriga.
    ''' </summary>
    Private Sub aggiornatotali()

        On Error GoTo errorHandler

        Dim i As Integer
        Dim k As Integer = 0

        ' Text matching none of the cases leaves k at 0, so such a line is added to the exempt
        ' row.
        Select Case ComboBox3.Text
            Case Is = "Esente" : k = 0 : i = 0
            Case Is = "4" : k = 1 : i = 4
            Case Is = "10" : k = 2 : i = 10
            Case Is = "20" : k = 3 : i = 20
        End Select

        ' Column 0 of the rate row accumulates cell 5 of the new line, column 2 cell 7 and column
        ' 3 cell 8; a rate row holding 10 in column 2, plus a new line with 5 in cell 7, ends at
        ' 15.
        DataGridView2.Rows(k).Cells(0).Value = (DataGridView2.Rows(k).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(k).Cells(2).Value = DataGridView2.Rows(k).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(k).Cells(3).Value = (DataGridView2.Rows(k).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' Row 0 of DataGridView3 adds only cells 7 and 8, summed across all rates; multiplying by
        ' 1 makes the cell value numeric before the addition.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

' Also reached on success, where Err.Number is 0 and nothing further happens.
errorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            '''''' modifiche del 020613 ''''''
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " + "Error Number: " & Err.Number & " " & "Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " + "Descrizione Tecnica: " + Err.Description + vbCrLf)
            '''''' fine modifiche del 020613 ''''''

        End If

    End Sub


End Class
