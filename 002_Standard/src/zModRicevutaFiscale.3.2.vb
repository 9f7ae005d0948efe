' Form logic for editing a receipt. It loads a client's data from MySQL into text boxes and picks
' the receipt's header option. It fills the ComboBox2 and ComboBox4 pick lists from the Misura and
' Pagamento tables. It checks comma-decimal amounts typed into text boxes and counts pages before
' opening a print preview. Each database method opens objConnection or objConnectionbis only if it
' is closed and closes it again on both the normal and the error path. NumPagine and NumeroRighe
' are set by Button7_Click just before the preview dialog is shown.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient


Imports System.Data
Imports System.IO


Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the client fields, then looks up the receipt by number and year and reads its
    ''' Intestazione value. Finally it decides whether the RadioButton1/RadioButton2 choice is shown
    ''' or forced. Any runtime error jumps to errHandler, which shows a message and appends to
    ''' Error.log.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo errHandler
        If objConnectionbis.State = ConnectionState.Closed Then
            objConnectionbis.Open()
        End If
        Dim mySqlCmd As MySqlCommand
        Dim strSQL As String
        ' The client id comes from CLIENTE at ComboBox8's selected index. The columns below are
        ' read by ordinal position, so they depend on the column order of Anagrafica.
        strSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        mySqlCmd = New MySqlCommand(strSQL, objConnectionbis)
        Dim dataReader As MySqlDataReader
        dataReader = mySqlCmd.ExecuteReader
        ' The result of Read is not checked; if no row matches, reading Item raises an error that
        ' goes to errHandler.
        dataReader.Read()
        TextBox20.Text = dataReader.Item(1).ToString
        TextBox19.Text = dataReader.Item(2).ToString
        TextBox21.Text = dataReader.Item(3).ToString
        TextBox3.Text = dataReader.Item(7).ToString
        TextBox4.Text = dataReader.Item(8).ToString
        TextBox5.Text = dataReader.Item(9).ToString
        TextBox7.Text = dataReader.Item(10).ToString
        TextBox18.Text = dataReader.Item(11).ToString
        TextBox8.Text = dataReader.Item(17).ToString
        TextBox9.Text = dataReader.Item(4).ToString

        ' TextBox6 shows the id used in the query, not a value read from the row.
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex)
        TextBox22.Text = dataReader.Item(31).ToString
        ' The reader must be closed before the next ExecuteReader, because a MySqlConnection
        ' allows only one open data reader at a time.
        dataReader.Close()


        Dim mySqlCmd2 As MySqlCommand


        ' The receipt is identified by the number in ComboBox7 and the year in ComboBox1, passed
        ' as parameters.
        strSQL = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        mySqlCmd2 = New MySqlCommand(strSQL, objConnectionbis)
        mySqlCmd2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        mySqlCmd2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim dataReader2 As MySqlDataReader
        dataReader2 = mySqlCmd2.ExecuteReader
        dataReader2.Read()
        Dim IDF As Integer
        IDF = dataReader2.Item(0)
        dataReader2.Close()


        ' The receipt id found above is the Fattura key for its client header row.
        strSQL = "SELECT Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & IDF & ""
        mySqlCmd = New MySqlCommand(strSQL, objConnectionbis)
        dataReader = mySqlCmd.ExecuteReader
        dataReader.Read()
        ' Only the exact value "R" selects RadioButton1; any other value, including an empty one,
        ' selects RadioButton2.
        If dataReader.Item(0).ToString = "R" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
        dataReader.Close()


        ' With all three of TextBox20, TextBox19 and TextBox21 filled, the choice stays visible
        ' and keeps the value loaded from the database.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label29.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True

        ElseIf TextBox20.Text <> "" And ((TextBox19.Text = "") Or (TextBox21.Text = "")) Then
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label29.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        If objConnectionbis.State = ConnectionState.Open Then
            objConnectionbis.Close()
        End If
        Exit Sub
errHandler:
        ' An error can occur while a reader is still open, so both readers and the connection are
        ' closed before reporting.
        If dataReader IsNot Nothing AndAlso Not dataReader.IsClosed Then dataReader.Close()
        If dataReader2 IsNot Nothing AndAlso Not dataReader2.IsClosed Then dataReader2.Close()
        If objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFile As String = System.Windows.Forms.Application.StartupPath & "\" & "Error.log"
            ' Each entry records day/month/year, hour:minute, the error number, the Erl value, the
            ' form name and the error description.
            System.IO.File.AppendAllText(sFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number() & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Computes NumeroRighe and NumPagine and then shows a print preview. Which of the two print
    ''' documents is used depends on TextBox11.MaxLength.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' This layout counts one line per grid row at a fixed 20 rows per page and previews
        ' PrintDocument2.
        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = DataGridView1.Rows.Count
                ' Subtracting 0.01 before truncating rounds up except on exact multiples. For
                ' example, 20 rows gives Int(1.99) = 1 page and 21 rows gives Int(2.04) = 2 pages.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            '##INSERITO PER IMPOSTARE UNA STAMPANTE SPECIFICA PER LA STAMPA
            If Principale.TextBox8.Text <> "" Then
                ' A non-empty printer name in Principale.TextBox8 replaces the default printer for
                ' the document.
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If
            PrintPreviewDialog1.ShowDialog()

        Else
            ' These counters are zeroed before every preview of PrintDocument1.
            STARTC = 0
            ENDC = 0
            RIGHEfatte = 0
            RigaI = 0

            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else
                NumeroRighe = 0
                'CICLO PER IL CALCOLO DEL NUMERO DELLE RIGHE
                Dim i As Integer
                For i = 0 To DataGridView1.Rows.Count - 1
                    ' Each row takes one printed line per started 35 characters of its description
                    ' in cell 3. Lengths 0 to 34 take 1 line, 35 takes 1 and 70 takes 2.
                    NumeroRighe = NumeroRighe + ((DataGridView1.Rows(i).Cells(3).Value.ToString.Length - 1) \ 35 + 1)

                Next

                ' The total equals the row count only when every description fits on one printed
                ' line; otherwise fewer rows fit on a page.
                If NumeroRighe = DataGridView1.Rows.Count Then
                    RigheAssegnatePerPagina = 20
                Else
                    ' For example, descriptions of 10, 40 and 80 characters give 1 + 2 + 3 = 6
                    ' lines at 14 per page, so NumPagine = Int(1 + 6/14 - 0.01) = 1.
                    RigheAssegnatePerPagina = 14
                End If

                'ESEGUE IL CALCOLO DELLE PAGINE NECESSARIE PER LA STAMPA. PER QUESTO VIENE USATO IL NUMERO DELLE RIGHE E LE RIGHE ASSEGNABILI PER PAGINA
                NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
            End If

            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument1

            '##INSERITO PER IMPOSTARE UNA STAMPANTE SPECIFICA PER LA STAMPA
            If Principale.TextBox8.Text <> "" Then
                PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
            End If

            PrintPreviewDialog1.ShowDialog()

        End If
    End Sub

    ''' <summary>
    ''' Discarding every typed character leaves selection from the list as the only way to change
    ''' the value.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Reloads the client data. Button6 is enabled only when the grid has rows and a ComboBox4
    ''' entry is chosen; both conditions are evaluated because And does not short-circuit.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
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

    ''' <summary>
    ''' Refills ComboBox2 with the Nome column of Misura. It counts the rows first, then reads that
    ''' many names; with zero rows the list stays empty.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo errHandler
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim mySqlCmd As MySqlCommand
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Misura "
        mySqlCmd = New MySqlCommand(strSQL, objConnection)
        Dim dataReader As MySqlDataReader
        dataReader = mySqlCmd.ExecuteReader
        dataReader.Read()
        Dim i, numerofile As Integer
        numerofile = dataReader.Item(0)
        dataReader.Close()
        If numerofile > 0 Then
            strSQL = "SELECT Nome FROM Misura "
            Dim mySqlCmd2 As MySqlCommand
            mySqlCmd2 = New MySqlCommand(strSQL, objConnection)
            Dim dataReader2 As MySqlDataReader
            dataReader2 = mySqlCmd2.ExecuteReader
            ' The loop reads exactly the counted number of rows. If fewer come back, Item raises
            ' an error that goes to errHandler.
            For i = 0 To numerofile - 1
                dataReader2.Read()
                ComboBox2.Items.Add(dataReader2.Item(0))
            Next
            dataReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errHandler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFile As String = System.Windows.Forms.Application.StartupPath & "\" & "Error.log"
            System.IO.File.AppendAllText(sFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number() & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Refills ComboBox4 with the Nome column of Pagamento, using the same count-then-read sequence
    ''' as riempiMisura.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errHandler
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim mySqlCmd As MySqlCommand
        Dim strSQL As String
        strSQL = "SELECT count(*) FROM Pagamento "
        mySqlCmd = New MySqlCommand(strSQL, objConnection)
        Dim dataReader As MySqlDataReader
        dataReader = mySqlCmd.ExecuteReader
        dataReader.Read()
        Dim i, numerofile As Integer
        numerofile = dataReader.Item(0)
        dataReader.Close()
        If numerofile > 0 Then
            strSQL = "SELECT Nome FROM Pagamento "
            Dim mySqlCmd2 As MySqlCommand
            mySqlCmd2 = New MySqlCommand(strSQL, objConnection)
            Dim dataReader2 As MySqlDataReader
            dataReader2 = mySqlCmd2.ExecuteReader
            For i = 0 To numerofile - 1
                dataReader2.Read()
                ComboBox4.Items.Add(dataReader2.Item(0))
            Next
            dataReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errHandler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sFile As String = System.Windows.Forms.Application.StartupPath & "\" & "Error.log"
            System.IO.File.AppendAllText(sFile, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number() & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Only digits, backspace (code 8) and the comma (code 44) reach the text box; every other
        ' key is discarded.
        If (Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim res() As String
        Dim con As Integer
        ' More than one comma means two or more decimal separators. For example, "1,5" splits into
        ' 2 parts (UBound 1) and is kept, while "1,2,3" has UBound 2 and is cleared.
        res = Split(TextBox10.Text, ",")
        con = UBound(res)
        If con > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If (Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            ' An empty amount is replaced by "0,00" when focus leaves.
            TextBox12.Text = "0,00"
        End If
        Dim res() As String
        Dim con As Integer
        res = Split(TextBox12.Text, ",")
        con = UBound(res)
        If con > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking a field that still shows the "0,00" placeholder empties it, so typing starts
        ' from a blank field.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If (Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        ' Same rule as TextBox12: an empty value becomes "0,00", and more than one comma resets it
        ' with a message.
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim res() As String
        Dim con As Integer
        res = Split(TextBox14.Text, ",")
        con = UBound(res)
        If con > 1 Then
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
        ' And binds tighter than Or, so the inner test reads TextBox20 filled, or both TextBox21
        ' and TextBox19 filled. A ComboBox4 entry is required in every enabling case.
        If (Button3.Enabled And ComboBox4.Text <> "") Or ((TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") And ComboBox4.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' The row is inserted first, then totals are updated, then decimals are adjusted, in this
        ' order.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()
        Button2.Visible = False
    End Sub

End Class
