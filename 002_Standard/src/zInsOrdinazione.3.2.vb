' Fills an order-entry form from a MySQL database and keeps its input fields in shape. Choosing an
' entry in ComboBox1 loads that record from Fornitori into the text boxes and decides which of two
' radio options is shown or preselected. The measure and payment lists are loaded from their
' tables by counting rows first and then reading that many names. Every query runs on the one
' shared objConnection, which each routine opens if it is closed and closes when done. Keypress
' and leave handlers limit quantity and amount fields to digits with at most one decimal comma,
' and the database routines trap errors by showing a message and appending one line to Error.log
' in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zInsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the record whose ID is CLIENTE(ComboBox1.SelectedIndex), so CLIENTE must follow the
    ''' same order as ComboBox1's items and a selection must exist. Fields are read by column
    ''' ordinal, not by name, so Fornitori must keep its column order and have at least 32 columns,
    ''' since ordinal 31 is read.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo ManageError
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cmdGetRecordsAddress As String
        cmdGetRecordsAddress = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox1.SelectedIndex) & ""

        Dim myCommand As New MySqlCommand(cmdGetRecordsAddress, objConnection)
        Dim objRSAddress As MySqlDataReader = myCommand.ExecuteReader
        ' Only the first row is used, and the result of Read is not checked, so an ID with no
        ' matching row makes the ordinal reads below fail and sends control to ManageError.
        objRSAddress.Read()

        TextBox20.Text = objRSAddress(1).ToString
        TextBox19.Text = objRSAddress(2).ToString
        TextBox21.Text = objRSAddress(3).ToString
        TextBox3.Text = objRSAddress(7).ToString
        TextBox4.Text = objRSAddress(8).ToString
        TextBox5.Text = objRSAddress(9).ToString
        TextBox7.Text = objRSAddress(10).ToString
        TextBox18.Text = objRSAddress(11).ToString
        TextBox8.Text = objRSAddress(17).ToString
        TextBox9.Text = objRSAddress(4).ToString
        ' TextBox6 gets the ID itself rather than a column value.
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        TextBox22.Text = objRSAddress(31).ToString
        ' The reader is closed before the connection so the connection can be closed below and
        ' reopened by the other routines.
        objRSAddress.Close()

        ' There are three cases. With TextBox20, TextBox19 and TextBox21 all filled, the picture,
        ' label and both radio buttons are shown and the current choice is kept. With TextBox20
        ' filled but either of the others empty, they are hidden and RadioButton1 is forced. With
        ' TextBox20 empty, they are hidden and RadioButton2 is forced.
        If TextBox20.Text <> "" And Not TextBox19.Text = "" And Not TextBox21.Text = "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        On Error GoTo 0
        Exit Sub

ManageError:
        ' objRSAddress is declared at procedure scope, so it is visible here. It is still Nothing
        ' if the error came before ExecuteReader, which is why it is tested before Close.
        If objRSAddress IsNot Nothing AndAlso Not objRSAddress.IsClosed Then
            objRSAddress.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' A nonzero Err.Number counts as True, so the message and log entry appear only when an
        ' error is actually set.
        If Err.Number Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFile As String
            NomeFile = Application.StartupPath & "\Error.log"
            Dim objWriter() As String
            ' The seventeen pieces (indexes 0 to 16) are joined into one log line ending in
            ' vbCrLf. Hour and minute are not zero-padded, so seven past nine appears as 9:7.
            ReDim objWriter(16)
            objWriter(0) = DateTime.Now.Day.ToString
            objWriter(1) = "/"
            objWriter(2) = DateTime.Now.Month.ToString
            objWriter(3) = "/"
            objWriter(4) = DateTime.Now.Year.ToString
            objWriter(5) = " Ora:"
            objWriter(6) = DateTime.Now.Hour
            objWriter(7) = ":"
            objWriter(8) = DateTime.Now.Minute
            objWriter(9) = " - Error Number: "
            objWriter(10) = Err.Number
            objWriter(11) = " Line:"
            objWriter(12) = Err.Erl
            objWriter(13) = " in Form "
            objWriter(14) = Me.Name.ToString
            objWriter(15) = " - Descrizione Tecnica: "
            objWriter(16) = Err.Description & vbCrLf
            File.AppendAllText(NomeFile, String.Concat(objWriter))
            Exit Sub
        End If
    End Sub

    '*************************************** STAMPA IN ANGRAFICA *****************************************'
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        numerofattura()
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' This gives 20 grid rows per page. For example, 20 rows gives Int(1 + 1 - 0.01) =
            ' Int(1.99) = 1 page, and 21 rows gives Int(1 + 1.05 - 0.01) = Int(2.04) = 2 pages.
            ' The 0.01 keeps exact multiples of 20 from adding an empty page.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
        End If

        ' A new preview dialog is made on each click and bound to the form's PrintDocument1.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1

        ' A printer name set in TextBox8 of Principale overrides the default printer; when it is
        ' empty, the default printer is used.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If

        PrintPreviewDialog1.ShowDialog()
    End Sub
    '*********************************************** FINE STAMPA ****************************************************************'

    '*********************************************** TENDINE **************************************************************'
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Discarding every typed key means ComboBox3 can only take a value picked from its list.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' ComboBox2 likewise accepts only picks from its list.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Button3 becomes usable once an entry has been chosen, and Button5_Click relies on this
        ' state.
        Button3.Enabled = True
        riempidaticlienti()

        ' Button6 needs at least one grid row and a payment chosen in ComboBox4.
        If DataGridView1.RowCount > 0 And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Without a selection, SelectedIndex is -1, which would index CLIENTE out of range, so the
        ' reload is skipped.
        If ComboBox1.SelectedIndex >= 0 Then
            riempidaticlienti()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox2 from the Nome column of Misura. The row count is read first and then used
    ''' as the exact number of Read calls on the second query.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ManageError

        ' Clearing first keeps repeated calls from adding the names twice.
        ComboBox2.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cmdGetRecordsCaption As String
        cmdGetRecordsCaption = "SELECT count(*) FROM Misura "

        Dim myCommand As New MySqlCommand(cmdGetRecordsCaption, objConnection)
        Dim objRSCaption As MySqlDataReader = myCommand.ExecuteReader
        objRSCaption.Read()

        Dim cont As Integer
        cont = objRSCaption(0)
        ' The count reader must be closed before the second command runs on the same connection.
        objRSCaption.Close()
        If cont > 0 Then
            cmdGetRecordsCaption = "SELECT Nome FROM Misura "

            Dim myCommand2 As New MySqlCommand(cmdGetRecordsCaption, objConnection)
            Dim objRSCaption2 As MySqlDataReader = myCommand2.ExecuteReader
            Dim cont1 As Integer
            For cont1 = 0 To (cont - 1)
                objRSCaption2.Read()
                ComboBox2.Items.Add(objRSCaption2(0))
            Next
            objRSCaption2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        On Error GoTo 0
        Exit Sub

