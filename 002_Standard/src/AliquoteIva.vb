Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

''' <summary>
''' The four VAT rates of OpzioniIva row 0, which Principale offers to every document. They are
''' read from the remote database when the accounting runs on it (TextBoxiContabilità not "0"),
''' else from Database.mdb, and saved to Database.mdb, which the start reads, and to the remote
''' database too in that mode.
''' </summary>
Public Class AliquoteIva
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
 "Data Source=" & Principale.TextBox5.Text & ";" & "Persist Security Info=False")
    Dim objConnectionMy As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")

    Private Sub AliquoteIva_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        riempi()
    End Sub

    Private Sub riempi()
        On Error GoTo L0
        Dim SQL As String = "SELECT * FROM OpzioniIva WHERE ID=0"
        If Principale.TextBoxiContabilità.Text = "0" Then
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim Rdr As OleDbDataReader = New OleDbCommand(SQL, objConnection).ExecuteReader
            Rdr.Read()
            TextBox1.Text = Rdr.Item(1).ToString
            TextBox2.Text = Rdr.Item(2).ToString
            TextBox3.Text = Rdr.Item(3).ToString
            TextBox4.Text = Rdr.Item(4).ToString
            Rdr.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Else
            If objConnectionMy.State = ConnectionState.Closed Then objConnectionMy.Open()
            Dim RdrMy As MySqlDataReader = New MySqlCommand(SQL, objConnectionMy).ExecuteReader
            RdrMy.Read()
            TextBox1.Text = RdrMy.Item(1).ToString
            TextBox2.Text = RdrMy.Item(2).ToString
            TextBox3.Text = RdrMy.Item(3).ToString
            TextBox4.Text = RdrMy.Item(4).ToString
            RdrMy.Close()
            If objConnectionMy.State = ConnectionState.Open Then objConnectionMy.Close()
        End If
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString _
                   & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" _
                   & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
                   & " Line:" & Err.Erl & " in Form " & Me.Name.ToString _
                   & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        salva()
    End Sub

    Private Sub salva()
        On Error GoTo L0
        Dim testo As String = "Modificate le aliquote Iva: " & TextBox1.Text & " " & TextBox2.Text & " " & _
            TextBox3.Text & " " & TextBox4.Text
        Dim SQL As String = "UPDATE OpzioniIva SET IVA1=?, IVA2=?, IVA3=?, IVA4=? WHERE ID=0"
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim insertCommand As New OleDbCommand(SQL, objConnection)
        insertCommand.Parameters.AddWithValue("@IVA1", TextBox1.Text)
        insertCommand.Parameters.AddWithValue("@IVA2", TextBox2.Text)
        insertCommand.Parameters.AddWithValue("@IVA3", TextBox3.Text)
        insertCommand.Parameters.AddWithValue("@IVA4", TextBox4.Text)
        Dim daResult As OleDbDataAdapter = insertCommand.ExecuteScalar
        If Principale.TextBoxiContabilità.Text = "0" Then
            SQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
            Dim insertCommand1 As New OleDbCommand(SQL, objConnection)
            insertCommand1.Parameters.AddWithValue("@Data", CStr(Now.Date()))
            insertCommand1.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
            insertCommand1.Parameters.AddWithValue("@Testo", testo)
            insertCommand1.Parameters.AddWithValue("@Utente", Principale.TextBox6.Text)
            daResult = insertCommand1.ExecuteScalar
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Principale.TextBoxiContabilità.Text <> "0" Then
            If objConnectionMy.State = ConnectionState.Closed Then objConnectionMy.Open()
            SQL = "UPDATE OpzioniIva SET IVA1=@IVA1, IVA2=@IVA2, IVA3=@IVA3, IVA4=@IVA4 WHERE ID=0"
            Dim objCommand As New MySqlCommand(SQL, objConnectionMy)
            objCommand.Parameters.AddWithValue("@IVA1", TextBox1.Text)
            objCommand.Parameters.AddWithValue("@IVA2", TextBox2.Text)
            objCommand.Parameters.AddWithValue("@IVA3", TextBox3.Text)
            objCommand.Parameters.AddWithValue("@IVA4", TextBox4.Text)
            Dim daResultMy As MySqlDataAdapter = objCommand.ExecuteScalar
            SQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (@Data,@Ora,@Testo,@Utente);"
            Dim objCommand1 As New MySqlCommand(SQL, objConnectionMy)
            objCommand1.Parameters.AddWithValue("@Data", Principale.DataMySql(Now.Date, "D"))
            objCommand1.Parameters.AddWithValue("@Ora", Principale.DataMySql(Now.Date, "D") & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second)
            objCommand1.Parameters.AddWithValue("@Testo", testo)
            objCommand1.Parameters.AddWithValue("@Utente", Principale.TextBox6.Text)
            daResultMy = objCommand1.ExecuteScalar
            If objConnectionMy.State = ConnectionState.Open Then objConnectionMy.Close()
        End If

        ' Principale reads the rates again as its start does, so new documents offer them at once.
        Principale.AggiornaIva()
        MsgBox("Le aliquote Iva sono state salvate.", MsgBoxStyle.Information)
        Close()
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")

            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString _
                   & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" _
                   & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number _
                   & " Line:" & Err.Erl & " in Form " & Me.Name.ToString _
                   & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
