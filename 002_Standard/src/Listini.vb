' Checks a remote version file against a price-list version number stored locally and, when the
' remote one is higher, runs the update on a background worker. The worker downloads a gzip
' archive and unpacks it into a hidden Upgrade.mdb next to the executable. It then adds every
' supplier named in that file's price lists that is missing from the Fornitori table, logs the
' operation and stores the new version number. NumeroVListini is read when the form is shown, and
' NuovaVListini is set by CercaListini before the worker starts. The main database, whose path is
' taken from Principale.TextBox5, and the local Database.mdb are opened and closed around each
' use.
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Security.Cryptography
Imports System.IO
Imports System.IO.MemoryStream
Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net.Mail
Imports System.Data.OleDb
Imports System.Net
Imports System.Data
Imports System.Runtime.InteropServices
Public Class Listini
    ''' <summary>
    ''' The connection string is built when the form is constructed, so a later edit of
    ''' Principale.TextBox5 does not change this connection.
    ''' </summary>
    Dim objConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Holds the ListiniV version row and is used only by VListDB and MODVaggDB.
    ''' </summary>
    Dim objConnectionLOC As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
    ''' <summary>
    ''' Win32 call that returns True when the system reports a connection and writes its connection
    ''' flags into Description.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef Description As Integer, ByVal ReservedValue As Integer) As Boolean
    Dim StatoInternet As Integer
    Dim Connessione As Boolean
    Public WithEvents TCP00 As New WebClient
    ''' <summary>
    ''' Stored version read at Shown. It stays 0 if the read fails, so any positive remote version
    ''' then triggers an update.
    ''' </summary>
    Dim NumeroVListini As Integer = 0
    ''' <summary>
    ''' Remote version found by CercaListini. It is written to ListiniV only after a completed
    ''' update.
    ''' </summary>
    Dim NuovaVListini As Integer = 0
#Region "Settings"

    Private Sub Listini_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


    End Sub


