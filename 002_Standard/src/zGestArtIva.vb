' Maintains the ARTIVA MySQL table of codes and their Contenuto text through a grid and a set of
' text boxes. riempi lists every code in DataGridView1; clicking a row copies its code into
' TextBox1 (the key to act on) and TextBox2 (the editable code), and fetches its Contenuto into
' TextBox4 and the editable TextBox3. The three buttons delete, update and insert using those
' boxes. Each button handler then runs cancella to clear the boxes and riempi to reload the grid,
' in that order. All queries share the objConnection field, which each method opens if closed and
' closes when done, and the data methods append failures to Error.log.
Imports MySql.Data.MySqlClient
Imports System.IO
Public Class zGestArtIva
    ''' <summary>
    ''' Both connection strings are built once, when the form is constructed, from Principale's text
    ''' boxes, so later edits there do not reach this form's connections.
    ''' </summary>
    Dim objConnectionLOC As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Shared by every query in the form; no method keeps it open between events.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Private Sub zGestArtIva_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.Rows.Clear()
        Call riempi()
    End Sub

    Private Sub riempi()
        On Error GoTo errh
        DataGridView1.Rows.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSQL As String
        sSQL = "SELECT count(*) FROM ARTIVA "
        Dim objCommand4 As New MySqlCommand(sSQL, objConnection)
        ' This reader must be closed before the second ExecuteReader below, because a MySql
        ' connection allows only one open reader at a time.
        Dim SDR4 As MySqlDataReader = objCommand4.ExecuteReader
        Dim count As Integer
        SDR4.Read()
        count = SDR4.Item(0)
        Label1.Text = "N° " & count
        SDR4.Close()
        sSQL = "SELECT ARTIVA,Contenuto FROM ARTIVA "
        Dim objCommand As New MySqlCommand(sSQL, objConnection)
        Dim SDR As MySqlDataReader = objCommand.ExecuteReader
        ' An empty table enables Salva Nuovo here once a name is present, since there is no row to
        ' click.
        If count > 0 Then
            ' All count rows are added in one call and then filled by index in the loop, so the
            ' grid starts with count blank rows.
            DataGridView1.Rows.Add(count)
        Else
            Button3.Enabled = (TextBox2.Text <> "")
        End If
        ' At most count records are read, so rows added between the two queries are not listed.
        For contatore As Integer = 0 To count - 1
            ' If the reader runs out before count rows, the loop stops and the remaining added
            ' rows stay blank.
            If Not SDR.Read() Then Exit For
            DataGridView1.Rows(contatore).Cells(0).Value = SDR.Item(0).ToString
        Next

        SDR.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Reached on success too, by falling through; Err.Number is then 0 and nothing is logged.