ManageError:
        ' This handler only reports and logs the error; it writes the same one-line format as
        ' riempidaticlienti.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFile As String
            NomeFile = Application.StartupPath & "\Error.log"
            Dim objWriter() As String
            ReDim objWriter(16)
            objWriter(0) = DateTime.Now.Day.ToString
            objWriter(1) = "/"
            objWriter(2) = DateTime.Now.Month.ToString
            objWriter(3) = "/"
            objWriter(4) = DateTime.Now.Year.ToString
            objWriter(5) = " Ora:"
            objWriter(6) = DateTime.Now.Hour
            objWriter(7) = ":"
            objWriter(8) = DateTime.Now.Minute
            objWriter(9) = " - Error Number: "
            objWriter(10) = Err.Number
            objWriter(11) = " Line:"
            objWriter(12) = Err.Erl
            objWriter(13) = " in Form "
            objWriter(14) = Me.Name.ToString
            objWriter(15) = " - Descrizione Tecnica: "
            objWriter(16) = Err.Description & vbCrLf
            File.AppendAllText(NomeFile, String.Concat(objWriter))
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Works like riempiMisura, but fills ComboBox4 from Pagamento. The ComboBox4 text is what the
    ''' Button6 checks test.
    ''' </summary>
    Private Sub riempiPagamento()

        On Error GoTo ManageError

        ' Clearing first keeps repeated calls from adding the names twice.
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim cmdGetRecordsCaption As String
        cmdGetRecordsCaption = "SELECT count(*) FROM Pagamento "

        Dim myCommand As New MySqlCommand(cmdGetRecordsCaption, objConnection)
        Dim objRSCaption As MySqlDataReader = myCommand.ExecuteReader
        objRSCaption.Read()

        Dim cont As Integer
        cont = objRSCaption(0)
        objRSCaption.Close()
        If cont > 0 Then
            cmdGetRecordsCaption = "SELECT Nome FROM Pagamento "

            Dim myCommand2 As New MySqlCommand(cmdGetRecordsCaption, objConnection)
            Dim objRSCaption2 As MySqlDataReader = myCommand2.ExecuteReader
            Dim cont1 As Integer
            For cont1 = 0 To (cont - 1)
                objRSCaption2.Read()
                ComboBox4.Items.Add(objRSCaption2(0))
            Next
            objRSCaption2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        On Error GoTo 0
        Exit Sub