#End Region
    Private Sub ConnessioneInternet()
        Connessione = InternetGetConnectedState(StatoInternet, 0)
    End Sub

    ''' <summary>
    ''' The worker starts only when CercaListini finds a newer version. The form then closes while
    ''' the worker continues, and the worker reports its result with its own message boxes.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If CercaListini() = True Then
            Try
                ' RunWorkerAsync throws InvalidOperationException if the worker is already
                ' running. The IsBusy check avoids that, and the Catch shows the same message if
                ' it still happens.
                If Not BackgroundWorker1.IsBusy Then

                    BackgroundWorker1.RunWorkerAsync()
                    MsgBox("Aggiornamento dei Listini avviato..." & Chr(13) & "Attendere il messaggio di completamento.", MsgBoxStyle.Information)
                    Close()
                Else
                    MsgBox("Il processo di Aggiornamento dei Listini è in esecuzione.", MsgBoxStyle.Information)
                End If
            Catch ex As Exception
                MsgBox("Il processo di Aggiornamento dei Listini è in esecuzione!", MsgBoxStyle.Information)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' For each distinct Fornitore in Upgrade.mdb's Listini table, counts the Fornitori rows in the
    ''' main database whose NomeMerce matches. If there are none, it inserts a row with that name in
    ''' RagioneSociale and NomeMerce, empty strings elsewhere and today's date in DataNascita and
    ''' Data. It then lists the added names, rethrows any error to aggiornaListini and closes both
    ''' connections in Finally.
    ''' </summary>
    Private Sub AggiornaFornitori()
        Dim connessioneA As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
        Dim connessioneB As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Upgrade.mdb;Persist Security Info=False")
        Dim NumiF As Integer = 0
        Dim MsgF As String = ""
        Try


            If connessioneB.State = ConnectionState.Closed Then
                connessioneB.Open()
            End If
            ' Counting first fixes how many times the loop reads the second reader. With a count
            ' of zero, the main database is never opened.
            Dim SQLb As String = "SELECT count(*) FROM (SELECT distinct(Fornitore) FROM Listini)"
            Dim objCommand As New OleDbCommand(SQLb, connessioneB)
            Dim objReader As OleDbDataReader = objCommand.ExecuteReader()
            objReader.Read()
            Dim NumeroF As Integer = objReader(0)
            objReader.Close()
            If NumeroF > 0 Then
                'Apro il DB3 e verifico se il fornitore associato a listini esiste 
                If connessioneA.State = ConnectionState.Closed Then
                    connessioneA.Open()
                End If
                SQLb = "SELECT distinct(Fornitore) FROM Listini"
                ' This reader stays open on connessioneB while the lookups and inserts run on
                ' connessioneA.
                Dim objCommand1 As New OleDbCommand(SQLb, connessioneB)
                Dim objReader1 As OleDbDataReader = objCommand1.ExecuteReader()
                For i As Integer = 0 To NumeroF - 1
                    objReader1.Read()
                    SQLb = "SELECT count(*) FROM Fornitori Where NomeMerce=?"
                    Dim objCommand3 As New OleDbCommand(SQLb, connessioneA)
                    objCommand3.Parameters.AddWithValue("@NomeMerce", objReader1(0).ToString)
                    Dim objRead1 As OleDbDataReader = objCommand3.ExecuteReader()
                    objRead1.Read()
                    Dim ListF As Integer = objRead1(0)
                    objRead1.Close()
                    If ListF = 0 Then
                        SQLb = "INSERT INTO Fornitori (RagioneSociale,Cognome,Nome,CodiceFiscale,DataNascita,"
                        SQLb &= "Sesso,ResCitta,ResVia,ResN,ResCap,"
                        SQLb &= "ResStato,DomCitta,DomVia,DomN,DomCap,"
                        SQLb &= "DomStato,Piva,Mail1,Mail2,Tel1,"
                        SQLb &= "Tel2,Fax1,Fax2,Cell1,Cell2,"
                        SQLb &= "Nota1,Nota2,Nota3,Nota4,Data,"
                        SQLb &= "ResProvincia,DomProvincia,NomeMerce) "
                        ' Jet date literals use #MM/dd/yyyy#, and the invariant culture keeps that
                        ' order whatever the regional settings. For example, day 5 of month 3
                        ' becomes #03/05/...#.
                        SQLb &= "VALUES (?,'','','',#" & Date.Now.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
                        SQLb &= "'','','','','',"
                        SQLb &= "'','','','','',"
                        SQLb &= "'','','','','',"
                        SQLb &= "'','','','','',"
                        SQLb &= "'','','','',#" & Date.Now.Date.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,"
                        SQLb &= "'','',?)"


                        Dim objCommandf As New OleDbCommand(SQLb, connessioneA)
                        ' OleDb binds parameters by position, not by name. These two must stay in
                        ' the same order as the two ? placeholders: RagioneSociale first,
                        ' NomeMerce last.
                        objCommandf.Parameters.AddWithValue("@RagioneSociale", objReader1(0).ToString)
                        objCommandf.Parameters.AddWithValue("@NomeMerce", objReader1(0).ToString)
                        Dim objReaderf As OleDbDataAdapter = objCommandf.ExecuteScalar
                        NumiF = NumiF + 1
                        ' Doubling apostrophes affects only the displayed list, because the
                        ' inserted values go through parameters.
                        MsgF &= NumiF & ") " & objReader1(0).ToString.Replace("'", "''") & vbNewLine
                    End If

                Next
                objReader1.Close()
            End If
            If connessioneA.State = ConnectionState.Open Then
                connessioneA.Close()
            End If
            If connessioneB.State = ConnectionState.Open Then
                connessioneB.Close()
            End If
            If NumiF > 0 Then
                MsgBox("Nuovi Fornitori Aggiunti : " & vbNewLine & MsgF, MsgBoxStyle.Information)

            End If
        Catch ex As Exception
            Throw
        Finally
            connessioneA.Close()
            connessioneB.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Runs on the worker thread: checks connectivity, downloads and unpacks the archive, updates
    ''' suppliers, writes an Operazioni log row and stores the new version.
    ''' </summary>
    Private Sub aggiornaListini()
        ' Any error here, including one rethrown by AggiornaFornitori, jumps to Listini_ERR. That
        ' skips the version update, so the next check offers the update again.
        On Error GoTo Listini_ERR
        Dim objCommand As OleDbCommand
        Dim objAdapter As OleDbDataAdapter
        Dim sql As String
        Dim sSQL
        ConnessioneInternet()

        ' The mask keeps the modem (1), LAN (2) and proxy (4) flags. At least one of them must be
        ' set for the download to be attempted.
        If Connessione = True And (StatoInternet And &H7) <> 0 Then
            Dim Prima As Date = Date.Now
            download()
            ' The previous Upgrade.mdb is left hidden, so its attributes are reset before deleting
            ' it. The new copy is then unpacked under the same name.
            If System.IO.File.Exists(Application.StartupPath & "\Upgrade.mdb") Then
                IO.File.SetAttributes(Application.StartupPath & "\Upgrade.mdb", IO.FileAttributes.Normal)
                System.IO.File.Delete(Application.StartupPath & "\Upgrade.mdb")
            End If
            ' If download failed, there is no Update.gkl and no Upgrade.mdb is created. In that
            ' case, the SetAttributes call below raises and control goes to Listini_ERR.
            If System.IO.File.Exists(Application.StartupPath & "\Update.gkl") Then
                Decomprimi(Application.StartupPath & "\Update.gkl", Application.StartupPath & "\Upgrade.mdb")
                System.IO.File.Delete(Application.StartupPath & "\Update.gkl")
            End If
            ' Setting Normal first clears every other attribute, so the file ends up with Hidden
            ' only.
            System.IO.File.SetAttributes(Application.StartupPath & "\Upgrade.mdb", IO.FileAttributes.Normal)
            System.IO.File.SetAttributes(Application.StartupPath & "\Upgrade.mdb", IO.FileAttributes.Hidden)

            Dim Dopo As Date = Date.Now

            ' Shows the elapsed time as unpadded hours, minutes and seconds; for example, 75
            ' seconds shows as 0:1:15.
            MsgBox("Listini Aggiornati in :" & Chr(13) & CStr((Dopo - Prima).Hours) & ":" & CStr((Dopo - Prima).Minutes) & ":" & CStr(Math.Round((Dopo - Prima).Seconds, 2)), MsgBoxStyle.Information)
            ' Must run after unpacking, because AggiornaFornitori reads the new Upgrade.mdb.
            AggiornaFornitori()
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim un As String

            un = Principale.TextBox6.Text
            ' Date and time are concatenated as text in the current culture, and minutes are not
            ' padded, so 9:05 is stored as 9:5. Only the user name is a parameter.
            sql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Listini Aggiornati da Internet',?);"
            sSQL = sql
            objCommand = New OleDbCommand(sql, objConnection)
            objCommand.Parameters.AddWithValue("@Utente", un)
            objAdapter = objCommand.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' The version is stored only after all the steps above have succeeded.
            MODVaggDB(NuovaVListini)
            ' Close must run on the UI thread, so it is queued with BeginInvoke from the worker.
            ' The checks skip this when the form has no handle or has already been disposed.
            If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then
                Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            End If
        ElseIf Connessione = True And (StatoInternet <> 81 And StatoInternet <> 18) Then
            MsgBox("Impossibile collegarsi al server." & Chr(13) & "Il computer è collegato ad una rete locale" & Chr(13) & "ma non ha acesso ad Internet." & Chr(13) & Chr(13) & "Stato Rete: " & StatoInternet, MsgBoxStyle.Critical)
        Else
            MsgBox("Impossibile collegarsi al server." & Chr(13) & "Il computer non risulta collegato ad Internet." & Chr(13) & Chr(13) & "Stato rete: " & StatoInternet, MsgBoxStyle.Critical)
        End If

        Exit Sub

