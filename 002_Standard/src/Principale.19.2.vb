' Runs the main form's startup sequence once it is first shown, and holds the helpers that
' sequence calls. The helpers read a local Jet database, a remote MySQL server or plain-text files
' downloaded over HTTP. They write what they find into hidden text boxes and shared variables that
' the rest of the form reads as flags. Online steps run only when InternetCheck is 1, and the
' online helpers here check the connection again before downloading. CaricaBAdvisor must run
' before Supervisor, so the local flags are in place before the remote ones replace them; a
' failure there leaves the local values standing.
Imports System.Data.OleDb
Imports System.Net

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the startup steps in a fixed order and sets each TextBoxStepNN to "1" once its stage
    ''' finishes, so those boxes show how far startup got. Helpers that touch only the local
    ''' database have no handler of their own, so their exceptions end here in the Catch and skip
    ''' every later step.
    ''' </summary>
    Private Sub Principale_Shown(sender As System.Object, e As System.EventArgs) Handles Me.Shown
        Try
            ' Online steps are skipped entirely when InternetCheck is not 1; the local steps still
            ' run.
            If InternetCheck = 1 Then AggiornaNumeriTelefonici()
            TextBoxStep09.Text = "1" '*******************************************************************

            ' Local checks run only when IMPORT1 is 0.
            If IMPORT1 = 0 Then controlli()
            TextBoxStep10.Text = "1" '*******************************************************************
            ImpostaIva()
            TextBoxStep11.Text = "1" '*******************************************************************
            controlloMODULI()
            TextBoxStep12.Text = "1" '*******************************************************************
            If InternetCheck = 1 Then CercaAGGxAGG()
            TextBoxStep13.Text = "1" '*******************************************************************
            If InternetCheck = 1 Then AggiornamentoPerCAP()
            TextBoxStep14.Text = "1" '*******************************************************************
            ControlloAllarm()

            If InternetCheck = 1 Then ControlloOnLine()
            TextBoxStep15.Text = "1" '*******************************************************************
            CaricaBAdvisor()
            If InternetCheck = 1 Then Supervisor()
            TextBoxStep16.Text = "1" '*******************************************************************
            ' A pending update suppresses ControlloNumeroV for this one startup, and the flag is
            ' cleared so the next startup runs it again.
            If StoAggiornando = 0 Then
                ControlloNumeroV()
            Else
                StoAggiornando = 0
            End If
            TextBoxStep17.Text = "1" '*******************************************************************
            ' TextBoxFOL set to "1" hides the numbering menu item together with its separator; any
            ' other value shows both.
            If TextBoxFOL.Text = "1" Then
                NumerazioniDateToolStripMenuItem.Visible = False
                ToolStripSeparator19.Visible = False
            Else
                NumerazioniDateToolStripMenuItem.Visible = True
                ToolStripSeparator19.Visible = True
            End If
            TextBoxStep18.Text = "1" '*******************************************************************
            ' TextBoxiSystem "0" takes the fidelity thresholds from the local Jet database. Any
            ' other value reads them from the MySQL server, and only when online.
            If TextBoxiSystem.Text = "0" Then
                LoadPointFidelity()
            Else
                If InternetCheck = 1 Then iLoadPointFidelity()
            End If
            TextBoxStep19.Text = "1" '*******************************************************************
            InfoAggiornamenti()
            If InternetCheck = 1 Then AssistenzaRemota()
            TextBoxStep20.Text = "1" '*******************************************************************

            ' Keeps the folder part of the database path; for example "C:\Dati\archivio.mdb" gives
            ' "C:\Dati". A path with no backslash makes LastIndexOf return -1, so Substring throws
            ' and control jumps to the Catch.
            PercorsoDati = TextBox5.Text.Substring(0, TextBox5.Text.LastIndexOf("\"))
            TextBoxStep21.Text = "1" '*******************************************************************

            ' Both splash forms are closed here, and again in each error path, so a failure never
            ' leaves them on screen.
            Presentazione.Close()
            PresentazioneOLD.Close()

            WindowState = FormWindowState.Maximized
            Me.Focus()
            ' UscitaRapida is 1 only while CercaAGG runs and is reset right after, so it marks
            ' this startup call for whatever CercaAGG checks.
            If InternetCheck = 1 Then
                UscitaRapida = 1
                CercaAGG()
                UscitaRapida = 0
            End If

            ' 1,800,000 ms is 30 minutes.
            Timer4.Interval = 1800000 '1800000
            Timer4.Start()
            TextBoxStep22.Text = "1" '*******************************************************************


            ' A 1 ms interval makes the first tick fire almost at once; Timer5_Tick then stretches
            ' the interval to 5 minutes.
            Timer5.Interval = 1
            Timer5.Start()


            ' Birthdays are checked only when the clients menu is enabled and the option text is
            ' exactly "SI". TextCompleanni records that the check ran.
            If ClientiToolStripMenuItem.Enabled And TextOpzioneCompleanni.Text = "SI" Then
                'Controllo dei Compleanni
                If TextBoxiSystem.Text = "0" Then
                    compleanni()
                Else
                    icompleanni()
                End If
                TextCompleanni.Text = "1"
            End If


            TextBoxStep23.Text = "1" '*******************************************************************
            RegaliToolStripMenuItem.Visible = True
            ToolStripStatusLabel1.Text = TextBox6.Text
            ' Err.Number is tested even on the normal path, so an error still left in the legacy
            ' Err object shows the same message and log entry as an exception.
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
                Presentazione.Close()
                PresentazioneOLD.Close()
                WindowState = FormWindowState.Maximized
                Me.Focus()
                Exit Sub
            End If
        Catch
            ' In VB a Catch block fills the Err object from the caught exception, so Err.Number is
            ' non-zero here for any exception. The log line gives day/month/year and hour:minute
            ' with no zero padding, followed by the error number, Err.Erl and the description.
            If Err.Number Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
                Presentazione.Close()
                PresentazioneOLD.Close()
                WindowState = FormWindowState.Maximized
                Me.Focus()
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when SERIALC holds exactly this fixed string. The comparison is ordinal,
    ''' with no trimming.
    ''' </summary>
    Public Function CondizioneTORVALIO() As Boolean
        If SERIALC.Text = "543888983" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Starts with the 1 ms interval set at startup and resets it to 300,000 ms (5 minutes) on
    ''' every tick. In demo mode (TextBoxDEMO "1") the banner refreshes on each tick; otherwise the
    ''' timer stops after its first tick.
    ''' </summary>
    Private Sub Timer5_Tick(sender As System.Object, e As System.EventArgs) Handles Timer5.Tick
        Timer5.Interval = 300000
        If TextBoxDEMO.Text = "1" Then
            Pubblicità()
        Else
            Timer5.Stop()
        End If
    End Sub
    ''' <summary>
    ''' Loads a banner image and its target link from the vendor's web space. The two picture boxes
    ''' are shown only when both downloads succeed, and are hidden when offline or on any failure.
    ''' </summary>
    Private Sub Pubblicità()
        Dim tmp() As String
        Dim myStringWebResource As String

        If ConnectionOn() Then
            Try
                ' The image loads before the link text. If the link download then fails, the image
                ' is loaded but stays hidden.
                PictureBox1.Load("http://www.vendor.example/public/Software/Pubblicita/Banner.png")

                myStringWebResource = "http://www.vendor.example/public/Software/Pubblicita/link.txt"
                Dim myWebClient As New WebClient()
                Dim myStringSource As String = System.Text.Encoding.ASCII.GetString(myWebClient.DownloadData(New Uri(myStringWebResource)))
                Dim endtag = New String() {vbCrLf}

                ' Splitting on CRLF with RemoveEmptyEntries makes tmp(0) the first non-empty line.
                ' An empty file throws IndexOutOfRangeException, which ends in the hide branch.
                tmp = myStringSource.Split(endtag, StringSplitOptions.RemoveEmptyEntries)
                LinkPubblicità = tmp(0).ToString
                PictureBox1.Visible = True
                PictureBox2.Visible = True
            Catch ex As Exception
                PictureBox1.Visible = False
                PictureBox2.Visible = False
            End Try
        Else
            PictureBox1.Visible = False
            PictureBox2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Compares a remote counter with NumeroAssistenza. When the remote value is higher, or the
    ''' remote-assistance executable is missing from the startup folder, it saves the new value to
    ''' the local database and starts BackgroundWorker10. Every failure, including opening the
    ''' database, is swallowed.
    ''' </summary>
    Private Sub AssistenzaRemota()
        Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        ConnessioneInternet()
        ' Comparison operators bind tighter than And, so this reads Connessione And
        ' ((StatoInternet And 7) <> 0): at least one of the three low status bits must be set.
        If Connessione And (StatoInternet And &H7) <> 0 Then

            Dim myStringWebResource As String = "http://www.vendor.example/public/Software/Assistenza.txt"
            Dim myWebClient As New WebClient()
            Try
                Dim myStringSource As String = System.Text.Encoding.ASCII.GetString(myWebClient.DownloadData(New Uri(myStringWebResource)))
                Dim endtag = New String() {vbCrLf}
                Dim tmp() As String
                tmp = myStringSource.Split(endtag, StringSplitOptions.RemoveEmptyEntries)
                ' Int turns the first line into a whole number; for example "12" against a local
                ' 10 takes the branch. A line that is not numeric throws and is silently ignored.
                If NumeroAssistenza < Int(tmp(0).ToString) Or Not IO.File.Exists(Application.StartupPath & "\TORVALIOAssistenza.exe") Then
                    If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                    ' The value goes into the single row with ID 0.
                    Dim strSQL = "UPDATE TABNumeroAssistenza SET NumeroAssistenza=" & Int(tmp(0).ToString) & " WHERE ID=0"
                    Dim cmd As OleDbCommand = New OleDbCommand(strSQL, objConnection)
                    Dim myDataReader As OleDbDataAdapter = cmd.ExecuteScalar()


                    If objConnection.State = ConnectionState.Open Then objConnection.Close()

                    ' IsBusy prevents a second run while a download is still in progress.
                    If Not (BackgroundWorker10.IsBusy) Then BackgroundWorker10.RunWorkerAsync()

                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fills the contact numbers from the first line of a remote text file laid out as three
    ''' fixed-width 20-character fields at offsets 0, 20 and 40.
    ''' </summary>
    Private Sub AggiornaNumeriTelefonici()
        ConnessioneInternet()
        If Connessione And (StatoInternet And &H7) <> 0 Then

            Dim myStringWebResource As String = "http://www.vendor.example/public/Software/Contatti.txt"
            Dim myWebClient As New WebClient()
            Try
                Dim myStringSource As String = System.Text.Encoding.ASCII.GetString(myWebClient.DownloadData(New Uri(myStringWebResource)))
                Dim endtag = New String() {vbCrLf}
                Dim tmp() As String
                tmp = myStringSource.Split(endtag, StringSplitOptions.RemoveEmptyEntries)
                ' The line must be at least 60 characters long. For example, with 45 characters
                ' numcell and numtel are set, Substring(40, 20) throws, and the text boxes keep
                ' their old values, so the variables and the boxes can disagree.
                numcell = tmp(0).Substring(0, 20)
                numtel = tmp(0).Substring(20, 20)
                numtelTEC = tmp(0).Substring(40, 20)
                TextBox2.Text = tmp(0).Substring(0, 20)
                TextBox3.Text = tmp(0).Substring(20, 20)
                TextBoxTelTec.Text = tmp(0).Substring(40, 20)
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Shows a single message listing every update note not yet seen, then marks them all as seen
    ''' so each note is shown once. It has no handler, so database errors go to the caller.
    ''' </summary>
    Private Sub InfoAggiornamenti()
        Dim num As Integer
        Dim Agg As String
        Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")


        Agg = "Aggiornamenti:" & vbCrLf & vbCrLf

        'Cerca Aggiornamenti NON VISUALIZZATI
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The count is read first and sets how many rows the loop below reads.
        Dim strSQL1 As String = "SELECT count(*) FROM PrimaVolta WHERE Fatto=0"
        Dim cmd As OleDbCommand = New OleDbCommand(strSQL1, objConnection)
        Dim myDataReader As OleDbDataReader = cmd.ExecuteReader
        myDataReader.Read()
        num = myDataReader.Item(0)
        myDataReader.Close()
        If num > 0 Then
            strSQL1 = "SELECT ID,IDver,Testo FROM PrimaVolta WHERE Fatto=0 ORDER BY ID"
            Dim cmd11 As OleDbCommand = New OleDbCommand(strSQL1, objConnection)
            Dim myDataReader11 As OleDbDataReader
            myDataReader11 = cmd11.ExecuteReader()
            For i = 0 To num - 1
                myDataReader11.Read()
                ' Adding the Double 6.0 to a one-character string makes VB convert that character
                ' to a number. For example, IDver "xxx1203" gives 6 + 1 = 7, then "2" and "03", so
                ' the text is "7.2.03". IDver needs at least 7 characters.
                Agg = Agg & i + 1 & "° Agg. ver. " & 6.0# + myDataReader11.Item(1).ToString.Substring(3, 1) & "." & myDataReader11.Item(1).ToString.Substring(4, 1) & "." & myDataReader11.Item(1).ToString.Substring(5, 2) & "; Contenuto: " & myDataReader11.Item(2).ToString & vbCrLf & vbCrLf
            Next
            myDataReader11.Close()
            ' Marking happens before the message appears, so the notes count as seen even if the
            ' user never reads the box.
            strSQL1 = "UPDATE PrimaVolta SET Fatto=1 WHERE Fatto=0"
            Dim cmd1 As OleDbCommand = New OleDbCommand(strSQL1, objConnection)
            Dim myDataReader1 As OleDbDataAdapter = cmd1.ExecuteScalar()

            MsgBox(Agg, MsgBoxStyle.Information)
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Turns the first row of BAdvisor into "0"/"1" flags by comparing each column with a fixed
    ''' code. For TextBoxPermesso a match gives "1"; for every other flag a match gives "0" and
    ''' anything else "1". Column 0 is not read.
    ''' </summary>
    Private Sub CaricaBAdvisor()
        Dim strSQL As String
        Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        strSQL = "SELECT * FROM BAdvisor"
        Dim cmd As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim myDataReader As OleDbDataReader = cmd.ExecuteReader
        Dim b As String
        b = ""
        ' An empty table makes Read return False and the following Item call throw. There is no
        ' local handler, so the exception reaches Principale_Shown.
        myDataReader.Read()
        If myDataReader.Item(1).ToString = "002" Then
            b = "1"
        Else
            b = "0"
        End If
        TextBoxPermesso.Text = b

        If myDataReader.Item(2).ToString = "091" Then
            b = "0"
        Else
            b = "1"
        End If
        TextBTotal.Text = b

        If myDataReader.Item(3).ToString = "268" Then
            b = "0"
        Else
            b = "1"
        End If
        TextBAnag.Text = b

        If myDataReader.Item(4).ToString = "433" Then
            b = "0"
        Else
            b = "1"
        End If
        TextBMerc.Text = b

        If myDataReader.Item(5).ToString = "433" Then
            b = "0"
        Else
            b = "1"
        End If
        TextBOrdi.Text = b

        If myDataReader.Item(6).ToString = "945" Then
            b = "0"
        Else
            b = "1"
        End If
        TextBFatt.Text = b

        If myDataReader.Item(7).ToString = "609" Then
            b = "0"
        Else
            b = "1"
        End If
        TextBScad.Text = b

        If myDataReader.Item(8).ToString = "687" Then
            b = "0"
        Else
            b = "1"
        End If
        TextBMAcc.Text = b

        If myDataReader.Item(8).ToString = "843" Then
            b = "0"
        Else
            b = "1"
        End If
        TextBiNet.Text = b

        myDataReader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Looks up this station's row in a remote MySQL table using SERIALC as the key, overwrites the
    ''' flag boxes from columns 2 to 9, and builds an UPDATE that encodes the flags back into
    ''' BAdvisor codes. Any error is swallowed, and the flags already set keep their values.
    ''' </summary>
    Private Sub Supervisor()
        ConnessioneInternet()
        If Connessione And (StatoInternet And &H7) <> 0 Then
            Try
                Dim Postazione As String
                Dim strSQL1 As String
                Dim mySqlConnection1 As New MySql.Data.MySqlClient.MySqlConnection("Data Source=sql7.freemysqlhosting.net;Database=<DATABASE>;User=<USER>;Password=<PASSWORD>;Connect Timeout=15;")
                Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

                Dim vBss As String
                Dim vBTot As String
                Dim vBica As String
                Dim vBino As String
                Dim vBoni As String
                Dim vBita As String
                Dim vBrio As String
                Dim vBunt As String
                Dim vBnet As String


                If mySqlConnection1.State = ConnectionState.Closed Then mySqlConnection1.Open()

                Postazione = SERIALC.Text
                strSQL1 = "SELECT * FROM Controllo WHERE Postazione=@Postazione"
                Dim cmd1 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL1, mySqlConnection1)
                ' The station value is sent as a parameter, not joined into the SQL text.
                cmd1.Parameters.AddWithValue("@Postazione", Postazione)
                Dim DATAREADER1 As MySql.Data.MySqlClient.MySqlDataReader
                DATAREADER1 = cmd1.ExecuteReader()
                ' When no row matches, Read returns False and the first Item call throws, so none
                ' of the flags below change.
                DATAREADER1.Read()
                TextBTotal.Text = DATAREADER1.Item(2).ToString
                TextBAnag.Text = DATAREADER1.Item(3).ToString
                TextBMerc.Text = DATAREADER1.Item(4).ToString
                TextBOrdi.Text = DATAREADER1.Item(5).ToString
                TextBFatt.Text = DATAREADER1.Item(6).ToString
                TextBScad.Text = DATAREADER1.Item(7).ToString
                TextBMAcc.Text = DATAREADER1.Item(8).ToString
                TextBiNet.Text = DATAREADER1.Item(9).ToString
                DATAREADER1.Close()

                ' Maps each "0"/"1" flag to one of two fixed codes. TextBoxPermesso is taken as
                ' CaricaBAdvisor left it, because the remote row has no value for it.
                If TextBoxPermesso.Text = "1" Then
                    vBss = "002"
                Else
                    vBss = "192"
                End If

                If TextBTotal.Text = "0" Then
                    vBTot = "091"
                Else
                    vBTot = "168"
                End If

                If TextBAnag.Text = "0" Then
                    vBica = "682"
                Else
                    vBica = "001"
                End If

                If TextBMerc.Text = "0" Then
                    vBino = "343"
                Else
                    vBino = "001"
                End If

                If TextBOrdi.Text = "0" Then
                    vBoni = "334"
                Else
                    vBoni = "192"
                End If

                If TextBFatt.Text = "0" Then
                    vBita = "945"
                Else
                    vBita = "168"
                End If

                If TextBScad.Text = "0" Then
                    vBrio = "609"
                Else
                    vBrio = "001"
                End If

                If TextBMAcc.Text = "0" Then
                    vBunt = "687"
                Else
                    vBunt = "001"
                End If

                If TextBiNet.Text = "0" Then
                    vBnet = "843"
                Else
                    vBnet = "192"
                End If

                ' The codes are fixed literals, never user text, so concatenating them into the
                ' SQL string cannot change the statement.
                strSQL1 = "UPDATE BAdvisor SET Bss='" & vBss & "',BTot='" & vBTot & "',Bica='" & vBica & "',Bino='" & vBino & "',Boni='" & vBoni & "',Bita='" & vBita & "',Brio='" & vBrio & "',Bunt='" & vBunt & "',Bnet='" & vBnet & "' WHERE ID=0"

                Dim cmd11 As OleDbCommand = New OleDbCommand(strSQL1, objConnection)
                Dim myDataReader11 As OleDbDataAdapter

                myDataReader11 = cmd11.ExecuteScalar()

                If mySqlConnection1.State = ConnectionState.Open Then mySqlConnection1.Close()

            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' MySQL counterpart of ImpostaIva. It builds its connection from the TextBoxi* settings and
    ''' fills IVA1 to IVA4 from columns 1 to 4 of row ID 0.
    ''' </summary>
    Private Sub iImpostaIva()
        Dim mySqlConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        If mySqlConnection.State = ConnectionState.Closed Then mySqlConnection.Open()
        Dim strSQL As String
        strSQL = "SELECT * FROM OpzioniIva WHERE ID=0"
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, mySqlConnection)
        Dim DATAREADER As MySql.Data.MySqlClient.MySqlDataReader
        DATAREADER = cmd.ExecuteReader()
        DATAREADER.Read()

        'DATAREADER.Item(0) = ID
        IVA1.Text = DATAREADER.Item(1).ToString
        IVA2.Text = DATAREADER.Item(2).ToString
        IVA3.Text = DATAREADER.Item(3).ToString
        IVA4.Text = DATAREADER.Item(4).ToString

        DATAREADER.Close()

        If mySqlConnection.State = ConnectionState.Open Then mySqlConnection.Close()
    End Sub

    ''' <summary>
    ''' MySQL counterpart of LoadPointFidelity. It reads the GOLD, SILVER, IVORY and STAR thresholds
    ''' one query at a time.
    ''' </summary>
    Private Sub iLoadPointFidelity()
        Dim mySqlConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        If mySqlConnection.State = ConnectionState.Closed Then mySqlConnection.Open()
        Dim strSQL As String

        strSQL = "SELECT Valore FROM SetPointFidelity WHERE Tipo='GOLD'"
        Dim cmd2 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, mySqlConnection)
        Dim DATAREADER2 As MySql.Data.MySqlClient.MySqlDataReader
        ' Each reader is closed before the next command runs, because a MySqlConnection allows
        ' only one open reader at a time.
        DATAREADER2 = cmd2.ExecuteReader()
        DATAREADER2.Read()
        TextBoxGOLD.Text = DATAREADER2.Item(0).ToString
        DATAREADER2.Close()

        strSQL = "SELECT Valore FROM SetPointFidelity WHERE Tipo='SILVER'"
        Dim cmd21 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, mySqlConnection)
        Dim DATAREADER21 As MySql.Data.MySqlClient.MySqlDataReader
        DATAREADER21 = cmd21.ExecuteReader()
        DATAREADER21.Read()
        TextBoxSILVER.Text = DATAREADER21.Item(0).ToString
        DATAREADER21.Close()

        strSQL = "SELECT Valore FROM SetPointFidelity WHERE Tipo='IVORY'"
        Dim cmd22 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, mySqlConnection)
        Dim DATAREADER22 As MySql.Data.MySqlClient.MySqlDataReader
        DATAREADER22 = cmd22.ExecuteReader()
        DATAREADER22.Read()
        TextBoxIVORY.Text = DATAREADER22.Item(0).ToString
        DATAREADER22.Close()

        strSQL = "SELECT Valore FROM SetPointFidelity WHERE Tipo='STAR'"
        Dim cmd23 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strSQL, mySqlConnection)
        Dim DATAREADER23 As MySql.Data.MySqlClient.MySqlDataReader
        DATAREADER23 = cmd23.ExecuteReader()
        DATAREADER23.Read()
        TextBoxSTAR.Text = DATAREADER23.Item(0).ToString
        DATAREADER23.Close()

        If mySqlConnection.State = ConnectionState.Open Then mySqlConnection.Close()
    End Sub

    ''' <summary>
    ''' Uses the form-level objConnection rather than a local one and closes it at the end, so a
    ''' caller cannot expect it to stay open afterwards. A missing Tipo row makes Read return False
    ''' and Item throw.
    ''' </summary>
    Private Sub LoadPointFidelity()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim strSQL As String

        strSQL = "SELECT Valore FROM SetPointFidelity WHERE Tipo='GOLD'"
        Dim cmd2 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim DATAREADER2 As OleDbDataReader
        DATAREADER2 = cmd2.ExecuteReader()
        DATAREADER2.Read()
        TextBoxGOLD.Text = DATAREADER2.Item(0).ToString
        DATAREADER2.Close()

        strSQL = "SELECT Valore FROM SetPointFidelity WHERE Tipo='SILVER'"
        Dim cmd21 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim DATAREADER21 As OleDbDataReader
        DATAREADER21 = cmd21.ExecuteReader()
        DATAREADER21.Read()
        TextBoxSILVER.Text = DATAREADER21.Item(0).ToString
        DATAREADER21.Close()

        strSQL = "SELECT Valore FROM SetPointFidelity WHERE Tipo='IVORY'"
        Dim cmd22 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim DATAREADER22 As OleDbDataReader
        DATAREADER22 = cmd22.ExecuteReader()
        DATAREADER22.Read()
        TextBoxIVORY.Text = DATAREADER22.Item(0).ToString
        DATAREADER22.Close()

        strSQL = "SELECT Valore FROM SetPointFidelity WHERE Tipo='STAR'"
        Dim cmd23 As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim DATAREADER23 As OleDbDataReader
        DATAREADER23 = cmd23.ExecuteReader()
        DATAREADER23.Read()
        TextBoxSTAR.Text = DATAREADER23.Item(0).ToString
        DATAREADER23.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Fills the four VAT text boxes from columns 1 to 4 of the OpzioniIva row with ID 0 in the
    ''' local database. A missing row throws on the first Item call.
    ''' </summary>
    Private Sub ImpostaIva()
        Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim strSQL As String
        strSQL = "SELECT * FROM OpzioniIva WHERE ID=0"
        Dim cmd As OleDbCommand = New OleDbCommand(strSQL, objConnection)
        Dim DATAREADER As OleDbDataReader
        DATAREADER = cmd.ExecuteReader()
        DATAREADER.Read()

        'DATAREADER.Item(0) = ID
        IVA1.Text = DATAREADER.Item(1).ToString
        IVA2.Text = DATAREADER.Item(2).ToString
        IVA3.Text = DATAREADER.Item(3).ToString
        IVA4.Text = DATAREADER.Item(4).ToString

        DATAREADER.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Starts BackgroundWorker8 only when DBCAP.mdb is missing from the startup folder and the
    ''' connection check passes, and never while a run is already in progress.
    ''' </summary>
    Private Sub AggiornamentoPerCAP()
        If Not IO.File.Exists(Application.StartupPath & "\DBCAP.mdb") Then
            ConnessioneInternet()
            If Connessione And (StatoInternet And &H7) <> 0 Then
                If Not (BackgroundWorker8.IsBusy) Then
                    BackgroundWorker8.RunWorkerAsync()
                Else
                End If
            End If
        End If

    End Sub

End Class
