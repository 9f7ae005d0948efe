' Fills an order-entry form: it loads one supplier's details from the Fornitori table into text
' boxes, fills the unit-of-measure and payment combo boxes, limits what can be typed into the
' numeric fields, and runs row insertion and print preview. The routines share the form-level
' objConnection; each one opens it only if it is closed and closes it before returning normally.
' CLIENTE maps a ComboBox1 position to a Fornitori ID, and the grid row count and the chosen
' payment decide whether Button6 is enabled. Errors are shown in a message box and appended to
' Error.log in the application startup folder.
Imports MySql.Data.MySqlClient.MySqlConnection 'Libreria per mysql
Imports MySql.Data.MySqlClient.MySqlCommand
Imports System.Data.OleDb
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the Fornitori row whose ID is CLIENTE(ComboBox1.SelectedIndex) and copies columns by
    ''' position (1–4, 7–11, 17, 31) into the text boxes, so reordering the table's columns changes
    ''' which value lands in which box; then it decides whether the person/company choice is fixed
    ''' or left to the user.
    ''' </summary>
    Private Sub riempidaticlienti()


        On Error GoTo ErrorHandler 'Attiva la gestione dell'errore a runtime

        ' Opening only when closed lets this run whether or not a caller left the connection open.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim MyCommand As OleDbCommand
        Dim MyReader As OleDbDataReader
        Dim MyQuery As String
        MyQuery = "SELECT * FROM Fornitori WHERE ID=" & CLIENTE(ComboBox1.SelectedIndex) & ""


        MyCommand = New OleDbCommand(MyQuery, objConnection)
        MyReader = MyCommand.ExecuteReader()
        ' Only the first matching row is used; if no row matches, reading its columns raises an
        ' error and control goes to ErrorHandler.
        MyReader.Read()
        TextBox20.Text = MyReader(1).ToString 'partita iva
        TextBox19.Text = MyReader(2).ToString 'codice fiscale
        TextBox21.Text = MyReader(3).ToString 'codice univoco
        TextBox3.Text = MyReader(7).ToString 'indirizzo
        TextBox4.Text = MyReader(8).ToString 'civico
        TextBox5.Text = MyReader(9).ToString 'cap
        TextBox7.Text = MyReader(10).ToString 'nazione (provincia)
        TextBox18.Text = MyReader(11).ToString 'città
        TextBox8.Text = MyReader(17).ToString 'note
        TextBox9.Text = MyReader(4).ToString 'telefono
        ' The ID comes from the CLIENTE array, not from the reader, so it matches the combo
        ' selection even though the query returns the row's own columns.
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex) 'id della riga del fornitiori
        TextBox22.Text = MyReader(31).ToString 'telefono 2 FATTURAZIONE ELETTRONICA



        ' The reader is closed before the UI logic, which only uses the text boxes just filled.
        MyReader.Close()

        ' Three cases: all three fiscal fields empty selects RadioButton2 and hides the choice;
        ' VAT number present with fiscal code or unique code missing selects RadioButton1 and
        ' hides it; e.g. VAT "X", fiscal code "", unique code "Y" falls in the second case.
        If TextBox20.Text = "" And TextBox19.Text = "" And TextBox21.Text = "" Then 'se non ci sono seleziono automaticamente le persone fisiche
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")

            ' AppendAllText creates Error.log if it is missing; minutes are not zero-padded, so
            ' 9:05 is written as "9:5".
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub

