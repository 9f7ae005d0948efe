' Handles the row-entry part of a quote form: it fills the measure and payment lists from the
' database, restricts and validates the quantity, measure and price text boxes, and enables the
' add-row button only when every field is filled and the price does not exceed quantity times
' measure. Each text box and VAT-list change repeats that same check, so the button state follows
' whichever field changed last. Adding a row calls inserisciriga and then, if the grid grew,
' aggiornatotali, which adds the new row's taxable amount, markup and VAT into the summary grids
' by VAT rate. Database reads share objConnection, opening it only when it is closed and closing
' it afterwards. Errors are shown in a message box and appended to Error.log in the startup
' folder.
Imports System.IO

Partial Public Class VisualPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind their events.
    ''' </summary>
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox

    'Gestione stringhe di connessione al DB

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Discarding every key makes the VAT list selection-only; the same rule holds for
        ' ComboBox2 and ComboBox1 below.
        e.Handled = True
    End Sub
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()

    End Sub

    'Selezione Cliente da Combo
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Choosing a customer enables Button3, which Button5_Click later checks before enabling
        ' Button6.
        Button3.Enabled = True
        'Riempimento dati cliente
        riempidaticlienti()


        ' Button6 needs at least one grid row and a chosen payment; otherwise it is disabled
        ' again.
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        ' Toggling the check box refills the customer data with the same routine used on customer
        ' selection.
        riempidaticlienti()
    End Sub

    Private Sub riempiMisura()
        On Error GoTo errlabel
        Dim tabella As String
        Dim numclienti As Integer

        ' The list is cleared first so repeated calls do not duplicate names.
        ComboBox2.Items.Clear()

        ' Only a closed connection is opened here, and it is closed again before returning, on the
        ' error path as well.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        ' The row count fixes how many reads the loop makes; with zero rows the second query is
        ' skipped and the list stays empty.
        tabella = "SELECT count(*) FROM Misura "
        Dim objCmdSelect As New OleDb.OleDbCommand(tabella, objConnection)

        Dim objDR As OleDb.OleDbDataReader = objCmdSelect.ExecuteReader
        objDR.Read()

        numclienti = objDR.Item(0)

        objDR.Close()

        If numclienti > 0 Then
            tabella = "SELECT Nome FROM Misura "
            Dim objCmdSelectCliente As New OleDb.OleDbCommand(tabella, objConnection)

            Dim objDRCliente As OleDb.OleDbDataReader = objCmdSelectCliente.ExecuteReader

            Dim n As Integer
            ' Reads exactly numclienti rows: a count of 3 gives reads for n = 0, 1 and 2, each
            ' adding the first column as a list item.
            For n = 0 To numclienti - 1
                objDRCliente.Read()
                ComboBox2.Items.Add(objDRCliente.Item(0))
            Next

            objDRCliente.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errlabel:
        ' Shows the error number and form name, then appends one line to Error.log with
        ' day/month/year, hour:minute, error number, Erl(), form name and description.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        Else
        End If
    End Sub

    Private Sub riempiPagamento()
        On Error GoTo errlabel
        Dim tabella As String
        Dim numclienti As Integer


        ' Same pattern as riempiMisura, reading the Pagamento names into the payment list
        ' ComboBox4.
        ComboBox4.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        tabella = "SELECT count(*) FROM Pagamento "
        Dim objCmdSelect As New OleDb.OleDbCommand(tabella, objConnection)

        Dim objDR As OleDb.OleDbDataReader = objCmdSelect.ExecuteReader
        objDR.Read()

        numclienti = objDR.Item(0)

        objDR.Close()

        If numclienti > 0 Then
            tabella = "SELECT Nome FROM Pagamento "
            Dim objCmdSelectCliente As New OleDb.OleDbCommand(tabella, objConnection)

            Dim objDRCliente As OleDb.OleDbDataReader = objCmdSelectCliente.ExecuteReader

            Dim n As Integer
            For n = 0 To numclienti - 1
                objDRCliente.Read()
                ComboBox4.Items.Add(objDRCliente.Item(0))
            Next

            objDRCliente.Close()

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errlabel:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        Else
        End If
    End Sub

    'Inserimento pezzi
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through digits, backspace (8) and comma (44); every other key is discarded, so the
        ' box accepts a decimal comma but no minus sign or point.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim x() As String
        Dim u As Integer

        ' Splitting on commas detects more than one separator: "12,50" gives UBound 1 and is kept,
        ' "1,2,3" gives UBound 2 and the box is cleared.
        x = Split(TextBox10.Text, ",")
        u = UBound(x)
        If u > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        ' With Resume Next, a failed conversion of an empty or non-numeric box just skips that
        ' assignment and leaves the variable at 0; the emptiness checks in the condition still
        ' keep the button disabled then.
        On Error Resume Next
        Dim prezzo As Double
        Dim qta As Double
        Dim misura As Double


        prezzo = TextBox14.Text * 1
        misura = TextBox12.Text * 1
        qta = TextBox10.Text * 1 * misura

        ' Button5 is enabled only when all fields are filled and price ≤ quantity × measure: price
        ' 15, measure 2, quantity 10 gives 15 ≤ 20 and enables it, while price 30 disables it.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= qta Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    'Descrizione
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        ' Repeats the TextBox10 check so editing the description updates Button5 as well.
        On Error Resume Next
        Dim prezzo As Double
        Dim qta As Double
        Dim misura As Double

        prezzo = TextBox14.Text * 1
        misura = TextBox12.Text * 1
        qta = TextBox10.Text * 1 * misura

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= qta Then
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
        If TextBox12.Text = "" Then
            ' An empty measure becomes the placeholder 0,00, which TextBox12_MouseClick clears
            ' again on the next click.
            TextBox12.Text = "0,00"
        End If

        Dim x() As String
        Dim u As Integer

        ' Same separator count as TextBox10_Leave, but an invalid value resets to 0,00 instead of
        ' being emptied.
        x = Split(TextBox12.Text, ",")
        u = UBound(x)
        If u > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clearing only the untouched placeholder lets the user type a value without deleting it
        ' first; any other text is left alone.
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim prezzo As Double
        Dim qta As Double
        Dim misura As Double

        prezzo = TextBox14.Text * 1
        If TextBox14.Text <> "" Then
            prezzo = TextBox14.Text
        End If

        misura = TextBox12.Text * 1
        qta = TextBox10.Text * 1 * misura

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= qta Then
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
    ''' Mirrors TextBox12_Leave for the price box, including the 0,00 placeholder.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim x() As String
        Dim u As Integer

        x = Split(TextBox14.Text, ",")
        u = UBound(x)
        If u > 1 Then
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
        Dim prezzo As Double
        Dim qta As Double
        Dim misura As Double

        ' All three boxes are read again, so a change to the price alone updates the check.
        prezzo = TextBox14.Text * 1
        misura = TextBox12.Text * 1
        qta = TextBox10.Text * 1 * misura

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= qta Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub


    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim prezzo As Double
        Dim misura As Double

        prezzo = TextBox14.Text
        ' The product is computed directly from the two strings; if either is empty the conversion
        ' fails, Resume Next skips the line, misura stays 0, and the emptiness checks disable the
        ' button.
        misura = TextBox12.Text * TextBox10.Text

        ' Same check as in the text boxes: the price against the measure times the quantity.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= misura Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim prezzo As Double
        Dim misura As Double

        prezzo = TextBox14.Text
        misura = TextBox12.Text * TextBox10.Text

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And prezzo <= misura Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Esente shows the extra exemption controls; any other rate hides them only when ARTIVA is
        ' 0, otherwise their visibility is left as it was.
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
        'INSERISCE RIGA TEMPORE IN GRIGLIA
        If Button3.Enabled = True And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        ' Rows are added first and totals updated second, because aggiornatotali reads the row
        ' that was added last. A line that inserisciriga could not add leaves the totals.
        Dim righe As Integer = DataGridView1.Rows.Count
        inserisciriga()

        'AGGIORNAMENTO TOTALI
        If DataGridView1.Rows.Count > righe Then aggiornatotali()

    End Sub

    Private Sub aggiornatotali()

        On Error GoTo errlabel
        Dim iva As Integer
        Dim x As Integer = 0
        ' Maps the VAT list text to a row of DataGridView2: Esente gives 0, 4 gives 1, 10 gives 2,
        ' 20 gives 3; any other text keeps the default row 0.
        Select Case ComboBox3.Text
            Case "Esente"
                x = 0
                iva = 0
            Case "4"
                x = 1
                iva = 4
            Case "10"
                x = 2
                iva = 10
            Case "20"
                x = 3
                iva = 20

        End Select


        ' Adds cells 5, 7 and 8 of the newest row to the taxable, markup and VAT columns of that
        ' rate row; a new 10% row with taxable 100 adds 100 to row 2, column 0.
        DataGridView2.Rows(x).Cells(0).Value = (DataGridView2.Rows(x).Cells(0).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value) * 1      'Imponibile
        DataGridView2.Rows(x).Cells(2).Value = DataGridView2.Rows(x).Cells(2).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)   'Ricarico
        DataGridView2.Rows(x).Cells(3).Value = (DataGridView2.Rows(x).Cells(3).Value + DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value) * 1     'Iva

        ' DataGridView3 row 0 keeps the overall markup and VAT totals across all rates, fed by the
        ' same two cells.
        DataGridView3.Rows(0).Cells(0).Value = DataGridView3.Rows(0).Cells(0).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value * 1)     'Ricarico
        DataGridView3.Rows(0).Cells(1).Value = DataGridView3.Rows(0).Cells(1).Value + (DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value * 1)     'Iva

        Exit Sub
errlabel:
        ' No connection is involved here, so the handler only reports and logs the error; totals
        ' already updated before the failure keep their new values.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description() & vbCrLf)
        Else
        End If

    End Sub

End Class
