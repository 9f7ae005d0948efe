' Fills the order form's invoice grid and client fields from the OLE DB database, using the
' Ordinazioni table and the ClienteOrdinazione rows whose Fattura column holds an order's ID.
' Clicking a grid row copies that order's year, column 3 and number into combo boxes, then loads
' the invoice data and picks the matching mail entry. Picking a ComboBox11 entry writes a value
' into TextBox1, and that value decides whether Button19 is enabled. Each query routine opens the
' shared objConnection if it is closed and closes it again when done. Most routines jump to an On
' Error handler that shows a message and appends a line to Error.log in the startup folder.
Imports System.Data.OleDb

Partial Public Class VisualOrdinazione
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Finds the order ID from the number in ComboBox7 and the year in ComboBox1, using a
    ''' parameterized query. It then reads the first ClienteOrdinazione row with that Fattura value
    ''' and copies its columns 4 to 10 into the text boxes. If no order matches, Read returns False
    ''' and Item(0) throws, so control jumps to error_ and the text boxes keep their old values.
    ''' </summary>
    Private Sub riempicampicliente()
        On Error GoTo error_

        Dim objCmdSelect_CLIENTE As System.Data.OleDb.OleDbCommand

        Dim objCmdSelect_CLIENTE_VARS As System.Data.OleDb.OleDbDataReader
        Dim objCmdSelect_combo As System.Data.OleDb.OleDbCommand
        Dim objCmdSelect_combo_VARS As System.Data.OleDb.OleDbDataReader
        Dim fatturadacercare As Integer
        objCmdSelect_combo = New System.Data.OleDb.OleDbCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmdSelect_combo.Connection = objConnection
        Dim SelectSQL As String
        SelectSQL = "SELECT ID FROM Ordinazioni WHERE (Numero=? AND Anno=?)"
        objCmdSelect_combo = New System.Data.OleDb.OleDbCommand(SelectSQL, objConnection)
        objCmdSelect_combo.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmdSelect_combo.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCmdSelect_combo_VARS = objCmdSelect_combo.ExecuteReader()
        objCmdSelect_combo_VARS.Read()
        fatturadacercare = objCmdSelect_combo_VARS.Item(0)
        objCmdSelect_combo_VARS.Close()
        SelectSQL = "SELECT * FROM ClienteOrdinazione WHERE Fattura=" & fatturadacercare & ""
        objCmdSelect_CLIENTE = New System.Data.OleDb.OleDbCommand(SelectSQL, objConnection)
        objCmdSelect_CLIENTE_VARS = objCmdSelect_CLIENTE.ExecuteReader()
        objCmdSelect_CLIENTE_VARS.Read()
        TextBox3.Text = objCmdSelect_CLIENTE_VARS.Item(4).ToString
        TextBox4.Text = objCmdSelect_CLIENTE_VARS.Item(5).ToString
        TextBox5.Text = objCmdSelect_CLIENTE_VARS.Item(6).ToString
        TextBox7.Text = objCmdSelect_CLIENTE_VARS.Item(7).ToString
        ' Column 10 goes to TextBox18 between columns 7 and 8. Each assignment stands alone, so
        ' their order does not matter.
        TextBox18.Text = objCmdSelect_CLIENTE_VARS.Item(10).ToString
        TextBox8.Text = objCmdSelect_CLIENTE_VARS.Item(8).ToString
        TextBox9.Text = objCmdSelect_CLIENTE_VARS.Item(9).ToString
        objCmdSelect_CLIENTE_VARS.Close()
        ' Closing here leaves the connection closed, so the next routine can rely on its own
        ' open-if-closed check.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
