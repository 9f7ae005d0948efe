' Loads and saves mail settings, namely a Mail value, a Mittente value and an SMTP host, held in
' the DatiMail and SMTP tables of an Access database. On load, riempi fills TextBox1 and TextBox2
' from the first DatiMail row and TextBox3 from the first SMTP row. Saving writes the row with ID
' 0 in each table and, when either Principale counter box is not "0", also writes both rows to
' MySQL. It then logs the change in Operazioni, toggles a checkbox on four compose forms and
' closes.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class DatiMail
    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form is created, so a
    ''' later change to that box does not affect this instance. Each routine opens this shared
    ''' connection and closes it again.
    ''' </summary>
    Dim objConnection As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Only OleDbException is caught, which includes a failed Open in riempi; any other error
    ''' reaches the caller.
    ''' </summary>
    Private Sub DatiMail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            riempi()
        Catch ex As OleDbException
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' This only resets the box to the same host riempi falls back to; nothing is stored until
        ' Button1 saves.
        TextBox3.Text = "out.alice.it"
    End Sub

    Private Sub riempi()
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim strSQL As String
        Dim NAriprogo As Integer
        Dim NAriprogo2 As Integer
        'verifica esistenza dati mail etc
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
        strSQL = "SELECT count(*) FROM DatiMail"
        Dim objCommand1 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim objDataReader1 As OleDbDataReader = objCommand1.ExecuteReader()
        objDataReader1.Read()
        ' The count is converted implicitly to Integer; zero rows skips the DatiMail read and
        ' leaves both boxes empty.
        NAriprogo = objDataReader1.Item(0) 'legge il primo campo dell'istruzione sql
        objDataReader1.Close()
        If NAriprogo > 0 Then
            strSQL = "SELECT * FROM DatiMail"
            Dim objCommand2 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            Dim objDataReader2 As OleDbDataReader = objCommand2.ExecuteReader()
            ' Only the first row is read, and columns 1 and 2 are taken by position, so changing
            ' the table's column order changes which value lands in which box.
            objDataReader2.Read()
            TextBox1.Text = objDataReader2.Item(1).ToString
            TextBox2.Text = objDataReader2.Item(2).ToString
            objDataReader2.Close()
        End If

        'imposta smtp default
        strSQL = "SELECT count(*) FROM SMTP"
        objCommand = New OleDbCommand(strSQL, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        NAriprogo2 = objDataReader.Item(0) 'legge il primo campo dell'istruzione sql
        objDataReader.Close()
        If NAriprogo2 > 0 Then
            strSQL = "SELECT * FROM SMTP"
            Dim objCommand4 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            Dim objDataReader4 As OleDbDataReader = objCommand4.ExecuteReader()
            objDataReader4.Read()
            TextBox3.Text = objDataReader4.Item(1).ToString
            objDataReader4.Close()
        Else
            ' When the SMTP table is empty, this default host is shown and is saved only if the
            ' user presses Button1.
            TextBox3.Text = "out.alice.it"
        End If


        Finally
        ' The connection is closed whether or not a query failed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        salvadatimail()
    End Sub
    Private Sub aggiornaScriviMail()
        ' Errors are ignored so that a failure on one compose form does not stop the others from
        ' being toggled.
        On Error Resume Next
        ' Setting True then False raises CheckedChanged twice on each form and leaves the box
        ' unchecked.
        ScriviMail.CheckBox1.Checked = True
        ScriviMail.CheckBox1.Checked = False
        ScriviMail2.CheckBox1.Checked = True
        ScriviMail2.CheckBox1.Checked = False
        ScriviMail3.CheckBox1.Checked = True
        ScriviMail3.CheckBox1.Checked = False
        ScriviMailM.CheckBox1.Checked = True
        ScriviMailM.CheckBox1.Checked = False
    End Sub
    Private Sub salvadatimail()
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim strSQL As String
        Dim NAriprogoSMTP, NAriprogo As Object
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try

        strSQL = "SELECT count(*) FROM SMTP"
        objCommand = New OleDbCommand(strSQL, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        NAriprogoSMTP = objDataReader.Item(0) 'legge il primo campo dell'istruzione sql
        objDataReader.Close()
        ' Only a count of exactly 1 updates. With a count of 0 or 2, the code inserts another ID 0
        ' row, so 2 rows become 3.
        If NAriprogoSMTP = 1 Then 'scrive su tabella
            ' OleDb binds ? markers by position, so the parameter names are ignored and the order
            ' of AddWithValue calls must match the markers.
            strSQL = "UPDATE SMTP SET SMTP=? WHERE ID=0"
            Dim objCommand2 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            objCommand2.Parameters.AddWithValue("@SMTP", TextBox3.Text)
            Dim objDataAdapter1 As OleDbDataAdapter
            objDataAdapter1 = objCommand2.ExecuteScalar
        Else
            strSQL = "INSERT INTO SMTP (SMTP,ID) VALUES (?,0)"
            Dim objCommand2 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            objCommand2.Parameters.AddWithValue("@SMTP", TextBox3.Text)
            Dim objDataAdapter1 As OleDbDataAdapter
            objDataAdapter1 = objCommand2.ExecuteScalar
        End If

        strSQL = "SELECT count(*) FROM DatiMail"
        objCommand = New OleDbCommand(strSQL, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        NAriprogo = objDataReader.Item(0) 'legge il primo campo dell'istruzione sql
        objDataReader.Close()

        If NAriprogo = 1 Then 'scrive su tabella
            strSQL = "UPDATE DatiMail SET Mail=?, Mittente=? WHERE ID=0"
            Dim objCommand2 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            objCommand2.Parameters.AddWithValue("@Mail", TextBox1.Text)
            objCommand2.Parameters.AddWithValue("@Mittente", TextBox2.Text)
            Dim objDataAdapter1 As OleDbDataAdapter
            objDataAdapter1 = objCommand2.ExecuteScalar
        Else
            strSQL = "INSERT INTO DatiMail (Mail,Mittente,ID) VALUES (?,?,0)"
            Dim objCommand2 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
            objCommand2.Parameters.AddWithValue("@Mail", TextBox1.Text)
            objCommand2.Parameters.AddWithValue("@Mittente", TextBox2.Text)
            Dim objDataAdapter1 As OleDbDataAdapter
            objDataAdapter1 = objCommand2.ExecuteScalar
        End If
        ' The Access connection is closed before the MySQL step and reopened at 151 for the log
        ' entry.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Or evaluates both conditions. Deleting before inserting leaves a single ID 0 row on the
        ' server whatever it held before.
        If Principale.TextBoxiAnagrafica.Text <> "0" Or Principale.TextBoxiPreventivi.Text <> "0" Then 'le mail z leggono mittente e smtp sul server
            EseguiComando(ConnessioneMySql(), "DELETE FROM SMTP WHERE ID=0")
            EseguiComando(ConnessioneMySql(), "INSERT INTO SMTP (SMTP,ID) VALUES (@p0,0)", TextBox3.Text)
            EseguiComando(ConnessioneMySql(), "DELETE FROM DatiMail WHERE ID=0")
            EseguiComando(ConnessioneMySql(), "INSERT INTO DatiMail (Mail,Mittente,ID) VALUES (@p0,@p1,0)", TextBox1.Text, TextBox2.Text)
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim temp_utente As String
        temp_utente = Principale.TextBox6.Text  'utente loggato
        strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim objCommand1 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        ' The date is stored as text in the current culture's format. The time is not zero-padded,
        ' so 09:05 becomes "9:5".
        objCommand1.Parameters.AddWithValue("@Data", CStr(Now.Date()))
        objCommand1.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        objCommand1.Parameters.AddWithValue("@Testo", "Modificati i dati Mail: " & _
        TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text)
        objCommand1.Parameters.AddWithValue("@Utente", temp_utente)
        Dim objDataAdapter As OleDbDataAdapter
        objDataAdapter = objCommand1.ExecuteScalar
        Finally
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try

        ' This message is reached only after every write above has succeeded.
        MsgBox("I dati E-Mail sono stati salvati.", MsgBoxStyle.OkOnly, Nothing)
        aggiornaScriviMail()
        Close()
    End Sub
End Class
