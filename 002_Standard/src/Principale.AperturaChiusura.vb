' Starts and closes the main form. Load first handles a start-up marker file: if one is left from
' a start that did not finish, it offers to skip the online check through SaltaOnLine. It then
' fetches any missing support files while a connection exists, shows a splash screen, and runs the
' database upgrades, checks and option loading in a fixed order. Load's errors go to ManageErrors,
' which logs them and shows the form. FormClosing removes the marker, may offer a backup, releases
' online invoices and closes the shared objConnection.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Net
Imports System.Data.Odbc
Imports System.Threading.Thread
Imports System.Data.Sql
Imports Microsoft.Win32
Imports System.ComponentModel
Imports IMAPI_CDBurner
Imports System.IO.Ports
Imports System.Data.SqlClient
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerOnLine As System.Windows.Forms.DateTimePicker
    Friend WithEvents OculistaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem69 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator49 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AnagraficaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMenuOculista As System.Windows.Forms.TextBox
    Friend WithEvents FatturazioneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents TextBoxModCli As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInsCli As System.Windows.Forms.TextBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PiattaformaInvioricezioneAPLSystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents TextBoxAPLSystem As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAPLNumMAZ As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripMenuItem70 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem71 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GiornalieroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' TCP00F downloads the e-invoice schema and TCP00B downloads the Prontuario file. Both are
    ''' created with the form and kept public for the whole run.
    ''' </summary>
    Public WithEvents TCP00F As New System.Net.WebClient
    Public WithEvents TCP00B As New System.Net.WebClient

    ''' <summary>
    ''' Plays the welcome sound on the form's first Enter only. PrimoFocus goes to 1 after it plays,
    ''' and TextBoxAudio must read "SI".
    ''' </summary>
    Private Sub Principale_Enter(sender As Object, e As EventArgs) Handles Me.Enter

        '*********************************************************************************************
        '*                                                                                           *
        '*    Aggiornato al 14 Aprile 2014 alle ore 23:50                                            *
        '*                                                                                           *
        '*********************************************************************************************
        If PrimoFocus = 0 And TextBoxAudio.Text = "SI" Then
            My.Computer.Audio.Play(Application.StartupPath & "\Sound\Welcome.wav", _
                          AudioPlayMode.Background)
            PrimoFocus = 1
        End If

    End Sub

    Private Sub Principale_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        '*********************************************************************************************
        '*                                                                                           *
        '*    Aggiornato al 29 Settembre 2014 alle ore 16:06                                         *
        '*                                                                                           *
        '*********************************************************************************************
        Try
            ' Removing the marker on a normal close stops the next Load from asking whether the
            ' last start hung. A failed delete is ignored so that closing always goes on.
            If File.Exists(Application.StartupPath & "\TORVALIO_Avvio.txt") Then
                File.Delete(Application.StartupPath & "\TORVALIO_Avvio.txt")
            End If
        Catch ex As Exception

        End Try
        ' A quick exit (UscitaRapida = 1) closes only the splash. It skips the backup offer, the
        ' online-invoice release and the connection close.
        If UscitaRapida = 1 Then
            Presentazione.Close()
            Exit Sub
        End If
        ' The backup question is asked only when the close is not forced and OneSave is still 0.
        ' SalvataggioAUTOMATICO3 runs only on Yes.
        If ChiusuraForzata <> 1 Then
            If OneSave = 0 Then
                If MsgBox("Dopo l'ultimo utilizzo del software non hai esportato il database." & vbCrLf & vbCrLf & _
                       "Per evitare le accidentali perdite di dati dovute a guasti del PC, TORVALIO ti consiglia di esportare il database" & vbCrLf & _
                       "su un SUPPORTO ESTERNO (ex. penna USB), prima di chiudere il programma." & vbCrLf & vbCrLf & _
                       "Vuoi che venga salvata una copia dei dati nella cartella: " & vbCrLf & _
                       Application.StartupPath & "\AutoBackup" & vbCrLf & _
                       "adesso?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    SalvataggioAUTOMATICO3()
                End If
            End If
        End If
        ' TextBoxFOL's text is compared with the number 0. Any other value releases the online
        ' invoices before the connection is closed.
        If TextBoxFOL.Text <> 0 Then
            SbloccaFattureOnline()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

    End Sub

    ''' <summary>
    ''' Adds one row to PrimaVolta with version Ver, text TXT and Fatto set to 0. It opens its own
    ''' connection on the path in TextBox5, so that path must be set first, as Load does before
    ''' calling it. The text goes in as a parameter, so quotes in it cannot break the statement, and
    ''' Nothing is stored as an empty string.
    ''' </summary>
    Private Sub ImpostaAggiornamento(ByVal Ver As Integer, ByVal TXT As String)

        '*********************************************************************************************
        '*                                                                                           *
        '*    Aggiornato al 22 Novembre 2011 alle ore 15:33                                          *
        '*                                                                                           *
        '*********************************************************************************************
        Using objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                                   TextBox5.Text & ";Persist Security Info=False")
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Dim sqlRiga As String
            sqlRiga = "INSERT INTO PrimaVolta (ver,Testo,Fatto) VALUES (" & Ver & ",?,0)"
            Using myCommand As New OleDbCommand(sqlRiga, objConnection)
                myCommand.Parameters.AddWithValue("@Testo", If(TXT, ""))
                myCommand.ExecuteNonQuery()
            End Using
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Using

    End Sub

    ''' <summary>
    ''' InternetCheck and TextBoxInternetCheck become 1 only when both ConnectionOn and
    ''' ConnectionOnDB succeed, otherwise 0. The menu icon follows the same result. With SaltaOnLine
    ''' set, nothing here is changed, so the later online-only steps in Load see whatever
    ''' InternetCheck already holds.
    ''' </summary>
    Private Sub ProvaInternet()

        '*********************************************************************************************
        '*                                                                                           *
        '*    Aggiornato al 08 Settembre 2013 alle ore 21:09                                         *
        '*                                                                                           *
        '*********************************************************************************************
        If SaltaOnLine <> 0 Then Exit Sub
        If ConnectionOn() And ConnectionOnDB() Then
            InternetCheck = 1
            AToolStripMenuItem.Image = ArcImg.PictureBox14.Image
            TextBoxInternetCheck.Text = "1"
        Else
            InternetCheck = 0
            AToolStripMenuItem.Image = ArcImg.PictureBox15.Image
            TextBoxInternetCheck.Text = "0"
        End If

    End Sub

    ''' <summary>
    ''' Creates the Sound folder if needed and downloads Welcome.wav only when it is missing, so
    ''' after the first success it costs nothing. DownloadFile is synchronous and blocks Load, and a
    ''' failure is raised to Load's active error handling.
    ''' </summary>
    Private Sub downloadAudio()

        '*********************************************************************************************
        '*                                                                                           *
        '*    Aggiornato al 03 Agosto 2013 alle ore 16:48                                            *
        '*                                                                                           *
        '*********************************************************************************************
        If Directory.Exists(Application.StartupPath & "\Sound\") = False Then
            Directory.CreateDirectory(Application.StartupPath & "\Sound\")
        End If
        If File.Exists(Application.StartupPath & "\Sound\Welcome.wav") = False Then
            Dim uriString As [String] = "http://www.vendor-updates.example/public/Software/TORVALIONegozio/Sound/Welcome.wav"
            TCP00A.DownloadFile(uriString, Application.StartupPath & "\Sound\Welcome.wav")
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as downloadAudio: Bianco.xlsx is downloaded into Files only when absent.
    ''' </summary>
    Private Sub downloadFile()

        '*********************************************************************************************
        '*                                                                                           *
        '*    Aggiornato al 05 Settembre 2013 alle ore 16:39                                         *
        '*                                                                                           *
        '*********************************************************************************************
        If Directory.Exists(Application.StartupPath & "\Files\") = False Then
            Directory.CreateDirectory(Application.StartupPath & "\Files\")
        End If
        If File.Exists(Application.StartupPath & "\Files\Bianco.xlsx") = False Then
            Dim uriString As [String] = "http://www.vendor-updates.example/public/Software/Bianco.xlsx"
            TCP00A.DownloadFile(uriString, Application.StartupPath & "\Files\Bianco.xlsx")
        End If

    End Sub

    ''' <summary>
    ''' Runs only when Prontuario.mdb is absent. The downloaded bytes are written as they arrive to
    ''' Prontuario.mdb, with no extraction step here.
    ''' </summary>
    Private Sub downloadFileOculista()

        '*********************************************************************************************
        '*                                                                                           *
        '*    Aggiornato al 12/09/2015 alle ore 12:10                                                *
        '*                                                                                           *
        '*********************************************************************************************
        If File.Exists(Application.StartupPath & "\Prontuario.mdb") = False Then
            Dim uriString As [String] = "http://www.vendor-updates.example/public/Software/CyraTro/Oculista/Prontuario.zip"
            TCP00B.DownloadFile(uriString, Application.StartupPath & "\Prontuario.mdb")
        End If

    End Sub

    'Indirizzi dei servizi Sistema TS in uso (Test o Produzione, da My.Settings)
    Public EndPointInvio As String = ""
    ''' <summary>
    ''' These endpoint fields are empty strings until SistemaTSEdnPoint fills them during Load.
    ''' </summary>
    Public EndPointPDF As String = ""
    Public EndPointDettaglioErrori As String = ""
    Public EndPointEsitoInvio As String = ""
    Public EndPointDocumento As String = ""

    ''' <summary>
    ''' Only the exact, case-sensitive setting "Test" selects the test endpoints. Any other value of
    ''' SituazioneSistemaTS, including an empty one, selects production.
    ''' </summary>
    Private Sub SistemaTSEdnPoint()

        '*********************************************************************************************
        '*                                                                                           *
        '*    Aggiornato al 09/01/2017 alle ore 14:34                                                *
        '*                                                                                           *
        '*********************************************************************************************
        If My.Settings.SituazioneSistemaTS = "Test" Then
            EndPointInvio = My.Settings.EndPointTestInvio
            EndPointPDF = My.Settings.EndPointTestPDF
            EndPointDettaglioErrori = My.Settings.EndPointTestDettaglioErrori
            EndPointEsitoInvio = My.Settings.EndPointTestEsitoInvio
            EndPointDocumento = My.Settings.EndPointTestDocumento
        Else
            EndPointInvio = My.Settings.EndPointProduzioneInvio
            EndPointPDF = My.Settings.EndPointProduzionePDF
            EndPointDettaglioErrori = My.Settings.EndPointProduzioneDettaglioErrori
            EndPointEsitoInvio = My.Settings.EndPointProduzioneEsitoInvio
            EndPointDocumento = My.Settings.EndPointProduzioneDocumento
        End If

    End Sub

    Private Sub Principale_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    End Sub

    Private Sub Principale_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '*********************************************************************************************
        '*                                                                                           *
        '*    Aggiornato al 05 Settembre 2013 alle ore 15:25                                         *
        '*                                                                                           *
        '*********************************************************************************************
        OculistaToolStripMenuItem.Visible = False ' Da Silitare per rendere attivo il modulo oculista


        ' Set before any web request in Load, so the downloads and connection checks that follow
        ' use TLS 1.2.
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        ' The marker still exists at this point only if an earlier start stopped before deleting
        ' it further down and the form was never closed normally. Answering Yes sets SaltaOnLine,
        ' which makes ProvaInternet return at once.
        If File.Exists(Application.StartupPath & "\TORVALIO_Avvio.txt") Then
            If MsgBox("A causa di una manutenzione dei server, nell'ultimo avvio il software potrebbe essersi bloccato." & vbCrLf & _
                      "Provare l'avvio senza ricerca di aggiornmenti?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                SaltaOnLine = 1
            Else
                SaltaOnLine = 0
            End If
        End If

        ' The marker is written before the online steps and deleted right after ProvaInternet, so
        ' a hang in between leaves it for the next start. On Error Resume Next keeps an unwritable
        ' folder from stopping the start, and ManageErrors is then active again.
        If Not File.Exists(Application.StartupPath & "\TORVALIO_Avvio.txt") Then
            On Error Resume Next
            File.AppendAllText(Application.StartupPath & "\TORVALIO_Avvio.txt", " ")
            On Error GoTo ManageErrors
        End If

        SistemaTSEdnPoint()


        ' The form stays minimized while the splash is up. Within Load it is maximized only in
        ' ManageErrors.
        Me.WindowState = FormWindowState.Minimized
        Dim i As Integer = Environment.OSVersion.Version.Major


        ' CaricaOpzioniAudio must run before the test below, because that test reads AudioCH.
        CaricaOpzioniAudio()

        If AudioCH = "SI" And File.Exists(Application.StartupPath & "\Sound\Welcome.wav") = True Then
            My.Computer.Audio.Play(Application.StartupPath & "\Sound\Welcome.wav", _
                                   AudioPlayMode.Background)
        End If
        ' Each download checks ConnectionOn again on its own. When ManageErrors is active, a
        ' failed download ends Load there and skips every step after it.
        If ConnectionOn() Then
            downloadAudio()
        End If
        If ConnectionOn() Then
            downloadFile()
        End If
        If ConnectionOn() Then
            downloadFileOculista()
        End If

        If ConnectionOn() Then
            downloadConfig()
        End If
        If ConnectionOn() Then
            DownloadSCHEMA_FTPA()
        End If
        ' The splash depends on the Windows major version: 6 or more shows Presentazione, 5 or
        ' less shows PresentazioneOLD.
        If i > 5 Then
            Presentazione.Show()
            Dim m = 0
            While Presentazione.Created = False
                m = 1
                m += 1
                If m > 3 Then
                    Exit While
                End If
            End While
        Else
            PresentazioneOLD.Show()
            Dim m = 0
            While PresentazioneOLD.Created = False
                m = 1
                m += 1
                If m > 3 Then
                    Exit While
                End If
            End While
        End If



        ' The handler is set again here because the marker branch above may have been skipped.
        ' Every later step then has the handler whatever path was taken.
        On Error GoTo ManageErrors
        ProvaInternet()
        If File.Exists(Application.StartupPath & "\TORVALIO_Avvio.txt") Then
            On Error Resume Next
            File.Delete(Application.StartupPath & "\TORVALIO_Avvio.txt")
            On Error GoTo ManageErrors
        End If
        ' Timer3 starts with a 1 ms interval. Its ticks run only once Load has returned and the
        ' message loop is going.
        Timer3.Interval = 1
        Timer3.Start()
        ControlloSfondo()
        Control.CheckForIllegalCrossThreadCalls = False
        TextBox2.Text = numcell.ToString
        TextBox3.Text = numtel.ToString
        TextBoxTelTec.Text = numtelTEC.ToString
        ' TextBox5 holds the path of the local database. The connections built in
        ' ImpostaAggiornamento, TabListiniUpdate and TABNews use it, so it must be set before
        ' AggiornaDB and ImpostaAggiornamento run.
        TextBox5.Text = Application.StartupPath & "\Database.mdb"
        TextBoxStep01.Text = "1" 'Controllo Aggiornamento del DB locale
        AggiornaDB()
        TextBoxStep02.Text = "1" ' inserito per avere piu velocita nel caricamento
        controlloCLIENT()
        TextBoxStep03.Text = "1"
        ' ControlloEFReedom must come before the test of Rinnovo further down, because that test
        ' reads the flag it sets.
        ControlloEFReedom()
        ' AggiornaDB runs a second time unless the online check passed and SystemINTERNET is true.
        ' In that case AggiornaDBINTERNET runs instead.
        If InternetCheck = 1 Then
            If SystemINTERNET() = True Then
                INetToolStripMenuItem.Visible = True
                AggiornaDBINTERNET() 'Aggiorna i Campi del Database su Internet
            Else
                INetToolStripMenuItem.Visible = False
                AggiornaDB() 'Aggiorna i Campi del Database su SQL
            End If
        Else
            INetToolStripMenuItem.Visible = False
            AggiornaDB() 'Aggiorna i Campi del Database su SQL
        End If
        TextBoxStep04.Text = "1" ' Inserito per vedere se si blocca il prog con la nuova versione SQL


        ' The PrimaVolta row is written only when AggTXT is not empty.
        If AggTXT <> "" Then
            ImpostaAggiornamento(NumeroV, AggTXT)
        End If
        TextBoxStep05.Text = "1"
        NumeroVagg = VaggDB()
        NumeroAssistenza = VaggAssist()
        ' With no Database.mdb, the data menus are disabled, IMPORT1 is set and Load stops here.
        ' None of the later checks, user controls or option loading run.
        If Not File.Exists(Application.StartupPath & "\Database.mdb") Then
            MsgBox("Nessun Database rilevato! Per procedere importare un Database adeguato.", _
                   MsgBoxStyle.Information)
            DatiInterniToolStripMenuItem.Enabled = True
            ToolStripMenuItem26.Enabled = False
            ToolStripMenuItem25.Enabled = False
            ToolStripMenuItem24.Enabled = False
            ToolStripMenuItem28.Enabled = False
            EsportaToolStripMenuItem.Enabled = False
            IMPORT1 = 1
            Exit Sub
        End If

        ControlloDB()
        assegnaDatiHardware()
        controlloSecutityDEMO()
        controllaSECliente()

        ControlloUtenti()
        ' controllodataPC runs only while PRIMO is 0.
        If PRIMO = 0 Then controllodataPC()
        TextBoxStep06.Text = "1" '1° Controllo MySQL
        If Rinnovo = True Then
            AttivazioneModulare()
        End If
        ' The MySQL checks need InternetCheck = 1. AttivazioneModulare, called just above, may
        ' already have run ControlloMySql once.
        If InternetCheck = 1 Then
            ControlloMySql()
            Controllomysqldump()
        End If

        TextBoxStep07.Text = "1"
        ' Only the user text "Amministratore" shows the server and remote-server menus and their
        ' separator. Every other user hides them.
        If TextBox1.Text = "Amministratore" Then
            ServerClientToolStripMenuItem.Visible = True
            ToolStripSeparator11.Visible = True
            ServerRemotoToolStripMenuItem.Visible = True
        Else
            ServerClientToolStripMenuItem.Visible = False
            ToolStripSeparator11.Visible = False
            ServerRemotoToolStripMenuItem.Visible = False
        End If
        TextBoxStep08.Text = "1" '1° Caricamento Opzioni
        CaricaOpzioni()

        Exit Sub
' Reached on any error after a handler is set. It shows the error number and appends one line to
' Error.log with the day, month, year, hour and minute (not zero-padded) and the error
' description. It then closes both splash forms, so whichever was shown goes away, and maximizes
' the form.
ManageErrors:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & _
               "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim objStreamWriter As StreamWriter
        objStreamWriter = File.AppendText(Application.StartupPath & "\Error.log")
        objStreamWriter.Write(System.DateTime.Now.Day.ToString & "/" & _
                              System.DateTime.Now.Month.ToString & "/" & _
                              System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & _
                              System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Name.ToString & _
                              " - Descrizione Tecnica: " & Err.Description & Chr(13) + Chr(10))
        objStreamWriter.Close()
        Presentazione.Close()
        PresentazioneOLD.Close()
        Me.WindowState = FormWindowState.Maximized
        Me.Focus()

        Exit Sub

        '*********************************************************************************************
        '*    Aggiornato al 10 Maggio 2014
        '*                                                         
        '*********************************************************************************************

    End Sub

    ''' <summary>
    ''' Counts the rows of AnagraficaDip on the shared objConnection. Rinnovo and TextBoxRinnovo
    ''' become true and "1" when there is at least one row. Finally closes the reader and the
    ''' connection even if the query fails, and the error still reaches Load's handler. Rinnovo then
    ''' decides whether Load calls AttivazioneModulare.
    ''' </summary>
    Private Sub ControlloEFReedom()

        '*********************************************************************************************
        '*                                                                                           *
        '*    Aggiornato al 11 Ottobre 2013 alle ore 11:28                                           *
        '*                                                                                           *
        '*********************************************************************************************
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim SQL As Object
        Dim myCommand As OleDbCommand
        Dim myReader As OleDbDataReader = Nothing
        Dim result As Integer
        Try
            SQL = "SELECT count(*) " & _
                   "FROM AnagraficaDip"
            myCommand = New OleDbCommand(SQL, objConnection)
            myReader = myCommand.ExecuteReader()
            myReader.Read()
            result = myReader.Item(0)
        Finally
            If myReader IsNot Nothing Then myReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try

        If result > 0 Then
            TextBoxRinnovo.Text = "1"
            Rinnovo = True
        Else
            TextBoxRinnovo.Text = "0"
            Rinnovo = False
        End If

    End Sub

End Class
