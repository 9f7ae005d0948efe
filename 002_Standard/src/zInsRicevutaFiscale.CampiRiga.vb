' Handles the line-entry part of the receipt form: it loads unit and payment choices from MySQL
' into ComboBox2 and ComboBox4, limits the numeric boxes to digits, backspace and comma, and turns
' buttons on or off as fields change. Each field's change handler repeats the same completeness
' check for Button5, so whichever field is edited last decides whether a line can be added.
' Button5 then calls inserisciriga, aggiornatotali and sistemadecimali in that order. The last of
' these pads the newest DataGridView1 row and the DataGridView2 and DataGridView3 totals to two
' comma decimals. The loaders share objConnection, opening it when closed and closing it when
' done.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.IO
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class zInsRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses in this file can bind their events.
    ''' </summary>
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button

    ''' <summary>
    ''' Swallowing every key press leaves the list as the only way to pick a value, so typing cannot
    ''' put free text into ComboBox3.
    ''' </summary>
    Private Sub ComboBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox3.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same rule for ComboBox2: its value can only be picked from the units loaded by riempiMisura.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub
    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress

    End Sub
    ''' <summary>
    ''' Button3 is enabled in this file only by a selection in ComboBox1.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub
    ''' <summary>
    ''' Selecting a customer enables Button3 and reloads the customer data through
    ''' riempidaticlienti. Button6 is allowed only when the grid already holds at least one line and
    ''' a payment is chosen in ComboBox4.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Reloads the customer data through riempidaticlienti each time CheckBox1 changes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub
    ''' <summary>
    ''' Fills ComboBox2 with the Nome column of table Misura in two queries: a count first, then
    ''' exactly that many reads from the name query. Any runtime error jumps to fine.
    ''' </summary>
    Private Sub riempiMisura()
        On Error GoTo fine
        ComboBox2.Items.Clear()
        ' Opened only when closed, so a connection that is already open is reused; it is closed
        ' again at the end either way.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSql As String
        strSql = "SELECT count(*) FROM Misura "
        Dim objCommand As New MySqlCommand(strSql, objConnection)
        Dim objReader As MySqlDataReader
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        ' Untyped, so the count keeps the type the reader returns, and the comparison and loop
        ' bound below convert it at run time.
        Dim a
        a = objReader.Item(0)
        ' The first reader must be closed before the second command runs, because a MySQL
        ' connection allows only one open reader at a time.
        objReader.Close()
        Dim i As Integer
        ' With an empty table the second query is skipped, and ComboBox2 stays empty after the
        ' Clear above.
        If a > 0 Then
            strSql = "SELECT Nome FROM Misura  "
            Dim objCommand1 As New MySqlCommand(strSql, objConnection)
            Dim objReader1 As MySqlDataReader
            objReader1 = objCommand1.ExecuteReader()
            ' Example: a count of 3 gives i = 0 to 2, which means three Read calls and three
            ' items.
            For i = 0 To a - 1 Step 1
                objReader1.Read()
                ComboBox2.Items.Add(objReader1.Item(0))
            Next i
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
fine:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")


            ' Salva l'errore sul file.
            Dim filePath As String = String.Concat(Application.StartupPath, "\Error.log")
            File.AppendAllText(filePath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Same two-step load as riempiMisura, but from table Pagamento into ComboBox4. ComboBox4 is
    ''' the payment choice that Button5_Click and ComboBox1_SelectedIndexChanged check before
    ''' enabling Button6.
    ''' </summary>
    Private Sub riempiPagamento()
        On Error GoTo fine
        ComboBox4.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strSql As String
        strSql = "SELECT count(*) FROM Pagamento "
        Dim objCommand As New MySqlCommand(strSql, objConnection)
        Dim objReader As MySqlDataReader
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim a
        a = objReader.Item(0)
        objReader.Close()
        Dim i As Integer
        If a > 0 Then
            strSql = "SELECT Nome FROM Pagamento  "
            Dim objCommand1 As New MySqlCommand(strSql, objConnection)
            Dim objReader1 As MySqlDataReader
            objReader1 = objCommand1.ExecuteReader()
            For i = 0 To a - 1 Step 1
                objReader1.Read()
                ComboBox4.Items.Add(objReader1.Item(0))
            Next i
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
' Same error handling and logging as in riempiMisura.
fine:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")


            ' Salva l'errore sul file.
            Dim filePath As String = String.Concat(Application.StartupPath, "\Error.log")
            File.AppendAllText(filePath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If
    End Sub
    ''' <summary>
    ''' Lets through only digits, backspace (code 8) and the comma (code 44), which the Leave
    ''' handlers split on; every other key is discarded.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Rejects a quantity with more than one comma. Split on "1,2,3" gives three parts and UBound
    ''' 2, so the box is cleared and the user warned. "1,5" gives UBound 1 and is kept.
    ''' </summary>
    Private Sub TextBox10_Leave(sender As Object, e As EventArgs) Handles TextBox10.Leave
        If TextBox10.Text = "" Then TextBox10.Text = ""
        Dim A1() As String = Split(TextBox10.Text, ",")
        Dim A2 As Integer = UBound(A1)
        If A2 > 1 Then
            TextBox10.Text = ""
            MsgBox("Quantità NON corretta")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On Error Resume Next keeps a blank or unparsable box from raising, and a failed CDbl leaves
    ''' its variable at 0. Button5 is enabled only when the four text boxes and both combos are
    ''' filled and TextBox14 does not exceed TextBox12 times TextBox10. For example, 2,50 × 3 = 7,50
    ''' allows 5,00 but not 8,00.
    ''' </summary>
    Private Sub TextBox10_TextChanged(sender As Object, e As EventArgs) Handles TextBox10.TextChanged
        On Error Resume Next
        Dim rrp As Double = CDbl(TextBox14.Text) * 1
        Dim rnp As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And rrp <= rnp Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Repeats the Button5 check, so filling TextBox11 last can also enable it.
    ''' </summary>
    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged
        On Error Resume Next
        Dim rrp As Double = CDbl(TextBox14.Text) * 1
        Dim rnp As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And rrp <= rnp Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same key filter as TextBox10.
    ''' </summary>
    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' A box left blank becomes "0,00". Any text with two or more commas is reset to "0,00" with a
    ''' warning.
    ''' </summary>
    Private Sub TextBox12_Leave(sender As Object, e As EventArgs) Handles TextBox12.Leave
        If TextBox12.Text = "" Then TextBox12.Text = "0,00"
        Dim A1() As String = Split(TextBox12.Text, ",")
        Dim A2 As Integer = UBound(A1)
        If A2 > 1 Then
            TextBox12.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Clears the "0,00" placeholder on click so typing starts from an empty box; any other amount
    ''' is kept.
    ''' </summary>
    Private Sub TextBox12_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox12.MouseClick
        If TextBox12.Text = "0,00" Then TextBox12.Text = ""
    End Sub
    ''' <summary>
    ''' Besides the Button5 check, this amount drives Button4, which needs a non-empty amount and a
    ''' ComboBox3 value other than "Esente".
    ''' </summary>
    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged
        On Error Resume Next
        Dim rrp As Double = CDbl(TextBox14.Text) * 1
        If TextBox14.Text <> "" Then rrp = CDbl(TextBox14.Text)
        Dim rnp As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And rrp <= rnp Then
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
    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 44 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same blank and multiple-comma handling as TextBox12_Leave.
    ''' </summary>
    Private Sub TextBox14_Leave(sender As Object, e As EventArgs) Handles TextBox14.Leave
        If TextBox14.Text = "" Then TextBox14.Text = "0,00"
        Dim A1() As String = Split(TextBox14.Text, ",")
        Dim A2 As Integer = UBound(A1)
        If A2 > 1 Then
            TextBox14.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If
    End Sub
    Private Sub TextBox14_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox14.MouseClick
        If TextBox14.Text = "0,00" Then TextBox14.Text = ""
    End Sub
    Private Sub TextBox14_TextChanged(sender As Object, e As EventArgs) Handles TextBox14.TextChanged
        On Error Resume Next
        Dim rrp As Double = CDbl(TextBox14.Text) * 1
        Dim rnp As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)

        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And rrp <= rnp Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' Button9 is enabled only for a value above 0 and below 100.01. With two decimals, 0,01 to
        ' 100,00 pass, while 0 and 100,01 do not. Text that fails to parse leaves rrp at 0, which
        ' disables it.
        If rrp > 0 And rrp < 100.01 Then
            Button9.Enabled = True
        Else
            Button9.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Picking a unit re-runs the Button5 check, because ComboBox2 is one of its required fields.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        On Error Resume Next
        Dim rrp As Double = CDbl(TextBox14.Text)
        Dim rnp As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And rrp <= rnp Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Picking from ComboBox3 re-runs the Button5 check and sets the visibility of ComboBox6,
    ''' TextBox13 and their labels. It also re-evaluates Button4 the same way TextBox12_TextChanged
    ''' does.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        On Error Resume Next
        Dim rrp As Double = CDbl(TextBox14.Text)
        Dim rnp As Double = CDbl(TextBox12.Text) * 1 * CDbl(TextBox10.Text)
        If TextBox10.Text <> "" And TextBox11.Text <> "" And TextBox12.Text <> "" And TextBox14.Text <> "" And ComboBox2.Text <> "" And ComboBox3.Text <> "" And rrp <= rnp Then
            Button5.Enabled = True
        Else
            Button5.Enabled = False
        End If

        ' The value "0" shows the extra controls. Any other value hides them only when ARTIVA is
        ' "0"; otherwise their visibility is left as it was.
        If ComboBox3.Text = "0" Then
            ComboBox6.Visible = True
            TextBox13.Visible = True
            Label17.Visible = True
            Label18.Visible = True

        Else

            If ARTIVA = "0" Then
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
    ''' <summary>
    ''' Button6 needs both a chosen customer, seen through Button3 being enabled, and a payment in
    ''' ComboBox4.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Button3.Enabled And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If

        ' Order matters: sistemadecimali formats the last row of DataGridView1 and the totals
        ' grids. The row must therefore be inserted and the totals updated before it runs.
        inserisciriga()
        aggiornatotali()

        sistemadecimali()
        Button10.Visible = False
    End Sub
    ''' <summary>
    ''' Pads comma-decimal text to two decimals by counting the characters after the single comma.
    ''' "12,5" has its comma at Length-2 and gets "0" (12,50). "12," gets "00". "12" has no comma
    ''' and gets ",00". "12,50" is left as is. It reads the last DataGridView1 row, so that grid
    ''' needs at least one row.
    ''' </summary>
    Private Sub sistemadecimali()

        Dim deci = ""
        '6!
        Dim Dimestica As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value
        Dim A11() As String = Split(Dimestica, ",")
        Dim A22 As Integer = UBound(A11)
        ' Exactly one comma. Text with two or more commas falls to the else branch and gets ",00"
        ' appended as well.
        If A22 = 1 Then
            If Dimestica.LastIndexOf(",") = Dimestica.Length - 2 Then
                deci = "0"
            ElseIf Dimestica.LastIndexOf(",") = Dimestica.Length - 1 Then
                deci = "00"
            Else
                deci = ""
            End If
        Else
            deci = ",00"

        End If

        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(4).Value = Dimestica & deci

        '7!
        Dim Dimestica7 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value
        deci = ""
        Dim A177() As String = Split(Dimestica7, ",")
        Dim A277 As Integer = UBound(A177)
        If A277 = 1 Then
            If Dimestica7.LastIndexOf(",") = Dimestica7.Length - 2 Then
                deci = "0"
            ElseIf Dimestica7.LastIndexOf(",") = Dimestica7.Length - 1 Then
                deci = "00"
            Else
                deci = ""
            End If
        Else
            deci = ",00"

        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(5).Value = Dimestica7 & deci

        '4!
        Dim Dimestica4 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value
        deci = ""
        Dim A144() As String = Split(Dimestica4, ",")
        Dim A244 As Integer = UBound(A144)
        If A244 = 1 Then
            If Dimestica4.LastIndexOf(",") = Dimestica4.Length - 2 Then
                deci = "0"
            ElseIf Dimestica4.LastIndexOf(",") = Dimestica4.Length - 1 Then
                deci = "00"
            Else
                deci = ""
            End If
        Else
            deci = ",00"

        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(7).Value = Dimestica4 & deci

        '5!

        Dim Dimestica5 As String = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value
        deci = ""
        Dim A155() As String = Split(Dimestica5, ",")
        Dim A255 As Integer = UBound(A155)
        If A255 = 1 Then
            If Dimestica5.LastIndexOf(",") = Dimestica5.Length - 2 Then
                deci = "0"
            ElseIf Dimestica5.LastIndexOf(",") = Dimestica5.Length - 1 Then
                deci = "00"
            Else
                deci = ""
            End If
        Else
            deci = ",00"

        End If
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(8).Value = Dimestica5 & deci

        ' Pads columns 0, 2 and 3 of rows 0 to 3 of DataGridView2, skipping column 1. That grid
        ' therefore needs at least four rows and four columns.
        Dim stringacella As String = ""
        Dim index As Integer = 0
        Do While index <= 3
            Dim jj As Integer = 0
            Do While jj <= 3
                If jj <> 1 Then
                    stringacella = DataGridView2.Rows(index).Cells(jj).Value

                    deci = ""
                    Dim A1() As String = Split(stringacella, ",")
                    Dim A2 As Integer = UBound(A1)
                    If A2 = 1 Then
                        If stringacella.LastIndexOf(",") = stringacella.Length - 2 Then
                            deci = "0"
                        ElseIf stringacella.LastIndexOf(",") = stringacella.Length - 1 Then
                            deci = "00"
                        Else
                            deci = ""
                        End If
                    Else
                        deci = ",00"

                    End If

                    DataGridView2.Rows(index).Cells(jj).Value = stringacella & deci
                End If

                jj = jj + 1
            Loop
            index = index + 1
        Loop

        ' Then pads cells 0 and 1 of the first DataGridView3 row with the same rule.
        Dim jjj As Integer = 0
        stringacella = ""
        Do While jjj <= 1
            stringacella = DataGridView3.Rows(0).Cells(jjj).Value

            deci = ""
            Dim A1() As String = Split(stringacella, ",")
            Dim A2 As Integer = UBound(A1)
            If A2 = 1 Then
                If stringacella.LastIndexOf(",") = stringacella.Length - 2 Then
                    deci = "0"
                ElseIf stringacella.LastIndexOf(",") = stringacella.Length - 1 Then
                    deci = "00"
                Else
                    deci = ""
                End If
            Else
                deci = ",00"

            End If

            DataGridView3.Rows(0).Cells(jjj).Value = stringacella & deci

            jjj = jjj + 1
        Loop
    End Sub

End Class
