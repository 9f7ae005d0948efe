' Handles invoice line entry on a form: it fills the measure and payment lists from MySQL, filters
' and checks the numeric text boxes, and decides when the add and confirm buttons are enabled.
' Every field and combo change re-runs the same check, so Button5 is enabled only while all line
' fields are filled and the TextBox14 amount does not exceed TextBox12 times TextBox10.
' Button5_Click calls inserisciriga to append a row to DataGridView1 with its computed amounts. It
' then calls aggiornatotali only when a row was really added, so each row is added once into the
' per-rate totals in DataGridView2 and the grand totals in DataGridView3. The fill methods share
' one connection, and any error is shown to the user and appended to Error.log.
Imports MySql.Data.MySqlClient

Partial Public Class zDelFattura
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The connection string is built once, when the form is constructed, from the text boxes on
    ''' Principale, so later edits there do not reach this form. Each fill method opens the
    ''' connection only if it is closed and closes it again when done.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Untyped, so it starts as Nothing, which compares equal to 0. inserisciriga sets it to 1 once
    ''' an exempt row is added, and ComboBox3_SelectedIndexChanged then stops hiding the exemption
    ''' controls.
    ''' </summary>
    Dim ARTIVA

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

    ''' <summary>
    ''' Marking every key press as handled blocks typing, so the combo's text can only come from
    ''' picking an item in its list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Other handlers treat Button3 being enabled as the sign that a client has been chosen.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        zModCliente.Show()
    End Sub

    ''' <summary>
    ''' Button3 is enabled first because Button5_Click reads its state. Button6 needs at least one
    ''' grid row and a payment chosen in ComboBox4, which riempiPagamento fills.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of Misura in two steps. A count query sets how many
    ''' rows to read, and a second reader then reads exactly that many names. On the normal path
    ''' execution falls through the error label with Err.Number at 0, so nothing is logged.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo riempiMisuraerrore
        Dim objcommand As MySqlCommand
        Dim sqlquery As String
        Dim objDataReader As MySqlDataReader
        Dim numero As Integer
        Dim i As Integer
        ' The list is cleared first, so repeated calls replace the names instead of adding
        ' duplicates.
        ComboBox2.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sqlquery = "SELECT count(*) FROM Misura "
        objcommand = New MySqlCommand(sqlquery, objConnection)
        objDataReader = objcommand.ExecuteReader
        objDataReader.Read()
        ' With zero rows the second query is never run and the combo is left empty.
        numero = objDataReader(0)
        objDataReader.Close()
        If numero > 0 Then
            sqlquery = "SELECT Nome FROM Misura "
            Dim aa As MySqlCommand = New MySqlCommand(sqlquery, objConnection)
            Dim ad As MySqlDataReader = aa.ExecuteReader
            For i = 0 To numero - 1
                ad.Read()
                ComboBox2.Items.Add(ad(0))
            Next
            ad.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' On any error the handler closes the connection if it is open, shows the error number, and
' appends one line to Error.log in the startup folder. The line has the form day/month/year
' Ora:hour:minute, then the number, the Erl value, the form name and Err.Description. Only slots 0
' to 13 of the array are filled, and the unused ones add nothing to the concatenation.
riempiMisuraerrore:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            Dim errore(17) As String
            errore(0) = DateTime.Now.Day.ToString
            errore(1) = "/"
            errore(2) = DateTime.Now.Month.ToString
            errore(3) = "/"
            errore(4) = DateTime.Now.Year.ToString
            errore(5) = " Ora:"
            errore(6) = DateTime.Now.Hour
            errore(7) = ":"
            errore(8) = DateTime.Now.Minute
            errore(9) = " - Error Number: " & Err.Number
            errore(10) = " Line:" & Err.Erl
            errore(11) = " in Form " & Name.ToString
            errore(12) = " - Descrizione Tecnica: " & Err.Description
            errore(13) = vbCrLf
            System.IO.File.AppendAllText(FILE_NAME, String.Concat(errore))
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox4 with Pagamento names the same way riempiMisura fills the measures: count
    ''' first, read that many rows, then close. Errors are logged the same way.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo riempiPagamentoerrore
        Dim objcommand As MySqlCommand
        Dim sqlquery As String
        Dim objDataReader As MySqlDataReader
        Dim numero As Integer
        Dim i As Integer
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sqlquery = "SELECT count(*) FROM Pagamento "
        objcommand = New MySqlCommand(sqlquery, objConnection)
        objDataReader = objcommand.ExecuteReader
        objDataReader.Read()
        numero = objDataReader(0)
        objDataReader.Close()
        If numero > 0 Then
            sqlquery = "SELECT Nome FROM Pagamento "
            Dim aa As MySqlCommand = New MySqlCommand(sqlquery, objConnection)
            Dim ad As MySqlDataReader = aa.ExecuteReader
            For i = 0 To numero - 1
                ad.Read()
                ComboBox4.Items.Add(ad(0))
            Next
            ad.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
