' Handles line entry on the InsRicevutaFiscale form. It loads the measure and payment combo boxes
' from the Misura and Pagamento tables, filters keystrokes in the quantity, price and discount
' boxes, and rechecks which buttons are enabled whenever an input changes. Each line-field handler
' applies the same Button5 rule: every line field filled and the discount no greater than price
' times quantity. Button5 leads to InserimentoRiga, which calls inserisciriga, then
' aggiornatotali, then sistemadecimali, which pads the new row and the total grids to two
' decimals. The two fill methods share objConnection: they open it only when it is closed and
' close it again before returning, on success or on error.
Imports Standard.Utilita
Imports System.Data.OleDb
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.Office.Interop
Imports System.Web

Partial Public Class InsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every keystroke is discarded, so the user can set ComboBox3 only by picking from its list.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' As with ComboBox3, typed characters are discarded, so the measure can only be picked from
    ''' the items riempiMisura loads.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub
    ''' <summary>
    ''' Picking a customer enables Button3 and reloads customer data. Button6 stays disabled until
    ''' DataGridView1 has at least one line and ComboBox4 has a payment.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()

        If (DataGridView1.RowCount > 0) And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Toggling CheckBox1 reloads customer data through the same riempidaticlienti call used when
    ''' the customer changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of the Misura table in two queries: a COUNT(*) sets the
    ''' loop size, then a second reader is advanced exactly that many times.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo err_

        Dim myCommand As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim str As String
        Dim i As Integer
        Dim numerototalecliente As Integer

        'riempi combo misura 
        ComboBox2.Items.Clear()
        ' objConnection is shared across the form. It is opened here only if closed and is closed
        ' again at the end, so callers must not expect it to stay open afterwards.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        str = "SELECT count(*) FROM Misura "

        myCommand = New OleDbCommand(str, objConnection)
        myReader = myCommand.ExecuteReader()
        myReader.Read()

        numerototalecliente = CInt(myReader.Item(0))
        myReader.Close()

        If numerototalecliente > 0 Then
            str = "SELECT Nome FROM Misura "
            Dim myCommand2 As OleDbCommand
            myCommand2 = New OleDbCommand(str, objConnection)
            Dim myReader2 As OleDbDataReader
            myReader2 = myCommand2.ExecuteReader()

            ' The loop relies on the earlier count. If the second query returns fewer rows, Read
            ' returns False, Item raises an error, and control jumps to err_.
            For i = 0 To numerototalecliente - 1
                myReader2.Read()
                ComboBox2.Items.Add(myReader2.Item(0))
            Next
            myReader2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

