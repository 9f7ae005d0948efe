' Lists orders in DataGridView4, optionally limited to the year picked in ComboBox10, with each
' order's customer name, and lets a left click on a row load that order into the form. Choosing an
' address in ComboBox11 sets TextBox1, and TextBox1's value decides whether Button19 may open the
' mail form. sistemadecimaliLOAD pads comma-decimal amounts in three grids to two decimals. The
' database methods share objConnection, opening it on demand and closing it on exit. They report
' failures in a message box and append them to Error.log beside the executable.
Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Public Class zVisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built once, when the form is created, from the connection fields on Principale, so later
    ''' edits there are not seen by this form. riempiGRIGLIAfatture needs this second connection
    ''' because it keeps a reader open here while running per-row queries on objConnection, and a
    ''' MySqlConnection allows only one open reader at a time.
    ''' </summary>
    Private objConnectionbis As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Pads the amount cells of row riga in DataGridView1 (columns 4, 5, 7, 8), rows 0 to 3 of
    ''' DataGridView2 and row 0 of DataGridView3 to two comma decimals. It has no error handler, so
    ''' too few rows in DataGridView2 or DataGridView3 raises to the caller.
    ''' </summary>
    Private Sub sistemadecimaliLOAD(ByVal riga As Integer)
        Dim Aggiunta As Object = ""
        Dim stringa As String = CType(DataGridView1.Rows(riga).Cells(4).Value, String)
        ' Exactly one comma gives UBound 1. For example, "12,5" has its comma at index 2, which
        ' equals Length-2, so "0" is appended to give "12,50". "12," has its comma at Length-1 and
        ' gets "00". "12" has no comma and gets ",00", while "12,50" is left unchanged.
        If UBound(Split(stringa, ",")) = 1 Then
            If stringa.LastIndexOf(",") = stringa.Length - 2 Then
                Aggiunta = "0"
            ElseIf stringa.LastIndexOf(",") = stringa.Length - 1 Then
                Aggiunta = "00"
            Else
                Aggiunta = ""
            End If
        Else
            ' This branch also catches values with more than one comma, which get ",00" appended
            ' as well.
            Aggiunta = ",00"
        End If
        DataGridView1.Rows(riga).Cells(4).Value = stringa & Aggiunta
        Dim stringa2 As String = CType(DataGridView1.Rows(riga).Cells(5).Value, String)
        Aggiunta = ""
        If UBound(Split(stringa2, ",")) = 1 Then
            If stringa2.LastIndexOf(",") = stringa2.Length - 2 Then
                Aggiunta = "0"
            ElseIf stringa2.LastIndexOf(",") = stringa2.Length - 1 Then
                Aggiunta = "00"
            Else
                Aggiunta = ""
            End If
        Else
            Aggiunta = ",00"
        End If
        DataGridView1.Rows(riga).Cells(5).Value = stringa2 & Aggiunta
        Dim stringa3 As String = CType(DataGridView1.Rows(riga).Cells(7).Value, String)
        Aggiunta = ""
        If UBound(Split(stringa3, ",")) = 1 Then
            If stringa3.LastIndexOf(",") = stringa3.Length - 2 Then
                Aggiunta = "0"
            ElseIf stringa3.LastIndexOf(",") = stringa3.Length - 1 Then
                Aggiunta = "00"
            Else
                Aggiunta = ""
            End If
        Else
            Aggiunta = ",00"
        End If
        DataGridView1.Rows(riga).Cells(7).Value = stringa3 & Aggiunta
        Dim stringa4 As String = CType(DataGridView1.Rows(riga).Cells(8).Value, String)
        Aggiunta = ""
        If UBound(Split(stringa4, ",")) = 1 Then
            If stringa4.LastIndexOf(",") = stringa4.Length - 2 Then
                Aggiunta = "0"
            ElseIf stringa4.LastIndexOf(",") = stringa4.Length - 1 Then
                Aggiunta = "00"
            Else
                Aggiunta = ""
            End If
        Else
            Aggiunta = ",00"
        End If
        DataGridView1.Rows(riga).Cells(8).Value = stringa4 & Aggiunta
        ' Column 1 of DataGridView2 is skipped and only columns 0, 2 and 3 are padded. The grid
        ' must have at least four rows.
        For i As Integer = 0 To 3
            For a As Integer = 0 To 3
                If a <> 1 Then
                    Dim stringa5 As String = CType(DataGridView2.Rows(i).Cells(a).Value, String)
                    Aggiunta = ""
                    If UBound(Split(stringa5, ",")) = 1 Then
                        If stringa5.LastIndexOf(",") = stringa5.Length - 2 Then
                            Aggiunta = "0"
                        ElseIf stringa5.LastIndexOf(",") = stringa5.Length - 1 Then
                            Aggiunta = "00"
                        Else
                            Aggiunta = ""
                        End If
                    Else
                        Aggiunta = ",00"
                    End If
                    DataGridView2.Rows(i).Cells(a).Value = stringa5 & Aggiunta
                End If
            Next
        Next

        For i As Integer = 0 To 1
            Dim stringa5 As String = CType(DataGridView3.Rows(0).Cells(i).Value, String)
            Aggiunta = ""
            If UBound(Split(stringa5, ",")) = 1 Then
                If stringa5.LastIndexOf(",") = stringa5.Length - 2 Then
                    Aggiunta = "0"
                ElseIf stringa5.LastIndexOf(",") = stringa5.Length - 1 Then
                    Aggiunta = "00"
                Else
                    Aggiunta = ""
                End If
            Else
                Aggiunta = ",00"
            End If
            DataGridView3.Rows(0).Cells(i).Value = stringa5 & Aggiunta
        Next
    End Sub
    ''' <summary>
    ''' Finds the order ID from the number in ComboBox7 and the year in ComboBox1, then copies that
    ''' order's ClienteOrdinazione row into the customer text boxes.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo gestione
        Dim command As MySqlCommand = New MySqlCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        command.Connection = objConnection

        Dim sql = "SELECT ID FROM Ordinazioni WHERE (Numero=@numero AND Anno=@anno)"
        Dim cmd As New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@numero", ComboBox7.Text)
        cmd.Parameters.AddWithValue("@anno", ComboBox1.Text)
        Dim Rdr9 As MySqlDataReader = cmd.ExecuteReader()
        ' If no order matches, Read returns False and reading Rdr9(0) raises an error, so control
        ' jumps to gestione before any text box changes.
        Rdr9.Read()
        Dim numer As Integer = CType(Rdr9(0), Integer)
        Rdr9.Close()
        ' numer is an Integer, so the built text is plain, for example "SELECT * FROM
        ' ClienteOrdinazione WHERE Fattura=42". The Fattura column holds the order ID, not the
        ' number shown to the user.
        sql = "SELECT * FROM ClienteOrdinazione WHERE Fattura=" & numer & ""
        Dim cmd2 As New MySqlCommand(sql, objConnection)
        Dim Rdr2 As MySqlDataReader = cmd2.ExecuteReader()
        Rdr2.Read()
        TextBox3.Text = CType(Rdr2(4), String)
        TextBox4.Text = CType(Rdr2(5), String)
        TextBox5.Text = CType(Rdr2(6), String)
        TextBox7.Text = CType(Rdr2(7), String)
        ' TextBox18 takes column 10, out of sequence with its neighbours, which take columns 4 to
        ' 9.
        TextBox18.Text = CType(Rdr2(10), String)
        TextBox8.Text = CType(Rdr2(8), String)
        TextBox9.Text = CType(Rdr2(9), String)
        Rdr2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' The normal path also falls through to this label. Err.Number is then 0, so the method just
