' Displays a help manual organised as a tree of topics. Each topic has a text, two pictures and a
' WAV recording, cached locally in a Jet database table Manuale and in a Manuale folder next to
' that database. Selecting a tree node runs Carica, which reads the topic's row. If there is no
' row and the server answers, it calls DownloadArgomento, which fetches each part and inserts or
' updates the row. The Button3 click also calls DownloadArgomento. ConnectionOn decides whether
' the server is reachable. The OleDb connection is opened on first use and then stays open for
' every later query.
Imports System.Data
Imports System.Data.OleDb
Imports System.Net
Imports System.IO

Public Class Manuale2
    ''' <summary>
    ''' Field initializers run when the form instance is created, so Principale.TextBox5 must
    ''' already hold the database path at that moment.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Keeps everything before the last backslash of the database path and adds the Manuale folder,
    ''' so "C:\Dati\db.mdb" gives "C:\Dati\Manuale\". The path needs at least one backslash, because
    ''' with none LastIndexOf returns -1 and Substring throws.
    ''' </summary>
    Dim PercorsoManuale As String = Principale.TextBox5.Text.Substring(0, Principale.TextBox5.Text.LastIndexOf("\")) & "\Manuale\"
    ''' <summary>
    ''' Shared downloader that DownloadArgomento uses for its synchronous file downloads.
    ''' </summary>
    Public WithEvents TCP00 As New WebClient

    ''' <summary>
    ''' Creates the cache folder before any download needs to write to it.
    ''' </summary>
    Private Sub Manuale2_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Verifico la presenza della Directory Manuale
        If Not Directory.Exists(PercorsoManuale) Then
            Directory.CreateDirectory(PercorsoManuale)
        End If
    End Sub

    ''' <summary>
    ''' Selects the node whose Name key is Nodo2, searching all levels. Setting SelectedNode raises
    ''' AfterSelect, so that topic is loaded as soon as the form appears.
    ''' </summary>
    Private Sub Manuale2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim Trovati() As TreeNode = TreeView1.Nodes.Find("Nodo2", True)
        If Trovati.Length > 0 Then TreeView1.SelectedNode = Trovati(0)
    End Sub

    ''' <summary>
    ''' Resets the view to the "not yet downloaded" state before Carica fills in whatever is cached.
    ''' This keeps the previous topic's sound, text and pictures from lingering.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim Argomento As String = TreeView1.SelectedNode.Text

        My.Computer.Audio.Stop()
        TextBox1.Text = "La documentazione relativa all'argomento '" & Argomento & "' non è ancora stata scaricata." & vbNewLine & "Se si dispone di un collegamento Internet, si consiglia di aggiornare l'argomento tramite l'apposito tasto"
        PictureBox1.Image = ArcImg.PictureBoxNoFoto.Image
        PictureBox2.Image = ArcImg.PictureBoxNoFoto.Image
        ' Panel1 is re-enabled only when the topic's audio file exists, either in Carica or after
        ' a successful audio download.
        Panel1.Enabled = False

        ' Panel2 follows the reachability test. Carica may run the same test again, so a topic
        ' with no cached row costs two network checks.
        If ConnectionOn() Then
            Panel2.Enabled = True
        Else
            Panel2.Enabled = False
        End If
        Carica(Argomento)
    End Sub

    ''' <summary>
    ''' Loads one topic from the cache. It counts the matching rows first, so that an absent topic
    ''' leads to a download rather than a read of an empty reader.
    ''' </summary>
    Private Sub Carica(ByVal Argomento As String)
        Dim i As Integer = 0
        Dim Query As String = ""
        ' The connection is left open after use, and later calls reuse it.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Doubling each single quote keeps the SQL literal intact, so "Dell'area" is sent as
        ' 'Dell''area'.
        Query = "SELECT Count(*) FROM Manuale WHERE Argomento='" & Argomento.Replace("'", "''") & "'"
        Dim myCommand As OleDbCommand = New OleDbCommand(Query, objConnection)

        Dim myReader01 As OleDbDataReader = Nothing
        myReader01 = myCommand.ExecuteReader()

        myReader01.Read()

        i = myReader01(0)
        myReader01.Close()

        If i > 0 Then
            ' Only the first matching row is read. Rows written by DownloadArgomento hold empty
            ' strings, not nulls, in the columns they did not fill.
            Query = "SELECT Testo,Img1,Img2,Audio FROM Manuale WHERE Argomento='" & Argomento.Replace("'", "''") & "'"
            Dim myCommand02 As OleDbCommand = New OleDbCommand(Query, objConnection)
            Dim myReader02 As OleDbDataReader = myCommand02.ExecuteReader()
            myReader02.Read()
            Dim Testo As String
            Dim Img1 As String
            Dim Img2 As String
            Dim Audio As String

            Testo = myReader02(0)
            Img1 = myReader02(1)
            Img2 = myReader02(2)
            Audio = myReader02(3)

            myReader02.Close()

            Try
                TextBox1.Text = Testo
            Catch ex As Exception
                TextBox1.Text = "Nessun testo disponibile"
            End Try


            ' Img1 and Img2 hold local file paths saved by DownloadArgomento. The Catch covers
            ' only exceptions thrown by the LoadAsync call itself, because errors during the
            ' asynchronous load arrive through the PictureBox load-completed event instead.
            Try
                PictureBox1.LoadAsync(Img1)
            Catch ex As Exception
                PictureBox1.Image = ArcImg.PictureBoxNoFoto.Image
            End Try
            Try
                PictureBox2.LoadAsync(Img2)
            Catch ex As Exception
                PictureBox2.Image = ArcImg.PictureBoxNoFoto.Image
            End Try
            Try
                ' File.Exists returns False for an empty or missing path, so a topic whose audio
                ' was never saved keeps the playback panel disabled.
                If IO.File.Exists(Audio) Then
                    Panel1.Enabled = True
                Else
                    Panel1.Enabled = False
                End If
            Catch ex As Exception
                Panel1.Enabled = False
            End Try
        ElseIf ConnectionOn() Then
            DownloadArgomento()
        End If
    End Sub

    ''' <summary>
    ''' Returns True if the host answers a ping. If the ping gets no reply, it tries an HTTP GET and
    ''' returns True if a response comes back. Any exception, such as a ping failure or an HTTP
    ''' error status thrown by GetResponse, gives False. Both checks block the UI thread while they
    ''' wait.
    ''' </summary>
    Public Function ConnectionOn() As Boolean
        Dim Uri As New Uri("http://www.manualserver.example/") 'Your website url

        'Now Create a Web Request :
        Dim wReq As WebRequest = WebRequest.Create(Uri)

        ' IsAvailable reports only whether some network interface is up, so the host checks are
        ' still needed.
        If My.Computer.Network.IsAvailable Then
            Try
                'If your PC is networked perfectly : 
                If My.Computer.Network.Ping("www.manualserver.example") Then
                    'website accessible 
                    Return True
                Else
                    'get the website :
                    Dim wResp As WebResponse = wReq.GetResponse
                    wResp.Close()
                    wReq = Nothing
                    Return True
                End If
            Catch ex As Exception
                'Some Exception Occured
                wReq = Nothing
                Return False
            End Try
        Else
            'Your PC doesn't have internet connection
            Return False
        End If
    End Function

    ''' <summary>
    ''' Plays the WAV at the fixed cache path that DownloadArgomento saves to, not the path in the
    ''' Audio column. Exceptions such as a missing file are swallowed, so the click does nothing.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Argomento As String = TreeView1.SelectedNode.Text

        Try
            My.Computer.Audio.Play(PercorsoManuale & "\" & Argomento & ".wav", AudioPlayMode.Background)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        My.Computer.Audio.Stop()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        DownloadArgomento()
    End Sub

    ''' <summary>
    ''' Fetches the text, two pictures and audio for the selected topic in four separate Try blocks,
    ''' so a failure in one part does not stop the others. Each part then inserts or updates the
    ''' topic row in the same way. Nothing happens when the server is unreachable.
    ''' </summary>
    Private Sub DownloadArgomento()
        Dim Argomento As String = TreeView1.SelectedNode.Text
        Dim i As Integer = 0
        Dim Query As String = ""

        If ConnectionOn() Then
            Try
                Dim sURL As String = "http://www.manualserver.example/public/Software/CyraTro/Manuale/" & Argomento & ".txt"
                Dim wrGETURL As WebClient
                wrGETURL = New WebClient

                ' The download is decoded as UTF-8, so accented letters are kept.
                Dim StringaDownload As String = System.Text.Encoding.UTF8.GetString(wrGETURL.DownloadData(New Uri(sURL)))
                ' Splits on CR+LF and drops empty pieces, so only the first non-empty line is
                ' kept. For example, "Riga A" CRLF CRLF "Riga B" shows "Riga A". A file with only
                ' LF line ends stays one piece. An empty file leaves Parte empty, and Parte(0)
                ' then throws, which shows "Testo Non presente".
                Dim Parte() As String = StringaDownload.Split(New String() {vbNewLine}, StringSplitOptions.RemoveEmptyEntries)

                TextBox1.Text = Parte(0)

                ' The connection is opened only here. If the text download throws before this line
                ' on a first run, the later blocks query a closed connection, fail, and fall into
                ' their own Catch blocks.
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                'Aggiungo l'argomento
                Query = "SELECT Count(*) FROM Manuale WHERE Argomento='" & Argomento.Replace("'", "''") & "'"
                Dim myCommand As OleDbCommand = New OleDbCommand(Query, objConnection)

                Dim myReader01 As OleDbDataReader = Nothing
                myReader01 = myCommand.ExecuteReader()

                myReader01.Read()

                i = myReader01(0)
                myReader01.Close()

                ' An existing row gets only its Testo column changed. A new row gets empty strings
                ' for the picture and audio columns, which the later blocks then fill.
                If i > 0 Then
                    Query = "UPDATE Manuale SET Testo='" & TextBox1.Text.Replace("'", "''") & "' WHERE Argomento='" & Argomento.Replace("'", "''") & "'"
                    Dim cmdUser As OleDbCommand
                    Dim objAdapter As OleDbDataAdapter
                    cmdUser = New OleDbCommand(Query, objConnection)
                    objAdapter = cmdUser.ExecuteScalar()
                Else
                    Query = "INSERT INTO Manuale (Argomento,Testo,Img1,Img2,Audio) VALUES ('" & Argomento.Replace("'", "''") & "','" & TextBox1.Text.Replace("'", "''") & "','','','')"
                    Dim cmdUser As OleDbCommand
                    Dim objAdapter As OleDbDataAdapter
                    cmdUser = New OleDbCommand(Query, objConnection)
                    objAdapter = cmdUser.ExecuteScalar()
                End If
            Catch ex As Exception
                TextBox1.Text = "Testo Non presente"
            End Try

            'Aggiungo il NomeFile:estensione
            '*****Img1
            Try
                Dim sURL As String = "http://www.manualserver.example/public/Software/CyraTro/Manuale/" & Argomento & "1.jpg"
                ' The picture box shows the server copy directly, while DownloadFile saves a local
                ' copy whose path is stored for later offline loading by Carica.
                PictureBox1.LoadAsync(sURL)
                Dim FileDestinazione As String = PercorsoManuale & "\" & Argomento & "1.jpg"
                TCP00.DownloadFile(sURL, FileDestinazione)

                'Aggiungo l'argomento
                Query = "SELECT Count(*) FROM Manuale WHERE Argomento='" & Argomento.Replace("'", "''") & "'"
                Dim myCommand01 As OleDbCommand = New OleDbCommand(Query, objConnection)

                Dim myReader001 As OleDbDataReader = Nothing
                myReader001 = myCommand01.ExecuteReader()

                myReader001.Read()

                i = myReader001(0)
                myReader001.Close()

                If i > 0 Then
                    Query = "UPDATE Manuale SET Img1='" & FileDestinazione.Replace("'", "''") & "' WHERE Argomento='" & Argomento.Replace("'", "''") & "'"
                    Dim cmdUser01 As OleDbCommand
                    Dim objAdapter01 As OleDbDataAdapter
                    cmdUser01 = New OleDbCommand(Query, objConnection)
                    objAdapter01 = cmdUser01.ExecuteScalar()
                Else
                    ' The INSERT also covers a topic whose text part failed, so the row can exist
                    ' with an empty Testo.
                    Query = "INSERT INTO Manuale (Argomento,Testo,Img1,Img2,Audio) VALUES ('" & Argomento.Replace("'", "''") & "','','" & FileDestinazione.Replace("'", "''") & "','','')"
                    Dim cmdUser01 As OleDbCommand
                    Dim objAdapter01 As OleDbDataAdapter
                    cmdUser01 = New OleDbCommand(Query, objConnection)
                    objAdapter01 = cmdUser01.ExecuteScalar()
                End If
            Catch ex As Exception
                PictureBox1.Image = ArcImg.PictureBoxNoFoto.Image
            End Try

            '*****Img2
            Try
                Dim sURL As String = "http://www.manualserver.example/public/Software/CyraTro/Manuale/" & Argomento & "2.jpg"
                ' Same pattern as the first picture, using the suffix 2 and the Img2 column.
                PictureBox2.LoadAsync(sURL)
                Dim FileDestinazione As String = PercorsoManuale & "\" & Argomento & "2.jpg"
                TCP00.DownloadFile(sURL, FileDestinazione)

                'Aggiungo l'argomento
                Query = "SELECT Count(*) FROM Manuale WHERE Argomento='" & Argomento.Replace("'", "''") & "'"
                Dim myCommand02 As OleDbCommand = New OleDbCommand(Query, objConnection)

                Dim myReader002 As OleDbDataReader = Nothing
                myReader002 = myCommand02.ExecuteReader()

                myReader002.Read()

                i = myReader002(0)
                myReader002.Close()

                If i > 0 Then
                    Query = "UPDATE Manuale SET Img2='" & FileDestinazione.Replace("'", "''") & "' WHERE Argomento='" & Argomento.Replace("'", "''") & "'"
                    Dim cmdUser02 As OleDbCommand
                    Dim objAdapter02 As OleDbDataAdapter
                    cmdUser02 = New OleDbCommand(Query, objConnection)
                    objAdapter02 = cmdUser02.ExecuteScalar()
                Else
                    Query = "INSERT INTO Manuale (Argomento,Testo,Img1,Img2,Audio) VALUES ('" & Argomento.Replace("'", "''") & "','','','" & FileDestinazione.Replace("'", "''") & "','')"
                    Dim cmdUser02 As OleDbCommand
                    Dim objAdapter02 As OleDbDataAdapter
                    cmdUser02 = New OleDbCommand(Query, objConnection)
                    objAdapter02 = cmdUser02.ExecuteScalar()
                End If

            Catch ex As Exception
                PictureBox2.Image = ArcImg.PictureBoxNoFoto.Image
            End Try

            '*****Audio
            Try
                Dim sURL As String = "http://www.manualserver.example/public/Software/CyraTro/Manuale/" & Argomento & ".wav"
                Dim FileDestinazione As String = PercorsoManuale & "\" & Argomento & ".wav"
                ' The file is saved where Button1 expects to find it, named after the topic with
                ' the .wav extension.
                TCP00.DownloadFile(sURL, FileDestinazione)

                'Aggiungo l'argomento
                Query = "SELECT Count(*) FROM Manuale WHERE Argomento='" & Argomento.Replace("'", "''") & "'"
                Dim myCommand03 As OleDbCommand = New OleDbCommand(Query, objConnection)

                Dim myReader003 As OleDbDataReader = Nothing
                myReader003 = myCommand03.ExecuteReader()

                myReader003.Read()

                i = myReader003(0)
                myReader003.Close()

                If i > 0 Then
                    Query = "UPDATE Manuale SET Audio='" & FileDestinazione.Replace("'", "''") & "' WHERE Argomento='" & Argomento.Replace("'", "''") & "'"
                    Dim cmdUser03 As OleDbCommand
                    Dim objAdapter03 As OleDbDataAdapter
                    cmdUser03 = New OleDbCommand(Query, objConnection)
                    objAdapter03 = cmdUser03.ExecuteScalar()
                Else
                    Query = "INSERT INTO Manuale (Argomento,Testo,Img1,Img2,Audio) VALUES ('" & Argomento.Replace("'", "''") & "','','','','" & FileDestinazione.Replace("'", "''") & "')"
                    Dim cmdUser03 As OleDbCommand
                    Dim objAdapter03 As OleDbDataAdapter
                    cmdUser03 = New OleDbCommand(Query, objConnection)
                    objAdapter03 = cmdUser03.ExecuteScalar()
                End If

                ' Playback is enabled only after the file was saved and its path recorded.
                Panel1.Enabled = True
            Catch ex As Exception
                Panel1.Enabled = False
            End Try

            ' Shown whenever the server was reachable, even if some parts fell into their Catch
            ' blocks.
            MsgBox("Aggiornamento Completato", vbInformation)
        End If
    End Sub

End Class
