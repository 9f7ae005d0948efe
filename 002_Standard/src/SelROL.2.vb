' Links this installation to an online network account and remembers the link locally. When the
' form is shown, carica fills the three text boxes from the local Access table ReteOnLine. Button1
' runs connetti, which first checks for an Internet connection and then asks the MySQL table
' TABRete for a row matching name, password and local name. On a match it copies IDRete and the
' local name into Principale, writes them back to the local row, enables the two network menu
' items and closes the form.
Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Public Class SelROL
    ''' <summary>
    ''' The connection string is built once, when the form instance is created, so
    ''' Principale.TextBox5 must already hold the database path at that moment; later edits to it
    ''' are not seen by this form.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Also built at construction from Principale's MySQL settings; the 30-second connect timeout
    ''' bounds how long Open can block.
    ''' </summary>
    Dim objConnection2 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Both filled by ConnessioneInternet: Connessione is the API result, StatoInternet the raw
    ''' flag value it reports.
    ''' </summary>
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    Public WithEvents TCP00 As New WebClient

    Private Sub SelROL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Counting rows first means an empty table skips the second reader, so rd2 is never read when
    ''' it has no row.
    ''' </summary>
    Private Sub carica()
        Try
        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim cmd As OleDbCommand
        Dim rd As OleDbDataReader
        Dim sqlString As String
        Dim numero As Integer
        sqlString = "SELECT count(*) FROM ReteOnLine"
        cmd = New OleDbCommand(sqlString, objConnection)
        rd = cmd.ExecuteReader()
        rd.Read()
        numero = rd(0)
        rd.Close()

        If numero > 0 Then
            sqlString = "SELECT * FROM ReteOnLine"
            Dim cmd2 = New OleDbCommand(sqlString, objConnection)
            Dim rd2 = cmd2.ExecuteReader()
            rd2.Read()
            ' Only the first row is used, and its fields are read by ordinal position, so the
            ' table's column order decides which value lands in which box; a zero in the first
            ' column leaves the boxes unchanged.
            If rd2(0) <> 0 Then
                TextBox1.Text = rd2(2).ToString
                TextBox2.Text = rd2(3).ToString
                TextBox3.Text = rd2(4).ToString
            End If
            rd2.Close()
        End If
        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Finally
            ' Finally closes the Access connection whether the read succeeded or threw.
            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every Shown, so reopening the form reloads the stored values before focus moves to
    ''' the name box.
    ''' </summary>
    Private Sub SelROL_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        carica()
        TextBox1.Focus()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        connetti()
    End Sub

    Private Sub connetti()
        Try


            ConnessioneInternet()
            ' Both tests must pass: the Principale setting must be "1" and the API must report a
            ' connection; the empty Then branch simply falls through to the online check below.
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione = True Then
                '81 connessione LAN sotto cuffia
                '18 Connessione Internet su rete locale
                '82 connessione LAN sotto cuffia
                '86 connessione LAN con Modem
            Else
                MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
                ' GoTo Fine then jumps past the online lookup, because the code after the Try
                ' would otherwise still run.
                Me.Close()
                GoTo Fine
            End If

        Catch ex As Exception
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sLogFile As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            ' Day, month, hour and minute are not zero-padded, so seven minutes past nine is
            ' logged as 9:7.
            File.AppendAllText(sLogFile, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            GoTo Fine
        End Try

        '############################################
        'CONNESSIONE Rete On Line
        '############################################
        Try
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If

            Dim SqlMySql As String
            ' Counting first keeps the second query from being read when no account matches.
            SqlMySql = "SELECT count(*) FROM `TABRete` WHERE `Nome`=@Nome AND `PasswordX`=@PasswordX AND `NomeLocale`=@NomeLocale"
            Dim cmd As MySqlCommand = New MySqlCommand(SqlMySql, objConnection2)
            cmd.Parameters.AddWithValue("@Nome", TextBox1.Text)
            cmd.Parameters.AddWithValue("@PasswordX", TextBox2.Text)
            cmd.Parameters.AddWithValue("@NomeLocale", TextBox3.Text)
            Dim rd As MySqlDataReader = cmd.ExecuteReader
            rd.Read()
            ' Any count above zero counts as a match; if several rows match, only the first IDRete
            ' returned is used.
            Dim numero As Integer = rd(0)
            rd.Close()
            If numero > 0 Then
                SqlMySql = "SELECT IDRete FROM `TABRete` WHERE `Nome`=@Nome AND `PasswordX`=@PasswordX AND `NomeLocale`=@NomeLocale"
                Dim cmd2 As MySqlCommand = New MySqlCommand(SqlMySql, objConnection2)
                cmd2.Parameters.AddWithValue("@Nome", TextBox1.Text)
                cmd2.Parameters.AddWithValue("@PasswordX", TextBox2.Text)
                cmd2.Parameters.AddWithValue("@NomeLocale", TextBox3.Text)
                Dim rd2 As MySqlDataReader = cmd2.ExecuteReader
                rd2.Read()

                ' The value goes to Principale first, and the local UPDATE below reads it back
                ' from there as its ID.
                Principale.TextBoxROL.Text = rd2(0)
                Principale.TextBoxLocal.Text = TextBox3.Text
                rd2.Close()

                If (objConnection.State = ConnectionState.Closed) Then
                    objConnection.Open()
                End If
                Dim sqlString As String
                ' OleDb binds ? markers by position and ignores the parameter names, so the four
                ' AddWithValue calls must stay in this order.
                sqlString = "UPDATE ReteOnLine SET ID=?, Nome=?,PasswordX=?,NomeLocale=? WHERE CODICE=0"
                Dim cmd3 As OleDbCommand = New OleDbCommand(sqlString, objConnection)
                cmd3.Parameters.AddWithValue("@ID", Principale.TextBoxROL.Text)
                cmd3.Parameters.AddWithValue("@Nome", TextBox1.Text)
                cmd3.Parameters.AddWithValue("@PasswordX", TextBox2.Text)
                cmd3.Parameters.AddWithValue("@NomeLocale", Principale.TextBoxLocal.Text)
                Dim rda As OleDbDataAdapter
                rda = cmd3.ExecuteScalar()
                If (objConnection.State = ConnectionState.Open) Then
                    objConnection.Close()
                End If
            Else
                MsgBox("Dati incorretti!" & Chr(13) & "Ricontrollare i dati e riprovare la connessione.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If

        Catch ex As Exception
            ' On any failure in the online stage both connections are closed, and the menu items
            ' stay disabled.
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString() & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim sLogFile As String = System.Windows.Forms.Application.StartupPath & "\Error.log"
            File.AppendAllText(sLogFile, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            If (objConnection.State = ConnectionState.Open) Then
                objConnection.Close()
            End If
            Exit Sub
        End Try
        '##############################################
        '###############################################

        Principale.CercaNellaReteToolStripMenuItem.Enabled = True
        Principale.SincronizzaReteToolStripMenuItem.Enabled = True

        MsgBox("Collegamento Avvenuto.")
        Me.Close()
' Target for the no-Internet path and for errors in the first Try.
Fine:
    End Sub

    ''' <summary>
    ''' Declares the Windows WinINet function that returns True when the system reports an Internet
    ''' connection and writes its connection flags into Description.
    ''' </summary>
    <DllImport("wininet.dll")> _
    Private Shared Function InternetGetConnectedState(ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    End Function
    Private Sub ConnessioneInternet()
        Dim Descrizione As Integer
        Connessione = InternetGetConnectedState(Descrizione, 0)
        StatoInternet = Descrizione
    End Sub
End Class