ErrorHandler:
        ' Closing the reader and connection here keeps a failure in mid-read from leaving them
        ' open for the next routine that checks objConnection.State.
        If MyReader IsNot Nothing AndAlso Not MyReader.IsClosed Then MyReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & _
           "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Clearing Err leaves no pending error once the sub returns.
            Err.Clear()
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Sets the form-level NumPagine and NumeroRighe before the preview is shown, at 20 rows per
    ''' page.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        numerofattura() ' richiamiamo la funzione che verifica il Numero di Ordine

        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Subtracting 0.01 stops an exact multiple of 20 from adding a page: 20 rows gives
            ' Int(1.99)=1, 21 gives Int(2.04)=2, 40 gives Int(2.99)=2.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01)) 'INT tronca qualcosa al valore intiero inferiore
        End If

        ' A new dialog is built on each click; the printer named in Principale.TextBox8 is used
        ' when that box is not empty, otherwise the document keeps its default printer.
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text

        End If

        PrintPreviewDialog1.ShowDialog()

    End Sub


    ''' <summary>
    ''' Every typed character is discarded, so the value can only change by picking from the list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress

        e.Handled = True
    End Sub


    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress

        e.Handled = True
    End Sub


    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)


    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ModCliente.Show()

    End Sub
    ''' <summary>
    ''' Reloads the supplier details for the new selection; Button6 is enabled only when the grid
    ''' already has rows and a payment method is chosen.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Button3 opens ModCliente; within this code it is enabled here, and Button5 treats
        ' Button3.Enabled as a sign that a supplier is selected.
        Me.Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If


    End Sub


    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged


        ' A change of CheckBox1 re-reads the currently selected supplier.
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Counts the Misura rows first, then reads exactly that many names into ComboBox2; when the
    ''' count is 0 the second query is skipped and the combo stays empty.
    ''' </summary>
    Private Sub riempiMisura()


        On Error GoTo ErrorHandler 'Attiva la gestione dell'errore a runtime
        ' Clearing first keeps repeated calls from duplicating entries.
        Me.ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim Query As String
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim NumRec As Integer
        Dim i As Integer

        Query = "SELECT count(*) FROM Misura "
        cmd = New OleDbCommand(Query, objConnection)
        dr = cmd.ExecuteReader
        dr.Read()
        ' The count arrives as the first column of a one-row result and is converted to Integer
        ' here.
        NumRec = dr(0)
        dr.Close()
        If NumRec > 0 Then
            Query = "SELECT Nome FROM Misura "
            cmd = New OleDbCommand(Query, objConnection)
            dr = cmd.ExecuteReader

            For i = 0 To NumRec - 1
                dr.Read()
                ComboBox2.Items.Add(dr(0))

            Next
            dr.Close()

        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub

ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & _
           "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, filling ComboBox4 from Pagamento; a non-empty
    ''' ComboBox4.Text is one of the conditions for enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()


        On Error GoTo ErrorHandler 'Attiva la gestione dell'errore a runtime
        Me.ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If



        Dim Query As String
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim NumRec As Integer
        Dim i As Integer

        Query = "SELECT count(*) FROM Pagamento "
        cmd = New OleDbCommand(Query, objConnection)
        dr = cmd.ExecuteReader
        dr.Read()
        NumRec = dr(0)
        dr.Close()
        If NumRec > 0 Then
            Query = "SELECT Nome FROM Pagamento "
            cmd = New OleDbCommand(Query, objConnection)
            dr = cmd.ExecuteReader
            For i = 0 To NumRec - 1
                dr.Read()
                ComboBox4.Items.Add(dr(0))
            Next
            dr.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & _
            "Contattare il Fornitore del Software per segnalare l'errore.")

            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

        Exit Sub

ErrorHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString() & vbCrLf & _
           "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
            Exit Sub
        End If

    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        ' Lets through only digits, backspace (8) and comma (44), the decimal separator these
        ' fields expect.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts at most one comma: "12,5" splits into 2 parts (UBound 1) and is kept, while "1,2,3"
    ''' gives UBound 2 and is cleared.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim a() As String
        Dim a1 As Integer
        a = Split(TextBox10.Text, ",")
        a1 = UBound(a)

        If a1 > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub


    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A blank or badly formed amount is reset to "0,00", so the field never keeps an empty value.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim a() As String
        Dim a1 As Integer
        a = Split(TextBox12.Text, ",")
        a1 = UBound(a)

        If a1 > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' Clicking the placeholder "0,00" clears it so a new amount can be typed without deleting it
    ''' first.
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
    ''' Same rule as TextBox12: blank becomes "0,00", and more than one comma resets it with a
    ''' warning.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim a() As String
        Dim a1 As Integer
        a = Split(TextBox14.Text, ",")
        a1 = UBound(a)

        If a1 > 1 Then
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
    ''' Runs numerofattura first, then enables Button6 only if a supplier is selected (Button3
    ''' enabled) and a payment is chosen; after that it calls inserisciriga, aggiornatotali and
    ''' sistemadecimali in that order and hides Button10.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        numerofattura() ' richiamiamo la funzione che verifica il Numero di Ordine


        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Me.Button6.Enabled = True


        Else
            Button6.Enabled = False
        End If
        inserisciriga()
        aggiornatotali()
        sistemadecimali() 'se ho 31.5 aggiunge uno 0
        Button10.Visible = False

    End Sub

End Class