Listini_ERR:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString + Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim URLFR As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(URLFR, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Deletes any old archive, downloads it synchronously to Update.gkl and marks it hidden.
    ''' Errors are shown and appended to Error.log but not rethrown, so aggiornaListini continues.
    ''' </summary>
    Private Sub download()
        On Error GoTo downl_ERR
        Dim path As String
        path = "http://updates.example/public/Software/Ottica/listini/Update.zip"
        If System.IO.File.Exists(Application.StartupPath & "\Update.gkl") Then
            System.IO.File.Delete(Application.StartupPath & "\Update.gkl")

        End If
        TCP00.DownloadFile(path, Application.StartupPath & "\Update.gkl")
        System.IO.File.SetAttributes(Application.StartupPath & "\Update.gkl", IO.FileAttributes.Normal)
        System.IO.File.SetAttributes(Application.StartupPath & "\Update.gkl", IO.FileAttributes.Hidden)

        Exit Sub
downl_ERR:
        If Err.Number <> 0 Then
            MsgBox("Aggiornamento già in esecuzione!!!" + Chr(13) + Chr(10) + "Unexpected error" & Str$(Err.Number) & " in Form " & Me.Name.ToString + Chr(13) + Chr(10) + "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim URLFR As String = Application.StartupPath & "\Error.log"
            File.AppendAllText(URLFR, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number.ToString & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Unpacks a gzip file in one pass into a buffer sized from the length stored in the gzip
    ''' trailer. Errors are shown in a message box and not passed to the caller.
    ''' </summary>
    Public Sub Decomprimi(ByVal Origine As String, ByVal Destinazione As String)
        If Not IO.File.Exists(Origine) Then
            MessageBox.Show("File da decomprimere inestisistente")
            Exit Sub
        End If
        'Crea le variabili e gli oggetti
        Dim FI As System.IO.FileStream = Nothing
        Dim FO As System.IO.FileStream = Nothing
        Dim decompressionStream As System.IO.Compression.GZipStream = Nothing
        Dim lunghezzaArray() As Byte = Nothing


        Try
            'Apre il file  Origine
            FI = New System.IO.FileStream(Origine, IO.FileMode.Open)
            'Inizializza il flusso di compressione
            decompressionStream = New System.IO.Compression.GZipStream(FI, System.IO.Compression.CompressionMode.Decompress, True)
            ' New Byte(4) has five elements; only the first four are filled and converted.
            lunghezzaArray = New Byte(4) {}

            'Recupera la lunghezza originale 

            'Ultimi 4 byte del file compresso
            'Che contengono la lunghezza del file originale
            Dim PosizioneLunghezza As Int32 = CInt(FI.Length) - 4
            ' In gzip, the last four bytes hold the uncompressed length modulo 2^32,
            ' little-endian.
            FI.Position = PosizioneLunghezza
            FI.Read(lunghezzaArray, 0, 4)
            'Ripoziziona all'inizio del flusso
            FI.Position = 0

            'Converte gli ultimi 4 byte (che contengono la lunghezza) in un intero a 32 bits
            Dim lunghezzaFileOrigine As Int32
            ' For example, trailer bytes 00 10 00 00 give 4096 on a little-endian machine.
            lunghezzaFileOrigine = BitConverter.ToInt32(lunghezzaArray, 0)

            'Dichiara un array di lunghezza fissa che conterrà i bytes estratti per cicli
            Dim contenitore(lunghezzaFileOrigine + 100) As Byte
            'Variabili Accumulatori
            Dim posizione As Integer = 0
            Dim totaleLunghezza As Integer = 0
            'Ciclo infinito cerca di decomprimere tutto
            Do
                ' Reads up to 100 bytes at a time at the current offset. For example, a 250-byte
                ' output takes reads of 100, 100 and 50, then 0 ends the loop with posizione at
                ' 250.
                Dim aperture As Integer = decompressionStream.Read(contenitore, posizione, 100)
                If aperture = 0 Then
                    Exit Do
                Else
                    posizione += aperture
                    totaleLunghezza += aperture
                End If
            Loop

            'Scrive il file
            FO = New System.IO.FileStream(Destinazione, IO.FileMode.Create)
            ' Writes only the bytes actually decompressed, not the whole buffer.
            FO.Write(contenitore, 0, totaleLunghezza)
            FO.Flush()

        Catch ex As Exception
            MessageBox.Show("Errore " & ex.Message, "Funzione Decomprimi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Chiude i file
            If FI IsNot Nothing Then FI.Close()
            ' The GZipStream was created with leaveOpen True, so closing it does not close FI,
            ' which is closed separately above.
            If decompressionStream IsNot Nothing Then decompressionStream.Close()
            If FO IsNot Nothing Then FO.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Everything in aggiornaListini, including its message boxes, runs on the worker thread.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        aggiornaListini()
    End Sub

    Private Sub Listini_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Read at Shown so the stored version is known before the button can be clicked.
        NumeroVListini = VListDB()
    End Sub
    ''' <summary>
    ''' Returns Numero from the ListiniV row with ID 1. Any error, such as a missing row or a
    ''' non-numeric value, returns 0.
    ''' </summary>
    Function VListDB() As Integer
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            Dim sSQL = "SELECT Numero FROM ListiniV WHERE ID=1"
            Dim objCommand As New OleDbCommand(sSQL, objConnectionLOC)
            Dim objReader As OleDbDataReader = objCommand.ExecuteReader()
            objReader.Read()
            Dim dbvers As String = objReader(0)
            objReader.Close()
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
            Return CInt(dbvers)

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Downloads the remote version file and uses its first non-empty line as the version number.
    ''' Returns True and records that number only when it is greater than the stored one; any error
    ''' returns False.
    ''' </summary>
    Public Function CercaListini()
        Dim remoteUri As String = "http://updates.example/public/Software/Ottica/listini/V.txt"
        Dim myWebClient As New WebClient()

        Dim UrlContents As String
        Dim li() As String
        Try
            UrlContents = System.Text.Encoding.ASCII.GetString(myWebClient.DownloadData(New Uri(remoteUri)))
            ' Splits only on CR+LF and drops empty entries, so leading blank lines are skipped.
            li = UrlContents.Split(New String() {ControlChars.CrLf}, StringSplitOptions.RemoveEmptyEntries)
            If Me.NumeroVListini < Int(li(0).ToString) Then
                NuovaVListini = Int(li(0).ToString)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Writes the new number into the ListiniV row with ID 1. Errors are swallowed, which leaves
    ''' the old number in place.
    ''' </summary>
    Private Sub MODVaggDB(ByVal NewNumV As Integer)
        Try
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If
            Dim sSQL = "UPDATE ListiniV SET Numero=" & NewNumV & " WHERE ID=1"
            Dim objCommand As OleDbCommand
            Dim objAdapter As OleDbDataAdapter
            objCommand = New OleDbCommand(sSQL, objConnectionLOC)
            objAdapter = objCommand.ExecuteScalar
            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
