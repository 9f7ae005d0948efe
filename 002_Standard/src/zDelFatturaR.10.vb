' Event handlers for an invoice-editing form that lists invoice lines in DataGridView1, keeps
' running totals in DataGridView2 and DataGridView3, and previews the invoice for printing. The
' two fill routines load ComboBox2 and ComboBox4 from MySQL tables through the shared
' objConnection, opening it if closed and always leaving it closed afterwards. Numeric text boxes
' accept only digits, backspace and comma, with the comma as the decimal separator. Adding a line
' must call inserisciriga before aggiornatotali, because the totals are read from the grid's last
' row. The printer name, when set, comes from Principale.TextBox8.
Imports MySql.Data.MySqlClient
Imports System.IO
Partial Public Class zDelFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a print preview only when a value other than "Selezionare" is chosen in ComboBox1. It
    ''' first sets NumPagine and NumeroRighe, then picks PrintDocument2 or PrintDocument1 according
    ''' to TextBox11.MaxLength.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not ComboBox1.Text = "Selezionare" Then
            ' In this branch every grid row is counted as one printed line, at 20 lines per page.
            If TextBox11.MaxLength = 36 Then
                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = DataGridView1.Rows.Count
                    ' Int(1 + n / 20 - 0.01) rounds the page count up. For example, 20 rows give
                    ' Int(1.99) = 1 page and 21 rows give Int(2.04) = 2 pages.
                    NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
                End If
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument2
                ' An empty TextBox8 leaves the document's default printer in place.
                If Not Principale.TextBox8.Text = "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()
            Else
                ' Zeroes these form-level counters before PrintDocument1 is previewed; the other
                ' branch leaves them as they are.
                STARTC = 0
                ENDC = 0
                RIGHEfatte = 0
                RigaI = 0

                If DataGridView1.Rows.Count = 0 Then
                    NumPagine = 1
                    NumeroRighe = 0
                Else
                    NumeroRighe = 0
                    ' An empty column 3 text still counts as one line, since (0 - 1) \ 35 is 0
                    ' under integer division, plus 1.
                    For X = 0 To DataGridView1.Rows.Count - 1
                        ' Each invoice line takes (length - 1) \ 35 + 1 printed lines for its
                        ' column 3 text. For example, 34 characters give 1 line, 35 give 1 and 70
                        ' give 2.
                        NumeroRighe = NumeroRighe + ((DataGridView1.Rows(X).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
                    Next
                    ' Each row adds at least 1, so equality means no description wraps. Only then
                    ' are 20 lines per page allowed; if any row wraps, the page holds 14.
                    If NumeroRighe = DataGridView1.Rows.Count Then
                        RigheAssegnatePerPagina = 20
                    Else
                        RigheAssegnatePerPagina = 14
                    End If
                    ' Same rounding-up formula as above. For example, 30 lines at 14 per page give
                    ' Int(1 + 2.14 - 0.01) = 3 pages, and 28 lines give Int(2.99) = 2 pages.
                    NumPagine = Int(1 + (NumeroRighe / RigheAssegnatePerPagina - 0.01))
                End If
                PrintPreviewDialog1 = New PrintPreviewDialog
                PrintPreviewDialog1.Document = PrintDocument1
                If Not Principale.TextBox8.Text = "" Then
                    PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
                End If
                PrintPreviewDialog1.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marking every key as handled discards typed characters, so the text can change only by
    ''' picking from the list.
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

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Picking a client enables Button3, which opens ModCliente, and reloads the client data
        ' through riempidaticlienti.
        Button3.Enabled = True
        Call riempidaticlienti()
        'PER ABILITARE O DISABILITARE IL PULSANTE DI SALVATAGGIO:
        If DataGridView1.RowCount > 0 And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Call riempidaticlienti()
    End Sub
    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of table Misura. It first runs a count query, then
    ''' reads exactly that many rows from a second query. Any runtime error jumps to fine, which
    ''' closes the reader and the connection, shows a message and logs the error.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo fine
        Dim mytableM As String
        Dim appM As MySqlCommand
        Dim RSM As MySqlDataReader
        Dim NumeroElemM As Integer
        Dim mysqlM As String
        Dim XIM As MySqlCommand
        Dim RSIM As MySqlDataReader
        Dim ndM As Integer
        Dim indexM As Integer
        Dim strErrM() As String

        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Ricavo quanti elementi ha la tabella Misura per fare il ciclo For
        mysqlM = "SELECT count(*) FROM Misura "
        appM = New MySqlCommand(mysqlM, objConnection)
        mytableM = Nothing
        RSM = appM.ExecuteReader
        RSM.Read()
        NumeroElemM = CType(RSM.Item(0), Integer)
        RSM.Close()
        If NumeroElemM > 0 Then
            mysqlM = "SELECT Nome FROM Misura "
            XIM = New MySqlCommand(mysqlM, objConnection)
            RSIM = XIM.ExecuteReader
            ' The loop runs count times, so it depends on the Nome query returning at least as
            ' many rows as the earlier count reported.
            For ndM = 0 To NumeroElemM - 1
                RSIM.Read()
                ComboBox2.Items.Add(RSIM.Item(0))
            Next
            RSIM.Close()
        End If
        ' The connection is closed here even if a caller had opened it beforehand.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            strErrM = {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strErrM))
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            Exit Sub
        Else
        End If

' This is reached both by normal fall-through and by error jumps; with Err.Number at 0, nothing
' happens.
fine:
        If Err.Number <> 0 Then
            If RSIM IsNot Nothing AndAlso Not RSIM.IsClosed Then RSIM.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            strErrM = {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strErrM))
            ' The log line goes to Error.log in the application folder. It holds day/month/year,
            ' hour:minute, the error number, Err.Erl and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            ' Clearing the error keeps the Err state from carrying over to later code.
            Err.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, but it fills ComboBox4 from the Nome column of
    ''' table Pagamento. ComboBox4 having text is one of the conditions for enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo fine
        Dim mytableM As String
        Dim appM As MySqlCommand
        Dim RSM As MySqlDataReader
        Dim NumeroElemM As Integer
        Dim mysqlM As String
        Dim XIM As MySqlCommand
        Dim RSIM As MySqlDataReader
        Dim ndM As Integer
        Dim indexM As Integer
        Dim strErrM() As String

        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Ricavo quanti elementi ha la tabella Pagamento per fare il ciclo For
        mysqlM = "SELECT count(*) FROM Pagamento "
        appM = New MySqlCommand(mysqlM, objConnection)
        mytableM = Nothing
        RSM = appM.ExecuteReader
        RSM.Read()
        NumeroElemM = CType(RSM.Item(0), Integer)
        RSM.Close()
        If NumeroElemM > 0 Then
            mysqlM = "SELECT Nome FROM Pagamento "
            XIM = New MySqlCommand(mysqlM, objConnection)
            RSIM = XIM.ExecuteReader
            For ndM = 0 To NumeroElemM - 1
                RSIM.Read()
                ComboBox4.Items.Add(RSIM.Item(0))
            Next
            RSIM.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            strErrM = {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strErrM))
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            Exit Sub
        Else
        End If
fine:
        If Err.Number <> 0 Then
            If RSIM IsNot Nothing AndAlso Not RSIM.IsClosed Then RSIM.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            strErrM = {"Unexpected error", Str(Err.Number), " in Form ", Me.Name.ToString, vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."}
            MsgBox(String.Concat(strErrM))
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " + Err.Description + vbCrLf)
            Err.Clear()
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Only digits, backspace (8) and comma (44) get through. A pasted value is not filtered
        ' here, which is why the Leave handler also checks the text.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        'TextBoxQuantita
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim arrayQ() As String
        Dim nQ As Integer
        ' UBound of the split is the number of commas. For example, "1,5" gives 1 and is kept,
        ' while "1,2,3" gives 2 and is cleared.
        arrayQ = Split(TextBox10.Text, ",")
        nQ = UBound(arrayQ)
        If nQ > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An empty amount becomes "0,00" on leaving. A value with more than one comma is also
        ' reset to "0,00".
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim arrayU() As String
        Dim nU As Integer
        arrayU = Split(TextBox12.Text, ",")
        nU = UBound(arrayU)
        If nU > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking clears the "0,00" default so the user can type over it; any other value is left
        ' as it is.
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
    ''' Same rules as TextBox12: empty or multi-comma text becomes "0,00".
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim arrayU() As String
        Dim nU As Integer
        arrayU = Split(TextBox14.Text, ",")
        nU = UBound(arrayU)
        If nU > 1 Then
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
        ' Button6 is enabled only when Button3 is enabled, which happens once a client has been
        ' chosen, and a payment is selected in ComboBox4.
        If Button3.Enabled = True And Not ComboBox4.Text = "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' The order matters, because aggiornatotali adds the values of DataGridView1's last row,
        ' which must be the one inserisciriga just added.
        Call inserisciriga()
        Call aggiornatotali()

    End Sub
    ''' <summary>
    ''' Adds the newest invoice line to the running totals: one row of DataGridView2 per rate, plus
    ''' one overall row in DataGridView3.
    ''' </summary>
    Private Sub aggiornatotali()

        Dim punto As Integer = 0
        Dim IVA As String = ComboBox3.Text
        Dim Percentuale As Integer

        ' Maps the rate text to a DataGridView2 row: "Esente" to 0, "4" to 1, "10" to 2 and "20"
        ' to 3. Any other text leaves punto at 0, so the line lands in the first row.
        Select Case IVA
            Case Is = "Esente"
                punto = 0
                Percentuale = 0
            Case Is = "4"
                punto = 1
                Percentuale = 4
            Case Is = "10"
                punto = 2
                Percentuale = 10
            Case Is = "20"
                punto = 3
                Percentuale = 20
        End Select

        DataGridView2.Rows.Item(punto).Cells(0).Value = (DataGridView2.Rows.Item(punto).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1
        ' Multiplying the cell by 1 makes the late-bound value numeric before it is added. For
        ' example, rate "10" with cells 5, 7 and 8 at 100, 10 and 110 adds those values to row 2,
        ' columns 0, 2 and 3.
        DataGridView2.Rows.Item(punto).Cells(2).Value = DataGridView2.Rows.Item(punto).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView2.Rows.Item(punto).Cells(3).Value = (DataGridView2.Rows.Item(punto).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1

        ' Cells 7 and 8 of the new line are also added to the single overall row, in columns 0 and
        ' 1; cell 5 is not carried into this row.
        DataGridView3.Rows.Item(0).Cells(0).Value = DataGridView3.Rows.Item(0).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1
        DataGridView3.Rows.Item(0).Cells(1).Value = DataGridView3.Rows.Item(0).Cells(1).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1


    End Sub

End Class