ManageError:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim NomeFile As String
            NomeFile = Application.StartupPath & "\Error.log"
            Dim objWriter() As String
            ReDim objWriter(16)
            objWriter(0) = DateTime.Now.Day.ToString
            objWriter(1) = "/"
            objWriter(2) = DateTime.Now.Month.ToString
            objWriter(3) = "/"
            objWriter(4) = DateTime.Now.Year.ToString
            objWriter(5) = " Ora:"
            objWriter(6) = DateTime.Now.Hour
            objWriter(7) = ":"
            objWriter(8) = DateTime.Now.Minute
            objWriter(9) = " - Error Number: "
            objWriter(10) = Err.Number
            objWriter(11) = " Line:"
            objWriter(12) = Err.Erl
            objWriter(13) = " in Form "
            objWriter(14) = Me.Name.ToString
            objWriter(15) = " - Descrizione Tecnica: "
            objWriter(16) = Err.Description & vbCrLf
            File.AppendAllText(NomeFile, String.Concat(objWriter))
            Exit Sub
        End If
    End Sub
    '*********************************************** FINE TENDINE *******************************************************'

    '*********************************************** VERIFICA CIFRE DECIMALI **************************************************************'
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Only digits, Backspace (code 8) and the comma (code 44) get through. Any other key is
        ' marked handled and never reaches the box.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim arrayElements As Object
        ' Split on the comma gives one element more than the number of commas. For example, "1,5"
        ' gives two elements (UBound 1) and is kept, while "1,2,3" gives UBound 2 and is cleared.
        arrayElements = Split(TextBox10.Text, ",")
        Dim UB As Integer
        UB = UBound(arrayElements)
        If UB > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' The same filter as TextBox10: digits, Backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' Unlike TextBox10, an empty amount becomes the placeholder "0,00", and the same value
        ' replaces input with more than one comma.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim arrayElements As Object
        arrayElements = Split(TextBox12.Text, ",")
        Dim UB As Integer
        UB = UBound(arrayElements)
        If UB > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking removes the "0,00" placeholder so the user can type a fresh value; leaving the
        ' box empty restores it.
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' The same filter as TextBox10: digits, Backspace and comma only.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        ' Works like TextBox12_Leave: empty or multi-comma input becomes "0,00".
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim arrayElements As Object
        arrayElements = Split(TextBox14.Text, ",")
        Dim UB As Integer
        UB = UBound(arrayElements)
        If UB > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        ' Clears the placeholder on click, as TextBox12 does.
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        numerofattura()
        ' Button3 is enabled once a ComboBox1 entry has been chosen, so Button6 needs both a
        ' customer and a payment.
        If Button3.Enabled = True And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The row count is taken before inserisciriga so the comparison below can tell whether a
        ' row was really added.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        ' A line that inserisciriga could not finish is gone again, and the totals stay as they are.
        If DataGridView1.Rows.Count = righe Then Exit Sub
        ' Totals are recomputed before sistemadecimali runs, and only after a row was actually
        ' added.
        aggiornatotali()
        sistemadecimali()
        Button10.Visible = False
    End Sub
    '*********************************************** FINE VERIFICA CIFRE DECIMALI **************************************************************'
End Class
