' Adds behaviour to the zVisualDDT form: a paged print preview, lists in ComboBox2 and ComboBox4
' filled from the MySQL tables Misura and Pagamento, keystroke and focus-loss checks on numeric
' text boxes, and line insertion with running totals. Button5 calls inserisciriga and then
' aggiornatotali, which adds the newest DataGridView1 line into DataGridView2 (one row per rate
' picked in ComboBox3) and DataGridView3. Both list fillers share objConnection: they open it if
' needed and leave it closed. Every routine with an error label shows a message box and appends a
' line to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        ' An empty grid still previews as one page with zero rows.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count

            ' This yields the number of pages needed at 20 rows per page, rounded up: 20 rows give
            ' Int(0.99)=0, so 1 page; 21 rows give Int(1.04)=1, so 2 pages; 40 rows give
            ' Int(1.99)=1, so 2 pages.
            NumPagine = 1 + Int((DataGridView1.Rows.Count / 20) - 0.01)

        End If

        ' A new preview dialog is built on each click, but it always renders the same
        ' PrintDocument1.
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument1

        ' The printer named in Principale.TextBox8 is used when that box is filled; otherwise the
        ' document keeps its current printer.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()


    End Sub


    ''' <summary>
    ''' Every keystroke is swallowed, so the rate can only be picked from the list. aggiornatotali
    ''' matches this text against fixed values.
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
    ''' Picking a customer enables Button3 and refreshes the customer data.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()

        ' Button6 is enabled only when the grid already holds lines and a payment has been chosen
        ' in ComboBox4.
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
    ''' Fills ComboBox2 with the Nome column of Misura in two steps: a count query first, then a
    ''' read of exactly that many rows.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo Errore_di_riempimento


        Dim num_records As Integer
        ComboBox2.Items.Clear()

        ' The connection is opened only if it is closed. It is closed at the end even if it was
        ' open before the call.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql As String
        Sql = "SELECT count(*) FROM Misura "
        Dim objCommand As New MySqlCommand(Sql, objConnection)

        Dim objMydatareader As MySqlDataReader = objCommand.ExecuteReader()

        ' count(*) always returns one row, so a single Read is enough.
        objMydatareader.Read()
        num_records = objMydatareader(0)

        'Establish data reader and command objects

        objMydatareader.Close()
        If num_records > 0 Then

            Sql = "SELECT Nome FROM Misura "

            ' The count reader was closed just above, which is required because a MySqlConnection
            ' allows only one open data reader at a time.
            Dim objCommand1 As New MySqlCommand(Sql, objConnection)

            Dim objMydatareader1 As MySqlDataReader = objCommand1.ExecuteReader()

            ' The result of Read is not checked. The loop takes the row count from the first
            ' query, so both queries must see the same number of rows.
            For k As Integer = 0 To num_records - 1
                objMydatareader1.Read()

                ComboBox2.Items.Add(objMydatareader1(0))

            Next
            objMydatareader1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub



Errore_di_riempimento:
        ' On any failure the user sees the error number, a line is appended to Error.log with
        ' day/month/year and hour:minute, and the connection is closed so the next fill can reopen
        ' it.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Contenuto As String = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(Contenuto, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + _
                   DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If

            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox4 from the Nome column of Pagamento using the same count-then-read pattern and
    ''' connection handling as riempiMisura. The text of ComboBox4 is one of the conditions that
    ''' enable Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo Errore_di_riempimento

        Dim num_records As Integer
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Sql As String
        Sql = "SELECT count(*) FROM Pagamento "
        Dim objCommand As New MySqlCommand(Sql, objConnection)

        Dim objMydatareader As MySqlDataReader = objCommand.ExecuteReader()

        objMydatareader.Read()
        num_records = objMydatareader(0)

        'Establish data reader and command objects

        objMydatareader.Close()
        If num_records > 0 Then

            Sql = "SELECT Nome FROM Pagamento "

            Dim objCommand1 As New MySqlCommand(Sql, objConnection)

            Dim objMydatareader1 As MySqlDataReader = objCommand1.ExecuteReader()

            For k As Integer = 0 To num_records - 1
                objMydatareader1.Read()

                ComboBox4.Items.Add(objMydatareader1(0))

            Next
            objMydatareader1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub



