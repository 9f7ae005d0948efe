' Manages the line-entry fields of the zVisualDDT form and keeps running totals for its lines. The
' input boxes accept only digits, backspace and comma, and two of them hold a "0,00" placeholder.
' ComboBox2 and ComboBox4 are filled from the Misura and Pagamento tables over objConnection.
' Every change to the fields re-checks whether Button5 may be enabled. Clicking Button5 inserts
' the line into DataGridView1 and, when a row was added, adds that last row's figures to the
' per-rate totals in DataGridView2 and the overall totals in DataGridView3.
Imports MySql.Data.MySqlClient

Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Compared with 0 when the rate in ComboBox3 changes: for a rate other than "Esente", the
    ''' extra fields are hidden only when this equals 0, and are otherwise left as they were.
    ''' </summary>
    Dim ARTIVA As Object

    ''' <summary>
    ''' Filled by riempiMisura with the Nome column of the Misura table; a non-empty choice here is
    ''' one of the conditions for enabling Button5.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox

#Region ""


    ''' <summary>
    ''' Marking each key press handled throws away typed characters, so this combo box, ComboBox2
    ''' and ComboBox1 can only be set by picking from their lists.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub


    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        zModCliente.Show()

    End Sub

    ''' <summary>
    ''' Button3 being enabled is read later by Button5_Click as the sign that ComboBox1 has a
    ''' selection.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button3.Enabled = True
        riempidaticlienti()
        ' Button6 needs at least one line in DataGridView1 and a payment chosen in ComboBox4.
        ' Because VB "And" evaluates both sides, both checks always run.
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
    ''' Reads in two steps on one connection: first the row count, then that many Nome values into
    ''' ComboBox2. When the count is 0, the list is left empty after the Clear.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo gestione_errore
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQLQuery As String, objCommand As MySqlCommand, objDataReader As MySqlDataReader, Indice As Integer, QTR As Integer
        ' The count sets how many times the second reader is advanced.
        SQLQuery = "SELECT count(*) FROM Misura "
        objCommand = New MySqlCommand(SQLQuery, objConnection)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        QTR = objDataReader(0)
        objDataReader.Close()
        If QTR > 0 Then
            SQLQuery = "SELECT Nome FROM Misura "
            objCommand = New MySqlCommand(SQLQuery, objConnection)
            objDataReader = objCommand.ExecuteReader
            ' Reads exactly QTR rows, so the loop relies on the table not shrinking between the
            ' two queries.
            For Indice = 0 To QTR - 1
                objDataReader.Read()
                ComboBox2.Items.Add(objDataReader(0))
            Next
            objDataReader.Close()
        End If
        ' The connection is opened only when it was closed and is closed again here, so on success
        ' it ends up closed after each call.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
gestione_errore:
        ' On failure, the reader and connection are closed first so the next query can open them
        ' again. The user then sees the error number, and a line with date, time, error number,
        ' Erl and description is appended to Error.log in the startup folder.
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                 "Contattare il Fornitore del Software per segnalare l'errore.")
        ' Scrive nel file di Log l'eventuale errore comparso all'interno del programma
        IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub

    ''' <summary>
    ''' Same count-then-read pattern as riempiMisura, filling ComboBox4, whose text gates Button6 in
    ''' ComboBox1_SelectedIndexChanged and Button5_Click.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo gestione_errore
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQLQuery As String, objCommand As MySqlCommand, objDataReader As MySqlDataReader, Indice As Integer, QTR As Integer
        SQLQuery = "SELECT count(*) FROM Pagamento "
        objCommand = New MySqlCommand(SQLQuery, objConnection)
        objDataReader = objCommand.ExecuteReader
        objDataReader.Read()
        QTR = objDataReader(0)
        objDataReader.Close()
        If QTR > 0 Then
            SQLQuery = "SELECT Nome FROM Pagamento "
            objCommand = New MySqlCommand(SQLQuery, objConnection)
            objDataReader = objCommand.ExecuteReader
            For Indice = 0 To QTR - 1
                objDataReader.Read()
                ComboBox4.Items.Add(objDataReader(0))
            Next
            objDataReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