errh:
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", vbOKOnly)
            ' Each failure appends one line, e.g. at 9:07 with error 5 the time part reads "
            ' Ora:9:7 - Error Number: 5", since hour and minute are not zero-padded.
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim ErrWrite(17) As String
            ErrWrite(0) = System.DateTime.Now.Day.ToString
            ErrWrite(1) = "/"
            ErrWrite(2) = System.DateTime.Now.Month.ToString
            ErrWrite(3) = "/"
            ErrWrite(4) = System.DateTime.Now.Year.ToString
            ErrWrite(5) = " Ora:"
            ErrWrite(6) = System.DateTime.Now.Hour
            ErrWrite(7) = ":"
            ErrWrite(8) = System.DateTime.Now.Minute
            ErrWrite(9) = " - Error Number: "
            ErrWrite(10) = Err.Number
            ErrWrite(11) = " Line:"
            ErrWrite(12) = Err.Erl
            ErrWrite(13) = " in Form "
            ErrWrite(14) = Me.Name.ToString
            ErrWrite(15) = " - Descrizione Tecnica: "
            ErrWrite(16) = Err.Description
            ErrWrite(17) = vbCrLf
            File.AppendAllText(path, String.Concat(ErrWrite))
        Else
        End If
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' Clicking the new-record row loads nothing and only disables Elimina.
        If Not DataGridView1.CurrentRow.IsNewRow Then
            Button3.Enabled = False
            ' TextBox1 is set before TextBox2 so that the TextChanged handler raised by TextBox2
            ' already sees an original key and enables Button2; that handler can also turn Button3
            ' back on when the text actually changes.
            TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            TextBox2.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim sSQL As String
            Dim ARTIVA As String = TextBox1.Text
            ' Contenuto is not shown in the grid, so it is read here per click, matching on the
            ' code just copied into TextBox1.
            sSQL = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@ARTIVA"
            Dim objCommand As New MySqlCommand(sSQL, objConnection)
            objCommand.Parameters.AddWithValue("@ARTIVA", ARTIVA)
            Dim SDR As MySqlDataReader = objCommand.ExecuteReader
            If SDR.Read() Then
                ' TextBox4 keeps the stored text for the delete prompt, while TextBox3 is the copy
                ' the user edits for an update.
                TextBox4.Text = SDR.Item(0).ToString
                TextBox3.Text = SDR.Item(0).ToString
            Else
                TextBox4.Text = ""
                TextBox3.Text = ""
            End If
            SDR.Close()
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Button2 (update) needs both a loaded original key in TextBox1 and a code in TextBox2,
        ' while Button3 (insert) needs only the code; an empty code disables both.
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
        On Error GoTo errh
        ' Answering No skips the delete, but Button1_Click still clears the boxes and reloads the
        ' grid afterwards.
        If MsgBox("Eliminare " & TextBox1.Text & " : " & TextBox4.Text & " ?", vbYesNo) = vbYes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim codice As String = "DELETE FROM ARTIVA WHERE ARTIVA = @ARTIVA"
            Dim myCommandART As New MySqlCommand(codice, objConnection)
            ' Deletes by the key loaded from the grid (TextBox1), not by the possibly edited code
            ' in TextBox2.
            myCommandART.Parameters.AddWithValue("@ARTIVA", TextBox1.Text)
            Dim daART As MySqlDataAdapter = myCommandART.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If

errh:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", vbOKOnly)
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim ErrWrite(17) As String
            ErrWrite(0) = System.DateTime.Now.Day.ToString
            ErrWrite(1) = "/"
            ErrWrite(2) = System.DateTime.Now.Month.ToString
            ErrWrite(3) = "/"
            ErrWrite(4) = System.DateTime.Now.Year.ToString
            ErrWrite(5) = " Ora:"
            ErrWrite(6) = System.DateTime.Now.Hour
            ErrWrite(7) = ":"
            ErrWrite(8) = System.DateTime.Now.Minute
            ErrWrite(9) = " - Error Number: "
            ErrWrite(10) = Err.Number
            ErrWrite(11) = " Line:"
            ErrWrite(12) = Err.Erl
            ErrWrite(13) = " in Form "
            ErrWrite(14) = Me.Name.ToString
            ErrWrite(15) = " - Descrizione Tecnica: "
            ErrWrite(16) = Err.Description
            ErrWrite(17) = vbCrLf
            File.AppendAllText(path, String.Concat(ErrWrite))
        Else
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' elimina must run before cancella, because it reads TextBox1 and TextBox4, which cancella
        ' empties.
        Call elimina()
        Call cancella()
        Call riempi()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' modifica reads TextBox1, TextBox2 and TextBox3, so it has to run before cancella clears
        ' them.
        Call modifica()
        Call cancella()
        Call riempi()
    End Sub

    Private Sub modifica()
        On Error GoTo errh
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The row is found by the original key in TextBox1 and can be renamed to TextBox2:
        ' clicking code 22 and changing TextBox2 to 22bis moves that row to 22bis with the new
        ' Contenuto.
        Dim codice = "UPDATE ARTIVA SET Contenuto=@CONTENUTO, ARTIVA=@ARTIVANUOVO WHERE ARTIVA=@ARTIVA"
        Dim myCommandART As New MySqlCommand(codice, objConnection)
        myCommandART.Parameters.AddWithValue("@CONTENUTO", TextBox3.Text)
        myCommandART.Parameters.AddWithValue("@ARTIVANUOVO", TextBox2.Text)
        myCommandART.Parameters.AddWithValue("@ARTIVA", TextBox1.Text)
        Dim daART As MySqlDataAdapter = myCommandART.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("L'Art. è stato modificato.", MsgBoxStyle.Information)
        ' Disabled after a successful update; typing in TextBox2 again re-enables it through
        ' TextBox2_TextChanged.
        Button2.Enabled = False

