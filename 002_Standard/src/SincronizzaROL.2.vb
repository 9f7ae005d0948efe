' Copies stock totals from the local Access table Table20 to a MySQL table named "TAB" plus the
' selected network ID, tagging every uploaded row with this location's name. Showing the form
' checks that a network ID is set and that the machine reports an internet connection, then starts
' BackgroundWorker1. The worker first deletes this location's existing remote rows, then groups
' local rows by CODICE and inserts one remote row per code with a non-zero summed quantity. Both
' connections are shared fields, and each step opens them only if they are closed and closes them
' when done.
Imports System.Data.OleDb
Imports System.Media
Imports System.Threading.Thread
Imports System.Net
Imports MySql.Data.MySqlClient
Imports System.String

Public Class SincronizzaROL

    ''' <summary>
    ''' Both connection strings are built once, when the form instance is created, from Principale's
    ''' text boxes at that moment, so later edits to those boxes do not reach this instance.
    ''' </summary>
    Private objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    Private objConnection2 As New MySqlConnection("Data Source=" & Principale.TextBoxDominioMySql.Text & ";Database=" & Principale.TextBoxDataBaseMySql.Text & ";User=" & Principale.TextBoxUserMySql.Text & ";Password=" & Principale.TextBoxPassMySql.Text & ";Connect Timeout=30;")

    ''' <summary>
    ''' InternetGetConnectedState writes its flags into StatoInternet, and Connessione keeps its
    ''' Boolean result for sincronizza to test.
    ''' </summary>
    Private StatoInternet As Integer
    Private Connessione As Boolean
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean

    ''' <summary>
    ''' IDRete chooses the remote table ("TAB" &amp; IDRete), and NomeLocale marks which rows in
    ''' that table belong to this location.
    ''' </summary>
    Private IDRete As String = Principale.TextBoxROL.Text
    Private NomeLocale As String = Principale.TextBoxLocal.Text
    Public WithEvents TCP00 As New System.Net.WebClient


    Private Sub SincronizzaROL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub SincronizzaROL_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Only trailing spaces are trimmed, so a blank or space-only network ID stops here before
        ' any connection is opened.
        If Principale.TextBoxROL.Text.TrimEnd(" "c) = "" Then
            MsgBox("Nessuna Rete Selezionata.", MsgBoxStyle.Exclamation)
        Else

            sincronizza()
        End If
    End Sub

    Private Sub ConnessioneInternet()
        Connessione = InternetGetConnectedState(StatoInternet, 0)
    End Sub

    Private Sub sincronizza()

        ' The IsBusy check stops a second run from starting while a previous synchronisation is
        ' still working.
        If Not BackgroundWorker1.IsBusy Then


            ConnessioneInternet()
            ' Upload runs only if TextBoxInternetCheck is "1" and the call reports a connection;
            ' anything else is treated as offline.
            If Principale.TextBoxInternetCheck.Text = "1" And Connessione = True Then

                MsgBox("Sincronizzazione Avviata")

                BackgroundWorker1.RunWorkerAsync()
                Me.Close()

            Else

                MsgBox("Nessuna connessione Internet!", MsgBoxStyle.Critical)
                Me.Close()

            End If
        Else
            MsgBox("Il processo di Sincronizzaizone è in esecuzione.", vbInformation)

        End If

    End Sub

    ''' <summary>
    ''' Clears only this location's rows, so the reload that follows does not duplicate them.
    ''' Backticks in IDRete are doubled to keep it inside the quoted table identifier, while
    ''' NomeLocale is passed as a parameter.
    ''' </summary>
    Private Sub azzeraOnLine()

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        Dim sql
        sql = "DELETE FROM `TAB" & IDRete.Replace("`", "``") & "` WHERE `NomeLocale`=@NomeLocale"
        Dim command2 As MySqlCommand = New MySqlCommand(sql, objConnection2)
        command2.Parameters.AddWithValue("@NomeLocale", NomeLocale)
        Dim dbr2 As MySqlDataAdapter = command2.ExecuteScalar

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If

    End Sub

    Private Sub RiempiOnLine()

        ' Holds the distinct codes at indices 0 to 500000, so at most 500001 codes fit.
        Dim array_(500000)

        Try
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If

        'Conto
        Dim sql = "SELECT Count(*) FROM (SELECT distinct(CODICE) FROM Table20)"
        ' The count tells the next loop exactly how many rows to read from the code reader.
        Dim command As OleDbCommand = New OleDbCommand(sql, objConnection)
        Dim dbr As OleDbDataReader = command.ExecuteReader
        dbr.Read()
        Dim CONTO As Integer = dbr.Item(0)
        dbr.Close()

        If CONTO > 0 Then

            Dim descrizione As String
            Dim giacenza As Integer
            Dim codice_barre As String

            'Prendo i Codici
            sql = "SELECT distinct(CODICE) FROM Table20"
            Dim comm1 As OleDbCommand = New OleDbCommand(sql, objConnection)
            Dim dbr1 As OleDbDataReader = comm1.ExecuteReader
            ' All codes are read and their reader is closed before any per-code query runs on the
            ' same connection.
            For i As Integer = 0 To CONTO - 1
                dbr1.Read()
                array_(i) = dbr1.Item(0)
            Next
            dbr1.Close()


            For i As Integer = 0 To CONTO - 1

                ' Only the first row for a code supplies the barcode (column 2) and the
                ' description (column 4). If no row is found, the code is skipped.
                sql = "SELECT * FROM Table20 WHERE CODICE=?"
                Dim command3 As OleDbCommand = New OleDbCommand(sql, objConnection)
                command3.Parameters.AddWithValue("CODICE", array_(i))
                Dim dbr3 As OleDbDataReader = command3.ExecuteReader
                If Not dbr3.Read() Then
                    dbr3.Close()
                    Continue For
                End If

                codice_barre = dbr3.Item(2).ToString 'codice barre
                descrizione = dbr3.Item(4).ToString 'descrizione 

                dbr3.Close()

                sql = "SELECT sum(CampoN1) FROM Table20 WHERE CODICE=?"
                Dim command4 As OleDbCommand = New OleDbCommand(sql, objConnection)
                command4.Parameters.AddWithValue("CODICE", array_(i))
                Dim dbr4 As OleDbDataReader = command4.ExecuteReader
                dbr4.Read()
                ' The sum is DBNull when every CampoN1 is null, which gives 0. CInt rounds half to
                ' even, so 2.5 becomes 2 and 3.5 becomes 4.
                giacenza = If(IsDBNull(dbr4.Item(0)), 0, CInt(dbr4.Item(0))) 'qta
                dbr4.Close()

                ' Codes whose rows cancel out, such as +5 and -5, are not uploaded.
                If giacenza <> 0 Then

                    'Carico OnLine
                    sql = "INSERT INTO `TAB" & IDRete.Replace("`", "``") & "` (`ID`, `Qt`, `CodBar`, `Desc`, `NomeLocale`, `Data`) VALUES "
                    ' ID is sent as NULL, which leaves its value to the server.
                    sql += "(NULL,@Qt,@CodBar,@Desc,@NomeLocale,@Data);"
                    Dim commandIns As MySqlCommand = New MySqlCommand(sql, objConnection2)
                    commandIns.Parameters.AddWithValue("@Qt", giacenza.ToString)
                    commandIns.Parameters.AddWithValue("@CodBar", codice_barre)
                    commandIns.Parameters.AddWithValue("@Desc", descrizione)
                    commandIns.Parameters.AddWithValue("@NomeLocale", NomeLocale)
                    ' The date is built as year-month-day with no zero padding, so single-digit
                    ' months and days stay one digit.
                    commandIns.Parameters.AddWithValue("@Data", Date.Today.Year.ToString & "-" & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString)
                    Dim dbrIns As MySqlDataAdapter = commandIns.ExecuteScalar

                End If
            Next


        Else

            MsgBox("Nessuna merce in magazzino.", MsgBoxStyle.Information)

        End If

        Finally
        ' The connections close even when a query throws, and the exception still propagates to
        ' the catch in DoWork.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. If deletion throws, the upload is never attempted, and the error
    ''' text is shown in a message box.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        Try
        ' 1) Azzero la rendeta OnLine
        azzeraOnLine()

        ' 2) Carico il catalogo completo OnLine
        RiempiOnLine()

        MsgBox("Sincronizzazione Terminata.")
        Catch ex As Exception
            MsgBox("Sincronizzazione non riuscita: " & ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

End Class
