' Lets the user pick a warehouse record from an Access database, edit its fields and save them
' back. On load, riempicombomagazzini fills ComboBox1 with warehouse names sorted by Nome and
' stores each row's ID in MAGAZZINO at the same index. Picking an entry enables the fields and
' caricadatimagazzino loads that ID's row. Button1 runs modifica, which updates the row and logs
' the change in Operazioni, then reloads the list. Every database method opens the shared
' objConnection itself and closes it before returning.
Imports System.Data.SqlClient

Imports System.Data.OleDb
Imports MySql.Data.MySqlClient


Public Class ModMagazzino

    ''' <summary>
    ''' The Jet OLE DB connection string takes its file path from Principale.TextBox5 when this form
    ''' is constructed, so a later change to that box has no effect on an open form.
    ''' </summary>
    Dim objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Maps a ComboBox1 index to a Magazzino ID (slots 0 to 50000). It stays valid only while the
    ''' combo items and this array are filled together by riempicombomagazzini.
    ''' </summary>
    Dim MAGAZZINO(50000) As Integer

    ''' <summary>
    ''' Discards every typed key, so the combo text can change only by choosing a list item.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox5.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TextBox8.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TextBox11.Enabled = True
        TextBox12.Enabled = True
        Button1.Enabled = True
        Button2.Enabled = True

        caricadatimagazzino()
    End Sub

    ''' <summary>
    ''' Loads the selected warehouse into the text boxes. A COUNT query first confirms that the ID
    ''' still exists, so a row deleted elsewhere gives a warning instead of a read on an empty
    ''' reader.
    ''' </summary>
    Private Sub caricadatimagazzino()
        On Error GoTo gestioneerrore

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strsql As Object = "SELECT count(*) FROM Magazzino WHERE ID=" & MAGAZZINO(ComboBox1.SelectedIndex)
        Dim AdapterCercaArticolo As OleDbCommand = New OleDbCommand(strsql, objConnection)
        Dim DbReaderCercaArticolo As OleDbDataReader = AdapterCercaArticolo.ExecuteReader()
        DbReaderCercaArticolo.Read()
        Dim conto_ As Integer = DbReaderCercaArticolo.Item(0)
        DbReaderCercaArticolo.Close()

        If conto_ = 1 Then
            strsql = "SELECT * FROM Magazzino WHERE ID=" & MAGAZZINO(ComboBox1.SelectedIndex) & " ORDER BY Nome"
            AdapterCercaArticolo = New OleDbCommand(strsql, objConnection)
            DbReaderCercaArticolo = AdapterCercaArticolo.ExecuteReader()
            DbReaderCercaArticolo.Read()

            ' Column 0 is not displayed. Columns 1 to 11 map one-to-one onto TextBox1 to
            ' TextBox11.
            TextBox1.Text = DbReaderCercaArticolo.Item(1).ToString
            TextBox2.Text = DbReaderCercaArticolo.Item(2).ToString
            TextBox3.Text = DbReaderCercaArticolo.Item(3).ToString
            TextBox4.Text = DbReaderCercaArticolo.Item(4).ToString
            TextBox5.Text = DbReaderCercaArticolo.Item(5).ToString
            TextBox6.Text = DbReaderCercaArticolo.Item(6).ToString
            TextBox7.Text = DbReaderCercaArticolo.Item(7).ToString
            TextBox8.Text = DbReaderCercaArticolo.Item(8).ToString
            TextBox9.Text = DbReaderCercaArticolo.Item(9).ToString
            TextBox10.Text = DbReaderCercaArticolo.Item(10).ToString
            TextBox11.Text = DbReaderCercaArticolo.Item(11).ToString
            ' Columns 12 to 15 are joined into one note text, the counterpart of the four-part
            ' split done in modifica.
            TextBox12.Text = DbReaderCercaArticolo.Item(12).ToString & DbReaderCercaArticolo.Item(13).ToString & DbReaderCercaArticolo.Item(14).ToString & DbReaderCercaArticolo.Item(15).ToString
            DbReaderCercaArticolo.Close()
        Else
            MsgBox("ATTENZIONE!!!" & Chr(13) & "Il magazzino selezionato non è più presente nel Database", MsgBoxStyle.Critical)
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

        Exit Sub
' Any runtime error jumps here. It shows the error number and appends a line to Error.log in the
' startup folder with day/month/year, hour:minute, the error number, Erl and the description, then
' clears Err.
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If
    End Sub

    Private Sub ModMagazzino_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempicombomagazzini()
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox1 and MAGAZZINO together, so index i in the combo and MAGAZZINO(i) refer to
    ''' the same row. With no rows, the combo is disabled and shows a placeholder text.
    ''' </summary>
    Private Sub riempicombomagazzini()
        On Error GoTo gestioneerrore

        ComboBox1.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strsql As String = "SELECT count(*) FROM Magazzino"
        Dim AdapterVerificaMagazzino As OleDbCommand = New OleDbCommand(strsql, objConnection)
        Dim DbReaderVerificaMagazzino As OleDbDataReader = AdapterVerificaMagazzino.ExecuteReader()
        DbReaderVerificaMagazzino.Read()
        Dim conto_ As Integer = DbReaderVerificaMagazzino.Item(0)
        DbReaderVerificaMagazzino.Close()
        If conto_ > 0 Then
            strsql = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            AdapterVerificaMagazzino = New OleDbCommand(strsql, objConnection)
            DbReaderVerificaMagazzino = AdapterVerificaMagazzino.ExecuteReader()

            ' Reads exactly as many rows as the COUNT returned, in Nome order. The first name
            ' becomes item 0 and its ID is stored in MAGAZZINO(0).
            For i As Integer = 0 To conto_ - 1
                DbReaderVerificaMagazzino.Read()
                ComboBox1.Items.Add(DbReaderVerificaMagazzino.Item(1))
                MAGAZZINO(i) = DbReaderVerificaMagazzino.Item(0)
            Next
            DbReaderVerificaMagazzino.Close()
        Else
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

        Exit Sub
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Strips leading spaces from the name and enables saving only when a name remains. Setting
    ''' Text here raises TextChanged again, but the second pass changes nothing.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text <> "" Then TextBox1.Text = TextBox1.Text.TrimStart(" "c)

        If TextBox1.Text <> "" Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        cancellatutto()
    End Sub

    ''' <summary>
    ''' Empties the edit fields only. The selection and the database are untouched, so an empty name
    ''' then disables Button1 through TextBox1_TextChanged.
    ''' </summary>
    Private Sub cancellatutto()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Without a selection there is no MAGAZZINO index to update, so the save is skipped.
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        If MsgBox("Salvare le modifiche del magazzino " & ComboBox1.Text & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            modifica()
            ' Reloads the list because a renamed warehouse can move in the Nome order. The fields
            ' stay disabled until another warehouse is picked.
            riempicombomagazzini()
            ComboBox1.Text = ""
            TextBox1.Enabled = False
            TextBox2.Enabled = False
            TextBox3.Enabled = False
            TextBox4.Enabled = False
            TextBox5.Enabled = False
            TextBox6.Enabled = False
            TextBox7.Enabled = False
            TextBox8.Enabled = False
            TextBox9.Enabled = False
            TextBox10.Enabled = False
            TextBox11.Enabled = False
            TextBox12.Enabled = False
            Button1.Enabled = False
            Button2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the edited fields to the selected warehouse and then writes one Operazioni entry
    ''' naming it and the user from Principale.TextBox6.
    ''' </summary>
    Private Sub modifica()
        On Error GoTo gestioneerrore
        Dim num_note(3) As String
        num_note(0) = ""
        num_note(1) = ""
        num_note(2) = ""
        num_note(3) = ""
        Dim num_salta As Integer = 0
        ' Splits TextBox12 into at most four 250-character parts for Nota1 to Nota4. For 600
        ' characters: part 0 is 0–249, part 1 is 250–499, part 2 is the remaining 100 at 500, and
        ' the loop exits with part 3 empty. Text beyond 1000 characters is not stored.
        For cc As Integer = 0 To 3
            If TextBox12.Text.Length - 250 * cc > 250 Then
                num_note(cc) = TextBox12.Text.Substring(250 * cc, 250)
            Else
                ' Also covers empty text: Substring(0, 0) gives "" and all four parts stay empty.
                num_note(cc) = TextBox12.Text.Substring(250 * cc, TextBox12.Text.Length - 250 * cc)
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The ID is concatenated from MAGAZZINO, while every other value is a positional ?
        ' placeholder. OleDb binds placeholders in the order the parameters are added, not by
        ' name, so the AddWithValue calls must follow the SET list order.
        Dim sqlStr_UPDATE As String = "UPDATE Magazzino SET Nome=?,Citta=?,Via=?,N=?,Cap=?,Provincia=?,Stato=?,Tel=?,Fax=?,Cel=?,Mail=?,Nota1=?,Nota2=?,Nota3=?,Nota4=? WHERE ID= " & MAGAZZINO(ComboBox1.SelectedIndex) & ""

        Dim daUPDATE As OleDbCommand = New OleDbCommand(sqlStr_UPDATE, objConnection)
        daUPDATE.Parameters.AddWithValue("Nome", TextBox1.Text)
        daUPDATE.Parameters.AddWithValue("Citta", TextBox2.Text)
        daUPDATE.Parameters.AddWithValue("Via", TextBox3.Text)
        daUPDATE.Parameters.AddWithValue("N", TextBox4.Text)
        daUPDATE.Parameters.AddWithValue("Cap", TextBox5.Text)
        daUPDATE.Parameters.AddWithValue("Provincia", TextBox6.Text)
        daUPDATE.Parameters.AddWithValue("Stato", TextBox7.Text)
        daUPDATE.Parameters.AddWithValue("Tel", TextBox8.Text)
        daUPDATE.Parameters.AddWithValue("Fax", TextBox9.Text)
        daUPDATE.Parameters.AddWithValue("Cel", TextBox10.Text)
        daUPDATE.Parameters.AddWithValue("Mail", TextBox11.Text)
        daUPDATE.Parameters.AddWithValue("Nota1", num_note(0))
        daUPDATE.Parameters.AddWithValue("Nota2", num_note(1))
        daUPDATE.Parameters.AddWithValue("Nota3", num_note(2))
        daUPDATE.Parameters.AddWithValue("Nota4", num_note(3))
        Dim daUPDATE2 As OleDbDataAdapter = daUPDATE.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strutente As String = Principale.TextBox6.Text
        ' The three name and address boxes have their quotes doubled around the log insert, then
        ' restored afterward, so the user sees the original text.
        TextBox1.Text = TextBox1.Text.Replace("'", "''")
        TextBox2.Text = TextBox2.Text.Replace("'", "''")
        TextBox3.Text = TextBox3.Text.Replace("'", "''")
        ' Date and time go into the SQL text as quoted literals built from Now. The description
        ' and user are bound as the two ? parameters, in that order.
        sqlStr_UPDATE = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "',?,?);"
        daUPDATE = New OleDbCommand(sqlStr_UPDATE, objConnection)
        daUPDATE.Parameters.AddWithValue("Testo", "Modificato il magazzino: " & ComboBox1.Text)
        daUPDATE.Parameters.AddWithValue("Utente", strutente)
        daUPDATE2 = daUPDATE.ExecuteScalar()
        TextBox1.Text = TextBox1.Text.Replace("''", "'")
        TextBox2.Text = TextBox2.Text.Replace("''", "'")
        TextBox3.Text = TextBox3.Text.Replace("''", "'")

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' Reached only after both the update and the log insert have run without jumping to the
        ' handler.
        MsgBox("Il nuovo magazzino è stato salvato.", MsgBoxStyle.OkOnly)

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If

        Exit Sub
' Same reporting as the other handlers. An error in either statement skips the success message and
' leaves the form fields as they were.
gestioneerrore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Err.Clear()
        End If
    End Sub
End Class
