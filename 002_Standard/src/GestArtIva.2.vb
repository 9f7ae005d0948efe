' Maintains the ARTIVA table of an Access database opened through the Jet OLE DB provider, with a
' grid listing each entry's name and four text boxes for editing. Clicking a row copies the stored
' name into TextBox1 and TextBox2 and its content into TextBox4 and TextBox3. TextBox1 and
' TextBox4 keep the original values, used as the key and in the delete prompt, while TextBox2 and
' TextBox3 carry the edits. Each button runs one database operation, then clears the boxes with
' cancella and reloads the grid with riempi. The shared connection is opened and closed inside
' each operation, and runtime errors in those routines are shown to the user and appended to
' Error.log beside the executable.
Imports System.Data.OleDb
Imports System.IO
Imports System.String


Public Class GestArtIva

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form is created, so a
    ''' later change there does not affect an open instance.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub GestTipologia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.Rows.Clear()
        riempi()
    End Sub

    Private Sub riempi()
        On Error GoTo ErroreRiempi
Riempi:
        Dim myCommand As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim myCommand1 As OleDbCommand
        Dim myReader1 As OleDbDataReader

        DataGridView1.Rows.Clear()
        ' The connection may still be open if an earlier operation stopped between its open and
        ' close, so it is opened only when closed.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strSQL1 As String
        ' The rows are counted first so Label1 can show the total and the grid can be sized in one
        ' call; with 3 rows Label1 reads "N° 3" and rows 0 to 2 are filled.
        strSQL1 = "SELECT count(*) FROM ARTIVA "
        myCommand1 = New OleDbCommand(strSQL1, objConnection)
        myReader1 = myCommand1.ExecuteReader()
        myReader1.Read()
        Dim conta As Integer = (myReader1(0))
        Label1.Text = "N° " & conta
        myReader1.Close()

        Dim strSQL As String
        strSQL = "SELECT ARTIVA,Contenuto FROM ARTIVA "
        myCommand = New OleDbCommand(strSQL, objConnection)
        myReader = myCommand.ExecuteReader()

        If conta > 0 Then
            ' Rows.Add with an integer appends that many empty rows at once, which the loop below
            ' then fills by index.
            DataGridView1.Rows.Add(conta)

        Else
            ' With an empty table there is nothing to select, so saving a new entry is enabled
            ' as soon as a name is present.
            Button3.Enabled = (TextBox2.Text <> "")

        End If

        Dim i As Integer
        ' Only the name column is written into the grid; the content is loaded separately when a
        ' row is clicked.
        For i = 0 To conta - 1
            ' Stops early if the reader returns fewer rows than were counted, so the loop never
            ' reads past the end.
            If Not myReader.Read() Then Exit For
            DataGridView1.Rows(i).Cells(0).Value = myReader(0).ToString()

        Next i
        myReader.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
ErroreRiempi:
        ' Any runtime error after On Error jumps here: the connection is closed, a message is
        ' shown, and a line with the date, time, error number and description is appended to
        ' Error.log.
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' A click on the grid's last row loads nothing and disables the delete button.
        If Not DataGridView1.CurrentRow.Index = DataGridView1.RowCount - 1 Then
            Button3.Enabled = False
            ' TextBox1 keeps the name as stored, so update and delete can find the row even after
            ' TextBox2 has been edited.
            TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            ' Assigning TextBox2 raises TextChanged when the text differs, and that handler sets
            ' Button2 and Button3 again from the new name.
            TextBox2.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim myCommanda As OleDbCommand
            Dim myReadera As OleDbDataReader
            Dim Art As String = TextBox1.Text
            ' OLE DB matches "?" placeholders by position, so the parameter name passed below is
            ' not used for matching.
            Dim strSQLa = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
            myCommanda = New OleDbCommand(strSQLa, objConnection)
            myCommanda.Parameters.AddWithValue("@ARTIVA", Art)
            myReadera = myCommanda.ExecuteReader()
            myReadera.Read()
            TextBox4.Text = myReadera(0).ToString
            TextBox3.Text = myReadera(0).ToString
            myReadera.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            ' Delete is allowed only once a stored entry has been loaded into the boxes.
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Update needs both an original name (TextBox1, set by a row click) and a new one, while
        ' save needs only the new name; an empty name disables both.
        If TextBox2.Text <> "" Then
            If TextBox1.Text <> "" Then
                Button2.Enabled = True
            End If
            Button3.Enabled = True
        Else
            Button2.Enabled = False
            Button3.Enabled = False
        End If
    End Sub

    Private Sub elimina()
        On Error GoTo ErroreElimina
Elimina:
        ' The prompt shows the original name and content from TextBox1 and TextBox4, and nothing
        ' is deleted unless the user answers Yes.
        If MsgBox("Eliminare " & TextBox1.Text & " : " & TextBox4.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim strSQLn As String
            Dim myCommandn As OleDbCommand
            Dim myDataSetn As OleDbDataAdapter
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            strSQLn = "DELETE FROM ARTIVA WHERE ARTIVA = ?"
            myCommandn = New OleDbCommand(strSQLn, objConnection)
            myCommandn.Parameters.AddWithValue("@ARTIVA", TextBox1.Text)
            myDataSetn = myCommandn.ExecuteScalar()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        Exit Sub
ErroreElimina:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' elimina must run before cancella, because it reads TextBox1 and TextBox4, which cancella
        ' empties; riempi then reloads the grid.
        elimina()
        cancella()
        riempi()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        modifica()
        cancella()
        riempi()
    End Sub

    Private Sub modifica()
        On Error GoTo ErroreModifica
Modifica:
        Dim myCommanda As OleDbCommand
        Dim myReadera As OleDbDataAdapter
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' The parameters must be added in placeholder order: new content, new name, then the old
        ' name as the key. Renaming "22" to "22a" gives TextBox2 "22a" and TextBox1 "22".
        Dim strSQLa = "UPDATE ARTIVA SET Contenuto=?, ARTIVA=? WHERE ARTIVA=?"
        myCommanda = New OleDbCommand(strSQLa, objConnection)
        myCommanda.Parameters.AddWithValue("@Contenuto", TextBox3.Text)
        myCommanda.Parameters.AddWithValue("@ARTIVA", TextBox2.Text)
        myCommanda.Parameters.AddWithValue("@ARTIVAOld", TextBox1.Text)
        myReadera = myCommanda.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("L'Art. è stato modificato.", MsgBoxStyle.Information)
        ' Update stays disabled until another row is clicked or the name is edited again.
        Button2.Enabled = False
        Exit Sub
ErroreModifica:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    Private Sub cancella()
        ' Emptying TextBox2 raises TextChanged, which disables the update and save buttons until
        ' new input arrives.
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        salva()
        cancella()
        riempi()
    End Sub

    Private Sub salva()
        On Error GoTo ErroreSalva
Salva:
        Dim strSQL As String
        Dim myCommand As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim myCommand1 As OleDbCommand
        Dim myDataSet1 As OleDbDataAdapter

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The new name is checked first, and the insert runs only when no row already has it;
        ' otherwise a warning is shown and the table is left unchanged.
        strSQL = "SELECT count(*) FROM ARTIVA WHERE ARTIVA=?"
        myCommand = New OleDbCommand(strSQL, objConnection)
        myCommand.Parameters.AddWithValue("@ARTIVA", TextBox2.Text)
        myReader = myCommand.ExecuteReader()
        myReader.Read()
        Dim contaeffettivo As Integer = (myReader(0))
        myReader.Close()
        If contaeffettivo = 0 Then
            ' Parameters follow the column order in the statement: the name from TextBox2, then
            ' the content from TextBox3.
            strSQL = "INSERT INTO ARTIVA (ARTIVA,CONTENUTO) VALUES (?,?)"
            myCommand1 = New OleDbCommand(strSQL, objConnection)
            myCommand1.Parameters.AddWithValue("@ARTIVA", TextBox2.Text)
            myCommand1.Parameters.AddWithValue("@CONTENUTO", TextBox3.Text)
            myDataSet1 = myCommand1.ExecuteScalar()
            MsgBox("Art. salvato.", MsgBoxStyle.Information)
        Else
            MsgBox("L'Art. è già presente.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
ErroreSalva:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim percorso As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(percorso, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
