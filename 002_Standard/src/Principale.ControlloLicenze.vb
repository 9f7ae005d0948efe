' Checks the product licence at startup against a remote MySQL table, keeps the result in a local
' Access table so the program can still decide when the server can't be reached, and closes the
' form when the licence is inactive. The same partial form also pulls online content: an
' advertising banner that a timer reloads in demo mode, a remote-assistance number that can start
' a background worker, and support contact numbers. Local permission flags are loaded from an
' encoded Access row (CaricaBAdvisor) and refreshed from a MySQL row keyed by the workstation
' serial (Supervisor). VAT rates come from a MySQL options table. Every Access connection is built
' from the path in TextBox5, and every MySQL lookup keyed by machine uses SERIALC.
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Printing
Imports System.Linq
Imports System.IO.Ports
Imports Microsoft.VisualBasic
Imports System.Text
Imports System.Math
Imports System.String
Imports System.Security.Cryptography
Imports System.Globalization.CultureInfo
Imports System.Net.Mail
Imports System.ServiceModel.Channels
Imports System.ComponentModel
Imports MySql.Data.MySqlClient

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Host, database, user and password for the licence server, joined into the MySQL connection
    ''' string in ControlloLicenze; an unassigned field is Nothing and adds an empty string.
    ''' </summary>
    Dim DBHost_ATT As String
    Dim DBNome_ATT As String
    Dim DBUser_ATT As String
    Dim DBPass_ATT As String

    ''' <summary>
    ''' Banner image and its companion image; Pubblicità always shows or hides both together.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Decides whether this installation may keep running. The local AnagraficaFor row stores the
    ''' last server result in Tipologia: '-3' after the server found the licence active, '-2' after
    ''' it found it inactive, and the local default '0' means no row was read. When the server can't
    ''' be queried, only a stored '-3' lets the program continue; any other value shows the message,
    ''' sets ChiusuraForzata to 1 and closes the form.
    ''' </summary>
    Private Sub ControlloLicenze()

        Dim DataInstallazione As Date = Date.Today
        DataInstallazione = DataInstallazione.Date

        Dim CONDBTrova2 As OleDbConnection
        CONDBTrova2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")

        Dim strSqlTrova2 As String = ""

        Dim Tipologia As String = "0"

        Dim cmdTrova2 As OleDbCommand
        Dim dbReadTrova2 As OleDbDataReader

        ' This open and close sit outside any Try, so an Access path in TextBox5 that can't be
        ' opened throws to the caller before any licence logic runs.
        If CONDBTrova2.State = ConnectionState.Closed Then
            CONDBTrova2.Open()
        End If

        If CONDBTrova2.State = ConnectionState.Open Then
            CONDBTrova2.Close()
        End If

        Try

            If CONDBTrova2.State = ConnectionState.Closed Then
                CONDBTrova2.Open()
            End If

            ' Counting first means an empty table leaves Tipologia at '0' instead of failing on
            ' Read.
            strSqlTrova2 = "SELECT count(*) FROM AnagraficaFor"
            cmdTrova2 = New OleDbCommand(strSqlTrova2, CONDBTrova2)
            dbReadTrova2 = cmdTrova2.ExecuteReader
            dbReadTrova2.Read()

            Dim ROWSC As Integer = CInt(dbReadTrova2.Item(0))
            dbReadTrova2.Close()

            If ROWSC > 0 Then

                ' Only the first row returned is read; any further rows are ignored.
                strSqlTrova2 = "SELECT Tipologia FROM AnagraficaFor"
                cmdTrova2 = New OleDbCommand(strSqlTrova2, CONDBTrova2)
                dbReadTrova2 = cmdTrova2.ExecuteReader
                dbReadTrova2.Read()

                Tipologia = CStr(dbReadTrova2.Item(0))
                dbReadTrova2.Close()

            End If

            If CONDBTrova2.State = ConnectionState.Open Then
                CONDBTrova2.Close()
            End If

        Catch ex As Exception

            ' Reached when AnagraficaFor can't be queried, for example because the table doesn't
            ' exist: the table is created and seeded with Tipologia '-3'. The local Tipologia
            ' variable stays '0', so the branches below treat this run as having no stored row.
            If CONDBTrova2.State = ConnectionState.Closed Then
                CONDBTrova2.Open()
            End If

            strSqlTrova2 = "create table AnagraficaFor (ID Counter primary key, Numero text, Tipologia text, Set1 text)"
            Dim cmdTrova2AggCop As OleDbCommand =
                New OleDbCommand(strSqlTrova2, CONDBTrova2)
            Dim dbAggCopTrova2 As OleDbDataAdapter =
                cmdTrova2AggCop.ExecuteScalar

            strSqlTrova2 = "INSERT INTO AnagraficaFor (Numero,Tipologia,Set1) VALUES ('999','-3','Attivo')"
            Dim cmdTrova2AggCop3 As OleDbCommand =
                New OleDbCommand(strSqlTrova2, CONDBTrova2)
            Dim dbAggCopTrova22 As OleDbDataAdapter =
                cmdTrova2AggCop3.ExecuteScalar

            If CONDBTrova2.State = ConnectionState.Open Then
                CONDBTrova2.Close()
            End If

        End Try

        ' The five-second connect timeout limits how long startup waits for an unreachable server;
        ' a failed Open jumps to the offline catch at the end.
        Dim conntrova2mysql As New MySqlConnection("Data Source=" & DBHost_ATT & ";" & "Database=" &
                                                   DBNome_ATT & ";" & "User=" & DBUser_ATT & ";" &
                                                   "Password=" & DBPass_ATT & ";Connect Timeout=5;")

        Try

            If conntrova2mysql.State = ConnectionState.Closed Then
                conntrova2mysql.Open()
            End If

            ' Counts this machine's licence rows for the product that are switched off or whose
            ' DataValidita lies before today's midnight. A machine with no row at all counts zero
            ' and takes the active branch.
            strSqlTrova2 = "SELECT count(*) FROM ControlloLicenze WHERE NumeroPC=@NumeroPC AND Programma=@Programma AND (Attivazione='NO' OR DataValidita<@DataValidita)"
            Dim cmdAggCop As MySqlCommand =
                New MySqlCommand(strSqlTrova2, conntrova2mysql)
            cmdAggCop.Parameters.AddWithValue("@NumeroPC", SERIALC.Text)
            ' A null NomeProdotto is sent as an empty string, not as a null parameter.
            cmdAggCop.Parameters.AddWithValue("@Programma", If(NomeProdotto, ""))
            ' The date is built as year-month-day without zero padding, so month 3 and day 5 give
            ' ...-3-5 00:00:00; MySQL's relaxed date format accepts the unpadded parts.
            cmdAggCop.Parameters.AddWithValue("@DataValidita", DataInstallazione.Year & "-" & DataInstallazione.Month & "-" & DataInstallazione.Day & " 00:00:00")
            Dim dbReadAggCop As MySqlDataReader = cmdAggCop.ExecuteReader()

            Dim numro As Integer

            dbReadAggCop.Read()
            numro = CInt(dbReadAggCop.Item(0))
            dbReadAggCop.Close()

            If numro > 0 Then

                Dim DataValidita As Date

                If CONDBTrova2.State = ConnectionState.Closed Then
                    CONDBTrova2.Open()
                End If

                ' Reads the expiry without the activation filter, so the first row for this PC and
                ' product supplies the date shown, even when Attivazione='NO' rather than expiry
                ' made the count positive.
                strSqlTrova2 = "SELECT DataValidita FROM ControlloLicenze WHERE NumeroPC=@NumeroPC AND Programma=@Programma"
                Dim cmdAggCop2 As MySqlCommand =
                    New MySqlCommand(strSqlTrova2, conntrova2mysql)
                cmdAggCop2.Parameters.AddWithValue("@NumeroPC", SERIALC.Text)
                cmdAggCop2.Parameters.AddWithValue("@Programma", If(NomeProdotto, ""))
                Dim dbReadAggCop2 As MySqlDataReader = cmdAggCop2.ExecuteReader()

                dbReadAggCop2.Read()
                DataValidita = CDate(dbReadAggCop2.Item(0))
                dbReadAggCop2.Close()

                ' The server's expiry is shown in the on-line date picker before the form closes.
                Me.DateTimePickerOnLine.Value = DataValidita


                ' No stored row was read, so the table is created and seeded with '-2'.
                If Tipologia = "0" Then

                    strSqlTrova2 = "create table AnagraficaFor (ID Counter primary key, Numero text, Tipologia text, Set1 text)"
                    Dim cmdTrova2AggCop As OleDbCommand =
                        New OleDbCommand(strSqlTrova2, CONDBTrova2)
                    Dim dbAggCopTrova2 As OleDbDataAdapter =
                        cmdTrova2AggCop.ExecuteScalar

                    strSqlTrova2 = "INSERT INTO AnagraficaFor (Numero,Tipologia,Set1) VALUES ('999','-2','Attivo')"
                    Dim cmdTrova2AggCop3 As OleDbCommand =
                        New OleDbCommand(strSqlTrova2, CONDBTrova2)
                    Dim dbAggCopTrova22 As OleDbDataAdapter =
                        cmdTrova2AggCop3.ExecuteScalar

                End If

                ' An existing row is overwritten with '-2' whatever it held before, so a later
                ' offline start closes the program.
                If Tipologia = "-3" Or Tipologia = "-2" Then

                    strSqlTrova2 = "UPDATE AnagraficaFor SET Tipologia='-2'"
                    Dim cmdTrova2AggCop3 As OleDbCommand =
                        New OleDbCommand(strSqlTrova2, CONDBTrova2)
                    Dim dbAggCopTrova22 As OleDbDataAdapter =
                        cmdTrova2AggCop3.ExecuteScalar

                End If

                If CONDBTrova2.State = ConnectionState.Open Then
                    CONDBTrova2.Close()
                End If

                MsgBox("La licenza di questo prodotto risuta NON ATTIVA." & vbNewLine &
                        "Contattare il formitore.")

                ' Set to 1 just before Me.Close, as in the offline refusal path below.
                ChiusuraForzata = 1

                Me.Close()

            Else

                ' Active licence: the picker gets a fixed far-future date instead of the server's
                ' expiry.
                Me.DateTimePickerOnLine.Value = CDate("01/01/3000")

                If CONDBTrova2.State = ConnectionState.Closed Then
                    CONDBTrova2.Open()
                End If

                If Tipologia = "0" Then

                    ' The create has its own Try because the table may already exist, for instance
                    ' when the first catch above created it; that failure is ignored and the
                    ' insert still runs.
                    Try

                        strSqlTrova2 = "create table AnagraficaFor (ID Counter primary key, Numero text, Tipologia text, Set1 text)"
                        Dim cmdTrova2AggCop As OleDbCommand =
                            New OleDbCommand(strSqlTrova2, CONDBTrova2)
                        Dim dbAggCopTrova2 As OleDbDataAdapter =
                            cmdTrova2AggCop.ExecuteScalar


                    Catch ex As Exception

                    End Try

                    strSqlTrova2 = "INSERT INTO AnagraficaFor (Numero,Tipologia,Set1) VALUES ('999','-3','Attivo')"
                    Dim cmdTrova2AggCop3 As OleDbCommand =
                        New OleDbCommand(strSqlTrova2, CONDBTrova2)
                    Dim dbAggCopTrova22 As OleDbDataAdapter =
                        cmdTrova2AggCop3.ExecuteScalar

                End If

                ' A previous '-2' or '-3' becomes '-3', the only stored value the offline path
                ' below accepts.
                If Tipologia = "-3" Or Tipologia = "-2" Then

                    strSqlTrova2 = "UPDATE AnagraficaFor SET Tipologia='-3'"
                    Dim cmdTrova2AggCop3 As OleDbCommand =
                        New OleDbCommand(strSqlTrova2, CONDBTrova2)
                    Dim dbAggCopTrova22 As OleDbDataAdapter =
                        cmdTrova2AggCop3.ExecuteScalar

                End If

                If CONDBTrova2.State = ConnectionState.Open Then
                    CONDBTrova2.Close()
                End If

            End If

            If conntrova2mysql.State = ConnectionState.Open Then
                conntrova2mysql.Close()
            End If

        Catch ex As Exception

            ' Reached when the server can't be opened or any step above throws. The stored result
            ' is read again; a failure here is not caught and goes to the caller.
            If CONDBTrova2.State = ConnectionState.Closed Then
                CONDBTrova2.Open()
            End If

            strSqlTrova2 = "SELECT count(*) FROM AnagraficaFor"
            cmdTrova2 = New OleDbCommand(strSqlTrova2, CONDBTrova2)
            dbReadTrova2 = cmdTrova2.ExecuteReader
            dbReadTrova2.Read()

            Dim ROWSC As Integer = CInt(dbReadTrova2.Item(0))
            dbReadTrova2.Close()

            If ROWSC > 0 Then

                strSqlTrova2 = "SELECT Tipologia FROM AnagraficaFor"
                cmdTrova2 = New OleDbCommand(strSqlTrova2, CONDBTrova2)
                Dim dbReadTrova2b As OleDbDataReader = cmdTrova2.ExecuteReader
                dbReadTrova2b.Read()

                Tipologia = CStr(dbReadTrova2b.Item(0))
                dbReadTrova2b.Close()

            End If

            If CONDBTrova2.State = ConnectionState.Open Then
                CONDBTrova2.Close()
            End If

            ' Empty Then branch: a stored '-3' lets the program continue without the server, while
            ' '-2', '0' or any other value closes it.
            If Tipologia = "-3" Then

            Else

                MsgBox("La licenza di questo prodotto risuta NON ATTIVA." & vbNewLine &
                        "Contattare il formitore.")

                ChiusuraForzata = 1

                Me.Close()

            End If

        End Try


    End Sub

    ''' <summary>
    ''' True only when SERIALC's text equals one fixed string exactly; nothing is trimmed, so
    ''' surrounding spaces give False.
    ''' </summary>
    Public Function CondizioneTORVALIO() As Boolean

        If SERIALC.Text = "543888983" Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' The first tick fires after the designer interval; after that the interval is 300000 ms, so
    ''' the banner reloads every five minutes while TextBoxDEMO reads '1'. Any other value stops the
    ''' timer, and this handler never restarts it.
    ''' </summary>
    Private Sub Timer5_Tick(sender As Object, e As EventArgs) Handles Timer5.Tick

        Me.Timer5.Interval = 300000

        If Me.TextBoxDEMO.Text = "1" Then
            Pubblicità()
        Else

            Timer5.Stop()

        End If

    End Sub

    'PUBBLICITA'
    Private Sub Pubblicità()

        ' Without a connection both images are hidden.
        If ConnectionOn() = True Then

            Try

                ' Banner load and link download share one Try, so a failure in either hides both
                ' images; the images become visible only after both succeed.
                Me.PictureBox1.Load("http://www.software-updates.example/public/Software/Pubblicita/Banner.png")

                Dim address As String = "http://www.software-updates.example/public/Software/Pubblicita/link.txt"
                Dim client As Net.WebClient = New Net.WebClient
                ' The response is decoded as ASCII, so non-ASCII bytes become '?'. Only the first
                ' non-empty line is kept as LinkPubblicità; an empty response makes lines(0) throw
                ' and lands in the catch.
                Dim contents As String = System.Text.Encoding.ASCII.GetString(client.DownloadData(New Uri(address)))

                Dim delimit(0) As String
                delimit(0) = vbNewLine
                Dim lines() As String = contents.Split(delimit, StringSplitOptions.RemoveEmptyEntries)
                LinkPubblicità = CType(lines(0).ToString, String)

                Me.PictureBox1.Visible = True
                Me.PictureBox2.Visible = True

            Catch ex As Exception

                Me.PictureBox1.Visible = False
                Me.PictureBox2.Visible = False

            End Try

        Else

            Me.PictureBox1.Visible = False
            Me.PictureBox2.Visible = False

        End If

    End Sub

    '§§§§§§§§§§ ASSISTENZA §§§§§§§§§§
    Private Sub AssistenzaRemota()

        ' Compares a remote assistance number with the local NumeroAssistenza. When the remote one
        ' is higher, or the assistance executable is missing from the startup folder, it writes
        ' the remote number to row 0 of TABNumeroAssistenza and starts BackgroundWorker10.
        Dim CONDBTrova2 As OleDbConnection
        CONDBTrova2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")

        ConnessioneInternet()

        ' Runs only when Connessione is True and at least one of the three lowest bits of
        ' StatoInternet is set, both set by ConnessioneInternet just above: StatoInternet 8 gives
        ' 8 And 7 = 0 and is skipped, while 9 gives 1 and proceeds.
        If Connessione = True And (StatoInternet And &H7) <> 0 Then

            Dim address2 As String = "http://www.software-updates.example/public/Software/Assistenza.txt"
            Dim client As Net.WebClient = New Net.WebClient

            Try

                Dim contents As String = System.Text.Encoding.ASCII.GetString(client.DownloadData(New Uri(address2)))

                Dim delimit(0) As String
                delimit(0) = vbNewLine
                Dim lines() As String = contents.Split(delimit, StringSplitOptions.RemoveEmptyEntries)

                ' Int converts the first line to a number and rounds it down, so '12' and '12.9'
                ' both compare as 12; a non-numeric line throws and the whole check is silently
                ' skipped.
                If NumeroAssistenza < Int(lines(0).ToString) Or File.Exists(Application.StartupPath & "\" & "TORVALIOAssistenza.exe") = False Then

                    If CONDBTrova2.State = ConnectionState.Closed Then
                        CONDBTrova2.Open()
                    End If

                    ' The number goes into the SQL as an integer literal, and only the row with
                    ' ID=0 is updated.
                    Dim strSqlTrova2 = "UPDATE TABNumeroAssistenza SET NumeroAssistenza=" & Int(lines(0).ToString) & " WHERE ID=0"
                    Dim cmdAggCop = New OleDbCommand(strSqlTrova2, CONDBTrova2)
                    Dim dbAggCop As OleDbDataAdapter =
                        cmdAggCop.ExecuteScalar

                    If CONDBTrova2.State = ConnectionState.Open Then
                        CONDBTrova2.Close()
                    End If

                    ' Checking IsBusy avoids starting the worker a second time, which would throw
                    ' InvalidOperationException.
                    If BackgroundWorker10.IsBusy <> True Then
                        BackgroundWorker10.RunWorkerAsync()
                    End If

                End If


            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Downloads the contact file and cuts its first non-empty line into three fixed-width
    ''' 20-character fields, stored both in numcell, numtel and numtelTEC and in three text boxes.
    ''' </summary>
    Private Sub AggiornaNumeriTelefonici()

        ConnessioneInternet()
        If Connessione = True And (StatoInternet And &H7) <> 0 Then

            Dim address3 As String = "http://www.software-updates.example/public/Software/Contatti.txt"
            Dim client As Net.WebClient = New Net.WebClient

            Try

                Dim contents As String = System.Text.Encoding.ASCII.GetString(client.DownloadData(New Uri(address3)))

                Dim delimit(0) As String
                delimit(0) = vbNewLine
                Dim lines() As String = contents.Split(delimit, StringSplitOptions.RemoveEmptyEntries)

                ' Fields start at offsets 0, 20 and 40, so the line needs at least 60 characters.
                ' The assignments run in order: with a 45-character line, numcell and numtel are
                ' set before Substring(40, 20) throws, and the catch skips the rest, text boxes
                ' included. Shorter values keep their padding spaces.
                numcell = lines(0).ToString.Substring(0, 20)
                numtel = lines(0).ToString.Substring(20, 20)
                numtelTEC = lines(0).ToString.Substring(40, 20)

                TextBox2.Text = lines(0).ToString.Substring(0, 20)
                TextBox3.Text = lines(0).ToString.Substring(20, 20)
                TextBoxTelTec.Text = lines(0).ToString.Substring(40, 20)


            Catch ex As Exception

            End Try

        End If

    End Sub
    '§§§§§§§§§§ ASSISTENZA §§§§§§§§§§

    Private Sub InfoAggiornamenti()

        ' Shows every PrimaVolta entry with Fatto=0 in a single message box, then marks them all
        ' Fatto=1 so they aren't shown again.
        Dim CONDBTrova2 As OleDbConnection
        CONDBTrova2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")

        Dim strSqlTrova2 As String
        Dim cmdTrova2 As OleDbCommand
        Dim dbReadTrova2 As OleDbDataReader

        Dim NumeroGiorni As Integer

        Dim InformazioniHelp As String = "Aggiornamenti:" & vbNewLine & vbNewLine

        If CONDBTrova2.State = ConnectionState.Closed Then
            CONDBTrova2.Open()
        End If

        strSqlTrova2 = "SELECT count(*) FROM PrimaVolta WHERE Fatto=0"
        cmdTrova2 = New OleDbCommand(strSqlTrova2, CONDBTrova2)
        dbReadTrova2 = cmdTrova2.ExecuteReader
        dbReadTrova2.Read()

        ' The count of unseen rows sets how many times the loop below calls Read.
        NumeroGiorni = dbReadTrova2.Item(0)
        dbReadTrova2.Close()

        If NumeroGiorni > 0 Then

            strSqlTrova2 = "SELECT ID,IDver,Testo FROM PrimaVolta WHERE Fatto=0 ORDER BY ID"
            Dim cmdTrova3b As OleDbCommand = New OleDbCommand(strSqlTrova2, CONDBTrova2)
            Dim dbReadTrova3b As OleDbDataReader = cmdTrova3b.ExecuteReader

            For i As Integer = 0 To NumeroGiorni - 1

                dbReadTrova3b.Read()

                ' IDver is read by position: the digit at index 3 plus 6 gives the first number,
                ' index 4 the second, and indexes 5 and 6 the third. For IDver 'ABC2415' this
                ' prints '8.4.15'. An IDver shorter than 7 characters throws, and this method has
                ' no Try.
                InformazioniHelp = InformazioniHelp & (i + 1) & "° Agg. ver. " & CDbl(6 + CDbl(dbReadTrova3b.Item(1).ToString.Substring(3, 1))) &
                    "." & dbReadTrova3b.Item(1).ToString.Substring(4, 1) &
                    "." & dbReadTrova3b.Item(1).ToString.Substring(5, 2) &
                    "; Contenuto: " & dbReadTrova3b.Item(2).ToString & vbNewLine & vbNewLine

            Next

            dbReadTrova3b.Close()

            ' The rows are marked once the text is built and before the message box appears, so
            ' they count as seen however the message is dismissed.
            strSqlTrova2 = "UPDATE PrimaVolta SET Fatto=1 WHERE Fatto=0"
            Dim cmdTrova2AggCop As OleDbCommand = New OleDbCommand(strSqlTrova2, CONDBTrova2)
            Dim dbAggCopTrova2 As OleDbDataAdapter = cmdTrova2AggCop.ExecuteScalar

            MsgBox(InformazioniHelp, vbInformation)

        End If

        If CONDBTrova2.State = ConnectionState.Open Then
            CONDBTrova2.Close()
        End If

    End Sub

    ''' <summary>
    ''' Turns the first BAdvisor row into '0'/'1' flags in nine text boxes by comparing columns 1 to
    ''' 9 with fixed three-digit codes. In column 1 a match gives '1' (TextBoxPermesso). In columns
    ''' 2 to 9 a match gives '0' and anything else, empty included, gives '1'.
    ''' </summary>
    Private Sub CaricaBAdvisor()

        Dim CONDBTrova2 As OleDbConnection
        CONDBTrova2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")

        Dim strSqlTrova2 As String
        Dim cmdTrova2 As OleDbCommand
        Dim dbReadTrova2 As OleDbDataReader

        If CONDBTrova2.State = ConnectionState.Closed Then
            CONDBTrova2.Open()
        End If

        strSqlTrova2 = "SELECT * FROM BAdvisor"
        cmdTrova2 = New OleDbCommand(strSqlTrova2, CONDBTrova2)
        dbReadTrova2 = cmdTrova2.ExecuteReader

        Dim Var As String = ""

        ' Read's result isn't checked, so an empty BAdvisor table makes Item throw, and there is
        ' no Try here.
        dbReadTrova2.Read()

        If dbReadTrova2.Item(1).ToString = "002" Then
            Var = "1"
        Else
            Var = "0"
        End If
        TextBoxPermesso.Text = Var

        If dbReadTrova2.Item(2).ToString = "091" Then
            Var = "0"
        Else
            Var = "1"
        End If
        TextBTotal.Text = Var

        If dbReadTrova2.Item(3).ToString = "268" Then
            Var = "0"
        Else
            Var = "1"
        End If
        TextBAnag.Text = Var

        If dbReadTrova2.Item(4).ToString = "433" Then
            Var = "0"
        Else
            Var = "1"
        End If
        TextBMerc.Text = Var

        ' Column 5 is compared with the same code as column 4.
        If dbReadTrova2.Item(5).ToString = "433" Then
            Var = "0"
        Else
            Var = "1"
        End If
        TextBOrdi.Text = Var

        If dbReadTrova2.Item(6).ToString = "945" Then
            Var = "0"
        Else
            Var = "1"
        End If
        TextBFatt.Text = Var

        If dbReadTrova2.Item(7).ToString = "609" Then
            Var = "0"
        Else
            Var = "1"
        End If
        TextBScad.Text = Var

        If dbReadTrova2.Item(8).ToString = "687" Then
            Var = "0"
        Else
            Var = "1"
        End If
        TextBMAcc.Text = Var

        If dbReadTrova2.Item(9).ToString = "843" Then
            Var = "0"
        Else
            Var = "1"
        End If
        TextBiNet.Text = Var

        dbReadTrova2.Close()

        If CONDBTrova2.State = ConnectionState.Open Then
            CONDBTrova2.Close()
        End If

    End Sub

    ''' <summary>
    ''' Copies this workstation's eight flags from the MySQL Controllo row for SERIALC into the text
    ''' boxes. It then encodes them, together with the current TextBoxPermesso, as three-digit codes
    ''' in an UPDATE of the local BAdvisor row 0. The whole body sits in one Try, so a missing
    ''' Controllo row throws before any text box changes and is silently ignored.
    ''' </summary>
    Private Sub Supervisor()

        ConnessioneInternet()

        If Connessione = True And (StatoInternet And &H7) <> 0 Then

            Try

                Dim conntrova2mysql As New MySqlConnection("Data Source=sql7.freemysqlhosting.net;Database=YOUR_DATABASE;User=YOUR_USER;Password=YOUR_PASSWORD;Connect Timeout=5;")

                ' If the first server can't be opened, a second connection is only constructed
                ' here; it is opened below, and a failure there is caught by the outer Try.
                Try

                    If conntrova2mysql.State = ConnectionState.Closed Then
                        conntrova2mysql.Open()
                    End If

                Catch ex As Exception

                    conntrova2mysql = New MySqlConnection("Data Source=sql7.freemysqlhosting.net;Database=YOUR_DATABASE_2;User=YOUR_USER_2;Password=YOUR_PASSWORD_2;Connect Timeout=5;")

                End Try

                Dim Permesso_BA As String

                Dim TotAcces_BA As String
                Dim AnagFor_BA As String
                Dim Mercato_BA As String
                Dim Ordini_BA As String
                Dim Fatture_BA As String
                Dim Scadenze_BA As String
                Dim MieAcc_BA As String
                Dim NET_BA As String

                Dim CONDBTrova2 As OleDbConnection
                CONDBTrova2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Me.TextBox5.Text & ";Persist Security Info=False")

                Dim strSqlTrova2 As String

                If conntrova2mysql.State = ConnectionState.Closed Then
                    conntrova2mysql.Open()
                End If

                strSqlTrova2 = "SELECT * FROM Controllo WHERE Postazione=@Postazione"
                Dim cmdAggCop As MySqlCommand =
                    New MySqlCommand(strSqlTrova2, conntrova2mysql)
                cmdAggCop.Parameters.AddWithValue("@Postazione", SERIALC.Text)
                Dim dbReadAggCop As MySqlDataReader = cmdAggCop.ExecuteReader()

                ' Columns 2 to 9 map in order to the eight flag boxes; TextBoxPermesso is not read
                ' from the server and keeps its current value.
                dbReadAggCop.Read()

                TextBTotal.Text = dbReadAggCop.Item(2).ToString
                TextBAnag.Text = dbReadAggCop.Item(3).ToString
                TextBMerc.Text = dbReadAggCop.Item(4).ToString
                TextBOrdi.Text = dbReadAggCop.Item(5).ToString
                TextBFatt.Text = dbReadAggCop.Item(6).ToString
                TextBScad.Text = dbReadAggCop.Item(7).ToString
                TextBMAcc.Text = dbReadAggCop.Item(8).ToString
                TextBiNet.Text = dbReadAggCop.Item(9).ToString

                dbReadAggCop.Close()


                ' Each flag is encoded on its own: TextBoxPermesso takes its first code on '1',
                ' the other eight on '0', and any other text takes the alternative code.
                If TextBoxPermesso.Text = "1" Then
                    Permesso_BA = "002"
                Else
                    Permesso_BA = "192"
                End If

                If TextBTotal.Text = "0" Then
                    TotAcces_BA = "091"
                Else
                    TotAcces_BA = "168"
                End If

                If TextBAnag.Text = "0" Then
                    AnagFor_BA = "682"
                Else
                    AnagFor_BA = "001"
                End If

                If TextBMerc.Text = "0" Then
                    Mercato_BA = "343"
                Else
                    Mercato_BA = "001"
                End If

                If TextBOrdi.Text = "0" Then
                    Ordini_BA = "334"
                Else
                    Ordini_BA = "192"
                End If

                If TextBFatt.Text = "0" Then
                    Fatture_BA = "945"
                Else
                    Fatture_BA = "168"
                End If

                If TextBScad.Text = "0" Then
                    Scadenze_BA = "609"
                Else
                    Scadenze_BA = "001"
                End If

                If TextBMAcc.Text = "0" Then
                    MieAcc_BA = "687"
                Else
                    MieAcc_BA = "001"
                End If

                If TextBiNet.Text = "0" Then
                    NET_BA = "843"
                Else
                    NET_BA = "192"
                End If

                ' The codes are fixed literals chosen above and joined straight into the UPDATE
                ' text; only the row with ID=0 is targeted.
                strSqlTrova2 = "UPDATE BAdvisor SET Bss='" & Permesso_BA &
                    "',BTot='" & TotAcces_BA &
                    "',Bica='" & AnagFor_BA &
                    "',Bino='" & Mercato_BA &
                    "',Boni='" & Ordini_BA &
                    "',Bita='" & Fatture_BA &
                    "',Brio='" & Scadenze_BA &
                    "',Bunt='" & MieAcc_BA &
                    "',Bnet='" & NET_BA &
                    "' WHERE ID=0"
                Dim cmdAggCopTrova2 As OleDbCommand =
                    New OleDbCommand(strSqlTrova2, CONDBTrova2)
                Dim dbAggCopTrova22 As OleDbDataAdapter =
                    cmdAggCopTrova2.ExecuteScalar

                If conntrova2mysql.State = ConnectionState.Open Then
                    conntrova2mysql.Close()
                End If

            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Loads the four VAT rates from row 0 of OpzioniIva, columns 1 to 4, into IVA1 to IVA4, using
    ''' the server details typed in the four TextBoxi fields. There is no Try and the timeout is 30
    ''' seconds, so an unreachable server blocks for up to that long and then throws to the caller.
    ''' </summary>
    Private Sub iImpostaIva()

        Dim ConnMod As MySqlConnection =
        New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";" & "Database=" &
                            TextBoxiDatabase.Text & ";" & "User=" & TextBoxiUser.Text & ";" & "Password=" &
                            TextBoxiPassword.Text & ";Connect Timeout=30;")

        If ConnMod.State = ConnectionState.Closed Then
            ConnMod.Open()
        End If

        Dim strSql As String = "SELECT * FROM OpzioniIva WHERE ID=0"
        Dim cmd As MySqlCommand = New MySqlCommand(strSql, ConnMod)
        Dim dbRead As MySqlDataReader = cmd.ExecuteReader

        ' An empty result makes Item throw; column 0 is not read.
        dbRead.Read()

        IVA1.Text = dbRead.Item(1).ToString
        IVA2.Text = dbRead.Item(2).ToString
        IVA3.Text = dbRead.Item(3).ToString
        IVA4.Text = dbRead.Item(4).ToString

        dbRead.Close()

        If ConnMod.State = ConnectionState.Open Then
            ConnMod.Close()
        End If

    End Sub


End Class
