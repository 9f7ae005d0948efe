' Checks, on a MySQL connection built from the form's text boxes, whether the DateListini table
' can be queried by counting its rows. If that count fails, it creates the table with an
' auto-increment ID and four text columns. The connection is opened, closed and disposed within
' the single method.
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Private Sub iTabDateListini()
        ' The server address, database, user and password come straight from four text boxes, with
        ' a 30-second connect timeout.
        Dim myConn As MySql.Data.MySqlClient.MySqlConnection = New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            Dim Ris As String
            Dim cmd As MySql.Data.MySqlClient.MySqlCommand
            Dim dr As MySql.Data.MySqlClient.MySqlDataReader
            If myConn.State = ConnectionState.Closed Then myConn.Open()
            Ris = "SELECT count(*) FROM DateListini"

            cmd = New MySql.Data.MySqlClient.MySqlCommand(Ris, myConn)
            dr = cmd.ExecuteReader()
            dr.Read()
            ' The count is never used; the query only tests whether DateListini can be read.
            Dim Cnt = dr.Item(0)
            dr.Close()
            If myConn.State = ConnectionState.Open Then myConn.Close()
        Catch ex As Exception
            ' Any exception from the count leads here, not only a missing table, and the
            ' connection may still be closed at that point.
            If myConn.State = ConnectionState.Closed Then myConn.Open()
            Dim stringa As String = "create table DateListini (ID INT AUTO_INCREMENT primary key, Listino text(255),Data text(255),UserNameListino text(255),PasswordListino text(255))"
            Dim comando As New MySql.Data.MySqlClient.MySqlCommand(stringa, myConn)
            Dim Da As MySql.Data.MySqlClient.MySqlDataAdapter = CType(comando.ExecuteScalar, MySql.Data.MySqlClient.MySqlDataAdapter)

            If myConn.State = ConnectionState.Open Then myConn.Close()
        Finally
            ' Runs on both paths and releases the connection.
            myConn.Dispose()
        End Try
    End Sub
End Class
