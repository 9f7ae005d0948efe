' Manages the line-entry part of a form backed by MySQL. Lookup names from the Misura and
' Pagamento tables fill ComboBox2 and ComboBox4, and the numeric text boxes accept only digits,
' backspace and comma. Every edit re-checks whether Button5 may be enabled, which needs all line
' fields filled and the TextBox14 amount no larger than the line value. Clicking Button5 runs
' inserisciriga to append a computed row to DataGridView1, and only if that row survives does
' aggiornatotali fold it into the per-rate totals in DataGridView2 and the overall totals in
' DataGridView3. The ARTIVA field carries state from a zero-rate insert to the visibility logic of
' ComboBox3.
Imports System.IO
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Drawing.Text
Imports System.Drawing.Printing

Partial Public Class zDelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built from Principale's address, database, user and password boxes when this form instance
    ''' is constructed, because field initializers run in the constructor, so later edits to those
    ''' boxes don't reach this instance. riempiMisura and riempiPagamento open it only if it is
    ''' closed and close it again on both the success and the error path.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Uses the same Principale fields as objConnection, so both target the same server and
    ''' database.
    ''' </summary>
    Dim objConnectionbis As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Starts as Nothing, which VB compares equal to 0. inserisciriga sets it to 1 after a line
    ''' with rate "0", and from then on ComboBox3 no longer hides the exempt-related controls.
    ''' </summary>
    Dim ARTIVA As Object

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
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Discarding every key press means the text can change only by picking a list item or by code.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same typing block as the other combo handlers; it has no Handles clause here, so it runs
    ''' only if wired elsewhere.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Show opens zModCliente modelessly, so this form stays usable behind it.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        zModCliente.Show()

    End Sub

    ''' <summary>
    ''' Button6 needs both at least one line in DataGridView1 and a payment choice in ComboBox4.
    ''' "And" evaluates both operands, which is harmless here.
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
    ''' Reloads client data through the same riempidaticlienti call that the client selection uses.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with every Nome in Misura. Clearing first keeps repeated calls from
    ''' duplicating items. Any runtime error jumps to err_aggiungi.
    ''' </summary>
    Private Sub riempiMisura()
        'Carica le Misure all'interno della Tabella
        On Error GoTo err_aggiungi
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String
        Dim NumRecord As Integer
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader

        ' The row count is read first so the next loop knows how many rows to read. With zero
        ' rows, the second query never runs and the list stays empty.
        strSQL = "SELECT count(*) FROM Misura "
        cmd = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        dr = cmd.ExecuteReader()
        dr.Read()
        NumRecord = dr(0)
        dr.Close()

        If NumRecord > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            Dim Query As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            Dim objDataReader = Query.ExecuteReader()
            ' Reads exactly NumRecord rows, relying on the second query returning at least as many
            ' rows as the count.
            For y = 0 To NumRecord - 1
                objDataReader.Read()
                ComboBox2.Items.Add(objDataReader(0))
            Next
            objDataReader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Successful runs also fall through to this label. There Err.Number is 0, so they exit without a
