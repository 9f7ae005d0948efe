' Lists the payment schedule rows stored for the customer open in zSchedaCliente and shows one
' row's details when it is clicked. On load the form reads the customer id from zSchedaCliente,
' and caricalista counts the Scadenzario rows for that id. It then adds that many empty grid rows
' and fills them from a second query, colouring each row by a status flag. A left click copies the
' current row's cells into the text boxes. Both connection strings are read from Principale's text
' boxes, and caricalista opens and closes the MySQL connection on every call.
Imports MySql.Data.MySqlClient

Public Class zSituazionePagamenti

    Private objConnectionLOC As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Built once when the form instance is created, so later edits to Principale's connection
    ''' fields do not reach an already created form.
    ''' </summary>
    Private objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Dim ID As Integer
    Dim Cliente As String

    Private Sub zSituazionePagamenti_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Int truncates the parsed number, and text that is not numeric raises an exception before
        ' the list is loaded.
        ID = Int(zSchedaCliente.TextBox35.Text)
        ' Single quotes are doubled so the name can sit inside a SQL string literal.
        Cliente = (zSchedaCliente.TextBox1.Text + " " + zSchedaCliente.TextBox2.Text).Replace("'", "''")

        caricalista()
    End Sub

    Private Sub caricalista()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sqlQuery As String
        Dim mySqlCommand As MySqlCommand
        Dim mySqlDataReader As MySqlDataReader
        Dim righe As Integer
        Dim i As Integer
        Dim data1 As Date
        Dim data2 As Date


        DataGridView4.Rows.Clear()
        ' The count comes first so the grid can be sized in one step before the data is read.
        sqlQuery = "SELECT count(*) FROM Scadenzario WHERE Cliente=" & ID & ""
        mySqlCommand = New MySqlCommand(sqlQuery, objConnection)
        mySqlDataReader = mySqlCommand.ExecuteReader
        mySqlDataReader.Read()
        righe = mySqlDataReader.Item(0)
        mySqlDataReader.Close()

        If righe > 0 Then
            ' Adds righe empty rows at once, and the loop below then writes into them by index.
            DataGridView4.Rows.Add(righe)
            If righe > 1 Then
                Label5.Text = righe & " elementi trovati"
            Else : Label5.Text = "1 elemento trovato"
            End If
            sqlQuery = "SELECT * FROM Scadenzario WHERE Cliente=" & ID & ""
            mySqlCommand = New MySqlCommand(sqlQuery, objConnection)
            mySqlDataReader = mySqlCommand.ExecuteReader

            Try
            ' Assumes the second query returns exactly righe rows; if fewer come back, Read
            ' returns False and Item throws, and Finally still closes the reader and the
            ' connection.
            For i = 0 To righe - 1
                mySqlDataReader.Read()
                DataGridView4.Rows(i).Cells(0).Value = mySqlDataReader.Item(0)
                DataGridView4.Rows(i).Cells(1).Value = mySqlDataReader.Item(4)
                ' Column 1 fills grid cell 3 and column 10 fills cell 2. Day and month are not
                ' zero padded, so day 5 of month 3 shows as 5/3/ followed by the year.
                data1 = mySqlDataReader.Item(1)
                DataGridView4.Rows(i).Cells(3).Value = data1.Date.Day & "/" & data1.Date.Month & "/" & data1.Date.Year
                data2 = mySqlDataReader.Item(10)
                DataGridView4.Rows(i).Cells(2).Value = data2.Date.Day & "/" & data2.Date.Month & "/" & data2.Date.Year
                ' Columns 6 to 9 are joined with no separator, and a null column adds nothing.
                DataGridView4.Rows(i).Cells(4).Value = mySqlDataReader.Item(6).ToString + mySqlDataReader.Item(7).ToString + mySqlDataReader.Item(8).ToString + mySqlDataReader.Item(9).ToString
                ' Only the exact value "S" turns the row green; any other value, including an
                ' empty one, turns it red.
                If mySqlDataReader.Item(11).ToString = "S" Then
                    For a = 0 To 4
                        DataGridView4(a, i).Style.ForeColor = Color.Green
                    Next
                Else
                    For a = 0 To 4
                        DataGridView4(a, i).Style.ForeColor = Color.Red
                    Next
                End If
            Next
            Finally
                mySqlDataReader.Close()
                objConnection.Close()
            End Try
        Else
            Label5.Text = "Nessun elemento trovato"
        End If

        ' Needed when the count is zero, because the connection opened for the count query is
        ' still open on that path.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Every key press is marked handled, so typed characters never reach the combo box text.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    Private Sub DataGridView4_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView4.MouseClick
        Dim MyErrArray(4) As String

        ' Any runtime error in the copy below jumps to ChiudiConnessione, which shows a message
        ' and appends a line to the log.
        On Error GoTo ChiudiConnessione
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView4.Rows.Count > 0 Then
            'SPOSTO IL CONTENUTO NELLE RELATIVE TEXTBOX

            TextBox1.Text = DataGridView4.Rows(Me.DataGridView4.CurrentRow.Index).Cells(1).Value.ToString
            ' Cells 2 and 3 already hold the day/month/year strings built in caricalista.
            TextBox2.Text = DataGridView4.Rows(Me.DataGridView4.CurrentRow.Index).Cells(2).Value
            TextBox3.Text = DataGridView4.Rows(Me.DataGridView4.CurrentRow.Index).Cells(3).Value
            TextBox9.Text = DataGridView4.Rows(Me.DataGridView4.CurrentRow.Index).Cells(4).Value.ToString
        End If
        If Err.Number <> 0 Then
            MyErrArray(0) = "Unexpected error"
            MyErrArray(1) = Err.Number.ToString
            MyErrArray(2) = " in Form "
            MyErrArray(3) = Me.Name.ToString
            MyErrArray(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(String.Concat(MyErrArray))
            Dim sFilePath As String = Application.StartupPath & "\Error.log"
            Dim MyErrArray2() As String = {DateTime.Now.Day.ToString, "/", DateTime.Now.Month.ToString, "/", DateTime.Now.Year.ToString, " Ora:", DateTime.Now.Hour, ":", DateTime.Now.Minute, " - Error Number: ", Err.Number.ToString, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            ' AppendAllText creates Error.log in the startup folder if it is missing and adds one
            ' line for each error.
            IO.File.AppendAllText(sFilePath, String.Concat(MyErrArray2))
            Exit Sub
        End If

        Exit Sub

ChiudiConnessione:
        ' Shows the same message and writes the same log line as the block above, then leaves the
        ' handler.
        If Err.Number <> 0 Then
            MyErrArray(0) = "Unexpected error"
            MyErrArray(1) = Err.Number.ToString
            MyErrArray(2) = " in Form "
            MyErrArray(3) = Me.Name.ToString
            MyErrArray(4) = vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore."
            MsgBox(String.Concat(MyErrArray))
            Dim sFilePath As String = Application.StartupPath & "\Error.log"
            Dim MyErrArray2() As String = {DateTime.Now.Day.ToString, "/", DateTime.Now.Month.ToString, "/", DateTime.Now.Year.ToString, " Ora:", DateTime.Now.Hour, ":", DateTime.Now.Minute, " - Error Number: ", Err.Number.ToString, " Line:", Err.Erl, " in Form ", Me.Name.ToString, " - Descrizione Tecnica: ", Err.Description, vbCrLf}
            IO.File.AppendAllText(sFilePath, String.Concat(MyErrArray2))
            Exit Sub
        End If
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

    End Sub
End Class
