' Manages the line-entry part of an invoice form and refills its lookup lists. Key-press and Leave
' handlers keep the quantity, price and discount boxes to digits, backspace and one decimal comma.
' Every TextChanged or selection handler re-checks the fields to decide whether Button5 (and, for
' price, Button4) may be enabled. Button5's click then calls inserisciriga, aggiornatotali and
' sistemadecimali in that order, and sistemadecimali pads the last row of DataGridView1.
' riempiMisura and riempiPagamento share the form's objConnection, opening it only if it is closed
' and closing it afterwards, so each can be called whether or not the connection is already open.
Imports System.Data.OleDb

Partial Public Class ModFatturaR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Late-bound value compared with 0 in ComboBox3_SelectedIndexChanged; when it equals 0 and
    ''' ComboBox3 is not "0", ComboBox6, TextBox13, Label17 and Label18 are hidden.
    ''' </summary>
    Dim ARTIVA As Object
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Discarding every typed key makes the combo box selectable only from its list, so its
        ' text always matches an item.
        e.Handled = True
    End Sub
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Show on the default instance opens ModCliente without blocking, so this form stays usable
    ''' while it is open.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' After the customer data are refilled, Button6 is enabled only when the grid holds at
        ' least one row and a payment has been chosen in ComboBox4.
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Toggling the check box reloads the customer data the same way as a combo selection, but
        ' it leaves Button6 as it is.
        riempidaticlienti()
    End Sub
    Private Sub riempiMisura()
        ' Any run-time error jumps to L0, which closes the connection, shows a message and appends
        ' a line to Error.log in the application folder; on success execution also falls into L0,
        ' but Err.Number is 0 there, so nothing more happens.
        On Error GoTo L0
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqltext As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim i As Integer
        ' The count is read first so that the second query is read exactly that many times, rather
        ' than looping until Read returns False; with a count of 0 the second query is skipped and
        ' the list stays empty.
        sqltext = "SELECT count(*) FROM Misura "
        objCommand = New OleDbCommand(sqltext, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        i = objReader(0)
        objReader.Close()

        If i > 0 Then
            sqltext = "SELECT Nome FROM Misura "
            Dim objCommand1 As OleDbCommand
            Dim objReader1 As OleDbDataReader

            objCommand1 = New OleDbCommand(sqltext, objConnection)
            objReader1 = objCommand1.ExecuteReader()
            Dim Count1 As Integer
            For Count1 = 0 To i - 1
                objReader1.Read()
                ComboBox2.Items.Add(objReader1(0))
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log entry is day/month/year and hour:minute built from separate parts with no
            ' zero padding, followed by the error number, Erl, the form name and the description.
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & _
                                                DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & _
                                                DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else

        End If
    End Sub
    ''' <summary>
    ''' Same pattern as riempiMisura, filling ComboBox4 with the Nome column of the Pagamento table.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo L0
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqltext As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        Dim i As Integer
        sqltext = "SELECT count(*) FROM Pagamento "
        objCommand = New OleDbCommand(sqltext, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        i = objReader(0)
        objReader.Close()

        If i > 0 Then
            sqltext = "SELECT Nome FROM Pagamento "
            Dim objCommand1 As OleDbCommand
            Dim objReader1 As OleDbDataReader

            objCommand1 = New OleDbCommand(sqltext, objConnection)
            objReader1 = objCommand1.ExecuteReader()
            Dim Count1 As Integer
            For Count1 = 0 To i - 1
                objReader1.Read()
                ComboBox4.Items.Add(objReader1(0))
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
L0:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & _
                                                DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & _
                                                DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        Else

        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress

        ' Accepts digits, backspace (8) and comma (44) only, so the quantity uses a comma as
        ' decimal separator; text pasted into the box is not filtered here.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        Dim s() As String
        Dim i As Integer
        ' Split yields one more element than there are commas, so UBound above 1 means two or more
        ' commas, e.g. "1,2,3" gives UBound 2 and the box is cleared.
        s = Split(TextBox10.Text, ",")

        i = UBound(s)
        If i > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
            Exit Sub
        End If

    End Sub
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        ' With On Error Resume Next, a CDbl that fails on empty or non-numeric text leaves its
        ' variable at 0 and execution continues; values such as "10,50" parse as 10.5 only under a
        ' culture whose decimal separator is a comma.
        Dim Totsco As Double
        Dim valuta As Double
        Totsco = CDbl(TextBox14.Text) * 1
        valuta = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        ' Button5 needs all six fields filled, and then either a discount not above price times
        ' quantity or a negative total; e.g. price 10 and quantity 3 give 30, so discount 35
        ' disables it, while price -10 gives -30 and enables it regardless of discount.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If Not Totsco > valuta Or valuta < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        ' Reruns the same check as the quantity handler, since TextBox11 is one of the six
        ' required fields.
        On Error Resume Next
        Dim Totsco As Double
        Dim valuta As Double
        Totsco = CDbl(TextBox14.Text) * 1
        valuta = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If Not Totsco > valuta Or valuta < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        If TextBox12.Text.Length = 0 Then
            ' Only while the box is empty may a minus sign (45) be typed, so a price can be
            ' negative only through a leading sign.
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 45 And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If
        Else
            If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox12_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then
            ' An empty price is replaced by the "0,00" placeholder, and more than one comma resets
            ' it to that value with a warning.
            TextBox12.Text = "0,00"
        End If
        Dim s() As String
        Dim i As Integer
        s = Split(TextBox12.Text, ",")

        i = UBound(s)
        If i > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If

    End Sub
    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clicking on the untouched placeholder empties the box, so typing starts from a blank
        ' field instead of being appended to "0,00".
        If TextBox12.Text = "0,00" Then
            TextBox12.Text = ""
        End If
    End Sub
    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim Totsco As Double
        Totsco = CDbl(TextBox14.Text) * 1
        If TextBox14.Text <> "" Then
            Totsco = CDbl(TextBox14.Text)
        End If
        Dim valuta As Double
        valuta = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If Not Totsco > valuta Or valuta < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
        ' Button4 depends only on a price being present and ComboBox3 holding a value other than
        ' "Esente"; the same test is repeated when ComboBox3 changes.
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
    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        ' An empty discount defaults to "0,00", and a value with two or more commas is reset to it
        ' with a warning, as for the price.
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        Dim s() As String
        Dim i As Integer
        s = Split(TextBox14.Text, ",")

        i = UBound(s)
        If i > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If

    End Sub
    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then
            TextBox14.Text = ""
        End If
    End Sub
    Private Sub TextBox14_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim Totsco As Double
        Totsco = CDbl(TextBox14.Text) * 1
        Dim valuta As Double
        valuta = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If Not Totsco > valuta Or valuta < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Unlike the other handlers, the discount is compared here with the unit price alone and a
        ' negative value gives no exception; e.g. price 10, quantity 3, discount 20 disables
        ' Button5 here but enables it in the other handlers.
        On Error Resume Next
        Dim Totsco As Double
        Totsco = CDbl(TextBox14.Text)
        Dim valuta As Double
        valuta = CDbl(TextBox12.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And Not Totsco > valuta Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim Totsco As Double
        Totsco = CDbl(TextBox14.Text)
        Dim valuta As Double
        ' Here valuta is the unit price times the quantity.
        valuta = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" Then
            If Not Totsco > valuta Or valuta < 0 Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
        Else
            Button5.Enabled = False
        End If
        ' A ComboBox3 text of "0" leaves the controls as they are; otherwise, when ARTIVA is 0,
        ' the four controls are hidden, and nothing in this handler makes them visible again.
        If ComboBox3.Text = "0" Then
        ElseIf ARTIVA = 0 Then
            ComboBox6.Visible = False
            TextBox13.Visible = False
            Label17.Visible = False
            Label18.Visible = False
        End If
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' And binds tighter than Or, so this reads (Button3 enabled And ComboBox4 filled) Or
        ' TextBox20 filled Or (TextBox21 filled And TextBox19 filled); any one of these enables
        ' Button6.
        If Button3.Enabled = True And ComboBox4.Text <> "" Or _
             (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then 'scelta cliente 
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
        'REM inserisce gli articoli
        inserisciriga()
        'REM ricalcola i totali
        aggiornatotali()
        'REM sistema i decimali dei prezzi
        sistemadecimali()
        ' Button2 is hidden once a row has been added.
        Button2.Visible = False

    End Sub
    ''' <summary>
    ''' Pads grid values to two decimals by appending text: with exactly one comma, a comma in the
    ''' next-to-last position gets "0" and a trailing comma gets "00"; two or more decimals are kept
    ''' untouched, not rounded; any other comma count gets ",00". E.g. "12,5" becomes "12,50", "12"
    ''' becomes "12,00", "12,345" stays.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim stringa As Object
        stringa = ""
        Dim test As String
        ' Only the last row of DataGridView1 is padded, in cells 4, 5, 7 and 8, so this must run
        ' after the new row has been appended.
        test = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        If UBound(Split(test, ",")) = 1 Then
            If test.LastIndexOf(",") = test.Length - 2 Then
                stringa = "0"
            ElseIf test.LastIndexOf(",") = test.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If

        Else
            stringa = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = test & stringa


        Dim test1 As String
        test1 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        stringa = ""
        If UBound(Split(test1, ",")) = 1 Then
            If test1.LastIndexOf(",") = test1.Length - 2 Then
                stringa = "0"
            ElseIf test1.LastIndexOf(",") = test1.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If

        Else
            stringa = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = test1 & stringa

        Dim test2 As String
        test2 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        stringa = ""
        If UBound(Split(test2, ",")) = 1 Then
            If test2.LastIndexOf(",") = test2.Length - 2 Then
                stringa = "0"
            ElseIf test2.LastIndexOf(",") = test2.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If

        Else
            stringa = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = test2 & stringa

        Dim test3 As String
        test3 = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        stringa = ""
        If UBound(Split(test3, ",")) = 1 Then
            If test3.LastIndexOf(",") = test3.Length - 2 Then
                stringa = "0"
            ElseIf test3.LastIndexOf(",") = test3.Length - 1 Then
                stringa = "00"
            Else
                stringa = ""
            End If

        Else
            stringa = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = test3 & stringa

        Dim s As String
        s = ""
        Dim i As Integer
        ' DataGridView2 must have at least four rows; columns 0, 2 and 3 of its first four rows
        ' are padded, while column 1 is skipped by the j <> 1 test.
        For i = 0 To 3
            Dim j As Integer
            For j = 0 To 3
                If j <> 1 Then
                    s = DataGridView2.Rows(i).Cells(j).Value
                    stringa = ""
                    If UBound(Split(s, ",")) = 1 Then
                        If s.LastIndexOf(",") = s.Length - 2 Then
                            stringa = "0"
                        ElseIf s.LastIndexOf(",") = s.Length - 1 Then
                            stringa = "00"
                        Else
                            stringa = ""
                        End If

                    Else
                        stringa = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(j).Value = s & stringa
                End If
            Next
        Next

        s = ""
        Dim i1 As Integer
        ' Only the first row of DataGridView3 is padded, in its first two cells, so that grid
        ' needs at least one row.
        For i1 = 0 To 1
            s = DataGridView3.Rows(0).Cells(i1).Value

            stringa = ""
            If UBound(Split(s, ",")) = 1 Then
                If s.LastIndexOf(",") = s.Length - 2 Then
                    stringa = "0"
                ElseIf s.LastIndexOf(",") = s.Length - 1 Then
                    stringa = "00"
                Else
                    stringa = ""
                End If

            Else
                stringa = ",00"
            End If
            DataGridView3.Rows(0).Cells(i1).Value = s & stringa
        Next
    End Sub
End Class