error_:
        ' The handler may run after either reader was opened, so it closes whichever one is still
        ' open before closing the connection.
        If objCmdSelect_combo_VARS IsNot Nothing AndAlso Not objCmdSelect_combo_VARS.IsClosed Then
            objCmdSelect_combo_VARS.Close()
        End If
        If objCmdSelect_CLIENTE_VARS IsNot Nothing AndAlso Not objCmdSelect_CLIENTE_VARS.IsClosed Then
            objCmdSelect_CLIENTE_VARS.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Day, month and hour are written without padding, so the time 9:05 is logged as
            ' "9:5".
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Button6 is enabled only when DataGridView1 has rows and ComboBox4 is not empty. The check
    ''' runs after riempidaticlienti, so it sees whatever that call left in those controls.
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
    ''' Counts the matching orders first, then adds that many empty rows so the loop can index
    ''' Rows(con) directly. It then reads the same filter sorted by year and number, newest first,
    ''' and fills cells 0 to 3 from columns 4 down to 1. For each order, a second reader on the same
    ''' connection fetches the client row and writes a display name into cell 5. Cell 4 is never set
    ''' here.
    ''' </summary>
    Private Sub riempiGRIGLIAfatture()
        On Error GoTo error_
        Dim contarighe As Integer
        DataGridView4.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCmdSelect As System.Data.OleDb.OleDbCommand
        Dim objCmdSelectDatiFattura As System.Data.OleDb.OleDbCommand
        Dim objCmdSelectDatiFattura_VARS As System.Data.OleDb.OleDbDataReader
        Dim objCmdSelect_VARS As System.Data.OleDb.OleDbDataReader
        Dim ANNO As String
        ' A selected year Y gives " WHERE ANNO=Y ", and the same fragment is reused in both the
        ' count query and the row query. This keeps the two queries in step.
        ANNO = " WHERE ANNO=" & ComboBox10.SelectedItem & " "
        ' Late-bound comparison treats Nothing as equal to "", so having no selection also clears
        ' the filter and lists every year.
        If ComboBox10.SelectedItem = "" Then
            ANNO = ""
        End If
        Dim SELECTstatement As Object
        SELECTstatement = "SELECT Count(*) FROM Ordinazioni" & ANNO
        objCmdSelect = New System.Data.OleDb.OleDbCommand(SELECTstatement, objConnection)
        objCmdSelect_VARS = objCmdSelect.ExecuteReader()
        objCmdSelect_VARS.Read()
        contarighe = objCmdSelect_VARS.Item(0)
        objCmdSelect_VARS.Close()
        If contarighe <> 0 Then
            DataGridView4.Rows.Add(contarighe)
            SELECTstatement = "SELECT * FROM Ordinazioni" & ANNO & " ORDER BY Anno DESC,Numero DESC"
            Dim objCmdSelectNumero As System.Data.OleDb.OleDbCommand
            objCmdSelectNumero = New System.Data.OleDb.OleDbCommand(SELECTstatement, objConnection)
            Dim objCmdSelectNumero_VARS As System.Data.OleDb.OleDbDataReader
            objCmdSelectNumero_VARS = objCmdSelectNumero.ExecuteReader()
            ' Reads exactly contarighe rows, which relies on the count query and the row query
            ' returning the same set.
            For con = 0 To contarighe - 1
                objCmdSelectNumero_VARS.Read()
                DataGridView4.Rows(con).Cells(0).Value = objCmdSelectNumero_VARS.Item(4).ToString()
                DataGridView4.Rows(con).Cells(1).Value = objCmdSelectNumero_VARS.Item(3).ToString()
                DataGridView4.Rows(con).Cells(2).Value = objCmdSelectNumero_VARS.Item(2).ToString()
                DataGridView4.Rows(con).Cells(3).Value = objCmdSelectNumero_VARS.Item(1).ToString()
                ' Column 0 of the order row is the ID used as the Fattura key, the same link that
                ' riempicampicliente uses.
                SELECTstatement = "SELECT * FROM ClienteOrdinazione WHERE Fattura = " & objCmdSelectNumero_VARS.Item(0) & ""
                objCmdSelectDatiFattura = New System.Data.OleDb.OleDbCommand(SELECTstatement, objConnection)
                objCmdSelectDatiFattura_VARS = objCmdSelectDatiFattura.ExecuteReader()
                objCmdSelectDatiFattura_VARS.Read()
                ' Shows column 1 when column 12 is "R" or when columns 2 and 3 are both empty.
                ' Otherwise it joins columns 2 and 3 with a space, so "A" and "B" become "A B".
                If objCmdSelectDatiFattura_VARS.Item(12).ToString = "R" Or (objCmdSelectDatiFattura_VARS.Item(2).ToString = "" And objCmdSelectDatiFattura_VARS.Item(3).ToString = "") Then
                    DataGridView4.Rows(con).Cells(5).Value = objCmdSelectDatiFattura_VARS.Item(1).ToString
                Else
                    DataGridView4.Rows(con).Cells(5).Value = objCmdSelectDatiFattura_VARS.Item(2).ToString & " " & objCmdSelectDatiFattura_VARS.Item(3).ToString
                End If
                objCmdSelectDatiFattura_VARS.Close()
            Next
            objCmdSelectNumero_VARS.Close()
            ' When the count is zero this block is skipped, and the check after End If is the only
            ' close.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
error_:
        ' Closes the connection before reporting, so the next routine starts from the closed
        ' state.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Uses CurrentRow, not the clicked point, and copies cells 0, 1 and 3. ComboBox7 is set last,
    ''' so its TextChanged handler runs caricadatifattura once the year is already in place. That
    ''' means caricadatifattura can run twice for one click.
    ''' </summary>
    Private Sub DataGridView4_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        On Error GoTo error_
        If e.Button = MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            ComboBox1.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(0).Value
            ComboBox9.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(1).Value
            ComboBox7.Text = DataGridView4.Rows(DataGridView4.CurrentRow.Index).Cells(3).Value
            caricadatifattura()
            ControllaMAIL()
        End If
        Exit Sub
