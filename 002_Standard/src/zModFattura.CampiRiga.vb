' Handles entry of a single row on this form and its totals. Key filters and Leave handlers hold
' the quantity and amount boxes to digits with at most one comma. Every TextChanged or selection
' change re-runs the check that enables Button5 only when all row fields are filled and TextBox14
' does not exceed TextBox12 times TextBox10. Button5 then calls inserisciriga, aggiornatotali and
' sistemadecimali, in that order. riempiMisura and riempiPagamento load ComboBox2 and ComboBox4
' from the Misura and Pagamento tables over the shared objConnection. They open it only if it is
' closed and close it when done.
Imports MySql.Data.MySqlClient

Partial Public Class zModFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Untyped field that only ComboBox3_SelectedIndexChanged reads. While it is nonzero, the extra
    ''' controls stay as they are once shown.
    ''' </summary>
    Dim ARTIVA
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Discarding every typed key means ComboBox3's text can change only by picking from its list.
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

        zModCliente.Show()

    End Sub
    ''' <summary>
    ''' After riempidaticlienti runs, Button6 needs both at least one DataGridView1 row and a
    ''' non-empty ComboBox4 value.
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
    ''' Fills ComboBox2 with Misura.Nome in two passes: a count query sizes the loop, then a second
    ''' reader supplies that many rows. The connection is opened here only if it was closed, and it
    ''' is closed again on both the normal and the error path.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo ErrorHandler
        ComboBox2.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strsql As String
        Dim sqlcmd As MySqlCommand
        Dim rd As MySqlDataReader
        strsql = "SELECT count(*) FROM Misura "
        sqlcmd = New MySqlCommand(strsql, objConnection)

        rd = sqlcmd.ExecuteReader
        rd.Read()
        Dim i As Integer

        i = rd(0)
        ' The count reader must be closed before the second command runs, because a
        ' MySqlConnection allows only one open reader at a time.
        rd.Close()

        If i > 0 Then

            strsql = "SELECT Nome FROM Misura "
            Dim sqlcmd1 As New MySqlCommand(strsql, objConnection)
            Dim rd1 As MySqlDataReader = sqlcmd1.ExecuteReader
            ' Reads exactly the counted number of rows. A count of 0 skips the second query and
            ' leaves the list empty.
            For f As Integer = 0 To i - 1
                rd1.Read()
                ComboBox2.Items.Add(rd1(0))
            Next
            rd1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

' Success also falls through to this label. Err.Number is 0 then, so nothing happens.
ErrorHandler:
        If Err.Number <> 0 Then
            ' On failure, closes the connection, shows a message, and appends a dated line with
            ' the error number and description to Error.log in the startup folder.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", )
            ' Log the error.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same two-pass pattern as riempiMisura, filling ComboBox4 from Pagamento.Nome.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo ErrorHandler
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strsql As String
        Dim sqlcmd As MySqlCommand
        Dim rd As MySqlDataReader
        strsql = "SELECT count(*) FROM Pagamento "
        sqlcmd = New MySqlCommand(strsql, objConnection)

        rd = sqlcmd.ExecuteReader
        rd.Read()
        Dim i As Integer

        i = rd(0)
        rd.Close()

        If i > 0 Then

            strsql = "SELECT Nome FROM Pagamento "
            Dim sqlcmd1 As New MySqlCommand(strsql, objConnection)
            Dim rd1 As MySqlDataReader = sqlcmd1.ExecuteReader
            For f As Integer = 0 To i - 1
                rd1.Read()
                ComboBox4.Items.Add(rd1(0))
            Next
            rd1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