' message.
err_aggiungi:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            ' Appends one line per error as day/month/year Ora:hour:minute, followed by the error
            ' number, Err.Erl, form name and description. Err.Erl is 0 unless the source carries
            ' line labels.
            File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Mirrors riempiMisura for the Pagamento table into ComboBox4, whose selection later gates
    ''' Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        'Carica le Pagamento all'interno della Tabella
        On Error GoTo err_aggiungi
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strSQL As String
        Dim NumRecord As Integer
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader

        strSQL = "SELECT count(*) FROM Pagamento "
        cmd = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        dr = cmd.ExecuteReader()
        dr.Read()
        NumRecord = dr(0)
        dr.Close()

        If NumRecord > 0 Then
            strSQL = "SELECT Nome FROM Pagamento "
            Dim Query As New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            Dim objDataReader = Query.ExecuteReader()
            For y = 0 To NumRecord - 1
                objDataReader.Read()
                ComboBox4.Items.Add(objDataReader(0))
            Next
            objDataReader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
err_aggiungi:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Keeps digits plus codes 8 (backspace) and 44 (comma), so the box holds only
        ' comma-decimal numbers. Pasted text bypasses this filter.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave

        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If

        Dim myParts
        Dim myLen
        ' UBound of the split gives the comma count. For example, "1,5" gives 1 and is kept, while
        ' "1,5,2" gives 2 and is cleared with a message.
        myParts = Split(TextBox10.Text, ",")
        myLen = UBound(myParts)
        If myLen > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' Resume Next covers empty or partial text, which throws on conversion to Double. The
        ' failed Dim leaves the variable at 0, and the emptiness tests below still reject the
        ' state.
        On Error Resume Next
        Dim quantitamisura As Double = TextBox14.Text * 1
        Dim quantitamisuratotale As Double = TextBox12.Text * 1 * TextBox10.Text
        ' Example, assuming a culture that reads the comma as the decimal separator: quantity "2",
        ' price "10,50" and TextBox14 "5" give 5 ≤ 21, so Button5 turns on. With TextBox14 "25" it
        ' turns off.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And quantitamisura <= quantitamisuratotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Repeats the Button5 check so that editing the description-like field also refreshes the
    ''' button.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim quantitamisura As Double = TextBox14.Text * 1
        Dim quantitamisuratotale As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And quantitamisura <= quantitamisuratotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim myParts2
        Dim myLen2
        myParts2 = Split(TextBox14.Text, ",")
        myLen2 = UBound(myParts2)
        If myLen2 > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click so typing starts from an empty box.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same Button5 check as the other text handlers, recomputed when the price changes.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim quantitamisura As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            quantitamisura = TextBox14.Text
        End If
        Dim quantitamisuratotale As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And quantitamisura <= quantitamisuratotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty box becomes "0,00", and a value with more than one comma is reset to "0,00" with a
    ''' message. This keeps the conversions in inserisciriga from failing.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim myParts2
        Dim myLen2
        myParts2 = Split(TextBox14.Text, ",")
        myLen2 = UBound(myParts2)
        If myLen2 > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim quantitamisura As Double = TextBox14.Text * 1
        Dim quantitamisuratotale As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And quantitamisura <= quantitamisuratotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Picking a measure re-runs the Button5 check. Here the TextBox14 amount is compared with
    ''' TextBox12 itself, not with the quantity times price.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim quantitamisura As Double = TextBox14.Text
        Dim quantitamisuratotale As Double = TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And quantitamisura <= quantitamisuratotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Re-runs the Button5 check, then toggles the exempt-related controls according to the chosen
    ''' rate.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim quantitamisura As Double = TextBox14.Text
        Dim quantitamisuratotale As Double = TextBox12.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And quantitamisura <= quantitamisuratotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' The "Esente" choice shows ComboBox6, TextBox13 and their labels.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        Else

            ' Any other rate hides them, but only while ARTIVA still compares equal to 0. Once a
            ' zero-rate line has been added, they stay as they are.
            If ARTIVA = 0 Then
                ComboBox6.Visible = False
                TextBox13.Visible = False
                Label17.Visible = False
                Label18.Visible = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Button3 being enabled stands for a client having been chosen, since
    ''' ComboBox1_SelectedIndexChanged turns it on.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' Comparing the row count before and after the insert tells whether inserisciriga
        ' succeeded. Its error path removes the partial row, so failed inserts never reach the
        ' totals.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()

        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 into the totals. It must run once per successful insert,
    ''' and it needs DataGridView2 rows 0–3 and DataGridView3 row 0 to exist already.
    ''' </summary>
    Private Sub aggiornatotali()

        Dim riga As Integer
        Dim poscella As Integer = 0
        ' Maps the rate text to a DataGridView2 row: "Esente"→0, "4"→1, "10"→2, "20"→3. Any other
        ' text, such as "0", keeps poscella at 0 and lands in the "Esente" row.
        Select Case ComboBox3.Text
            Case "Esente"
                poscella = 0
                riga = 0
            Case "4"
                poscella = 1
                riga = 4
            Case "10"
                poscella = 2
                riga = 10
            Case "20"
                poscella = 3
                riga = 20
        End Select

        ' Cell 0 accumulates the gross amount (column 5), cell 2 the TextBox14 amount (column 7),
        ' and cell 3 the rate-inclusive amount (column 8). The "* 1" makes the stored result
        ' numeric, even when the first addition starts from an empty cell and a text value.
        DataGridView2.Rows(poscella).Cells(0).Value = (DataGridView2.Rows(poscella).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        DataGridView2.Rows(poscella).Cells(2).Value = DataGridView2.Rows(poscella).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows(poscella).Cells(3).Value = (DataGridView2.Rows(poscella).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1
        ' DataGridView3 row 0 keeps the running totals of columns 7 and 8 across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

    End Sub

    ''' <summary>
    ''' Appends one row from the entry fields. Columns 0–4 hold measure, quantity, ComboBox5,
    ''' TextBox11 and price; column 5 holds gross, 6 rate, 7 the TextBox14 amount, and 8 the
    ''' rate-inclusive net.
    ''' </summary>
    Private Sub inserisciriga()
        'Inserisce una riga nella tabella
        On Error GoTo err_aggiungi

        ' Remembered so the error handler removes the new row only if Rows.Add actually created
        ' it.
        Dim righeprima As Integer = DataGridView1.Rows.Count
        DataGridView1.Rows.Add(1)

        Dim inserisceconvirgola As Object

        Dim myParts
        Dim myLen
        ' Exactly one comma keeps the price as typed. Otherwise ",00" is appended, so "12" is
        ' stored as "12,00". Multiple commas were already cleared on Leave.
        myParts = Split(TextBox12.Text, ",")
        myLen = UBound(myParts)
        If myLen = 1 Then
            inserisceconvirgola = ""
        Else
            inserisceconvirgola = ",00"
        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0).Value = ComboBox2.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value = TextBox10.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(2).Value = ComboBox5.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(3).Value = TextBox11.Text
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = TextBox12.Text & inserisceconvirgola

        ' A "0" rate is stored as the number 0, sets ARTIVA to 1 and disables ComboBox6.
        If ComboBox3.Text = "0" Then
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = 0
            ARTIVA = 1
            ComboBox6.Enabled = False
        Else
            DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value = ComboBox3.Text
        End If

        myParts = Split(TextBox14.Text, ",")
        myLen = UBound(myParts)
        If myLen = 1 Then
            inserisceconvirgola = ""
        Else
            inserisceconvirgola = ",00"
        End If
        ' "1 *" converts the text to a number before the suffix is appended. For example, "5"
        ' becomes "5,00", while "5,5" becomes 5.5 rendered in the current culture with no suffix.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = (1 * TextBox14.Text) & inserisceconvirgola

        ' Gross equals quantity times price. For example, "2" × "12,00" gives 24, with both
        ' strings converted to Double under the current culture.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(1).Value * DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        ' Example: gross 24 minus a TextBox14 amount of 4 gives 20. At rate 10, column 8 becomes
        ' 20 + 20 × 0.10 = 22.
        Dim imponibile As Double = (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value - DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = imponibile + (imponibile * (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6).Value / 100))


        ' Without this exit, a successful insert would fall into the error label.
        Exit Sub
err_aggiungi:
        If Err.Number <> 0 Then
            ' Rolling back the partial row keeps DataGridView1 consistent with the totals, because
            ' Button5_Click then sees no new row and skips aggiornatotali.
            If DataGridView1.Rows.Count > righeprima Then DataGridView1.Rows.RemoveAt(DataGridView1.Rows.Count - 1)
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePath As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(filePath, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Empties the line-entry fields. Setting the text boxes fires their TextChanged handlers,
    ''' which then disable Button5 because the fields are empty.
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
