Imports System.Data.OleDb
Imports System.Threading
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.IO

Public Class Form1
    Private objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")

    Private Declare Function InternetGetConnectedState Lib "wininet.dll" ( _
        ByRef Description As Integer, _
        ByVal ReservedValue As Integer) As Boolean

    Private StatoInternet As Integer
    Private Connessione As Boolean
    Private nomefile As String = ""
    Private Valore As Integer = 0 'indica % avanzamento da 0 a 100
    Private Scritta(10) As String 'array con le stringhe dei vari stati
    Private Bottone2 As Integer = 0 'indica se il bottone 2 deve essere visibile o meno
    Private Fallito As Integer = 0 'indica se un passaggio è fallito o meno
    Dim tempoimpiegatoSEC As String = ""
    Dim tempoimpiegatoMIN As String = ""
    Dim watch As New Stopwatch()
    Public WithEvents TCP00 As New System.Net.WebClient
    Dim proc As Process      'dichiara variabile relativa al processo

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'in fase di chiusura controllo che non ci sia aggiornamento in corso
        If ProgressBar1.Value < 100 Then e.Cancel = False
    End Sub

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RecuperaNomefile()
    End Sub

    Private Sub RecuperaNomefile()

        'stabilisce la connessione al database
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        'seleziona il record desiderato
        Dim objCommand As New OleDbCommand("SELECT * FROM TABAGG WHERE ID=0", objConnection)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader()
        objReader.Read()
        nomefile = objReader.Item(2).ToString

        'chiude il reader
        objReader.Close()

        'chiude la connessione al database
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    Private Sub ConnessioneInternet()

        'verifica la connettività
        Connessione = InternetGetConnectedState(StatoInternet, 0)
    End Sub

    Private Sub aggiornamento()

        'Azzera e riavvia il contatore
        watch.Stop()
        watch.Reset()
        watch.Start()

        'FASE 1 - Inizializzazione
        Scritta(1) = "Fase 1 - Inizializzazione   IN ESECUZIONE"
        Dim URL As String = ""
        Dim processes As Object = Process.GetProcessesByName(nomefile)    'ricerca ifcsottica in task manager
        For Each proc In processes  'quando lo trova, lo termina
            proc.Kill()
        Next

        Valore = 10
        Scritta(1) = "Fase 1 - Inizializzazione   FATTO"

        'FASE 2 - Ricerca URL
        Try

            'Imposta e Apre il database
            Scritta(2) = "Fase 2 - Ricerca URL        IN ESECUZIONE"
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()
            Valore = 15

            'seleziona il record desiderato
            Dim objCommand As New OleDbCommand("SELECT * FROM TABAGG WHERE ID=0", objConnection)
            Dim objReader As OleDbDataReader = objCommand.ExecuteReader()
            objReader.Read()
            nomefile = objReader.Item(2).ToString
            URL = objReader.Item(1).ToString

            'chiude il reader
            objReader.Close()
            Valore = 20
            Scritta(2) = "Fase 2 - Ricerca URL        FATTO"

            'chiude la connessione al database
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Catch ex As Exception
            Fallito = 1
            Scritta(2) = "Fase 2 - Ricerca URL        FALLITO"
            Problema(URL)
            Return

        End Try

        'FASE 3 - Copia di Backup 
        Try
            Scritta(3) = "Fase 3 - Copia di BackUp    IN ESECUZIONE"

            'Crea Cartella e File Old nel caso non esistessero
            If File.Exists(Application.StartupPath & "\OLD\Old.txt") = False Then
                IO.Directory.CreateDirectory(Application.StartupPath & "\OLD")
                IO.File.Create(Application.StartupPath & "\OLD\Old.txt")
            End If
            Valore = 25

            'Elimina un eventuale backup con lo stesso nome e copia la versione attuale in Old
            If File.Exists(Application.StartupPath & "\OLD\" & nomefile & DateTime.Today.Date.ToString.Substring(0, 10).Replace("/", "") & "-" & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".exe") = True Then
                File.Delete(Application.StartupPath & "\OLD\" & nomefile & DateTime.Today.Date.ToString.Substring(0, 10).Replace("/", "") & "-" & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".exe")
            End If
            Valore = 30
            If File.Exists(Application.StartupPath & "\" & nomefile & ".exe") = True Then
                File.Copy((Application.StartupPath & "\" & nomefile & ".exe"), (Application.StartupPath & "\OLD\" & nomefile & DateTime.Today.Date.ToString.Substring(0, 10).Replace("/", "") & "-" & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".exe")) 'crea backup torvalio in Old
            End If
            Valore = 35

            Scritta(3) = "Fase 3 - Copia di BackUp    FATTO"

            'il caso della impossibilita aggiornamento va gestito prima dell'avvio dell'aggiornamento
        Catch ex As Exception
            Fallito = 1
            Scritta(3) = "Fase 3 - Copia di BackUp    FALLITO"
            Problema(URL)
            Return

        End Try

        'FASE 4 - Download File
        Try

            'Scarica il file sovrascrivendo quello precedente
            Scritta(4) = "Fase 4 - Download File      IN ESECUZIONE (Attendere!!!)"
            If File.Exists(Application.StartupPath & "\" & nomefile & "AGG.exe") = True Then File.Delete(Application.StartupPath & "\" & nomefile & "AGG.exe")
            TCP00.DownloadFile(URL, Application.StartupPath & "\" & nomefile & "AGG.exe")
            Valore = 35

            'attende che il file si sia scaricato
            For i = 0 To 3
                If File.Exists(Application.StartupPath & "\" & nomefile & "AGG.exe") = True Then Exit For 'attende di terminare il download prima di farlo proseguire
                i -= 1
            Next
            Valore = 40

            Scritta(4) = "Fase 4 - Download File      FATTO"

            'il caso della impossibilita aggiornamento va gestito prima dell'avvio dell'aggiornamento
        Catch ex As Exception
            Fallito = 1
            Scritta(4) = "Fase 4 - Download File      FALLITO"
            Problema(URL)
            Return

        End Try
        'FASE 5 - Completamento dell'Aggiornamento
        Try
            Scritta(5) = "Fase 5 - Completamento      IN ESECUZIONE"
            If File.Exists(Application.StartupPath & "\" & nomefile & ".exe") = True Then File.Delete(Application.StartupPath & "\" & nomefile & ".exe") 'cancella il file ifcsottica
            Valore = 65
            'attende che il file si sia cancellato
            For i = 0 To 3
                If File.Exists(Application.StartupPath & "\" & nomefile & ".exe") = False Then Exit For 'se il file è stato eliminato chiudo il ciclo e proseguo
                i -= 1
            Next
            Valore = 80
            File.Copy((Application.StartupPath & "\" & nomefile & "AGG.exe"), (Application.StartupPath & "\" & nomefile & ".exe")) 'copia ifcsottica scaricato in ifcsottica
            File.Delete(Application.StartupPath & "\" & nomefile & "AGG.exe") 'cancella il file di aggiornamento
            Valore = 100

            Scritta(5) = "Fase 5 - Completamento      FATTO"

        Catch ex As Exception     'il caso della impossibilita aggiornamento va gestito prima dell'avvio dell'aggiornamento
            Fallito = 1

            Scritta(5) = "Fase 5 - Completamento      FALLITO"
            Problema(URL)
            Return

        End Try
        'avvia l'opzione per chiudere e riaprire lorvitia
        Bottone2 = 1
        watch.Stop() 'Ferma il timer come concluso
        tempoimpiegatoSEC = watch.Elapsed.Seconds.ToString() ' in secondi
        tempoimpiegatoMIN = watch.Elapsed.Minutes.ToString() ' in minuti
        Scritta(6) = "Operazione completata in " & tempoimpiegatoMIN & " minuti e " & tempoimpiegatoSEC & " secondi."

    End Sub

    Public Sub Decomprimi(ByVal Origine As String, ByVal Destinazione As String)

        If File.Exists(Origine) = False Then
            MessageBox.Show("File da decomprimere inestisistente")
            Return
        End If

        Dim inStream As FileStream = Nothing
        Dim outStream As FileStream = Nothing
        Dim Unziper As Compression.GZipStream = Nothing
        Dim gzSize As Byte() = Nothing

        Try

            inStream = New FileStream(Origine, System.IO.FileMode.Open)
            Unziper = New Compression.GZipStream(inStream, Compression.CompressionMode.Decompress, True)
            gzSize = New Byte(4) {}
            inStream.Position = CInt(inStream.Length) - 4
            inStream.Read(gzSize, 0, 4)
            inStream.Position = 0
            Dim iSize As Integer = BitConverter.ToInt32(gzSize, 0)
            Dim Buffer() As Byte
            Dim iTotalCopied As Integer
            Dim Copied As Integer
            Dim totalSize As Integer = 0

            ReDim Buffer(iSize + 100)

            Do
                Copied = Unziper.Read(Buffer, iTotalCopied, 100)

                If Copied = 0 Then Exit Do

                iTotalCopied += Copied
                totalSize += Copied

            Loop

            outStream = New FileStream(Destinazione, System.IO.FileMode.Create)
            outStream.Write(Buffer, 0, totalSize)
            outStream.Flush()

        Catch ex As Exception

            MessageBox.Show("Errore " & ex.Message, "Funzione Decomprimi", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            If inStream IsNot Nothing Then inStream.Close()
            If Unziper IsNot Nothing Then Unziper.Close()
            If outStream IsNot Nothing Then outStream.Close()

        End Try

    End Sub

    Private Sub Problema(ByVal URL As String)
        'se non riesce a scaricare la nuova versione e ha trovato il programma allora utilizza la versione attuale e lo apre
        If File.Exists(Application.StartupPath & "/" & nomefile & ".exe") = True Then
            Process.Start(Application.StartupPath & "/" & nomefile & ".exe", "open")
        Else
            'se non riesce a scaricare la nuova versione e non ha trovato neanche il programma nella cartella principale allora si sposta in Old
            'cerca nella cartella old una versione che abbia la data odierna, altrimenti la riscarica.
            'Occorre specificare che perde la comunicazione con il server quindi non può cercare aggiornamenti e riprenderà ad averli non appena si ristabilisce la linea

            'Nome file attuale in Old che dovrebbe essere di stessa data odierna
            If System.IO.File.Exists(Application.StartupPath & "\OLD\" & nomefile & DateTime.Today.Date.ToString.Substring(0, 10).Replace("/", "") & ".exe") = True Then
                File.Copy(Application.StartupPath & "\OLD\" & nomefile & DateTime.Today.Date.ToString.Substring(0, 10).Replace("/", "") & ".exe", Application.StartupPath & "\" & nomefile & ".exe")
                For i = 0 To 3
                    If File.Exists(Application.StartupPath & "\" & nomefile & ".exe") = True Then Exit For 'attende di terminare la copia prima di farlo proseguire
                    i -= 1
                Next
                Process.Start(Application.StartupPath & "/" & nomefile & ".exe", "open")
                Valore = 100
                Me.Close()
            Else

                TCP00.DownloadFile(URL, Application.StartupPath & "\" & nomefile & ".exe")
                For i = 0 To 3
                    If File.Exists(Application.StartupPath & "\" & nomefile & ".exe") = True Then Exit For 'attende di terminare il download prima di farlo proseguire
                    i -= 1
                Next
                Process.Start(Application.StartupPath & "/" & nomefile & ".exe", "open")
                Valore = 100
                Me.Close()
            End If
        End If

        Me.Close()

    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Scritta(1) = "Fase 1 - Inizializzazione      - "
        Scritta(2) = "Fase 2 - Ricerca URL           - "
        Scritta(3) = "Fase 3 - Copia di BackUp       - "
        Scritta(4) = "Fase 4 - Download File         - "
        Scritta(5) = "Fase 5 - Completamento         - "
        Scritta(6) = ""

        'avvia il contatore
        watch.Start()

        'Avvio del timer che alla conclusione fa partire l'agiornamento
        Timer2.Interval = 10
        Timer2.Start()

    End Sub

    Private Sub AGG()

        BackgroundWorker1.RunWorkerAsync()
        If Fallito = 1 Then Me.Close()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Timer per Mostrare Output
        ProgressBar1.Value = Valore
        Label2.Text = Scritta(1)
        Label3.Text = Scritta(2)
        Label4.Text = Scritta(3)
        Label5.Text = Scritta(4)
        Label6.Text = Scritta(5)
        If BackgroundWorker1.IsBusy = False Then
            Label7.Text = Scritta(6)
        ElseIf watch.Elapsed.Minutes = 0 Then
            Label7.Text = "Tempo Trascorso: " + watch.Elapsed.Seconds.ToString + " s"
        Else
            Label7.Text = "Tempo Trascorso: " + watch.Elapsed.Minutes.ToString + ":" + watch.Elapsed.Seconds.ToString
        End If

        'avvio l'opzione per chiudere e riaprire lorvitia
        If Bottone2 = 1 Then
            Button2.Visible = True
        Else : Button2.Visible = False
        End If

        'Quando arriva a 100% da il tempo di finitura
        If tempoimpiegatoSEC <> "" Then
            watch.Stop() 'Ferma il timer come concluso
            watch.Reset()
            watch.Start()
            Timer3.Interval = 100
            Timer3.Start()
            Timer1.Stop()
        End If

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        'controllo presenza connessione internet
        ConnessioneInternet()
        If Connessione = True And (StatoInternet = 81 Or StatoInternet = 18 Or StatoInternet = 82 Or StatoInternet = 86) Then         'se sei connesso fai
            aggiornamento()
        Else
            MsgBox("Nessun Collegamento Internet!" & Chr(13) & "Impossibile Aggiornare il Software " & nomefile, MsgBoxStyle.Critical)
            Process.Start(Application.StartupPath & "/" & nomefile & ".exe", "open")
            Me.Close()
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Button1.Enabled = False
        Inizio()
    End Sub
    Private Sub Inizio()

        'annunci vari
        Me.Text = "TORVALIO Aggiornamento"
        Bottone2 = 0
        Label1.Visible = True

        Timer2.Stop()
        Label8.Text = ""
        Timer1.Interval = 1000
        Timer1.Start()
        AGG()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        AvvioSoftware()
    End Sub

    Private Sub AvvioSoftware()
        Process.Start(Application.StartupPath & "/" & nomefile & ".exe", "open")
        Me.Close()
    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Interval = 1000
        Label8.Text = "L'aggiornamento inizierà tra  " + (10 - watch.Elapsed.Seconds).ToString + " s"
        If (10 - watch.Elapsed.Seconds).ToString = 0 Then
            Button1.Enabled = False
            Inizio()
        End If
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Interval = 1000
        Label9.Text = "TORVALIOOttica si riavvierà tra  " + (10 - watch.Elapsed.Seconds).ToString + " s" + vbNewLine + "(Premere il tasto Riavvia per non attendere)"
        If (10 - watch.Elapsed.Seconds).ToString = 0 Then
            Button1.Enabled = False
            AvvioSoftware()
        End If
    End Sub
End Class
