' Lets the user pick a warehouse from the MySQL Magazzino table, view its details in twelve text
' boxes and save changes back. On load, riempicombomagazzini fills ComboBox1 and the MAGAZZINO
' array in the same name order, so a combo index can be turned into a row ID. Choosing an entry
' enables the fields and caricadatimagazzino loads that row. Button1 runs modifica, which updates
' the row and writes an Operazioni entry, then reloads the list. Each routine opens the shared
' MySQL connection only when needed, closes it at the end, and reports failures with a message box
' and a line appended to Error.log.
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Data.OleDb

Public Class zModMagazzino
    ''' <summary>
    ''' The Jet database path is read from Principale.TextBox5 once, when this form instance is
    ''' created.
    ''' </summary>
    Dim objConnectionLOC As New OleDbConnection("Provider=" & "Microsoft.Jet.OLEDB.4.0" & ";Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False") 'stringa di connessione al database
    ''' <summary>
    ''' Server, database and credentials are also read from Principale once, at construction, so
    ''' later edits on Principale do not reach an open instance of this form.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Maps a combo index to a Magazzino ID; riempicombomagazzini writes slot i for the i-th name,
    ''' and valid indexes run from 0 to 50000.
    ''' </summary>
    Dim MAGAZZINO(50000) As Integer

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' Swallows every keystroke, so the user can only pick an existing entry and SelectedIndex
        ' always points into MAGAZZINO.
        e.Handled = True
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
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

        ' The fields are enabled before loading, so they stay editable even when the row is
        ' missing and the alert below is shown.
        Call caricadatimagazzino()
    End Sub

    Private Sub caricadatimagazzino()
        On Error GoTo ErrorHandler
        ' Each routine opens the connection if needed and closes it at the end. Not every ErrorHandler
        ' path closes it, so this state check lets the next call reuse an open connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSQL As String
        ' Counts first, so a warehouse deleted after the list was filled shows the alert instead
        ' of an empty read.
        sSQL = "SELECT count(*) FROM Magazzino WHERE ID=" & MAGAZZINO(ComboBox1.SelectedIndex)
        Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand(sSQL, objConnection)
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader = objCommand.ExecuteReader
        Dim Contatore As Integer
        objReader.Read()
        Contatore = objReader.Item(0)
        objReader.Close()

        ' Only exactly one matching row loads the fields; zero falls through to the alert and
        ' leaves the previous values in the boxes.
        If Contatore = 1 Then
            sSQL = "SELECT * FROM Magazzino WHERE ID=" & MAGAZZINO(ComboBox1.SelectedIndex) & " ORDER BY Nome"
            Dim objCommand3 As New MySql.Data.MySqlClient.MySqlCommand(sSQL, objConnection)
            Dim objReader3 As MySql.Data.MySqlClient.MySqlDataReader = objCommand3.ExecuteReader()
            objReader3.Read()
            ' Columns are taken by position, so Item(1) to Item(11) must stay in the same order as
            ' the text boxes; modifica writes the same fields by name, from Nome to Mail.
            TextBox1.Text = objReader3.Item(1).ToString()
            TextBox2.Text = objReader3.Item(2).ToString()
            TextBox3.Text = objReader3.Item(3).ToString()
            TextBox4.Text = objReader3.Item(4).ToString()
            TextBox5.Text = objReader3.Item(5).ToString()
            TextBox6.Text = objReader3.Item(6).ToString()
            TextBox7.Text = objReader3.Item(7).ToString()
            TextBox8.Text = objReader3.Item(8).ToString()
            TextBox9.Text = objReader3.Item(9).ToString()
            TextBox10.Text = objReader3.Item(10).ToString()
            TextBox11.Text = objReader3.Item(11).ToString()
            ' The four note columns are joined back into one text; this reverses the 250-character
            ' split done in modifica.
            TextBox12.Text = objReader3.Item(12).ToString() & objReader3.Item(13).ToString() & objReader3.Item(14).ToString() & objReader3.Item(15).ToString()
            objReader3.Close()

        Else
            MsgBox("ATTENZIONE!!!" & Chr(13) & "Il magazzino selezionato non è più presente nel Database", MsgBoxStyle.Critical)
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub

ErrorHandler:
        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub

    End Sub

    Private Sub zModMagazzino_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call riempicombomagazzini()
    End Sub

    Private Sub riempicombomagazzini()
        On Error GoTo ErrorHandler
        Dim i As Integer

        ' Clearing first keeps the combo and MAGAZZINO aligned when this runs again after a save.
        ComboBox1.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSQL As String
        sSQL = "SELECT count(*) FROM Magazzino"
        Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand(sSQL, objConnection)
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader = objCommand.ExecuteReader
        Dim Contatore As Integer
        objReader.Read()
        ' The count controls how many rows the loop below reads.
        Contatore = objReader.Item(0)
        objReader.Close()

        If Contatore > 0 Then
            sSQL = "SELECT ID,Nome FROM Magazzino ORDER BY Nome"
            Dim objCommand3 As New MySql.Data.MySqlClient.MySqlCommand(sSQL, objConnection)
            Dim objReader3 As MySql.Data.MySqlClient.MySqlDataReader = objCommand3.ExecuteReader()
            ' Both queries sort by Nome, so position i in the combo matches MAGAZZINO(i). For
            ' example, rows (7, Nord) and (3, Centro) give combo 0 = Centro with MAGAZZINO(0) = 3,
            ' and combo 1 = Nord with MAGAZZINO(1) = 7.
            For i = 0 To Contatore - 1
                objReader3.Read()
                ComboBox1.Items.Add(objReader3.Item(1))
                MAGAZZINO(i) = objReader3.Item(0)
            Next
            objReader3.Close()
        Else
            ' With an empty table the combo is locked and shows a placeholder, so
            ' SelectedIndexChanged never fires and the fields stay disabled.
            ComboBox1.Enabled = False
            ComboBox1.Text = "Nessun magazzino"
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

        Exit Sub

ErrorHandler:
        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text <> "" Then
            ' Strips leading spaces, so a name made only of spaces becomes empty and turns off the
            ' save button.
            TextBox1.Text = TextBox1.Text.TrimStart(" ")
        End If

        If TextBox1.Text <> "" Then
            Button1.Enabled = True
        Else
            Button1.Enabled = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Call cancellatutto()
    End Sub

    ''' <summary>
    ''' Only empties the boxes; the fields stay enabled and the selected warehouse stays the same.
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
        ' Nothing is selected, so there is no MAGAZZINO slot to update.
        If ComboBox1.SelectedIndex < 0 Then Exit Sub
        Dim Risposta As Integer = MsgBox("Salvare le modifiche del magazzino " & ComboBox1.Text & "?", MsgBoxStyle.YesNo)

        If Risposta = MsgBoxResult.Yes Then
            Call modifica()
            ' The list is reloaded so a changed name appears in its new sorted position. The
            ' fields are then disabled until the next selection reloads them.
            Call riempicombomagazzini()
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

        Exit Sub

    End Sub

    Private Sub modifica()
        On Error GoTo ErrorHandler

        Dim sSQL As String
        Dim Stringaricevuta As MySql.Data.MySqlClient.MySqlDataAdapter

        ' The note text is sent as up to four 250-character parts, matching the four note columns
        ' joined on load.
        Dim SpezzaNote(0 To 3) As String
        Dim Passaggio As Integer
        SpezzaNote(0) = ""
        SpezzaNote(1) = ""
        SpezzaNote(2) = ""
        SpezzaNote(3) = ""

        For Passaggio = 0 To 3
            ' Worked example with 600 characters. Pass 0: 600 > 250, so characters 0 to 249 are
            ' taken. Pass 1: 350 > 250, so characters 250 to 499 are taken. Pass 2: 100 is not
            ' greater than 250, so the last 100 are taken and the loop exits, leaving part 3
            ' empty. Empty text gives Substring(0, 0), which is an empty string. With more than
            ' 1000 characters, pass 3 takes only 250, so the rest is not sent.
            If TextBox12.Text.Length - 250 * Passaggio > 250 Then
                SpezzaNote(Passaggio) = TextBox12.Text.Substring(250 * Passaggio, 250)
            Else
                SpezzaNote(Passaggio) = TextBox12.Text.Substring(250 * Passaggio, TextBox12.Text.Length - 250 * Passaggio)
                Exit For
            End If
        Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The text values go in as parameters, while the ID comes from MAGAZZINO through the
        ' selected combo index.
        sSQL = "UPDATE Magazzino SET Nome=@Nome,Citta=@Citta,Via=@Via,N=@N,Cap=@Cap,Provincia=@Provincia,Stato=@Stato,Tel=@Tel,Fax=@Fax,Cel=@Cel,Mail=@Mail,Nota1=@Nota1,Nota2=@Nota2,Nota3=@Nota3,Nota4=@Nota4 WHERE ID= " & MAGAZZINO(ComboBox1.SelectedIndex) & ""
        Dim objCommand As New MySql.Data.MySqlClient.MySqlCommand(sSQL, objConnection)
        objCommand.Parameters.AddWithValue("@Nome", TextBox1.Text)
        objCommand.Parameters.AddWithValue("@Citta", TextBox2.Text)
        objCommand.Parameters.AddWithValue("@Via", TextBox3.Text)
        objCommand.Parameters.AddWithValue("@N", TextBox4.Text)
        objCommand.Parameters.AddWithValue("@Cap", TextBox5.Text)
        objCommand.Parameters.AddWithValue("@Provincia", TextBox6.Text)
        objCommand.Parameters.AddWithValue("@Stato", TextBox7.Text)
        objCommand.Parameters.AddWithValue("@Tel", TextBox8.Text)
        objCommand.Parameters.AddWithValue("@Fax", TextBox9.Text)
        objCommand.Parameters.AddWithValue("@Cel", TextBox10.Text)
        objCommand.Parameters.AddWithValue("@Mail", TextBox11.Text)
        objCommand.Parameters.AddWithValue("@Nota1", SpezzaNote(0))
        objCommand.Parameters.AddWithValue("@Nota2", SpezzaNote(1))
        objCommand.Parameters.AddWithValue("@Nota3", SpezzaNote(2))
        objCommand.Parameters.AddWithValue("@Nota4", SpezzaNote(3))
        Stringaricevuta = objCommand.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The connection is reopened for the audit insert because it was closed right after the
        ' update.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Datochetipo As String = (Principale.TextBox6.Text)

        sSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
        Dim objCommand4 As New MySql.Data.MySqlClient.MySqlCommand(sSQL, objConnection)
        ' Data holds the current date formatted by Principale.DataMySql with the "D" option.
        objCommand4.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
        ' The time parts are not zero-padded, so 9:05:03 is written as 9:5:3 after the date.
        objCommand4.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
        objCommand4.Parameters.AddWithValue("@Testo", "Modificato il magazzino: " & ComboBox1.Text)
        ' The user name is taken from Principale.TextBox6.
        objCommand4.Parameters.AddWithValue("@Utente", Datochetipo)
        Dim Stringaricevuta14 As MySql.Data.MySqlClient.MySqlDataAdapter
        Stringaricevuta14 = objCommand4.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' This is shown only when both the update and the audit insert succeed; any error jumps to
        ' ErrorHandler first.
        MsgBox("Il nuovo magazzino è stato salvato.")

        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

ErrorHandler:
        If Not Err.Number = 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line uses day/month/year and hour:minute with no padding, for example
            ' "5/3/2024 Ora:9:7 - Error Number: …", and is appended to Error.log in the
            ' application's startup folder.
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
        Exit Sub

    End Sub

End Class
