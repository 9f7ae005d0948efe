' Maintains the ARTIVA table in MySQL through a grid and text boxes: the grid lists each code, and
' clicking a row loads that code and its Contenuto into the boxes. Delete, update and insert
' buttons each run their query, then clear the boxes and reload the grid. Every method shares the
' one MySqlConnection field, opening it when closed and closing it before returning. Errors jump
' to an Err_ handler that shows a message and appends a line to Error.log. TextBox1 holds the
' selected code for WHERE clauses, while TextBox2 and TextBox3 hold the edited code and content.
Imports System.Data.OleDb
Imports System.IO
Imports MySql.Data.MySqlClient
Public Class zGestArtIva
    ''' <summary>
    ''' The Jet connection string takes its file path from Principale.TextBox5. It is built when
    ''' this form is created, so later edits in Principale are not seen.
    ''' </summary>
    Dim objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The MySQL connection string is put together from Principale's address, database, user and
    ''' password boxes when this form is created.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & _
    ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    Private Sub GestTipologia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.Rows.Clear()
        riempi()
    End Sub
    ''' <summary>
    ''' Reloads the grid with every ARTIVA code and updates the count label. The callers run it
    ''' after each change so the list matches the table.
    ''' </summary>
    Private Sub riempi()
        On Error GoTo Err_

        Dim n As Integer
        Dim q As String
        Dim i As Integer

        DataGridView1.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The row count is read first so the grid can be sized before the codes are read. For
        ' example, 3 rows adds 3 grid rows, numbered 0 to 2.
        q = "SELECT count(*) FROM ARTIVA "
        Dim objCommand0 As New MySqlCommand(q, objConnection)
        Dim objReader0 As MySqlDataReader
        objReader0 = objCommand0.ExecuteReader
        objReader0.Read()
        n = objReader0.Item(0)
        Label1.Text = "N° " & n
        objReader0.Close()

        ' Contenuto is selected but only column 0 (the code) is put in the grid. The content is
        ' fetched again by code on each cell click.
        q = "SELECT ARTIVA,Contenuto FROM ARTIVA "
        Dim objCommand As New MySqlCommand(q, objConnection)
        Dim objReader As MySqlDataReader
        objReader = objCommand.ExecuteReader

        ' With no articles, "Salva Nuovo" is enabled here once TextBox2 has text. Otherwise it is
        ' enabled only when TextBox2 changes.
        If n > 0 Then
            DataGridView1.Rows.Add(n)
        Else
            Button3.Enabled = (TextBox2.Text <> "")
        End If
        For i = 0 To (n - 1) Step 1
            ' If the table has fewer rows than counted, because rows were removed between the two
            ' queries, the loop stops early and the remaining grid rows stay empty. Extra rows
            ' beyond the count are never read.
            If Not objReader.Read() Then Exit For
            DataGridView1.Rows(i).Cells(0).Value = objReader.Item(0).ToString
        Next
        objReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Se si è verificato un errore visualizza il messaggio
        If Err.Number <> 0 Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
            " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbCrLf)
            Exit Sub
        End If
Exit Sub
Err_:
        ' The handler shows the error number, then appends a line to Error.log in the startup
        ' folder. The line has the form "day/month/year Ora:hour:minute - Error Number: ...".
        ' Parts are not zero-padded, so minute 7 is written as "7".
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
            " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbCrLf)
            Err.Clear()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Loads the clicked article for editing or deletion. The last grid row is not treated as an
    ''' article: clicking it only disables Button1 (delete).
    ''' </summary>
    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If DataGridView1.CurrentRow.Index <> DataGridView1.RowCount - 1 Then

            Button3.Enabled = False
            TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString
            ' TextBox1 is filled before TextBox2. The TextChanged event that fires when TextBox2's
            ' value changes sees a code in TextBox1, so it enables Button2 and also re-enables
            ' Button3 after the line above.
            TextBox2.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim q
            q = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=@artiva"
            Dim objCommand As New MySqlCommand(q, objConnection)
            ' The lookup uses the original code in TextBox1, so it matches the row that was
            ' clicked.
            objCommand.Parameters.AddWithValue("@artiva", TextBox1.Text)
            Dim objReader As MySqlDataReader
            objReader = objCommand.ExecuteReader
            If objReader.Read() Then
                ' TextBox4 keeps the stored content for the delete prompt, while TextBox3 is the
                ' editable copy sent by modifica and salva.
                TextBox4.Text = objReader.Item(0).ToString
                TextBox3.Text = objReader.Item(0).ToString
            End If
            objReader.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Keeps the buttons in step with TextBox2. Button3 (save new) needs only a code. Button2
    ''' (modify) also needs a selected original code in TextBox1. When TextBox2 has text but
    ''' TextBox1 is empty, Button2 is left as it was.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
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
    ''' <summary>
    ''' Asks for confirmation, then deletes every row whose code equals TextBox1. Answering No skips
    ''' the query, but the caller still clears the boxes and reloads the grid.
    ''' </summary>
    Private Sub elimina()
        On Error GoTo Err_

        If MsgBox("Eliminare " & TextBox1.Text & " : " & TextBox4.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim q As String
            q = "DELETE FROM ARTIVA WHERE ARTIVA = @artiva"
            Dim objCommand As New MySqlCommand(q, objConnection)
            objCommand.Parameters.AddWithValue("@artiva", TextBox1.Text)
            Dim objReader As MySqlDataAdapter
            ' ExecuteScalar runs the DELETE; no result row is expected.
            objReader = objCommand.ExecuteScalar

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()

            End If
        End If
        ' Se si è verificato un errore visualizza il messaggio
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
            " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbCrLf)
            Exit Sub
        End If
Exit Sub
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
            " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbCrLf)
            Err.Clear()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' The order matters: delete first, then cancella clears the boxes (which disables Button2 and
    ''' Button3 through TextChanged), then riempi reloads the list. These steps run whether or not
    ''' the delete happened.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call elimina()
        Call cancella()
        Call riempi()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call modifica()
        Call cancella()
        Call riempi()
    End Sub
    ''' <summary>
    ''' Updates both the content and the code of the row found by its original code. For example,
    ''' TextBox1 "A" and TextBox2 "B" turn row A into B with TextBox3 as content.
    ''' </summary>
    Private Sub modifica()
        On Error GoTo Err_

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim q = "UPDATE ARTIVA SET Contenuto=@contenuto, ARTIVA=@nuovo WHERE ARTIVA=@artiva"

        Dim objCommand As New MySqlCommand(q, objConnection)
        objCommand.Parameters.AddWithValue("@contenuto", TextBox3.Text)
        objCommand.Parameters.AddWithValue("@nuovo", TextBox2.Text)
        objCommand.Parameters.AddWithValue("@artiva", TextBox1.Text)
        Dim objReader As MySqlDataAdapter
        ' The UPDATE runs even when the new code equals an existing one. Unlike salva, no count
        ' check is made here.
        objReader = objCommand.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' The confirmation and the disabling of Button2 are reached only when the UPDATE raised no
        ' error, since an error jumps straight to Err_.
        MsgBox("L'Art. è stato modificato.", MsgBoxStyle.Information)
        Button2.Enabled = False
        ' Se si è verificato un errore visualizza il messaggio
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
            " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbCrLf)
            Exit Sub
        End If
Exit Sub
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
            " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbCrLf)
            Err.Clear()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Clearing TextBox2 raises TextChanged, which disables Button2 and Button3 until a new
    ''' selection or entry.
    ''' </summary>
    Private Sub cancella()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call salva()
        Call cancella()
        Call riempi()
    End Sub
    ''' <summary>
    ''' Inserts a new article only if its code is not already stored. For example, if code "22"
    ''' exists the count is 1, so a warning is shown and nothing is inserted.
    ''' </summary>
    Private Sub salva()
        On Error GoTo Err_

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim n As Integer

        Dim q As String
        ' The existence check and the INSERT are separate statements on the same open connection.
        ' The count comes back as the first column of the single result row.
        q = "SELECT count(*) FROM ARTIVA WHERE ARTIVA=@artiva"
        Dim objCommand1 As New MySqlCommand(q, objConnection)
        objCommand1.Parameters.AddWithValue("@artiva", TextBox2.Text)
        Dim objReader1 As MySqlDataReader
        objReader1 = objCommand1.ExecuteReader
        objReader1.Read()
        n = objReader1.Item(0)
        objReader1.Close()
        If n = 0 Then

            q = "INSERT INTO ARTIVA (ARTIVA,CONTENUTO) VALUES (@artiva,@contenuto)"
            Dim objCommand As New MySqlCommand(q, objConnection)
            ' The new row takes its code from TextBox2 and its content from TextBox3. TextBox1 is
            ' not used here, so no grid selection is needed.
            objCommand.Parameters.AddWithValue("@artiva", TextBox2.Text)
            objCommand.Parameters.AddWithValue("@contenuto", TextBox3.Text)
            Dim objReader As MySqlDataAdapter
            objReader = objCommand.ExecuteScalar
            MsgBox("Art. salvato.", MsgBoxStyle.Information)
        Else
            MsgBox("L'Art. è già presente.", MsgBoxStyle.Exclamation)
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
        ' Se si è verificato un errore visualizza il messaggio
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
            " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbCrLf)
            Exit Sub
        End If
Exit Sub
Err_:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf _
            & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(path, DateTime.Now.Day.ToString & "/" & _
            DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & _
            DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & _
            " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & _
            Err.Description & vbCrLf)
            Err.Clear()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Left empty; grid clicks are handled in DataGridView1_CellClick.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