errh:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", vbOKOnly)
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim ErrWrite(17) As String
            ErrWrite(0) = System.DateTime.Now.Day.ToString
            ErrWrite(1) = "/"
            ErrWrite(2) = System.DateTime.Now.Month.ToString
            ErrWrite(3) = "/"
            ErrWrite(4) = System.DateTime.Now.Year.ToString
            ErrWrite(5) = " Ora:"
            ErrWrite(6) = System.DateTime.Now.Hour
            ErrWrite(7) = ":"
            ErrWrite(8) = System.DateTime.Now.Minute
            ErrWrite(9) = " - Error Number: "
            ErrWrite(10) = Err.Number
            ErrWrite(11) = " Line:"
            ErrWrite(12) = Err.Erl
            ErrWrite(13) = " in Form "
            ErrWrite(14) = Me.Name.ToString
            ErrWrite(15) = " - Descrizione Tecnica: "
            ErrWrite(16) = Err.Description
            ErrWrite(17) = vbCrLf
            File.AppendAllText(path, String.Concat(ErrWrite))
        Else
        End If
    End Sub

    ''' <summary>
    ''' Clearing TextBox2 raises TextChanged, which disables Button2 and Button3; Button1 is
    ''' disabled directly here. The grid is left as is until riempi reloads it.
    ''' </summary>
    Private Sub cancella()
        Button1.Enabled = False
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The same order as the other buttons, so salva reads TextBox2 and TextBox3 before they
        ' are cleared.
        Call salva()
        Call cancella()
        Call riempi()
    End Sub

    Private Sub salva()
        On Error GoTo errh
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' The duplicate check uses the code typed in TextBox2, not the loaded key: typing an
        ' existing code such as 22 gives count 1, shows "già presente" and inserts nothing.
        Dim sSQL As String = "SELECT count(*) FROM ARTIVA WHERE ARTIVA=@ARTIVA"
        Dim objCommand4 As New MySqlCommand(sSQL, objConnection)
        objCommand4.Parameters.AddWithValue("@ARTIVA", TextBox2.Text)
        Dim SDR4 As MySqlDataReader = objCommand4.ExecuteReader
        Dim count As Integer
        SDR4.Read()
        count = SDR4.Item(0)
        SDR4.Close()
        If count = 0 Then
            ' The new row takes its key from TextBox2 and its text from TextBox3, the same boxes
            ' an update would use.
            sSQL = "INSERT INTO ARTIVA (ARTIVA,CONTENUTO) VALUES (@ARTIVA,@CONTENUTO)"
            Dim objCommand As New MySqlCommand(sSQL, objConnection)
            objCommand.Parameters.AddWithValue("@ARTIVA", TextBox2.Text)
            objCommand.Parameters.AddWithValue("@CONTENUTO", TextBox3.Text)
            Dim SDR As MySqlDataAdapter = objCommand.ExecuteScalar
            MsgBox("Art. salvato.", MsgBoxStyle.Information)
        Else
            MsgBox("L'Art. è già presente.", MsgBoxStyle.Exclamation)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
errh:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.", vbOKOnly)
            Dim path As String = Application.StartupPath & "\Error.log"
            Dim ErrWrite(17) As String
            ErrWrite(0) = System.DateTime.Now.Day.ToString
            ErrWrite(1) = "/"
            ErrWrite(2) = System.DateTime.Now.Month.ToString
            ErrWrite(3) = "/"
            ErrWrite(4) = System.DateTime.Now.Year.ToString
            ErrWrite(5) = " Ora:"
            ErrWrite(6) = System.DateTime.Now.Hour
            ErrWrite(7) = ":"
            ErrWrite(8) = System.DateTime.Now.Minute
            ErrWrite(9) = " - Error Number: "
            ErrWrite(10) = Err.Number
            ErrWrite(11) = " Line:"
            ErrWrite(12) = Err.Erl
            ErrWrite(13) = " in Form "
            ErrWrite(14) = Me.Name.ToString
            ErrWrite(15) = " - Descrizione Tecnica: "
            ErrWrite(16) = Err.Description
            ErrWrite(17) = vbCrLf
            File.AppendAllText(path, String.Concat(ErrWrite))
        Else
        End If
    End Sub

    ''' <summary>
    ''' Has no body; row selection is handled by DataGridView1_CellClick.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