gestione_errore:
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                 "Contattare il Fornitore del Software per segnalare l'errore.")
        ' Scrive nel file di Log l'eventuale errore comparso all'interno del programma
        IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through digits, backspace (code 8) and comma (code 44). For example, "5" and ","
        ' pass while "." and "a" are discarded. Pasted text is not filtered here, which is why the
        ' Leave handler checks the comma count again.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Unlike TextBox12 and TextBox14, an empty quantity stays empty instead of becoming "0,00".
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim conta As Integer, strLista() As String
        ' The number of commas is UBound of the split. For example, "12,5" splits into 2 parts
        ' (UBound 1) and is kept, while "1,2,3" gives UBound 2 and is cleared with a warning. An
        ' empty text gives UBound 0.
        strLista = Split(TextBox10.Text, ",")
        conta = UBound(strLista)
        If conta > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' Resume Next lets an empty or non-numeric field fail its conversion without an error box;
        ' the variable then keeps its default 0. The same enable check is repeated in every field
        ' handler.
        On Error Resume Next
        Dim TextBox14D As Double, costo As Double, tot As Double
        TextBox14D = TextBox14.Text * 1
        costo = TextBox12.Text * 1
        tot = costo * TextBox10.Text
        ' Button5 is enabled only when all six fields are filled and TextBox14 does not exceed
        ' quantity times price. For example, with quantity 3 and price 2,50 (read as 2.5 under a
        ' culture that uses comma decimals), tot is 7.5: TextBox14 = 5 enables the button, while 8
        ' disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TextBox14D <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim TextBox14D As Double, costo As Double, tot As Double
        TextBox14D = TextBox14.Text * 1
        costo = TextBox12.Text * 1
        tot = costo * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TextBox14D <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub


    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub


    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        ' An empty price is restored to the "0,00" placeholder, and more than one comma resets it
        ' to "0,00" with a warning.
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim conta As Integer, strLista() As String
        strLista = Split(TextBox12.Text, ",")
        conta = UBound(strLista)
        If conta > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking on the untouched placeholder clears it, so typing does not add to "0,00".
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim TextBox14D As Double, costo As Double, tot As Double
        TextBox14D = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            TextBox14D = TextBox14.Text
        End If

        costo = TextBox12.Text * 1
        tot = costo * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TextBox14D <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub


    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        ' Same placeholder and single-comma rule as TextBox12.
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim conta As Integer, strLista() As String
        strLista = Split(TextBox14.Text, ",")
        conta = UBound(strLista)
        If conta > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        ' Clears the "0,00" placeholder on click, as TextBox12 does.
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim TextBox14D As Double, costo As Double, tot As Double
        TextBox14D = TextBox14.Text * 1
        costo = TextBox12.Text * 1
        tot = costo * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TextBox14D <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing from ComboBox2 re-runs the same enable check, since it is one of the required
    ''' fields.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim TextBox14D As Double, costo As Double, tot As Double
        TextBox14D = TextBox14.Text
        costo = TextBox12.Text
        tot = costo * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TextBox14D <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim TextBox14D As Double, costo As Double, tot As Double
        TextBox14D = TextBox14.Text
        costo = TextBox12.Text
        ' Here tot is quantity × price, the same limit used by the text field handlers.
        tot = costo * TextBox10.Text
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And TextBox14D <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' "Esente" shows ComboBox6, TextBox13 and their labels. Any other rate hides them only
        ' when ARTIVA is 0.
        If ComboBox3.Text = "Esente" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True
        ElseIf ARTIVA = 0 Then
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The state of Button6 is decided before the insert: a client chosen (Button3 enabled) and
        ' a payment chosen are required, regardless of how many lines exist.
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Order matters: aggiornatotali reads the last row of DataGridView1, so the line must be
        ' inserted first. A line that inserisciriga refuses adds no row and no totals.
        Dim righe As Integer = DataGridView1.Rows.Count
        ' The row count taken just before this call is how a successful insert is detected.
        inserisciriga()
        If DataGridView1.Rows.Count > righe Then aggiornatotali()
    End Sub

    ''' <summary>
    ''' Adds only the newest line of DataGridView1 to the totals, so it must be called once per
    ''' inserted row; calling it again would count that line twice.
    ''' </summary>
    Private Sub aggiornatotali()
        On Error GoTo gestione_errore
        Dim valiva As Integer, iva As Integer
        valiva = 0
        ' The rate text picks the row of DataGridView2: "Esente" gives 0, "4" gives 1, "10" gives
        ' 2 and "20" gives 3. Any other text leaves valiva at 0, so that line is added to the
        ' "Esente" row.
        Select Case ComboBox3.Text
            Case "Esente"
                valiva = 0
                iva = 0
            Case "4"
                valiva = 1
                iva = 4
            Case "10"
                valiva = 2
                iva = 10
            Case "20"
                valiva = 3
                iva = 20
        End Select

        ' Cells 5, 7 and 8 of the new line go into cells 0, 2 and 3 of the rate row. For example,
        ' a line at rate "10" with 3 items, 30 taxable and 3 tax raises row 2 by 3, 30 and 3.
        DataGridView2.Rows(valiva).Cells(0).Value = (DataGridView2.Rows(valiva).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1 ' Qta Capi
        DataGridView2.Rows(valiva).Cells(2).Value = DataGridView2.Rows(valiva).Cells(2).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1 ' Valore Imponibile
        DataGridView2.Rows(valiva).Cells(3).Value = (DataGridView2.Rows(valiva).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1 'Valore Imposta

        ' DataGridView3 row 0 keeps the overall taxable amount and tax across all rates. In the
        ' example above, it grows by 30 and 3.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)  ' Valore Imponibile
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)   ' Valore Imposta

        Exit Sub
gestione_errore:
        ' This handler has no connection or reader to close, so it only shows the error number and
        ' appends the same log line as the loaders.
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
                 "Contattare il Fornitore del Software per segnalare l'errore.")
        ' Scrive nel file di Log l'eventuale errore comparso all'interno del programma
        IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
    End Sub
#End Region
End Class