riempiPagamentoerrore:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            Dim errore(17) As String
            errore(0) = DateTime.Now.Day.ToString
            errore(1) = "/"
            errore(2) = DateTime.Now.Month.ToString
            errore(3) = "/"
            errore(4) = DateTime.Now.Year.ToString
            errore(5) = " Ora:"
            errore(6) = DateTime.Now.Hour
            errore(7) = ":"
            errore(8) = DateTime.Now.Minute
            errore(9) = " - Error Number: " & Err.Number
            errore(10) = " Line:" & Err.Erl
            errore(11) = " in Form " & Name.ToString
            errore(12) = " - Descrizione Tecnica: " & Err.Description
            errore(13) = vbCrLf
            System.IO.File.AppendAllText(FILE_NAME, String.Concat(errore))
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, Backspace (code 8) and comma (code 44). The comma is the decimal
    ''' separator these fields expect.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Blocks more than one comma. For example, "1,2,3" splits into three parts, UBound is 2, and
    ''' the field is cleared with a warning, while "1,5" gives UBound 1 and is kept.
    ''' </summary>
    Private Sub TextBox10_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox10.Leave
        Dim vettore() As String
        Dim limite As Integer
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        vettore = Split(TextBox10.Text, ",")
        limite = UBound(vettore)
        If limite > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Checks whether a line can be added. Numbers are read by implicit string-to-Double conversion
    ''' in the current culture. Under On Error Resume Next a failed conversion skips that assignment
    ''' and leaves the variable at 0. For example, TextBox12 "5" and TextBox10 "3" give 15, so a
    ''' TextBox14 of "2" enables Button5 and "20" disables it.
    ''' </summary>
    Private Sub TextBox10_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim importo As Double
        Dim scontotesto As Double
        importo = (TextBox14.Text * 1)
        scontotesto = ((TextBox12.Text * 1) * TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not importo > scontotesto Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs the same check as TextBox10_TextChanged, so that editing this field also updates
    ''' Button5.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim importo As Double
        Dim scontotesto As Double
        importo = (TextBox14.Text * 1)
        scontotesto = ((TextBox12.Text * 1) * TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not importo > scontotesto Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty field becomes "0,00", and a value with more than one comma is reset to "0,00" with
    ''' a warning. The check is the same split-on-comma test used in TextBox10_Leave.
    ''' </summary>
    Private Sub TextBox12_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox12.Leave
        Dim vettore() As String
        Dim limite As Integer
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        vettore = Split(TextBox12.Text, ",")
        limite = UBound(vettore)
        If limite > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click so that typing starts fresh. If the field is left
    ''' empty, TextBox12_Leave puts the placeholder back.
    ''' </summary>
    Private Sub TextBox12_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs the same Button5 check. When TextBox14 is not empty, importo is parsed a second time
    ''' with CDbl.
    ''' </summary>
    Private Sub TextBox12_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim importo As Double
        Dim scontotesto As Double
        importo = (TextBox14.Text * 1)

        If TextBox14.Text <> "" Then
            importo = CDbl(TextBox14.Text)
        End If
        scontotesto = ((TextBox12.Text * 1) * TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not importo > scontotesto Then

            Button5.Enabled = True
        Else
            Button5.Enabled = False

        End If
    End Sub

    Private Sub TextBox14_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rules as TextBox12_Leave: an empty field or one with more than one comma becomes
    ''' "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(sender As System.Object, e As System.EventArgs) Handles TextBox14.Leave
        Dim vettore() As String
        Dim limite As Integer
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        vettore = Split(TextBox14.Text, ",")
        limite = UBound(vettore)
        If limite > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs the same Button5 check, so changing the amount can switch the add button on or off.
    ''' </summary>
    Private Sub TextBox14_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim importo As Double
        Dim scontotesto As Double
        importo = (TextBox14.Text * 1)
        scontotesto = ((TextBox12.Text * 1) * TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not importo > scontotesto Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A new measure choice re-runs the Button5 check. Here TextBox14 is converted implicitly,
    ''' without the multiply by 1.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim importo As Double
        Dim scontotesto As Double
        importo = (TextBox14.Text)
        scontotesto = ((TextBox12.Text * 1) * TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not importo > scontotesto Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Re-runs the Button5 check, then shows the exemption controls when the rate is "Esente". The
    ''' controls are hidden again for other rates only while ARTIVA is still 0, that is, before any
    ''' exempt row has been added.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim importo As Double
        Dim scontotesto As Double
        importo = (TextBox14.Text)
        scontotesto = ((TextBox12.Text * 1) * TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not importo > scontotesto Then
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
    ''' The row count is taken before insertion because inserisciriga removes its row on error.
    ''' Totals are updated only when the count grew, so a failed insert adds nothing to
    ''' DataGridView2 or DataGridView3.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the DataGridView2 row for its rate: Esente goes to
    ''' 0, 4 to 1, 10 to 2 and 20 to 3. Any other text falls back to row 0. Cells 5, 7 and 8 go into
    ''' columns 0, 2 and 3, and cells 7 and 8 are also added to the running totals in DataGridView3
    ''' row 0. It relies on being called right after inserisciriga, while the new row is still the
    ''' last one.
    ''' </summary>
    Private Sub aggiornatotali()
        Dim j As Integer
        Dim k As Integer
        j = 0
        Select Case ComboBox3.Text
            Case "Esente"
                j = 0
                k = 0
            Case "4"
                j = 1
                k = 4
            Case "10"
                j = 2
                k = 10
            Case "20"
                j = 3
                k = 20
        End Select


        DataGridView2.Rows(j).Cells(0).Value = (DataGridView2.Rows(j).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(j).Cells(2).Value = DataGridView2.Rows(j).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(j).Cells(3).Value = (DataGridView2.Rows(j).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

    End Sub

    ''' <summary>
    ''' Appends one line to DataGridView1. Cell 4 holds the price and cell 6 the rate, with 0 for
    ''' Esente. Cell 5 is quantity times price. Cell 8 is (cell 5 minus cell 7) plus that amount
    ''' times rate/100. For example, quantity 3, price 10,00, cell 7 of 2 and rate 10 give 30, then
    ''' 28, then 28 + 2.8 = 30.8.
    ''' </summary>
    Private Sub inserisciriga()
        On Error GoTo inserisciRigaerrore
        Dim righe As Integer = DataGridView1.Rows.Count
        Dim appnumero As Object
        DataGridView1.Rows.Add(1)
        ' Exactly one comma means the price already has decimals. Otherwise ",00" is appended, so
        ' "12" is stored as "12,00".
        If UBound(Split(TextBox12.Text, ",")) = 1 Then
            appnumero = ""
        Else
            appnumero = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & appnumero
        If ComboBox3.Text = "Esente" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ' Records that an exempt row now exists, which keeps the exemption controls visible in
            ' ComboBox3_SelectedIndexChanged.
            ARTIVA = 1
            ComboBox6.Enabled = False
        End If
        If ComboBox3.Text = "4" Or ComboBox3.Text = "10" Or ComboBox3.Text = "20" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text

        End If
        If UBound(Split(TextBox14.Text, ",")) = 1 Then
            appnumero = ""
        Else
            appnumero = ",00"
        End If
        ' Multiplying by 1 turns the text into a number before the ",00" suffix is added, chosen
        ' by the same one-comma test used for the price.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & appnumero
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim appimporto As Double = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = appimporto + (appimporto * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))

' On the normal path Err.Number is 0 and nothing happens. On error the message and log line are
' the same as in riempiMisura. The half-filled row is then removed, so the caller's row-count
' check sees no new row.
inserisciRigaerrore:
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FILE_NAME As String = Application.StartupPath & "\Error.log"
            Dim errore(17) As String
            errore(0) = DateTime.Now.Day.ToString
            errore(1) = "/"
            errore(2) = DateTime.Now.Month.ToString
            errore(3) = "/"
            errore(4) = DateTime.Now.Year.ToString
            errore(5) = " Ora:"
            errore(6) = DateTime.Now.Hour
            errore(7) = ":"
            errore(8) = DateTime.Now.Minute
            errore(9) = " - Error Number: " & Err.Number
            errore(10) = " Line:" & Err.Erl
            errore(11) = " in Form " & Name.ToString
            errore(12) = " - Descrizione Tecnica: " & Err.Description
            errore(13) = vbCrLf
            System.IO.File.AppendAllText(FILE_NAME, String.Concat(errore))
            If DataGridView1.Rows.Count > righe Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' Empties the line entry fields. The TextChanged handlers fire on these changes, and with
    ''' empty fields their check turns Button5 off.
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