ErrorHandler:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", )
            ' Log the error.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Lets through digits, backspace (8) and comma (44), the decimal separator used throughout
        ' this form. Minus and dot are rejected, so this quantity cannot be typed as negative.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox10_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Leave
        Dim tt As String()
        Dim nn As Integer
        If TextBox10.Text = "" Then
            TextBox10.Text = ""
        End If
        ' Splitting on commas flags more than one comma. "1,5" gives two parts (UBound 1) and
        ' passes, while "1,5,2" gives three (UBound 2) and is cleared with a message.
        tt = Split(TextBox10.Text, ",")
        nn = UBound(tt)
        If nn > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
        End If
    End Sub

    ''' <summary>
    ''' Button5 needs all six fields non-empty and imp (TextBox14) no greater than tot (TextBox12
    ''' times TextBox10), unless tot is negative. Under On Error Resume Next, a CDbl that fails on
    ''' empty text skips its assignment and leaves that variable at 0. Example: 2 and 10 give tot
    ''' 20, so 15 enables the button and 25 disables it, while a price of -10 gives tot -20 and
    ''' lifts the limit.
    ''' </summary>
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim imp As Double
        Dim tot As Double
        imp = CDbl(TextBox14.Text) * 1
        tot = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (imp <= tot Or tot < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same Button5 check as TextBox10_TextChanged. TextBox11 takes part only through its non-empty
    ''' test.
    ''' </summary>
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim imp As Double
        Dim tot As Double
        imp = CDbl(TextBox14.Text) * 1
        tot = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (imp <= tot Or tot < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        ' A minus (45) is accepted only while the box is empty, so a negative amount must be typed
        ' from the start. Clicking clears the "0,00" placeholder to allow this.
        If TextBox12.Text.Length = 0 Then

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
        Dim tt As String()
        Dim nn As Integer
        ' Empty text becomes "0,00", and text with two or more commas is reset to "0,00" with a
        ' message.
        If TextBox12.Text = "" Then
            TextBox12.Text = "0,00"
        End If
        tt = Split(TextBox12.Text, ",")
        nn = UBound(tt)
        If nn > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox12_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox12.MouseClick
        ' Clears only the untouched placeholder, so clicking into a real amount keeps it.
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim imp As Double
        Dim tot As Double
        imp = CDbl(TextBox14.Text) * 1
        If TextBox14.Text <> "" Then
            imp = CDbl(TextBox14.Text)

        End If
        tot = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (imp <= tot Or tot < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button4 needs an amount and a ComboBox3 value other than "Esente".
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        ' Same filter as TextBox10. With no minus allowed, this value cannot be negative.
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then e.Handled = True
    End Sub

    Private Sub TextBox14_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Leave
        Dim tt As String()
        Dim nn As Integer
        ' Same normalisation as TextBox12_Leave: empty or multi-comma text falls back to "0,00".
        If TextBox14.Text = "" Then
            TextBox14.Text = "0,00"
        End If
        tt = Split(TextBox14.Text, ",")
        nn = UBound(tt)
        If nn > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox14_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub

    ''' <summary>
    ''' Same Button5 rule as the other row fields, re-run whenever this value changes.
    ''' </summary>
    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim imp As Double
        Dim tot As Double
        imp = CDbl(TextBox14.Text) * 1
        tot = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (imp <= tot Or tot < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim imp As Double
        Dim tot As Double
        imp = CDbl(TextBox14.Text)
        tot = CDbl(TextBox12.Text)

        ' Here imp is compared with TextBox12 as typed. For example, 15 against 10 disables
        ' Button5 whatever TextBox10 holds.
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And imp <= tot Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim imp As Double
        Dim tot As Double
        imp = CDbl(TextBox14.Text)
        tot = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And (imp <= tot Or tot < 0) Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' A value of "0" shows ComboBox6, TextBox13 and their labels. Any other value hides them
        ' only when ARTIVA is 0; otherwise their visibility is left unchanged.
        If ComboBox3.Text = "0" Then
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
        ' Same Button4 rule as in TextBox12_TextChanged, so both stay in step whichever control
        ' changes last.
        If TextBox12.Text <> "" And ComboBox3.Text <> "" And ComboBox3.Text <> "Esente" Then
            Button4.Enabled = True

        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' And binds tighter than Or, so this reads as (Button3 enabled and ComboBox4 set), or
        ' TextBox20 set, or (TextBox21 and TextBox19 both set). A non-empty TextBox20 alone
        ' therefore enables Button6.
        If Button3.Enabled And ComboBox4.Text <> "" Or (TextBox20.Text <> "" Or TextBox21.Text <> "" And TextBox19.Text <> "") Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If


        ' The order matters: sistemadecimali formats the last DataGridView1 row and the
        ' DataGridView2/3 cells, so the row and totals must already be written.
        inserisciriga()
        aggiornatotali()
        sistemadecimali()

        Button2.Visible = False
    End Sub

    ''' <summary>
    ''' Pads numeric text to two decimals with a comma separator by counting characters after the
    ''' comma, without parsing. "12,5" gains "0", "12," gains "00", "12,50" and "12,345" are left as
    ''' they are, and text without a comma gains ",00", so "12" becomes "12,00". Covers cells 4, 5,
    ''' 7 and 8 of the last DataGridView1 row, columns 0, 2 and 3 of DataGridView2 rows 0 to 3, and
    ''' the first two cells of DataGridView3 row 0. Those rows must exist, or the indexing throws,
    ''' since no error handler is set here.
    ''' </summary>
    Private Sub sistemadecimali()
        Dim virgola As Object = ""

        Dim stringa As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value

        ' UBound 1 means exactly one comma. The comma's distance from the end then gives how many
        ' decimals are present.
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                virgola = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                virgola = "00"
            Else : virgola = ""
            End If
        Else : virgola = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = stringa & virgola

        Dim stringa0 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        virgola = ""

        If UBound(Split(stringa0, ",")) = 1 Then
            If stringa0.LastIndexOf(",") = stringa0.Length - 2 Then
                virgola = "0"
            ElseIf stringa0.LastIndexOf(",") = stringa0.Length - 1 Then
                virgola = "00"
            Else : virgola = ""
            End If
        Else : virgola = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = stringa0 & virgola


        Dim stringa1 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        virgola = ""

        If UBound(Split(stringa1, ",")) = 1 Then
            If stringa1.LastIndexOf(",") = stringa1.Length - 2 Then
                virgola = "0"
            ElseIf stringa1.LastIndexOf(",") = stringa1.Length - 1 Then
                virgola = "00"
            Else : virgola = ""
            End If
        Else : virgola = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = stringa1 & virgola


        Dim stringa2 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        virgola = ""

        If UBound(Split(stringa2, ",")) = 1 Then
            If stringa2.LastIndexOf(",") = stringa2.Length - 2 Then
                virgola = "0"
            ElseIf stringa2.LastIndexOf(",") = stringa2.Length - 1 Then
                virgola = "00"
            Else : virgola = ""
            End If
        Else : virgola = ",00"
        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = stringa2 & virgola


        Dim stringa3 As String = ""
        ' Rows 0 to 3 of DataGridView2 are processed, and d <> 1 skips the second column of each.
        For c As Integer = 0 To 3
            For d As Integer = 0 To 3
                If d <> 1 Then
                    stringa3 = DataGridView2.Rows(c).Cells(d).Value
                    virgola = ""
                    If UBound(Split(stringa3, ",")) = 1 Then
                        If stringa3.LastIndexOf(",") = stringa3.Length - 2 Then
                            virgola = "0"
                        ElseIf stringa3.LastIndexOf(",") = stringa3.Length - 1 Then
                            virgola = "00"
                        Else : virgola = ""
                        End If
                    Else : virgola = ",00"
                    End If
                    DataGridView2.Rows(c).Cells(d).Value = stringa3 & virgola
                End If
            Next d
        Next c

        stringa3 = ""
        ' Only the first row of DataGridView3 is formatted, in its first two cells.
        For d As Integer = 0 To 1
            stringa3 = DataGridView3.Rows(0).Cells(d).Value
            virgola = ""
            If UBound(Split(stringa3, ",")) = 1 Then
                If stringa3.LastIndexOf(",") = stringa3.Length - 2 Then
                    virgola = "0"
                ElseIf stringa3.LastIndexOf(",") = stringa3.Length - 1 Then
                    virgola = "00"
                Else : virgola = ""
                End If
            Else : virgola = ",00"
            End If
            DataGridView3.Rows(0).Cells(d).Value = stringa3 & virgola
        Next d

    End Sub
End Class