' returns; any other value closes the connection, shows the error and logs it.
gestione:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Return
        End If
    End Sub

    ''' <summary>
    ''' Button6 stays enabled only while DataGridView1 has rows and ComboBox4 is not empty. Both
    ''' conditions are evaluated because And does not short-circuit.
    ''' </summary>
    Private Sub ComboBox8_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView4 from Ordinazioni, newest first, using a count query to size the grid
    ''' and then a row query to fill it.
    ''' </summary>
    Private Sub riempiGRIGLIAfatture()
        On Error GoTo gestione
        DataGridView4.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim mese As String = " WHERE ANNO=@anno "

        ' With no year selected, SelectedItem compares equal to "", so the filter is dropped and
        ' every year is listed. @anno is still added to the command, but the text then has no
        ' placeholder for it.
        If ComboBox10.SelectedItem = "" Then
            mese = ""
        End If
        Dim sql = "SELECT Count(*) FROM Ordinazioni" & mese
        Dim cmd As New MySqlCommand(sql, objConnection)
        cmd.Parameters.AddWithValue("@anno", ComboBox10.SelectedItem)

        Dim Rdr1 As MySqlDataReader = cmd.ExecuteReader()
        Rdr1.Read()
        Dim contatore As Integer = CType(Rdr1(0), Integer)
        Rdr1.Close()

        If contatore <> 0 Then
            ' Adds all contatore rows in one call, then fills them by index. The loop assumes the
            ' second query returns at least contatore rows; if it returns fewer, Read fails and
            ' reading Rdr raises, ending in gestione.
            DataGridView4.Rows.Add(contatore)
            If objConnectionbis.State = ConnectionState.Closed Then
                objConnectionbis.Open()
            End If
            sql = "SELECT * FROM Ordinazioni" & mese & " ORDER BY Anno DESC,Numero DESC"
            Dim cmdBIS As New MySqlCommand(sql, objConnectionbis)
            cmdBIS.Parameters.AddWithValue("@anno", ComboBox10.SelectedItem)
            Dim Rdr As MySqlDataReader = cmdBIS.ExecuteReader()
            For i As Integer = 0 To contatore - 1
                Rdr.Read()
                ' The columns are stored in reverse order: 4 goes to cell 0, 3 to cell 1, 2 to
                ' cell 2 and 1 to cell 3. DataGridView4_MouseClick reads cells 0, 1 and 3 as year,
                ' month and number, so this mapping must stay in step with it.
                DataGridView4.Rows(i).Cells(0).Value = CType(Rdr(4), String)
                DataGridView4.Rows(i).Cells(1).Value = CType(Rdr(3), String)
                DataGridView4.Rows(i).Cells(2).Value = CType(Rdr(2), String)
                DataGridView4.Rows(i).Cells(3).Value = CType(Rdr(1), String)
                ' Runs one lookup per order on objConnection while Rdr stays open on
                ' objConnectionbis. An order with no ClienteOrdinazione row makes Rdr2(12) raise.
                sql = "SELECT * FROM ClienteOrdinazione WHERE Fattura = @fattura"
                Dim cmd1 As New MySqlCommand(sql, objConnection)
                cmd1.Parameters.AddWithValue("@fattura", Rdr(0))
                Dim Rdr2 As MySqlDataReader = cmd1.ExecuteReader()
                Rdr2.Read()
                ' When column 12 is "R", or when columns 2 and 3 are both empty, the name comes
                ' from column 1. Otherwise cell 5 gets column 2 and column 3 joined by a space.
                If CType(Rdr2(12), String) = "R" Or (CType(Rdr2(2), String) = "" And CType(Rdr2(3), String) = "") Then
                    DataGridView4.Rows(i).Cells(5).Value = CType(Rdr2(1), String)
                Else
                    DataGridView4.Rows(i).Cells(5).Value = CType(Rdr2(2), String) & " " & CType(Rdr2(3), String)
                End If
                Rdr2.Close()
            Next
            Rdr.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            If objConnectionbis.State = ConnectionState.Open Then
                objConnectionbis.Close()
            End If
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
gestione:
        ' Closing the connections also ends any reader still open on them, because this path skips
        ' the Close calls on Rdr and Rdr2.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objConnectionbis IsNot Nothing AndAlso objConnectionbis.State = ConnectionState.Open Then objConnectionbis.Close()
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Return
        End If
    End Sub

    Private Sub DataGridView4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo gestione
        ' A right click, or a click on an empty grid, does nothing. A Nothing CurrentRow would
        ' raise and go to gestione.
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ' ComboBox1 and ComboBox9 are set before ComboBox7, because changing ComboBox7 fires
            ' ComboBox7_TextChanged, which loads the invoice using the year already in place.
            ' caricadatifattura can therefore run twice for one click.
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value 'Anno
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value 'Mese
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value 'Numero
            caricadatifattura()
            ' Runs after the load, so TextBox20 already holds the loaded order's address.
            ControllaMAIL()

        End If
