' Handles the line-entry part of the VisualDDT form. riempiMisura and riempiPagamento fill
' ComboBox2 and ComboBox4 from the Misura and Pagamento tables over the shared objConnection. The
' key and leave handlers keep TextBox10, TextBox12 and TextBox14 to digits with at most one comma.
' Any change to those fields, TextBox11, ComboBox2 or ComboBox3 re-checks whether Button5 may add
' a line. Button5_Click calls inserisciriga and, only if a row appeared, aggiornatotali adds that
' last row into the per-rate grid DataGridView2 and the footer grid DataGridView3.
Partial Public Class VisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared with 0 in ComboBox3_SelectedIndexChanged: when it equals 0, choosing a rate other
    ''' than Esente hides the exemption controls; any other value leaves them as they are.
    ''' </summary>
    Dim ARTIVA As Object

    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Marking every typed character handled means ComboBox2 is set by picking from its list rather
    ''' than by typing.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same blocking of typed characters, for ComboBox1.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Enabling Button3 here is what Button5_Click later checks before enabling Button6; this
    ''' handler itself enables Button6 only when DataGridView1 already has a line and ComboBox4
    ''' holds a payment.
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

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Counts the Misura rows first, then reads the Nome column exactly that many times into
    ''' ComboBox2, so the loop length comes from the count query and not from Read's return value.
    ''' With an empty table nothing is read and the list stays cleared. Any error jumps to
    ''' errHandler.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo errHandler
        ComboBox2.Items.Clear()
        ' objConnection is shared by the form's methods, so it is opened here only when closed and
        ' closed again before a normal exit.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'archivio Misura
        Dim strSql As String
        Dim nRecord As Integer
        strSql = "SELECT count(*) FROM Misura "
        Dim objCommand As New System.Data.OleDb.OleDbCommand(strSql, objConnection)
        Dim objReader As System.Data.OleDb.OleDbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        nRecord = objReader(0)
        objReader.Close()
        If nRecord > 0 Then
            strSql = "SELECT Nome FROM Misura "
            Dim objCommand1 As New System.Data.OleDb.OleDbCommand(strSql, objConnection)
            Dim objReader1 As System.Data.OleDb.OleDbDataReader = objCommand1.ExecuteReader()
            For r As Integer = 0 To nRecord - 1
                objReader1.Read()
                ComboBox2.Items.Add(objReader1(0))
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
        'gestione vettore errori