Errore_di_riempimento:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Contenuto As String = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(Contenuto, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + _
                    DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If

            Exit Sub
        End If
    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Accepts only digits, backspace (code 8) and the comma (code 44), which serves as the
        ' decimal separator. Any other character is discarded.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""

        End If
        Dim appoggio() As String
        Dim appoggio2 As Integer

        ' The text is rejected only when it holds more than one comma. For "1,5", Split gives two
        ' parts and UBound is 1, so it is kept. For "1,2,3", UBound is 2, so the box is cleared.
        appoggio = Split(TextBox10.Text, ",")
        appoggio2 = UBound(appoggio)
        If appoggio2 > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An empty amount becomes the placeholder "0,00". A value with more than one comma is also
        ' reset to "0,00".
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"

        End If
        Dim appoggio() As String
        Dim appoggio2 As Integer

        appoggio = Split(TextBox12.Text, ",")
        appoggio2 = UBound(appoggio)
        If appoggio2 > 1 Then

            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub



    ''' <summary>
    ''' Clicking removes the "0,00" placeholder so the user can type a fresh amount. Entering the
    ''' box with Tab does not clear it.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"

        End If
        Dim appoggio() As String
        Dim appoggio2 As Integer

        appoggio = Split(TextBox14.Text, ",")
        appoggio2 = UBound(appoggio)
        If appoggio2 > 1 Then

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
        ' Button3 is enabled by the customer selection, so Button6 requires a chosen customer and
        ' a chosen payment. This check runs before the new line is inserted.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The row count is taken before the insert, so the comparison below can detect whether a
        ' line was really added.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        ' The totals depend on the row that was just inserted, so this call must follow
        ' inserisciriga. A line that inserisciriga removes again adds no totals.
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the values of the last DataGridView1 row into the totals. It relies on inserisciriga
    ''' having appended that row at the end. Its preconditions are at least four rows in
    ''' DataGridView2 and one in DataGridView3; an index outside that range goes to the error label.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo Errore_di_riempimento

        Dim IVA As Integer
        Dim IVA_appoggio As Integer
        ' The rate text selects a DataGridView2 row: "Esente" selects 0, "4" selects 1, "10"
        ' selects 2 and "20" selects 3. Any other text leaves IVA_appoggio at 0, so the amounts go
        ' into the "Esente" row.
        Select Case ComboBox3.Text
            Case "Esente"
                IVA_appoggio = 0
                IVA = 0
            Case "4"
                IVA_appoggio = 1
                IVA = 4
            Case "10"
                IVA_appoggio = 2
                IVA = 10
            Case "20"
                IVA_appoggio = 3
                IVA = 20
        End Select

        ' Cells 5, 7 and 8 of the new line go into cells 0, 2 and 3 of the selected row. For
        ' example, with rate "10" and cell 7 equal to 50, row 2's cell 2 goes from 100 to 150.
        DataGridView2.Rows(IVA_appoggio).Cells(0).Value = (DataGridView2.Rows(IVA_appoggio).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the new value by 1 makes it numeric before the addition, so the late-bound
        ' cell values are summed rather than joined as text.
        DataGridView2.Rows(IVA_appoggio).Cells(2).Value = DataGridView2.Rows(IVA_appoggio).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)

        DataGridView2.Rows(IVA_appoggio).Cells(3).Value = (DataGridView2.Rows(IVA_appoggio).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' DataGridView3 row 0 keeps grand totals of cells 7 and 8 across all rates.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)


        Exit Sub



Errore_di_riempimento:
        ' This handler only reports and logs the error, because no connection is used here. A
        ' failed line leaves the totals partly updated.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " + Me.Name.ToString + vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim Contenuto As String = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(Contenuto, DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + _
                  DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" + Err.Erl.ToString + " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)

            Exit Sub
        End If

    End Sub
End Class