gestione:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & " " & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            Return
        End If
    End Sub
    Private Sub ControllaMAIL()
        ' Selecting the matching item fires ComboBox11_SelectedIndexChanged, which updates
        ' TextBox1 and, through it, Button19.
        If ComboBox11.Items.Contains(TextBox20.Text) Then
            ComboBox11.SelectedItem = TextBox20.Text
        End If
    End Sub
    ''' <summary>
    ''' Fires on every change of the text, typing included, so each keystroke that leaves text
    ''' reloads the invoice.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        If ComboBox7.Text <> "" Then
            caricadatifattura()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the supplier whose ID is in TextBox1, then shows zScriviMail2 as an MDI child of
    ''' Principale.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim sql = "SELECT * FROM Fornitori WHERE ID=@id"
            Dim cmd0 As New MySqlCommand(sql, objConnection)
            cmd0.Parameters.AddWithValue("@id", TextBox1.Text)
            Dim Rdr0 As MySqlDataReader = cmd0.ExecuteReader()
            Rdr0.Read()
            ' The mail form is closed before it is shown, so an open copy is closed and shown
            ' again under Principale.
            zScriviMail2.Close()
            zScriviMail2.MdiParent = Principale
            zScriviMail2.Show()
            Rdr0.Close()
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Critical)
        End Try
        ' Runs after the Try block whether it succeeded or not, so the connection is closed in
        ' both cases.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub ComboBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox11.KeyPress
        ' Discards every typed character, so the address can be changed only by choosing from the
        ' list.
        e.Handled = True
    End Sub

    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
        ' Relies on CLIENTE being indexed in the same order as the items of ComboBox11.
        TextBox1.Text = CStr(CLIENTE(ComboBox11.SelectedIndex))
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Only the exact text "0" disables Button19; an empty TextBox1 still enables it.
        If TextBox1.Text <> "0" Then
            Button19.Enabled = True
        Else
            Button19.Enabled = False
        End If
    End Sub

    Private Sub PictureBox6_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox6.Click

    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

End Class
