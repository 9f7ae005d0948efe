' Fills the controls of a Windows form from a MySQL database through the shared connection
' objConnection, and prepares a print preview. The loading routines first run a count query and
' then read that many rows into a combo box. The client list also stores each row's ID in CLIENTE
' at the same index as its ComboBox1 item, so riempidaticlienti can turn ComboBox1.SelectedIndex
' back into an Anagrafica ID. Each database routine uses On Error GoTo to show a message box and
' append a line to Error.log in the application folder.
Imports MySql.Data.MySqlClient
Partial Public Class zInsPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the next number for the current calendar year into TextBox1: 1 when Preventivi has no
    ''' rows for that year, otherwise max(numero) plus 1. For example, if the year already holds
    ''' numbers 3 and 7, TextBox1 gets 8. Unlike the other loaders, this routine leaves the
    ''' connection open.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo gestione
        Dim Anno As Integer
        Anno = Date.Now.Date.Year
        Dim cmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        cmd.Connection = objConnection
        ' The count is checked first because MAX over no rows returns NULL, and assigning that
        ' DBNull to the Integer numero would raise an error.
        Dim strSQL As String = "SELECT count(*) FROM Preventivi WHERE Anno=" & Anno & ""
        Dim cmd1 As New MySqlCommand(strSQL, objConnection)
        Dim dr1 As MySqlDataReader = cmd1.ExecuteReader
        dr1.Read()
        Dim K As Object
        Dim numero As Integer
        K = dr1(0)
        dr1.Close()
        ' K holds the count as an Object, so this comparison with 0 is resolved at run time.
        If K = 0 Then
            numero = K
        Else
            strSQL = "SELECT max(numero) FROM Preventivi WHERE Anno=" & Anno & ""
            cmd = New MySqlCommand(strSQL, objConnection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader
            dr.Read()
            numero = dr(0)
            dr.Close()
        End If
        TextBox1.Text = numero + 1
        Exit Sub
gestione:
        ' The handler reports the error number and the form name, then logs day/month/year,
        ' hour:minute and the error description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Reloads ComboBox5 with the CodInterno of every Materiale row, then closes the connection.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo gest
        Dim cmd As MySqlCommand
        Dim strSQL As String
        Dim dr As MySqlDataReader
        Dim nRecord As Integer
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strSQL = "SELECT count(*) FROM Materiale"
        cmd = New MySqlCommand(strSQL, objConnection)
        dr = cmd.ExecuteReader
        dr.Read()
        nRecord = dr(0)
        dr.Close()
        If nRecord > 0 Then
            strSQL = "SELECT CodInterno FROM Materiale"
            cmd = New MySqlCommand(strSQL, objConnection)
            dr = cmd.ExecuteReader
            ' The loop reads exactly as many rows as the earlier count returned.
            For i As Integer = 0 To nRecord - 1
                dr.Read()
                ComboBox5.Items.Add(dr(0))
            Next
            dr.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
gest:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Adds the four rate texts from the Principale form to ComboBox3 without clearing it, so each
    ''' call appends four more entries.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add(Principale.IVA1.Text)
        ComboBox3.Items.Add(Principale.IVA2.Text)
        ComboBox3.Items.Add(Principale.IVA3.Text)
        ComboBox3.Items.Add(Principale.IVA4.Text)
    End Sub

    ''' <summary>
    ''' Rebuilds the client list and the CLIENTE array together, then closes the connection,
    ''' including when an error occurs.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo gest
        Dim cmd As MySqlCommand
        Dim strSQL As String
        Dim dr As MySqlDataReader
        Dim nRecord As Integer
        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strSQL = "SELECT count(*) FROM Anagrafica"
        cmd = New MySqlCommand(strSQL, objConnection)
        dr = cmd.ExecuteReader
        dr.Read()
        nRecord = dr(0)
        dr.Close()
        If nRecord > 0 Then
            strSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            cmd = New MySqlCommand(strSQL, objConnection)
            dr = cmd.ExecuteReader
            ' CLIENTE is resized to the row count so that CLIENTE(i) holds the ID of the client
            ' shown as ComboBox1 item i. The ORDER BY fixes the order that keeps the two aligned.
            ReDim CLIENTE(nRecord - 1)
            For i As Integer = 0 To nRecord - 1
                dr.Read()
                ' A row with RagioneSociale A, Cognome B and Nome C is shown as "A (B C)". When
                ' RagioneSociale is empty it is shown as "B C".
                If dr(1).ToString <> "" Then
                    ComboBox1.Items.Add(dr(1) & " (" & dr(2) & " " & dr(3) & ")")
                Else
                    ComboBox1.Items.Add(dr(2) & " " & dr(3))
                End If
                CLIENTE(i) = dr(0)
            Next
            dr.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
gest:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected client's Anagrafica row by its ID and copies columns into the text boxes
    ''' by ordinal position, so these indexes depend on the table's column order. It does nothing
    ''' when ComboBox1 has no selection.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo gest
        Dim cmd As MySqlCommand
        Dim strSQL As String
        Dim dr As MySqlDataReader
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        strSQL = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox1.SelectedIndex) & ""
        cmd = New MySqlCommand(strSQL, objConnection)
        dr = cmd.ExecuteReader
        dr.Read()

        TextBox20.Text = dr(1).ToString
        TextBox19.Text = dr(2).ToString
        TextBox21.Text = dr(3).ToString
        TextBox3.Text = dr(7).ToString
        TextBox4.Text = dr(8).ToString
        TextBox5.Text = dr(9).ToString
        TextBox7.Text = dr(10).ToString
        TextBox18.Text = dr(11).ToString
        TextBox8.Text = dr(17).ToString
        TextBox9.Text = dr(4).ToString
        TextBox6.Text = CLIENTE(ComboBox1.SelectedIndex)
        TextBox22.Text = dr(31).ToString
        dr.Close()
        ' If columns 1 to 3 are all filled, the picture, the label and both radio buttons are
        ' shown so the user can choose. If column 1 is filled but column 2 or 3 is empty, they are
        ' hidden and RadioButton1 is checked. In every other case, such as column 1 being empty,
        ' they are hidden and RadioButton2 is checked.
        If TextBox20.Text <> "" And TextBox19.Text <> "" And TextBox21.Text <> "" Then
            PictureBox3.Visible = True
            Label28.Visible = True
            RadioButton1.Visible = True
            RadioButton2.Visible = True
        ElseIf TextBox20.Text <> "" And (TextBox19.Text = "" Or TextBox21.Text = "") Then
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton1.Checked = True
        Else
            PictureBox3.Visible = False
            Label28.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton2.Checked = True
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
gest:
        ' An open reader is closed before reporting, so the shared connection is not left holding
        ' it.
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " " & "Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Refreshes the number in TextBox1, sets NumeroRighe and NumPagine from the grid's row count,
    ''' and opens a new preview of PrintDocument1.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        numerofattura()
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' This gives one page per 20 rows, rounded up: 20 rows gives Int(1.99) = 1, 21 rows
            ' gives Int(2.04) = 2, and 40 rows gives Int(2.99) = 2.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / 20) - 0.01))
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument1
        ' A printer name stored in Principale.TextBox8 replaces the default printer only when it
        ' is not empty.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Marking every key press as handled stops typed characters from reaching the box, so a
        ' value can only be picked from the list. ComboBox2 below works the same way.
        e.Handled = True
    End Sub

    Private Sub ComboBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox2.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ModCliente.Show()
    End Sub

    ''' <summary>
    ''' Button6 is enabled only when the grid has rows and ComboBox4 has text.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Button3.Enabled = True
        riempidaticlienti()
        If DataGridView1.RowCount > 0 And ComboBox4.Text <> "" Then
            Button6.Enabled = True
        Else
            Button6.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Toggling CheckBox1 reloads the selected client's fields.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        riempidaticlienti()
    End Sub

End Class