err_:   If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" _
                               & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
                               & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            Exit Sub
        End If


    End Sub
    ''' <summary>
    ''' Uses the same two-query pattern as riempiMisura to load the Nome column of Pagamento into
    ''' ComboBox4. ComboBox4 having text is one of the conditions for enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo err_

        Dim myCommand As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim str As String
        Dim i As Integer
        Dim numerototalecliente As Integer


        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        str = "SELECT count(*) FROM Pagamento "

        myCommand = New OleDbCommand(str, objConnection)
        myReader = myCommand.ExecuteReader()
        myReader.Read()

        numerototalecliente = CInt(myReader.Item(0))
        myReader.Close()

        If numerototalecliente > 0 Then
            str = "SELECT Nome FROM Pagamento "
            Dim myCommand2 As OleDbCommand
            myCommand2 = New OleDbCommand(str, objConnection)
            Dim myReader2 As OleDbDataReader
            myReader2 = myCommand2.ExecuteReader()

            For i = 0 To numerototalecliente - 1
                myReader2.Read()
                ComboBox4.Items.Add(myReader2.Item(0))
            Next
            myReader2.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

err_:   If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & _
            "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" _
                               & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
                               & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and comma (code 44). The comma is the decimal
    ''' separator the form uses, as the "0,00" defaults show.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rejects a quantity with more than one comma: Split on "1,2,3" gives three parts and UBound
    ''' 2, so the box is cleared and a message shown, while "1,5" gives UBound 1 and is kept. Unlike
    ''' the price and discount boxes, an empty quantity stays empty instead of becoming "0,00".
    ''' </summary>
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim n() As String
        Dim numerodeci As Integer
        n = Split(TextBox10.Text, ",")
        numerodeci = UBound(n)
        If numerodeci > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets CDbl fail on empty or partial text. A failed assignment is
    ''' skipped, so sconto or prezzo keeps its default of 0. CDbl reads the comma according to the
    ''' current culture.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim sconto As Double
        sconto = CDbl(TextBox14.Text) * 1
        Dim prezzo As Double
        prezzo = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        ' Button5 needs every line field filled, both combos chosen, and a discount no greater
        ' than price times quantity. For example, price 10,00 and quantity 3 give prezzo 30, so a
        ' discount of 35 keeps Button5 disabled while 30 enables it. The same test is repeated in
        ' every input handler, so any change to it must be made in each of them.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And _
            ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' TextBox11 is never parsed. It only counts as filled or empty in the shared Button5 test.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim sconto As Double
        sconto = CDbl(TextBox14.Text) * 1
        Dim prezzo As Double
        prezzo = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And _
            ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzo Then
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
    ''' An empty price becomes the placeholder "0,00", and a value with more than one comma is reset
    ''' to that placeholder with a warning.
    ''' </summary>
    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If

        Dim n() As String
        Dim numerodeci As Integer
        n = Split(TextBox12.Text, ",")
        numerodeci = UBound(n)
        If numerodeci > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    ''' <summary>
    ''' Clicking into the box clears an untouched "0,00" placeholder so typing starts from empty.
    ''' Any other value is left in place for editing.
    ''' </summary>
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim sconto As Double
        sconto = CDbl(TextBox14.Text) * 1
        If TextBox14.Text <> "" Then
            sconto = CDbl(TextBox14.Text)
        End If

        Dim prezzo As Double
        prezzo = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And _
            ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
        ' Button4 also needs a price and a ComboBox3 value other than "Esente". Unlike Button5, it
        ' ignores quantity and discount.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the same placeholder and single-comma rule as the price box.
    ''' </summary>
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If

        Dim n() As String
        Dim numerodeci As Integer
        n = Split(TextBox14.Text, ",")
        numerodeci = UBound(n)
        If numerodeci > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If

    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim sconto As Double
        sconto = CDbl(TextBox14.Text) * 1
        Dim prezzo As Double
        prezzo = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And _
            ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button9 is enabled for discounts above 0 up to 100 at two decimals: 100 or 100,00
        ' passes, 100,01 does not. A value of 0, or an unparsable one left at 0, disables it.
        If sconto > 0 And sconto < 100.01 Then
            Button9.Enabled = True
        Else
            Button9.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Changing the measure reruns the shared Button5 test, so choosing the last missing field
    ''' enables the button.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim sconto As Double
        sconto = CDbl(TextBox14.Text)
        Dim prezzo As Double
        prezzo = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And _
            ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim sconto As Double
        sconto = CDbl(TextBox14.Text)
        Dim prezzo As Double
        prezzo = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And _
            ComboBox2.Text <> "" And ComboBox3.Text <> "" And sconto <= prezzo Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' A ComboBox3 value of "0" shows ComboBox6, TextBox13, Label17 and Label18. Any other
        ' value hides them only while ARTIVA is 0; otherwise their visibility is left as it was.
        If ComboBox3.Text = "0" Then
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

        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If

    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        InserimentoRiga()
    End Sub
    ''' <summary>
    ''' The order matters. inserisciriga adds the line, aggiornatotali refreshes the totals, and
    ''' only then does sistemadecimali pad the last DataGridView1 row and the DataGridView2 and
    ''' DataGridView3 cells. Called earlier, it would act on the previous last row, or fail on an
    ''' empty grid.
    ''' </summary>
    Sub InserimentoRiga()
        ' Only ComboBox4 is checked here, because the row about to be added satisfies the
        ' row-count half of the rule in ComboBox1_SelectedIndexChanged.
        If ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        inserisciriga()
        aggiornatotali()
        sistemadecimali()

        Button10.Visible = False

    End Sub

    ''' <summary>
    ''' Pads decimal strings to two digits after the comma. With exactly one comma, "12,5" becomes
    ''' "12,50", "12," becomes "12,00", and "12,345" is left unchanged. With no comma, or more than
    ''' one, ",00" is appended, so "12" becomes "12,00".
    ''' </summary>
    Private Sub sistemadecimali()
        Dim stringacontroindecimali
        Dim compra1stringa As String
        stringacontroindecimali = ""
        ' Only the last row of DataGridView1 is padded, in cells 4, 5, 7 and 8, and earlier rows
        ' are not touched. With no rows, Rows(-1) throws, and this method has no error handler.
        compra1stringa = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(compra1stringa, ",", -1)) = 1 Then
            If compra1stringa.LastIndexOf(",") = compra1stringa.Length - 2 Then
                stringacontroindecimali = "0"
            ElseIf compra1stringa.LastIndexOf(",") = compra1stringa.Length - 1 Then
                stringacontroindecimali = "00"
            Else
                stringacontroindecimali = ""
            End If
        Else
            stringacontroindecimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = compra1stringa & stringacontroindecimali


        Dim compra2stringa As String
        compra2stringa = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        stringacontroindecimali = ""
        If UBound(Split(compra2stringa, ",", -1)) = 1 Then
            If compra2stringa.LastIndexOf(",") = compra2stringa.Length - 2 Then
                stringacontroindecimali = "0"
            ElseIf compra2stringa.LastIndexOf(",") = compra2stringa.Length - 1 Then
                stringacontroindecimali = "00"
            Else
                stringacontroindecimali = ""
            End If
        Else
            stringacontroindecimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = compra2stringa & stringacontroindecimali

        Dim compra4stringa As String
        compra4stringa = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        stringacontroindecimali = ""
        If UBound(Split(compra4stringa, ",", -1)) = 1 Then
            If compra4stringa.LastIndexOf(",") = compra4stringa.Length - 2 Then
                stringacontroindecimali = "0"
            ElseIf compra4stringa.LastIndexOf(",") = compra4stringa.Length - 1 Then
                stringacontroindecimali = "00"
            Else
                stringacontroindecimali = ""
            End If
        Else
            stringacontroindecimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = compra4stringa & stringacontroindecimali

        Dim compra5stringa As String
        compra5stringa = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        stringacontroindecimali = ""
        If UBound(Split(compra5stringa, ",", -1)) = 1 Then
            If compra5stringa.LastIndexOf(",") = compra5stringa.Length - 2 Then
                stringacontroindecimali = "0"
            ElseIf compra5stringa.LastIndexOf(",") = compra5stringa.Length - 1 Then
                stringacontroindecimali = "00"
            Else
                stringacontroindecimali = ""
            End If
        Else
            stringacontroindecimali = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = compra5stringa & stringacontroindecimali


        'sistema i decimali delle righe della terza categoria 
        Dim compra1stringa5 As String
        compra1stringa5 = ""
        Dim a, b As Integer
        ' Covers rows 0 to 3 of DataGridView2 in columns 0, 2 and 3, skipping column 1, so the
        ' grid must have at least four rows and four columns.
        For a = 0 To 3
            For b = 0 To 3
                If b <> 1 Then
                    compra1stringa5 = DataGridView2.Rows(a).Cells(b).Value
                    stringacontroindecimali = ""
                    If UBound(Split(compra1stringa5, ",", -1)) = 1 Then
                        If compra1stringa5.LastIndexOf(",") = compra1stringa5.Length - 2 Then
                            stringacontroindecimali = "0"
                        ElseIf compra1stringa5.LastIndexOf(",") = compra1stringa5.Length - 1 Then
                            stringacontroindecimali = "00"
                        Else
                            stringacontroindecimali = ""
                        End If
                    Else
                        stringacontroindecimali = ",00"
                    End If
                    DataGridView2.Rows(a).Cells(b).Value = compra1stringa5 & stringacontroindecimali
                End If
            Next
        Next

        compra1stringa5 = ""
        ' Pads the first two cells of row 0 of DataGridView3 with the same rule.
        For a = 0 To 1
            compra1stringa5 = DataGridView3.Rows(0).Cells(a).Value
            stringacontroindecimali = ""
            If UBound(Split(compra1stringa5, ",", -1)) = 1 Then
                If compra1stringa5.LastIndexOf(",") = compra1stringa5.Length - 2 Then
                    stringacontroindecimali = "0"
                ElseIf compra1stringa5.LastIndexOf(",") = compra1stringa5.Length - 1 Then
                    stringacontroindecimali = "00"
                Else
                    stringacontroindecimali = ""
                End If
            Else
                stringacontroindecimali = ",00"
            End If
            DataGridView3.Rows(0).Cells(a).Value = compra1stringa5 & stringacontroindecimali

        Next
    End Sub


End Class
