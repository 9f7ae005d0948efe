' Loads and saves the mail settings of a Jet/Access database through one shared OleDb connection.
' On load, riempi fills the sender fields from the DatiMail table and the SMTP host from the SMTP
' table, using a fixed host when SMTP is empty. Button1 runs salvadatimail, which updates or
' inserts a single row with ID 0 in each table and writes an entry to Operazioni. It then shows a
' confirmation, calls aggiornaScriviMail and closes the form.
Imports System.Data
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Public Class DatiMail
    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when the form instance is created.
    ''' Each method opens this connection and closes it again in its Finally block.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Principale.TextBox5.Text + ";Persist Security Info=False")
    Private Sub DatiMail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            riempi()
        Catch ex As OleDbException
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Puts back the same fixed host that riempi uses when the SMTP table has no rows.
        TextBox3.Text = "out.alice.it"
    End Sub
    Private Sub riempi()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim objCommand As OleDbCommand
        Dim GetStr As String
        Dim r, r2, r3, r4 As OleDbDataReader
        Dim num, num2 As Integer
        Try
        GetStr = "SELECT count(*) FROM DatiMail"
        objCommand = New OleDbCommand(GetStr, objConnection)
        r = objCommand.ExecuteReader()
        r.Read()
        num = r(0)
        r.Close()
        ' Counting the rows first avoids calling Read on an empty result. Only the first row is
        ' used, and columns are read by position: column 1 goes to the first text box and column 2
        ' to the second.
        If num > 0 Then
            GetStr = "SELECT * FROM DatiMail"
            objCommand = New OleDbCommand(GetStr, objConnection)
            r3 = objCommand.ExecuteReader()
            r3.Read()
            TextBox1.Text = r3(1).ToString
            TextBox2.Text = r3(2).ToString
            r3.Close()
        End If
        GetStr = "SELECT count(*) FROM SMTP"
        objCommand = New OleDbCommand(GetStr, objConnection)
        r2 = objCommand.ExecuteReader()
        r2.Read()
        num2 = r2(0)
        r2.Close()
        If num2 > 0 Then
            GetStr = "SELECT * FROM SMTP"
            objCommand = New OleDbCommand(GetStr, objConnection)
            r4 = objCommand.ExecuteReader()
            r4.Read()
            TextBox3.Text = r4(1).ToString
            r4.Close()
        Else
            TextBox3.Text = "out.alice.it"
        End If
        Finally
        ' Closing a reader that is already closed does nothing, so this line and the ones below
        ' only matter when an exception stopped the code before its own Close call.
        If r IsNot Nothing Then r.Close()
        If r2 IsNot Nothing Then r2.Close()
        If r3 IsNot Nothing Then r3.Close()
        If r4 IsNot Nothing Then r4.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        salvadatimail()
    End Sub
    Private Sub salvadatimail()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim GetStr As String
        Dim objCommand As OleDbCommand
        Dim objDataAdapter As OleDbDataAdapter
        Dim r, r2 As OleDbDataReader
        Dim num As Object
        Dim num2 As Object
        Try
        GetStr = "SELECT count(*) FROM SMTP"
        objCommand = New OleDbCommand(GetStr, objConnection)
        r = objCommand.ExecuteReader()
        r.Read()
        num = r(0)
        r.Close()
        ' num holds an Object, so this comparison is late-bound. An update is used only when there
        ' is exactly one row. With 0 rows, or for example 2, a new row with ID 0 is inserted.
        If num = 1 Then
            GetStr = "UPDATE SMTP " + "SET SMTP=? WHERE ID=0"
            objCommand = New OleDbCommand(GetStr, objConnection)
            objCommand.Parameters.AddWithValue("@SMTP", TextBox3.Text)
            objDataAdapter = objCommand.ExecuteScalar
        Else
            GetStr = "INSERT INTO SMTP (SMTP,ID) VALUES (?,0)"
            objCommand = New OleDbCommand(GetStr, objConnection)
            objCommand.Parameters.AddWithValue("@SMTP", TextBox3.Text)
            objDataAdapter = objCommand.ExecuteScalar
        End If
        GetStr = "SELECT count(*) FROM DatiMail"
        objCommand = New OleDbCommand(GetStr, objConnection)
        r2 = objCommand.ExecuteReader()
        r2.Read()
        num2 = r2(0)
        r2.Close()
        ' Follows the same one-row rule as SMTP. The Mail and Mittente values are bound in the
        ' order of the question marks, because OleDb matches parameters by position, not by name.
        If num2 = 1 Then
            GetStr = "UPDATE DatiMail " + "SET Mail=?, Mittente=? WHERE ID=0"
            objCommand = New OleDbCommand(GetStr, objConnection)
            objCommand.Parameters.AddWithValue("@Mail", TextBox1.Text)
            objCommand.Parameters.AddWithValue("@Mittente", TextBox2.Text)
            objDataAdapter = objCommand.ExecuteScalar
        Else
            GetStr = "INSERT INTO DatiMail (Mail,Mittente,ID) VALUES (?,?,0)"
            objCommand = New OleDbCommand(GetStr, objConnection)
            objCommand.Parameters.AddWithValue("@Mail", TextBox1.Text)
            objCommand.Parameters.AddWithValue("@Mittente", TextBox2.Text)
            objDataAdapter = objCommand.ExecuteScalar
        End If
        ' The connection is closed after the settings are saved and opened again for the log
        ' insert.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        '
        'REGISTRA IL LOG
        '
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim utente As String
        utente = Principale.TextBox6.Text
        ' Date and time are placed into the SQL text, while the log text and user are passed as
        ' parameters. Hour and Minute are not zero-padded, so at 9:05 the Ora value is "9:5".
        GetStr = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" + _
                          Now.Date + "','" + _
                          Now.Hour.ToString + ":" + Now.Minute.ToString + "',?,?);"
        objCommand = New OleDbCommand(GetStr, objConnection)
        objCommand.Parameters.AddWithValue("@Testo", "Modificati i dati Mail: " + TextBox1.Text + " " + TextBox2.Text + " " + TextBox3.Text)
        objCommand.Parameters.AddWithValue("@Utente", utente)
        objDataAdapter = objCommand.ExecuteScalar
        Finally
        If r IsNot Nothing Then r.Close()
        If r2 IsNot Nothing Then r2.Close()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        End Try
        ' Runs only if the whole Try block completed. The form closes after aggiornaScriviMail
        ' returns.
        MsgBox("I dati E-Mail sono stati salvati.")
        aggiornaScriviMail()
        Me.Close()
    End Sub
End Class
