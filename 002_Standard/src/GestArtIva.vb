' Maintains the ARTIVA table of a Jet (Access) database through one form, listing its key values
' in a grid and inserting, renaming or deleting rows. riempi reloads the grid and the row count. A
' grid click copies the chosen row into the text boxes: TextBox1 and TextBox4 keep the original
' key and content, while TextBox2 and TextBox3 hold the edited values. Each button runs its
' database action, then cancella clears the inputs, then riempi reloads. All methods share one
' connection that each opens and closes for its own use. Errors are shown in a message box and
' appended to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.IO
Public Class GestArtIva

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form instance is built,
    ''' so later edits to that box do not affect this form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    Private Sub GestArtIva_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' riempi clears the grid again itself, so this clear only matters if riempi fails before
        ' reaching its own.
        DataGridView1.Rows.Clear()
        riempi()
    End Sub

    Private Sub riempi()
        ' On any error, execution jumps to Errori and skips the remaining steps; Errori then closes
        ' the reader and the connection; every method opens only when the state is Closed, so a connection left
        ' open is reused.
        On Error GoTo Errori

        DataGridView1.Rows.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsql As String
        Dim size As Integer

        ' The count comes first so the grid can be sized in one call before cells are filled by
        ' index: with 3 records, Rows.Add(3) creates rows 0 to 2 and the loop writes column 0 of
        ' each.
        strsql = "SELECT count(*) FROM ARTIVA "
        Dim cmdCount As New OleDbCommand(strsql, objConnection)
        Dim rdrconta As OleDbDataReader
        rdrconta = cmdCount.ExecuteReader

        rdrconta.Read()
        size = rdrconta.Item(0)
        Label1.Text = "N° " & size
        rdrconta.Close()
        strsql = "SELECT ARTIVA,Contenuto FROM ARTIVA "
        Dim cmd As New OleDbCommand(strsql, objConnection)
        Dim rdr As OleDbDataReader
        rdr = cmd.ExecuteReader()


        If size > 0 Then
            DataGridView1.Rows.Add(size)
        Else
            ' With an empty table, Salva Nuovo is enabled as soon as a name is present.
            Button3.Enabled = (TextBox2.Text <> "")
        End If


        ' Reads at most size rows in the order the provider returns them, since the select has no
        ' ORDER BY.
        For i = 0 To size - 1
            ' If fewer rows come back than were counted, the loop stops and the remaining grid
            ' rows stay blank.
            If Not rdr.Read() Then Exit For
            DataGridView1.Rows(i).Cells(0).Value = rdr.Item(0).ToString
        Next

        rdr.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Normal execution also falls through to this label, but there Err.Number is 0, so nothing is
' shown or logged.
Errori:
        If Err.Number <> 0 Then
            If rdr IsNot Nothing AndAlso Not rdr.IsClosed Then rdr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each entry records day/month/year, hour:minute, the error number, Erl, the form name
            ' and the description.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' The row at RowCount - 1 is never loaded into the inputs; clicking it only disables
        ' Delete.
        If DataGridView1.CurrentRow.Index <> DataGridView1.RowCount - 1 Then
            Button3.Enabled = False
            ' TextBox1 keeps the key as read, and it is later used in the WHERE clauses of
            ' modifica and elimina.
            TextBox1.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString

            ' Setting TextBox2 raises TextChanged when the value differs, which can turn Button2
            ' and Button3 back on after the line above disabled Button3.
            TextBox2.Text = DataGridView1.CurrentRow.Cells(0).Value.ToString

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim art As String = TextBox1.Text
            ' OleDb binds the ? placeholders by position, so the parameter name given to
            ' AddWithValue has no effect on matching.
            Dim strsql = "SELECT CONTENUTO FROM ARTIVA WHERE ARTIVA=?"
            Dim cmd As New OleDbCommand(strsql, objConnection)
            cmd.Parameters.AddWithValue("@ARTIVA", art)
            Dim rdr As OleDbDataReader
            rdr = cmd.ExecuteReader

            ' TextBox4 keeps the stored content for the delete prompt, while TextBox3 is the
            ' editable copy saved by modifica and salva.
            If rdr.Read() Then
                TextBox4.Text = rdr.Item(0).ToString
                TextBox3.Text = rdr.Item(0).ToString
            Else
                TextBox4.Text = ""
                TextBox3.Text = ""
            End If
            rdr.Close()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            Button1.Enabled = True

        Else
            Button1.Enabled = False

        End If
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Update needs both an original key and a new one, while insert needs only the new one; an
        ' empty name disables both.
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
        On Error GoTo Errori

        Dim sql As String
        Dim comm As OleDbCommand
        Dim ris As OleDbDataAdapter
        ' If the user answers No, nothing runs, and Errori finds Err.Number at 0.
        If MsgBox("Eliminare " & TextBox1.Text & " : " & TextBox4.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            sql = "DELETE FROM ARTIVA WHERE ARTIVA = ?"
            comm = New OleDbCommand(sql, objConnection)
            comm.Parameters.AddWithValue("@ARTIVA", TextBox1.Text)
            ris = comm.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End If
Errori:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        elimina()
        ' cancella must run after elimina, because elimina reads TextBox1 and TextBox4 in its
        ' prompt and its parameter; the inputs are cleared even when the delete was declined.
        cancella()
        riempi()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        modifica()
        cancella()
        riempi()
    End Sub

    Private Sub modifica()
        On Error GoTo Errori

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Renaming key A to B with TextBox1 = "A" and TextBox2 = "B" sets Contenuto and ARTIVA on
        ' the rows where ARTIVA = "A". The three AddWithValue calls below must stay in this order.
        Dim sql = "UPDATE ARTIVA SET Contenuto=?, ARTIVA=? WHERE ARTIVA=?"
        Dim comm = New OleDbCommand(sql, objConnection)
        comm.Parameters.AddWithValue("@Contenuto", TextBox3.Text)
        comm.Parameters.AddWithValue("@ARTIVA", TextBox2.Text)
        comm.Parameters.AddWithValue("@ARTIVAOLD", TextBox1.Text)
        Dim ris As OleDbDataAdapter
        ris = comm.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("L'Art. è stato modificato.", MsgBoxStyle.Information)
        ' An error jumps past this line, so Button2 stays enabled after a failed update.
        Button2.Enabled = False
Errori:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    Private Sub cancella()

        ' Clearing TextBox2 raises TextChanged, which disables Button2 and Button3 as well.
        Button1.Enabled = False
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
        On Error GoTo Errori

        Dim sql As String
        Dim articoli As Integer
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Duplicate check on the new key: a count of 0 leads to the insert, while any other count
        ' only shows a warning and writes nothing.
        sql = "SELECT count(*) FROM ARTIVA WHERE ARTIVA=?"
        Dim cmdCount As New OleDbCommand(sql, objConnection)
        cmdCount.Parameters.AddWithValue("@ARTIVA", TextBox2.Text)
        Dim rdrconta As OleDbDataReader
        rdrconta = cmdCount.ExecuteReader
        rdrconta.Read()
        articoli = rdrconta.Item(0)
        rdrconta.Close()

        If articoli = 0 Then

            sql = "INSERT INTO ARTIVA (ARTIVA,CONTENUTO) VALUES (?,?)"
            Dim comm = New OleDbCommand(sql, objConnection)
            comm.Parameters.AddWithValue("@ARTIVA", TextBox2.Text)
            comm.Parameters.AddWithValue("@CONTENUTO", TextBox3.Text)
            Dim ris As OleDbDataAdapter
            ris = comm.ExecuteScalar
            MsgBox("Art. salvato.", MsgBoxStyle.Information)
        Else
            MsgBox("L'Art. è già presente.", MsgBoxStyle.Exclamation)
        End If

        ' Both branches reach this close, so the connection opened for the count is released
        ' whether or not a row was inserted.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Errori:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - " & "Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