errHandler:
        ' Shows the error number and form name, then appends one line to Error.log in the
        ' application folder with day/month/year, hour:minute, error number, Erl, form name and
        ' description; the date and time parts are not zero-padded.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strLog As String = Application.StartupPath & "\" & "Error.log"
            System.IO.File.AppendAllText(strLog, String.Concat(Date.Now.Day.ToString(), "/", Date.Now.Month.ToString(), "/", Date.Now.Year.ToString(), " Ora:", _
            Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", _
            Err.Number, " Line:", _
            Err.Erl, " in Form ", Me.Name.ToString(), " - Descrizione Tecnica: ", _
            Err.Description, vbNewLine))
        End If
    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, filling ComboBox4 from Pagamento.Nome; the
    ''' ComboBox4 text is what the Button6 checks look at.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo errHandler
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'archivio Pagamento
        Dim strSql As String
        Dim nRecord As Integer
        strSql = "SELECT count(*) FROM Pagamento "
        Dim objCommand As New System.Data.OleDb.OleDbCommand(strSql, objConnection)
        Dim objReader As System.Data.OleDb.OleDbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        nRecord = objReader(0)
        objReader.Close()
        If nRecord > 0 Then
            strSql = "SELECT Nome FROM Pagamento "
            Dim objCommand1 As New System.Data.OleDb.OleDbCommand(strSql, objConnection)
            Dim objReader1 As System.Data.OleDb.OleDbDataReader = objCommand1.ExecuteReader()
            For r As Integer = 0 To nRecord - 1
                objReader1.Read()
                ComboBox4.Items.Add(objReader1(0))
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
        'gestione vettore errori
errHandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strLog As String = Application.StartupPath & "\" & "Error.log"
            System.IO.File.AppendAllText(strLog, String.Concat(Date.Now.Day.ToString(), "/", Date.Now.Month.ToString(), "/", Date.Now.Year.ToString(), " Ora:", _
            Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", _
            Err.Number, " Line:", _
            Err.Erl, " in Form ", Me.Name.ToString(), " - Descrizione Tecnica: ", _
            Err.Description, vbNewLine))
        End If
    End Sub

    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and the comma (code 44), the decimal separator
    ''' these fields use; any other key is marked handled and dropped.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Splitting on the comma gives UBound 1 for one comma, so "2,5" passes, while "2,5,1" yields
    ''' UBound 2 and the field is cleared with a message. An empty quantity stays empty, which keeps
    ''' Button5 disabled.
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim arrNumeri() As String = Split(TextBox10.Text, ",")
        Dim i As Integer = UBound(arrNumeri)
        If i > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Button5 is enabled only when the quantity, TextBox11, TextBox12, TextBox14, ComboBox2 and
    ''' ComboBox3 are all filled and TextBox14 is not greater than TextBox12 times the quantity.
    ''' With a comma-decimal culture, 2,50 times 3 gives 7,5, so 8 in TextBox14 disables the button
    ''' and 7 enables it. On Error Resume Next skips a failed conversion, leaving that local at 0.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text * 1
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (prezzo > totale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same enabling rule as TextBox10_TextChanged, rerun when TextBox11 changes.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text * 1
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (prezzo > totale) Then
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

    ''' <summary>
    ''' An empty amount becomes 0,00, and more than one comma, as in "1,2,3" with UBound 2, resets
    ''' it to 0,00 with a message.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        Dim arrNumeri() As String = Split(TextBox12.Text, ",")
        Dim i As Integer = UBound(arrNumeri)
        If i > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Clicking into a field still showing 0,00 empties it for fresh input; TextBox12_Leave puts
    ''' 0,00 back if it is left empty.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same enabling rule; when TextBox14 is filled, the extra assignment gives prezzo the same
    ''' value as the line above.
    ''' </summary>
    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            prezzo = TextBox14.Text
        End If
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (prezzo > totale) Then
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
    ''' Same empty and multiple-comma handling as TextBox12_Leave, applied to TextBox14.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim arrNumeri() As String = Split(TextBox14.Text, ",")
        Dim i As Integer = UBound(arrNumeri)
        If i > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Same 0,00 clearing as TextBox12_MouseClick.
    ''' </summary>
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same enabling rule, rerun when TextBox14 changes.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text * 1
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (prezzo > totale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same enabling rule; here TextBox14 is converted to Double implicitly, without the
    ''' multiplication by 1.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (prezzo > totale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim prezzo As Double = TextBox14.Text
        Dim totale As Double = TextBox12.Text * 1 * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not (prezzo > totale) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Esente shows the exemption controls ComboBox6, TextBox13, Label17 and Label18; other
        ' rates hide them only when ARTIVA is 0, otherwise they keep their current visibility.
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

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button3 is turned on in ComboBox1_SelectedIndexChanged, so Button6 becomes available
        ' here once that has happened and a payment is set in ComboBox4.
        If Button3.Enabled And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Keep this order, because aggiornatotali adds up the last grid row and would count the
        ' previous line if it ran first.
        ' A line that inserisciriga refuses adds no row and no totals.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds the last row of DataGridView1 into running totals. Cells 5, 7 and 8 (taxable, VAT,
    ''' total per the inline notes) go into columns 0, 2 and 3 of the DataGridView2 row for the rate
    ''' in ComboBox3, and cells 7 and 8 also go into DataGridView3 row 0. It must run right after
    ''' inserisciriga, while ComboBox3 still holds that line's rate. Rows 0 to 3 of DataGridView2
    ''' and row 0 of DataGridView3 must already exist, or the error handler is reached.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo errHandler
        Dim r As Integer
        Dim c As Integer = 0
        Dim Aliquota As String = ComboBox3.Text
        ' Maps the rate text to a DataGridView2 row: Esente row 0, 4 row 1, 10 row 2, 20 row 3;
        ' any other text leaves c at 0, so the amounts go into the Esente row.
        Select Case Aliquota
            Case "Esente"
                c = 0 'imponibile
                r = 0 'nessuna aliquota
            Case "4"
                c = 1 'imponibile
                r = 4 '4% aliquota
            Case "10"
                c = 2 'imponibile
                r = 10 '10% aliquota
            Case "20"
                c = 3 'imponibile
                r = 20 '20% aliquota
        End Select
        ' Example: rate 10 and a last line with 100, 10 and 110 in cells 5, 7 and 8 add 100, 10
        ' and 110 to row 2, columns 0, 2 and 3, and 10 and 110 to the footer cells.
        DataGridView2.Rows(c).Cells(0).Value = (DataGridView2.Rows(c).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1 'imponibile
        DataGridView2.Rows(c).Cells(2).Value = (DataGridView2.Rows(c).Cells(2).Value) + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1) 'iva
        DataGridView2.Rows(c).Cells(3).Value = (DataGridView2.Rows(c).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1 'totale
        'aggiorna stampa totali in calce
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)

        Exit Sub
        'gestione vettore errori
errHandler:
        ' Same message and Error.log entry as in riempiMisura; cells already updated before the
        ' failure keep their new values.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim strLog As String = Application.StartupPath & "\" & "Error.log"
            System.IO.File.AppendAllText(strLog, String.Concat(Date.Now.Day.ToString(), "/", Date.Now.Month.ToString(), "/", Date.Now.Year.ToString(), " Ora:", _
            Date.Now.Hour, ":", Date.Now.Minute, " - Error Number: ", _
            Err.Number, " Line:", _
            Err.Erl, " in Form ", Me.Name.ToString(), " - Descrizione Tecnica: ", _
            Err.Description, vbNewLine))
        End If
    End Sub

End Class
