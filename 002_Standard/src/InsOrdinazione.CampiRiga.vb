' Handles the order header and line-entry fields of the form. ComboBox2 and ComboBox4 are filled
' from the Misura and Pagamento tables over the shared objConnection. Quantity, price and discount
' text boxes accept only digits, backspace and commas. After every edit the code recomputes which
' buttons may be used. Amounts stay comma-decimal strings in text boxes and grid cells, and CDbl
' converts them only for comparisons. Clicking Button5 inserts a row into DataGridView1, refreshes
' the totals, then pads the new row and the total grids to two decimals.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class InsOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' sistemadecimali reads rows 0 to 3 of this grid, so it must hold at least four rows whenever
    ''' Button5 is clicked.
    ''' </summary>
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

#Region "Gestione Testa Ordine"

#Region "Combo Testata"

    ''' <summary>
    ''' Dropping every typed character leaves list selection as the only way to set ComboBox3's
    ''' text, so checks such as the "Esente" comparison always see a list entry; arrow keys raise no
    ''' KeyPress, so keyboard navigation of the list still works.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same for ComboBox2, whose entries come from riempiMisura.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
    End Sub

    ''' <summary>
    ''' Show opens ModCliente without blocking, so this handler returns at once and nothing here
    ''' waits for the customer edit to finish.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'Conferma cliente

        ModCliente.Show()


    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True 'Riattiva possibilità di usare il pulsante Modifica Cliente (o ConfermaCliente)

        riempidaticlienti()

        ' VB's And does not short-circuit, so both parts are always evaluated; Button5_Click sets
        ' Button6 under a different condition (Button3 enabled plus a ComboBox4 entry), and
        ' whichever runs last decides.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Reloads the customer data as a new ComboBox1 selection does, but leaves Button3 and Button6
    ''' untouched.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Counts the Misura rows, then reads exactly that many Nome values from a second query into
    ''' ComboBox2. With On Error GoTo, control reaches errore on success as well as on failure, and
    ''' Err.Number tells the two apart.
    ''' </summary>
    Private Sub riempiMisura()
        'riempie combobox2 Misura
        On Error GoTo errore

        ' Clearing first keeps repeated calls from duplicating entries; with zero rows the combo
        ' simply stays empty.
        ComboBox2.Items.Clear()

        ' The connection is closed again at the end even if it was already open on entry, so a
        ' caller must not expect it to stay open after this call.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSQL = "SELECT count(*) FROM Misura "
        Dim commando As New OleDbCommand(sSQL, objConnection)
        Dim objReader As OleDbDataReader = commando.ExecuteReader

        objReader.Read()

        Dim conta As Integer = objReader(0)
        objReader.Close()

        If conta > 0 Then

            sSQL = "SELECT Nome FROM Misura "
            Dim objCommand As New OleDbCommand(sSQL, objConnection)
            Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader

            Dim i As Integer

            ' The loop trusts the earlier count: if the second query returns fewer rows, Read
            ' returns False, Item(0) raises, and the handler runs with the list only partly
            ' filled.
            For i = 0 To conta - 1

                objDataReader.Read()
                ComboBox2.Items.Add(objDataReader.Item(0))

            Next

            objDataReader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:
        ' On failure it shows a message, appends one line to Error.log in the startup folder with
        ' the date, time, error number, form name and description, and closes the connection; the
        ' sub then returns normally, so the caller carries on.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SALVA NEL FILE ERRORI
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
        Else
            'ALTRI CONTROLLI NEL CASO DI SUCCESSO
        End If

    End Sub

    ''' <summary>
    ''' Same two-query sequence, connection handling and error logging as riempiMisura, applied to
    ''' Pagamento.Nome and ComboBox4; Button6 stays disabled until ComboBox4 has text.
    ''' </summary>
    Private Sub riempiPagamento()
        'riempie combobox PAGAMENTO
        On Error GoTo errore

        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSQL = "SELECT count(*) FROM Pagamento "
        Dim commando As New OleDbCommand(sSQL, objConnection)
        Dim objReader As OleDbDataReader = commando.ExecuteReader

        objReader.Read()

        Dim conta As Integer = objReader(0)
        objReader.Close()

        If conta > 0 Then

            sSQL = "SELECT Nome FROM Pagamento "
            Dim objCommand As New OleDbCommand(sSQL, objConnection)
            Dim objDataReader As OleDbDataReader = objCommand.ExecuteReader

            Dim i As Integer

            For i = 0 To conta - 1

                objDataReader.Read()
                ComboBox4.Items.Add(objDataReader.Item(0))

            Next

            objDataReader.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            'SALVA NEL FILE ERRORI
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString + "/" + DateTime.Now.Month.ToString + "/" + DateTime.Now.Year.ToString + " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State <> ConnectionState.Closed Then
                objConnection.Close()
            End If
        Else
            'ALTRI CONTROLLI NEL CASO DI SUCCESSO
        End If

    End Sub

#End Region

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        ' Allows digits, backspace (8) and comma (44); a second comma can still be typed, which
        ' TextBox10_Leave catches.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim arr() As String
        Dim iCount As Integer

        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        'se scrive più di  una virgola avvisa
        arr = Split(TextBox10.Text, ",")                      ' Split the string.
        ' UBound equals the number of commas: "2,5" gives 1 and is kept, "2,5,1" gives 2 and is
        ' cleared with a message. An empty quantity stays empty, unlike price and discount, which
        ' default to "0,00".
        iCount = UBound(arr)             ' Get number of substrings - 1.

        If iCount > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' The Button5 rule below is repeated in six handlers (TextBox10, TextBox11, TextBox12,
    ''' TextBox14, ComboBox2, ComboBox3), so any change to it must be made in all six.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' Under Resume Next, a CDbl that fails (empty text or a lone comma) skips its whole
        ' assignment and leaves the variable at 0 instead of leaving the handler.
        On Error Resume Next
        Dim dSconto As Double
        Dim dTotale As Double

        ' CDbl parses with the current culture, so "2,5" reads as 2.5 only where the comma is the
        ' decimal separator.
        dSconto = CDbl(TextBox14.Text) * 1
        dTotale = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        ' Example: price "10,00", quantity "3", discount "5,00" gives a total of 30, and 5 <= 30
        ' enables Button5; a discount of "40,00" disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And dSconto <= dTotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' TextBox11 is only checked for non-empty text; its value takes no part in the total.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim dSconto As Double
        Dim dTotale As Double

        dSconto = CDbl(TextBox14.Text) * 1
        dTotale = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And dSconto <= dTotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        ' Same character filter as the quantity box, applied to the price.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        Dim arr() As String
        Dim iCount As Integer

        ' An empty price becomes "0,00", so it counts as filled in the Button5 check; more than
        ' one comma resets it to the same value.
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        'se scrive più di  una virgola avvisa
        arr = Split(TextBox12.Text, ",")                      ' Split the string.
        iCount = UBound(arr)             ' Get number of substrings - 1.

        If iCount > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick

        ' Clicking removes the "0,00" placeholder so typing starts in an empty box; any other
        ' value is left alone.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim dSconto As Double
        Dim dTotale As Double
        dSconto = CDbl(TextBox14.Text) * 1
        If TextBox14.Text <> "" Then dSconto = CDbl(TextBox14.Text)
        dTotale = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And dSconto <= dTotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button4 needs a price and a ComboBox3 choice other than "Esente"; the same rule is
        ' repeated in ComboBox3_SelectedIndexChanged.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If

    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress

        ' Same filter for the discount box.
        If Not IsNumeric(e.KeyChar) And Not (Asc(e.KeyChar) = 8) And Not (Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim arr() As String
        Dim iCount As Integer

        ' An empty discount becomes "0,00", which passes dSconto <= dTotale for any non-negative
        ' total.
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        'se scrive più di  una virgola avvisa
        arr = Split(TextBox14.Text, ",")                      ' Split the string.
        iCount = UBound(arr)             ' Get number of substrings - 1.

        If iCount > 1 Then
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
        Dim dSconto As Double
        Dim dTotale As Double
        dSconto = CDbl(TextBox14.Text) * 1
        dTotale = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And dSconto <= dTotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' The range is dSconto > 0 and < 100.01, which for two-decimal input means 0,01 to 100,00:
        ' "100,00" enables Button9, while "100,01" and "0,00" do not.
        If dSconto > 0 And dSconto < 100.01 Then Button9.Enabled = True Else Button9.Enabled = False

    End Sub

    ''' <summary>
    ''' Selecting a ComboBox2 entry can complete the Button5 conditions, so the rule is rechecked
    ''' here.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim dSconto As Double
        Dim dTotale As Double
        dSconto = CDbl(TextBox14.Text)
        dTotale = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And dSconto <= dTotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' ComboBox3 takes part in both the Button5 and the Button4 rules, so both are rechecked.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim dSconto As Double
        Dim dTotale As Double
        dSconto = CDbl(TextBox14.Text)
        dTotale = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And dSconto <= dTotale Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If

    End Sub

#End Region

#Region "Gestione righe ORD"

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' numerofattura runs on every click, before the row is inserted, even when the insertion
        ' then fails.
        numerofattura()

        ' Button3 becomes enabled once a ComboBox1 customer is selected, so here it stands in for
        ' the grid row count used in ComboBox1_SelectedIndexChanged.
        If Button3.Enabled And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' sistemadecimali below reads the last grid row, so the row has to be inserted before it
        ' runs. A row that inserisciriga could not finish is gone again, and the totals stay as
        ' they are.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()
        If DataGridView1.Rows.Count = righe Then Exit Sub

        aggiornatotali()

        sistemadecimali()

        ' Button10 is hidden only after a row has really been added, because a failed insertion
        ' exits earlier.
        Button10.Visible = False

    End Sub

    ''' <summary>
    ''' Pads comma-decimal strings to two decimals in DataGridView1's last row (cells 4, 5, 7, 8),
    ''' DataGridView2 rows 0 to 3 and DataGridView3 row 0. With no error handler, a missing row
    ''' raises straight to Button5_Click. Examples: "12,5" becomes "12,50", "12," becomes "12,00",
    ''' "12" becomes "12,00", and "12,345" stays as it is.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim sConCat As Object = ""

        '****DATAGRID1

        Dim str As String = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value)
        Dim arr() As String = Split(str, ",")          ' Split the string.
        Dim iCount As Integer = UBound(arr)             ' Get number of substrings - 1.
        ' Exactly one comma: the position of the comma picks the padding. With no comma, as with
        ' an empty cell ("" splits into one empty element), ",00" is appended, so "" becomes
        ' ",00".
        If iCount = 1 Then
            ' A comma at Length - 2 means one digit follows it, so one "0" completes two decimals;
            ' two or more digits after it add nothing.
            If str.LastIndexOf(",") = str.Length - 2 Then
                sConCat = "0"
            ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                sConCat = "00"
            Else
                sConCat = ""
            End If
        Else
            sConCat = ",00"
        End If
        ' The padded text is written back as a string, so the cell keeps string content for later
        ' reads.
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = str & sConCat

        str = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value)
        sConCat = ""
        arr = Split(str, ",")          ' Split the string.
        iCount = UBound(arr)             ' Get number of substrings - 1.
        If iCount = 1 Then
            If str.LastIndexOf(",") = str.Length - 2 Then
                sConCat = "0"
            ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                sConCat = "00"
            Else
                sConCat = ""
            End If
        Else
            sConCat = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = str & sConCat

        str = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value)
        sConCat = ""
        arr = Split(str, ",")          ' Split the string.
        iCount = UBound(arr)             ' Get number of substrings - 1.
        If iCount = 1 Then
            If str.LastIndexOf(",") = str.Length - 2 Then
                sConCat = "0"
            ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                sConCat = "00"
            Else
                sConCat = ""
            End If
        Else
            sConCat = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = str & sConCat

        str = CStr(DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value)
        sConCat = ""
        arr = Split(str, ",")          ' Split the string.
        iCount = UBound(arr)             ' Get number of substrings - 1.
        If iCount = 1 Then
            If str.LastIndexOf(",") = str.Length - 2 Then
                sConCat = "0"
            ElseIf str.LastIndexOf(",") = str.Length - 1 Then
                sConCat = "00"
            Else
                sConCat = ""
            End If
        Else
            sConCat = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = str & sConCat

        Dim sTmp As String = ""
        Dim n, j As Integer

        For n = 0 To 3
            For j = 0 To 3
                ' Column 1 of DataGridView2 is skipped; only columns 0, 2 and 3 are padded in each
                ' of the four rows.
                If j <> 1 Then
                    sTmp = CStr(DataGridView2.Rows(n).Cells(j).Value)
                    sConCat = ""
                    arr = Split(sTmp, ",")          ' Split the string.
                    iCount = UBound(arr)             ' Get number of substrings - 1.
                    If iCount = 1 Then
                        If sTmp.LastIndexOf(",") = sTmp.Length - 2 Then
                            sConCat = "0"
                        ElseIf sTmp.LastIndexOf(",") = sTmp.Length - 1 Then
                            sConCat = "00"
                        Else
                            sConCat = ""
                        End If
                    Else
                        sConCat = ",00"
                    End If
                    DataGridView2.Rows(n).Cells(j).Value = sTmp & sConCat
                End If
            Next
        Next

        sTmp = ""
        ' Only the first row of DataGridView3, cells 0 and 1, is padded, with the same rule as
        ' above.
        For j = 0 To 1
            sTmp = CStr(DataGridView3.Rows(0).Cells(j).Value)
            sConCat = ""
            arr = Split(sTmp, ",")          ' Split the string.
            iCount = UBound(arr)             ' Get number of substrings - 1.
            If iCount = 1 Then
                If sTmp.LastIndexOf(",") = sTmp.Length - 2 Then
                    sConCat = "0"
                ElseIf sTmp.LastIndexOf(",") = sTmp.Length - 1 Then
                    sConCat = "00"
                Else
                    sConCat = ""
                End If
            Else
                sConCat = ",00"
            End If
            DataGridView3.Rows(0).Cells(j).Value = sTmp & sConCat
        Next

    End Sub

#End Region

End Class