error_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" + Err.Number.ToString + " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Selects the ComboBox11 item that equals TextBox20's text and leaves the selection unchanged
    ''' when there is no match. A new selection fires ComboBox11_SelectedIndexChanged, which updates
    ''' TextBox1.
    ''' </summary>
    Private Sub ControllaMAIL()
        If ComboBox11.Items.Contains(TextBox20.Text) Then
            ComboBox11.SelectedItem = TextBox20.Text
        End If
    End Sub

    ''' <summary>
    ''' Fires on every text change, including ones made in code, and skips the load while the box is
    ''' empty.
    ''' </summary>
    Private Sub ComboBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.TextChanged
        If ComboBox7.Text <> "" Then
            caricadatifattura()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the Fornitori row whose ID is the text in TextBox1, then closes ScriviMail2 and
    ''' shows it again as an MDI child of Principale. Any exception appears in a critical message
    ''' box with its full text. The connection is closed after the Try block, so it is closed on
    ''' both paths.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try

            Dim SELECTstatement As Object
            SELECTstatement = "SELECT * FROM Fornitori WHERE ID=?"
            Dim objCmdSelect As System.Data.OleDb.OleDbCommand
            objCmdSelect = New System.Data.OleDb.OleDbCommand(SELECTstatement, objConnection)
            objCmdSelect.Parameters.AddWithValue("@ID", TextBox1.Text)
            Dim objCmdSelect_VARS As System.Data.OleDb.OleDbDataReader
            objCmdSelect_VARS = objCmdSelect.ExecuteReader()
            objCmdSelect_VARS.Read()
            ScriviMail2.Close()
            ScriviMail2.MdiParent = Principale
            ScriviMail2.Show()
            objCmdSelect_VARS.Close()
        Catch EX As Exception
            MsgBox(EX.ToString, MsgBoxStyle.Critical)
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub ComboBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox11.KeyPress
        ' Discards every keystroke, so the value can change only by choosing from the list.
        e.Handled = True
    End Sub

    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
        ' SelectedIndex indexes CLIENTE directly, so CLIENTE's entries must follow the order of
        ' ComboBox11's items.
        TextBox1.Text = CLIENTE(ComboBox11.SelectedIndex)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Only the exact text "0" disables Button19; any other text, including empty text, enables
        ' it.
        If TextBox1.Text <> "0" Then
            Button19.Enabled = True
        Else
            Button19.Enabled = False
        End If
    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click

    End Sub
End Class
