' Keeps the Nome values of the MySQL Pagamento table: it lists them in a grid and inserts, renames
' or deletes one. Each button handler runs its data method, then cancella clears the inputs, then
' riempi reloads the grid. The data methods share one connection, open it only when it is closed,
' and close it when they succeed. A runtime error jumps to each method's handler, which shows a
' message and appends a line to Error.log. TextBox1 holds the name picked in the grid and TextBox2
' the name typed by the user; the buttons are enabled according to both.
Imports System.IO
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Public Class zGestPagamento
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The connection string is built once, when the form object is created, from the server,
    ''' database, user and password boxes on Principale. Later edits to those boxes do not reach
    ''' this instance.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Private Sub zGestPagamento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DataGridView1.Rows.Clear()

        riempi()
    End Sub
    ''' <summary>
    ''' Runs two queries, a count and then the names. It adds that many blank rows and fills cell 0
    ''' from the second reader. For example, a count of 3 gives Rows.Add(3), and rows 0 to 2 are
    ''' filled in reader order.
    ''' </summary>
    Private Sub riempi()
        'Verifica la presenza di errori di runtime prima di proseguire ' e in caso affermativo li passa a Xgest_Error
        On Error GoTo Xgest_Error

        DataGridView1.Rows.Clear()

        ' Opening a connection that is already open throws, so it is opened only when closed. An
        ' error skips the Close below; Xgest_Error then closes the connection and its reader.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim oldb As MySqlCommand
        Dim rs As MySqlDataReader

        Dim conta As Integer
        Dim oldb1 As MySqlCommand
        Dim rs1 As MySqlDataReader
        Dim cerca As String
        cerca = "SELECT count(*) FROM Pagamento "
        oldb1 = New MySqlCommand(cerca, objConnection)
        rs1 = oldb1.ExecuteReader
        rs1.Read()
        ' count(*) comes back as a 64-bit value and is narrowed to Integer on assignment.
        conta = rs1.Item(0)
        Label1.Text = ("N° " & conta)
        rs1.Close()

        cerca = "SELECT Nome FROM Pagamento "
        oldb = New MySqlCommand(cerca, objConnection)
        rs = oldb.ExecuteReader

        ' Rows.Add with a count below 1 throws, so an empty table adds no rows.
        If conta > 0 Then
            DataGridView1.Rows.Add(conta)
        End If

        ' Fills rows in reader order and reads at most conta rows. When conta is 0 the loop does
        ' not run.
        For i = 0 To conta - 1
            ' If rows are deleted between the two queries, the reader ends early and the surplus
            ' grid rows stay blank.
            If Not rs.Read() Then Exit For
            DataGridView1.Rows(i).Cells(0).Value = rs.Item(0).ToString()
        Next

        rs.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Normal completion also falls through to this label. Err.Number is 0 then, so only a raised error
' shows the message and writes to the log.
Xgest_Error:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Error.log sits beside the executable and is created on first append. Each error adds
            ' one line: day/month/year, hour:minute, error number, Err.Erl, form name and
            ' description.
            Dim filename As String = Application.StartupPath & "\Error.log"
            Dim TotalText(17) As String
            TotalText(0) = DateTime.Now.Day.ToString()
            TotalText(1) = "/"
            TotalText(2) = DateTime.Now.Month.ToString()
            TotalText(3) = "/"
            TotalText(4) = DateTime.Now.Year.ToString()
            TotalText(5) = " Ora:"
            ' Hour and minute are not zero-padded, so five past nine is written as 9:5.
            TotalText(6) = DateTime.Now.Hour
            TotalText(7) = ":"
            TotalText(8) = DateTime.Now.Minute
            TotalText(9) = " - Error Number: "
            TotalText(10) = Err.Number
            TotalText(11) = " Line:"
            ' Err.Erl reports the last numeric line label. This method has none, so 0 is written.
            TotalText(12) = Err.Erl
            TotalText(13) = " in Form "
            TotalText(14) = Me.Name.ToString
            TotalText(15) = " - Descrizione Tecnica: "
            TotalText(16) = Err.Description
            TotalText(17) = vbCrLf
            File.AppendAllText(filename, String.Concat(TotalText))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Clicking any row except the grid's last copies its name into TextBox1 as the target for
    ''' rename or delete, and turns off Button3 (insert). Clicking the last row only disables
    ''' Button1 (delete).
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.CurrentRow.Index <> DataGridView1.RowCount - 1 Then
            Button3.Enabled = False
            TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            ' Rename needs both the old name and a new one, so Button2 waits for TextBox2 as well.
            If TextBox2.Text <> "" Then Button2.Enabled = True
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Emptying TextBox2 disables rename and insert. Typing in it enables insert, and enables
    ''' rename only if a row was picked into TextBox1.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        If TextBox2.Text = "" Then
            Button2.Enabled = False
            Button3.Enabled = False
        Else
            If TextBox1.Text <> "" Then Button2.Enabled = True
            Button3.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation first, and answering No changes nothing. Yes deletes every row whose
    ''' Nome equals TextBox1.
    ''' </summary>
    Private Sub elimina()
        'Verifica la presenza di errori di runtime prima di proseguire ' e in caso affermativo li passa a Xgest_Error
        On Error GoTo Xgest_Error


        If MsgBox("Eliminare il pagamento " & TextBox1.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim varSQL As String
            varSQL = "DELETE FROM Pagamento WHERE Nome = @Nome"
            Dim oldb As New MySqlCommand(varSQL, objConnection)
            ' The name is passed as a parameter, so quotes in it cannot alter the SQL text.
            oldb.Parameters.AddWithValue("@Nome", TextBox1.Text)
            Dim Rs As MySqlDataAdapter = oldb.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
Xgest_Error:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            Dim TotalText(17) As String
            TotalText(0) = DateTime.Now.Day.ToString()
            TotalText(1) = "/"
            TotalText(2) = DateTime.Now.Month.ToString()
            TotalText(3) = "/"
            TotalText(4) = DateTime.Now.Year.ToString()
            TotalText(5) = " Ora:"
            TotalText(6) = DateTime.Now.Hour
            TotalText(7) = ":"
            TotalText(8) = DateTime.Now.Minute
            TotalText(9) = " - Error Number: "
            TotalText(10) = Err.Number
            TotalText(11) = " Line:"
            TotalText(12) = Err.Erl
            TotalText(13) = " in Form "
            TotalText(14) = Me.Name.ToString
            TotalText(15) = " - Descrizione Tecnica: "
            TotalText(16) = Err.Description
            TotalText(17) = vbCrLf
            File.AppendAllText(filename, String.Concat(TotalText))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Order matters: change the data, clear the inputs (which also disables Button1, so the next
    ''' delete needs a new selection), then reload the grid so it shows the change.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        elimina()
        cancella()
        riempi()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        modifica()
        cancella()
        riempi()
    End Sub
    ''' <summary>
    ''' Renames the row named in TextBox1 to the text in TextBox2, but only after checking that the
    ''' new name is free.
    ''' </summary>
    Private Sub modifica()
        'Verifica la presenza di errori di runtime prima di proseguire ' e in caso affermativo li passa a Xgest_Error
        On Error GoTo Xgest_Error


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        Dim varSQL As Object

        ' The rename happens only when no other row already has the new name.
        Dim oldb1 As New MySqlCommand("SELECT count(*) FROM Pagamento WHERE Nome=@Nome", objConnection)
        oldb1.Parameters.AddWithValue("@Nome", TextBox2.Text)
        ' The rename counts as free when no row has the new name, or when the new name equals the
        ' old one ignoring case. For example, renaming "Bonifico" to "BONIFICO" gives StrComp 0,
        ' so the update runs even if the count is 1. Or evaluates both sides.
        Dim libero As Boolean = (CInt(oldb1.ExecuteScalar) = 0 Or StrComp(TextBox1.Text, TextBox2.Text, CompareMethod.Text) = 0)
        If libero Then
            varSQL = "UPDATE Pagamento SET Nome=@NuovoNome WHERE Nome=@Nome"

            Dim oldb As New MySqlCommand(varSQL, objConnection)
            oldb.Parameters.AddWithValue("@NuovoNome", TextBox2.Text)
            oldb.Parameters.AddWithValue("@Nome", TextBox1.Text)
            Dim Rs As MySqlDataAdapter = oldb.ExecuteScalar
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Shown only when no error occurred, because an error jumps straight to Xgest_Error. 64 is
        ' the information icon, 48 the exclamation icon.
        If libero Then
            MsgBox("Il pagamento è stato modificato.", 64)
        Else
            MsgBox("Il pagamento è già presente.", 48)
        End If
        ' Disabled straight away; cancella then clears both boxes.
        Button2.Enabled = False

Xgest_Error:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            Dim TotalText(17) As String
            TotalText(0) = DateTime.Now.Day.ToString()
            TotalText(1) = "/"
            TotalText(2) = DateTime.Now.Month.ToString()
            TotalText(3) = "/"
            TotalText(4) = DateTime.Now.Year.ToString()
            TotalText(5) = " Ora:"
            TotalText(6) = DateTime.Now.Hour
            TotalText(7) = ":"
            TotalText(8) = DateTime.Now.Minute
            TotalText(9) = " - Error Number: "
            TotalText(10) = Err.Number
            TotalText(11) = " Line:"
            TotalText(12) = Err.Erl
            TotalText(13) = " in Form "
            TotalText(14) = Me.Name.ToString
            TotalText(15) = " - Descrizione Tecnica: "
            TotalText(16) = Err.Description
            TotalText(17) = vbCrLf
            File.AppendAllText(filename, String.Concat(TotalText))
        Else
        End If
    End Sub
    ''' <summary>
    ''' Resets the inputs between operations. When TextBox2 had text, clearing it raises
    ''' TextChanged, which disables Button2 and Button3 as well.
    ''' </summary>
    Private Sub cancella()
        Button1.Enabled = False
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        salva()
        cancella()
        riempi()
    End Sub
    ''' <summary>
    ''' Inserts TextBox2 as a new Nome, but only after a parameterised count shows that no row
    ''' already has that name.
    ''' </summary>
    Private Sub salva()
        'Verifica la presenza di errori di runtime prima di proseguire ' e in caso affermativo li passa a Xgest_Error
        On Error GoTo Xgest_Error


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim conta As Integer
        Dim oldb1 As MySqlCommand
        Dim rs1 As MySqlDataReader
        Dim cerca As String
        cerca = "SELECT count(*) FROM Pagamento WHERE Nome=@Nome"
        oldb1 = New MySqlCommand(cerca, objConnection)
        oldb1.Parameters.AddWithValue("@Nome", TextBox2.Text)
        rs1 = oldb1.ExecuteReader
        rs1.Read()
        conta = rs1.Item(0)
        rs1.Close()

        ' A count of 0 inserts the name and reports success. Any other count inserts nothing and
        ' shows the duplicate warning with the exclamation icon.
        If conta = 0 Then
            Dim varSQL As String
            varSQL = "INSERT INTO Pagamento (Nome) VALUES (@Nome)"
            Dim oldb As New MySqlCommand(varSQL, objConnection)
            oldb.Parameters.AddWithValue("@Nome", TextBox2.Text)
            Dim Rs As MySqlDataAdapter = oldb.ExecuteScalar

            MsgBox("Pagamento salvato.", 64)
        Else
            MsgBox("Il pagamento è già presente.", 48)
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


Xgest_Error:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filename As String = Application.StartupPath & "\Error.log"
            Dim TotalText(17) As String
            TotalText(0) = DateTime.Now.Day.ToString()
            TotalText(1) = "/"
            TotalText(2) = DateTime.Now.Month.ToString()
            TotalText(3) = "/"
            TotalText(4) = DateTime.Now.Year.ToString()
            TotalText(5) = " Ora:"
            TotalText(6) = DateTime.Now.Hour
            TotalText(7) = ":"
            TotalText(8) = DateTime.Now.Minute
            TotalText(9) = " - Error Number: "
            TotalText(10) = Err.Number
            TotalText(11) = " Line:"
            TotalText(12) = Err.Erl
            TotalText(13) = " in Form "
            TotalText(14) = Me.Name.ToString
            TotalText(15) = " - Descrizione Tecnica: "
            TotalText(16) = Err.Description
            TotalText(17) = vbCrLf
            File.AppendAllText(filename, String.Concat(TotalText))
        Else
        End If
    End Sub

End Class
