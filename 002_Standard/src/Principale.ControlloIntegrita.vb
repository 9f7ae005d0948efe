' Holds the main form's menu and button handlers along with its background tasks. Most menu
' handlers call controlli(), open a child form as an MDI child, choosing the plain form when a
' module flag box reads "0" and the "z" form otherwise, and then reset ReFunControlli to 0. Timer3
' starts BackgroundWorker9 every minute; that worker probes the remote web site and, on the UI
' thread, updates InternetCheck and the status icon. Timer4 reads InternetCheck and searches for
' updates only while it is 1. Further members download helper files into the startup folder, adapt
' Access SQL and dates for MySQL, check a remote MySQL database, and gate modules in
' ControlloIntegrità.
Imports System.Net
Imports System.IO
Imports System.Data.OleDb.OleDbParameter
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports IMAPI_CDBurner


Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does nothing when Rinnovo is False and TextBoxDEMO is "0", which controlloSecutityDEMO sets
    ''' outside demo mode. Otherwise it runs controlloMODULI and then AttivazioneModulare before
    ''' confirming the refresh.
    ''' </summary>
    Private Sub ToolStripMenuItem28_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem28.Click
        If Rinnovo = False And TextBoxDEMO.Text = "0" Then Exit Sub
        Audio("Click")
        controlloMODULI()
        AttivazioneModulare()

        MsgBox("Aggiornamento dei Moduli a disposizione avvenuto.", MsgBoxStyle.Information)
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

    End Sub

    ''' <summary>
    ''' The plain DatiFatt form opens only when both the Anagrafica and the Contabilità flags are
    ''' "0"; any other combination opens zDatiFatt.
    ''' </summary>
    Private Sub ToolStripMenuItem27_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem27.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiAnagrafica.Text = "0" And TextBoxiContabilità.Text = "0" Then
                DatiFatt.MdiParent = Me
                DatiFatt.Show()
            Else
                zDatiFatt.MdiParent = Me
                zDatiFatt.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ' controlli returns the shared ReFunControlli, and ControlloDB only ever sets it to 1.
        ' Without this reset, one failed check would make every later menu report a database
        ' problem.
        ReFunControlli = 0
    End Sub

    Private Sub ScadenzarioToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ScadenzarioToolStripMenuItem1.Click

    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ScaricaAGG()
    End Sub
    ''' <summary>
    ''' DownloadFile runs synchronously on the worker thread and writes the file into the startup
    ''' folder under a fixed name.
    ''' </summary>
    Private Sub ScaricaAGG()
        Dim download As String
        download = "http://www.vendor.example/public/Software/LorviTia.exe"
        TCP00.DownloadFile(download, Application.StartupPath & "\LorviTia.exe")
    End Sub

    Private Sub GestioneCardToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GestioneCardToolStripMenuItem.Click
        Audio("Click")
        ' BoxTessereFidelity is set to "Menu" before the checks, so it changes even when the form
        ' is not opened.
        BoxTessereFidelity.Text = "Menu"
        If controlli() = 0 Then
            If TextBoxiAnagrafica.Text = "0" Then
                TessereFidelity.MdiParent = Me
                TessereFidelity.Show()
            Else
                zTessereFidelity.MdiParent = Me
                zTessereFidelity.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    
    Private Sub AnagraficaTessereToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AnagraficaTessereToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiAnagrafica.Text = "0" Then
                AnagraficaFidelity.MdiParent = Me
                AnagraficaFidelity.Show()
            Else
                zAnagraficaFidelity.MdiParent = Me
                zAnagraficaFidelity.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ImpostazioniToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImpostazioniToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiAnagrafica.Text = "0" Then
                ImpostazioniFidelity.MdiParent = Me
                ImpostazioniFidelity.Show()
            Else
                zImpostazioniFidelity.MdiParent = Me
                zImpostazioniFidelity.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    
    ''' <summary>
    ''' A form title containing "Clinet" marks client mode, which has no access to the remote server
    ''' window. Only in the other mode are the checks run.
    ''' </summary>
    Private Sub ServerRemotoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ServerRemotoToolStripMenuItem.Click
        Audio("Click")
        If Me.Text.Contains("Clinet") Then
            MsgBox("La funzione Server Remoto è accessibile solo da modalità Server.", MsgBoxStyle.Exclamation)
        Else
            If controlli() = 0 Then
                ServerRemoto.MdiParent = Me
                ServerRemoto.Show()
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If
            ReFunControlli = 0
        End If
    End Sub


    ''' <summary>
    ''' Same logic as the Server Remoto menu item, but without the click sound.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If Me.Text.Contains("Clinet") Then
            MsgBox("La funzione Server Remoto è accessibile solo da modalità Server.", MsgBoxStyle.Exclamation)
        Else
            If controlli() = 0 Then
                ServerRemoto.MdiParent = Me
                ServerRemoto.Show()
            Else
                MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
            End If
            ReFunControlli = 0
        End If
    End Sub


    ''' <summary>
    ''' Replaces every "#" with a single quote, so an Access-style literal such as #x# becomes 'x'
    ''' for MySQL. A "#" anywhere else in the text is replaced too.
    ''' </summary>
    Public Function AdattaMySql(ByVal sql As String) As String
        Dim x As String = ""
        x = sql.Replace("#", "'")
        AdattaMySql = x
    End Function
    ''' <summary>
    ''' Mode "D" formats Data1; any other mode formats the current time. No part is zero-padded, so
    ''' month 3, day 7 and time 9:05:02 produce "-3-7 9:5:2" after the year.
    ''' </summary>
    Public Function DataMySql(ByVal Data1 As Date, ByVal Modalità As String) As String
        Dim x As String = ""
        If Modalità = "D" Then
            x = Data1.Year & "-" & Data1.Month & "-" & Data1.Day & " " & Data1.Hour & ":" & Data1.Minute & ":" & Data1.Second
        Else
            x = Date.Now.Year & "-" & Date.Now.Month & "-" & Date.Now.Day & " " & Date.Now.Hour & ":" & Date.Now.Minute & ":" & Date.Now.Second
        End If
        DataMySql = x
    End Function
    Public Function ConvertData(ByVal Data1 As String) As Date
    End Function

    ''''''''''''''''''''''' BackUp SQL ''''''''''''''''''''''''''''''''''
    Private Sub BackgroundWorker7_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker7.DoWork
        download7()
    End Sub
    Private Sub download7()
        Dim download As String
        download = "http://www.vendor.example/public/Software/mysqldump.exe"
        TCP00.DownloadFile(download, Application.StartupPath & "\mysqldump.exe")
    End Sub

    ''' <summary>
    ''' The download runs on BackgroundWorker8's thread through TCP01, separate from the TCP00
    ''' downloads.
    ''' </summary>
    Private Sub BackgroundWorker8_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker8.DoWork
        scaricaDBCAP()
    End Sub
    Private Sub scaricaDBCAP()
        Dim download8 As String
        download8 = "http://www.vendor.example/public/Software/DBCAP.mdb.zip"
        TCP01.DownloadFile(download8, Application.StartupPath & "\DBCAP.mdb")
    End Sub

    Private Sub EliminaMerceToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EliminaMerceToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                EliminaMerce.MdiParent = Me
                EliminaMerce.Show()
            Else
                zEliminaMerce.MdiParent = Me
                zEliminaMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint

    End Sub

    ''' <summary>
    ''' The result starts as True. For "Totale", it returns False silently when TextBTotal is "1".
    ''' For each other named module, when its flag box is "1" and iSys equals TextBiNet.Text, it
    ''' shows the critical message and returns False. Unknown module names return True. Both
    ''' parameters are untyped, so the comparisons are late-bound.
    ''' </summary>
    Public Function ControlloIntegrità(Modulo, iSys)
        Dim NoSys As String = "Riscontrato grave errore nel Database!" & vbNewLine & "[ERROR: 85x0001676 - Read error]" & vbNewLine & vbNewLine & "Contattare il fornitore del prodotto per richiedere assistenza."
        ControlloIntegrità = True
        Select Case Modulo
            Case "Totale"
                If TextBTotal.Text = "1" Then Return False
                ControlloIntegrità = True
            Case "Anagrafica"
                If TextBAnag.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(NoSys, MsgBoxStyle.Critical) : Return False
                    Else
                        ControlloIntegrità = True
                    End If
                Else
                    ControlloIntegrità = True
                End If
            Case "Merce"
                If TextBMerc.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(NoSys, MsgBoxStyle.Critical) : Return False
                    Else
                        ControlloIntegrità = True
                    End If
                Else
                    ControlloIntegrità = True
                End If
            Case "Ordinazioni"
                If TextBOrdi.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(NoSys, MsgBoxStyle.Critical) : Return False
                    Else
                        ControlloIntegrità = True
                    End If
                Else
                    ControlloIntegrità = True
                End If
            Case "Fatture"
                If TextBFatt.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(NoSys, MsgBoxStyle.Critical) : Return False
                    Else
                        ControlloIntegrità = True
                    End If
                Else
                    ControlloIntegrità = True
                End If
            Case "Scadenzario"
                If TextBScad.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(NoSys, MsgBoxStyle.Critical) : Return False
                    Else
                        ControlloIntegrità = True
                    End If
                Else
                    ControlloIntegrità = True
                End If
            Case "MultiAccount"
                If TextBMAcc.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(NoSys, MsgBoxStyle.Critical) : Return False
                    Else
                        ControlloIntegrità = True
                    End If
                Else
                    ControlloIntegrità = True
                End If
        End Select
    End Function

    ''' <summary>
    ''' Exports the Pics folder that sits next to the database path in TextBox5. It exits at once if
    ''' that folder does not exist or if the user cancels the folder choice.
    ''' </summary>
    Public Sub EsportaPics()
        If System.IO.Directory.Exists(TextBox5.Text.Replace("\Database.mdb", "") & "\Pics") = False Then Exit Sub

        If MsgBox("Si desidera esportare anche le immagini associate ai clienti?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK OrElse FolderBrowserDialog1.SelectedPath = "" Then Exit Sub
            Dim filedest, data, fileorg As String
            'Attribuzione del percorso di esportazione e del nome del file
            data = Date.Today.Year.ToString & Date.Today.Month.ToString & Date.Today.Day.ToString & Date.Now.Hour.ToString & Date.Now.Minute.ToString & Date.Now.Second.ToString
            filedest = FolderBrowserDialog1.SelectedPath & "\Pics" & data

            If System.IO.Directory.Exists(TextBox5.Text.Replace("\Database.mdb", "") & "\Pics") = True Then
                Try
                    fileorg = TextBox5.Text.Replace("\Database.mdb", "") & "\Pics"
                    ' The third argument lets files that already exist in the destination be
                    ' overwritten.
                    My.Computer.FileSystem.CopyDirectory(fileorg, filedest, True)
                    MsgBox("Esportazione delle immagini completata.", MsgBoxStyle.Information)
                Catch expcc As Exception
                    MsgBox("Exp ERROR: " & expcc.ToString, MsgBoxStyle.OkOnly) : Exit Sub
                End Try
            End If
        End If
    End Sub


    Private Sub StoricoVenditeToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles StoricoVenditeToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                StoricoListaVendite.MdiParent = Me
                StoricoListaVendite.Show()
            Else
                zStoricoListaVendite.MdiParent = Me
                zStoricoListaVendite.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    ''' <summary>
    ''' Unlike the neighbouring handlers, this one plays no click sound. The choice between the
    ''' plain and z forms follows the Merce flag.
    ''' </summary>
    Private Sub ToolStripMenuItem29_Click(sender As System.Object, e As System.EventArgs)
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                StoricoMerce.MdiParent = Me
                StoricoMerce.Show()
            Else
                zStoricoMerce.MdiParent = Me
                zStoricoMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub MerceOrdinataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MerceOrdinataToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                MerceOrdinata.MdiParent = Me
                MerceOrdinata.Show()
            Else
                zMerceOrdinata.MdiParent = Me
                zMerceOrdinata.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub Timer3_Tick(sender As System.Object, e As System.EventArgs) Handles Timer3.Tick
        ' The first tick uses the designer interval; every tick after that comes one minute apart.
        Timer3.Interval = 60000
        ' RunWorkerAsync throws if the worker is still busy, so a probe that is still running is
        ' left to finish.
        If BackgroundWorker9.IsBusy <> True Then
            ' Start the asynchronous operation.
            BackgroundWorker9.RunWorkerAsync()
        End If

        ' The worker sets InternetCheck asynchronously, so this text box reflects the result of
        ' the previous completed probe.
        If InternetCheck = 1 Then
            TextBoxInternetCheck.Text = "1"
        Else
            TextBoxInternetCheck.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Only the value 0 counts as offline; any other value of InternetCheck shows the connected
    ''' message.
    ''' </summary>
    Private Sub AToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AToolStripMenuItem.Click
        Dim cmT As String = ""
        If InternetCheck = 0 Then
            cmT = "Rete Internet Assente!" & vbCrLf & vbCrLf
            cmT = cmT & "Non è possibile Aggiornare il Software." & vbCrLf
            cmT = cmT & "Non è possibile Aggiornare i Listini." & vbCrLf
            cmT = cmT & "Non è possibile Inviare E-mail." & vbCrLf
            cmT = cmT & "Non è possibile Richiedere 'Assistenza Remota' ma solo telefonica."
            MsgBox(cmT, MsgBoxStyle.Information)
        Else
            cmT = "PC Connesso ad Internet." & vbCrLf & vbCrLf
            cmT = cmT & "E' possibile Aggiornare il Software." & vbCrLf
            cmT = cmT & "E' possibile Aggiornare i Listini." & vbCrLf
            cmT = cmT & "E' possibile Inviare E-mail." & vbCrLf
            cmT = cmT & "E' possibile Richiedere 'Assistenza Remota'."
            MsgBox(cmT, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub AToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles AToolStripMenuItem1.Click
        Audio("Click")
        If MsgBox("Uscire da TORVALIO Ottica?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns False at once when no network is available. Otherwise a successful ping returns
    ''' True, and if the ping gets no reply, an HTTP request is tried instead. Any exception from
    ''' either step returns False.
    ''' </summary>
    Public Function ConnectionOn() As Boolean
        Dim url As New System.Uri("http://www.vendor.example/")
        Dim req As System.Net.WebRequest
        Dim resp As System.Net.WebResponse
        'Creazione delle richieste
        req = System.Net.WebRequest.Create(url)
        'Richiesta effettiva di accesso al sito
        If My.Computer.Network.IsAvailable Then
            Try
                If My.Computer.Network.Ping("www.vendor.example") Then
                    Return True
                End If
                resp = req.GetResponse()
                resp.Close()
                req = Nothing
                Return True
            Catch ex As Exception
                req = Nothing
                Return False
            End Try
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Tries the primary MySQL database first and, if it fails to open, switches to the backup
    ''' connection. It returns True only when the chosen database opens and counting the Utenze rows
    ''' succeeds. Connect Timeout=5 bounds each connection attempt to about five seconds.
    ''' </summary>
    Public Function ConnectionOnDB() As Boolean
        Dim dbCon As New MySqlConnection("Data Source=sql7.freemysqlhosting.net;Database=<database>;User=<user>;Password=<password>;Connect Timeout=5;")
        'Prima connessione in caso di errore si apre il server di backup
        Try
            If dbCon.State = ConnectionState.Closed Then dbCon.Open()
        Catch ex As Exception
            dbCon = New MySqlConnection("Data Source=sql7.freemysqlhosting.net;Database=<backup_database>;User=<backup_user>;Password=<backup_password>;Connect Timeout=5;")
        End Try

        'Se entrambe sono in errore oppure offline si esce con FALSE
        Try
            If dbCon.State = ConnectionState.Closed Then dbCon.Open()
            Dim SQLquery As String = "SELECT count(*) FROM Utenze"
            Dim dbComm As New MySqlCommand(SQLquery, dbCon)
            Dim dbRead As MySqlDataReader = dbComm.ExecuteReader
            dbRead.Read()
            Dim rowIndex As Integer = CInt(dbRead(0))
            dbRead.Close()
            dbCon.Close()
            ConnectionOnDB = True
        Catch ex As Exception
            ConnectionOnDB = False
        Finally
            dbCon.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' This runs on the worker thread. Invoke marshals the change to InternetCheck and the menu
    ''' icon onto the UI thread and waits for it to complete.
    ''' </summary>
    Private Sub BackgroundWorker9_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker9.DoWork
        If ConnectionOn() = True Then
            Me.Invoke(Sub()
                          InternetCheck = 1
                          AToolStripMenuItem.Image = ArcImg.PictureBox14.Image
                      End Sub)
        Else
            Me.Invoke(Sub()
                          InternetCheck = 0
                          AToolStripMenuItem.Image = ArcImg.PictureBox15.Image
                      End Sub)
        End If
    End Sub


    ''' <summary>
    ''' UscitaRapida is 1 only while CercaAGG runs from this timer, and it is set back to 0 once
    ''' CercaAGG returns normally.
    ''' </summary>
    Private Sub Timer4_Tick(sender As System.Object, e As System.EventArgs) Handles Timer4.Tick
        If InternetCheck = 1 Then
            UscitaRapida = 1
            CercaAGG()
            UscitaRapida = 0
        End If
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' TextBoxiSystem "1" marks remote server mode, in which the Server/Client functions are
        ' refused.
        If TextBoxiSystem.Text = "1" Then
            MsgBox("Impossibile accedere alle funzioni Server/Clinet." & vbCrLf & "Il Prodotto è in modalità Server Remoto.", MsgBoxStyle.Exclamation)
        Else
            Client_Server()
        End If
    End Sub

    Private Sub BackgroundWorker10_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker10.DoWork
        Dim downloadA As String
        downloadA = "http://www.vendor.example/public/Software/TORVALIOAssistenza.exe"
        TCP02.DownloadFile(downloadA, Application.StartupPath & "\TORVALIOAssistenza.exe")
    End Sub

    Private Sub FatturazioneElettronicaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FatturazioneElettronicaToolStripMenuItem.Click

    End Sub

    Private Sub FAQToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FAQToolStripMenuItem.Click
        Audio("Click")
        ' Closing first disposes the default instance, so the next access shows a freshly created
        ' FAQ form.
        FAQ.Close()
        FAQ.MdiParent = Me
        FAQ.Show()
    End Sub

    ''' <summary>
    ''' No click sound plays here. The Merce flag selects GestioneOfferte or zGestioneOfferte.
    ''' </summary>
    Private Sub GestioneOfferteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GestioneOfferteToolStripMenuItem.Click
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                GestioneOfferte.MdiParent = Me
                GestioneOfferte.Show()
            Else
                zGestioneOfferte.MdiParent = Me
                zGestioneOfferte.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub NuovoVolantinoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NuovoVolantinoToolStripMenuItem.Click
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                NuovoVolantino.MdiParent = Me
                NuovoVolantino.Show()
            Else
                zNuovoVolantino.MdiParent = Me
                zNuovoVolantino.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub AToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles AToolStripMenuItem2.Click
        ' Toggles between "NO" and "SI", and plays Select.wav only when sound is switched on. The
        ' menu icon is updated by TextBoxAudio_TextChanged.
        If TextBoxAudio.Text = "NO" Then
            TextBoxAudio.Text = "SI"
            My.Computer.Audio.Play(Application.StartupPath & "\Sound\Select.wav", AudioPlayMode.Background)
        Else
            TextBoxAudio.Text = "NO"
        End If
    End Sub

    Private Sub TextBoxAudio_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxAudio.TextChanged
        If TextBoxAudio.Text = "NO" Then
            AToolStripMenuItem2.Image = ArcImg.PictureBox16.Image
        Else
            AToolStripMenuItem2.Image = ArcImg.PictureBox17.Image
        End If
    End Sub

    Private Sub SMSToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SMSToolStripMenuItem.Click
        Audio("Click")
        ' TextBoxSMS is "1" only when ModuloSMS found the SMS module unlocked.
        If TextBoxSMS.Text = "1" Then
            TabSMS()
            ' If the SMS files check fails, setting the box to "0" makes TextBoxSMS_TextChanged
            ' disable the menu item.
            If ControllaFileSMS() = True Then
                Shell(Application.StartupPath & "/Sms_Pub.exe", AppWinStyle.NormalFocus)
            Else
                TextBoxSMS.Text = "0"
            End If
        Else
            MsgBox("Funzione disponibile solo con l'acquisto del modulo ""SMS"".", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub TextBoxSMS_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBoxSMS.TextChanged
        ' "Il menu SMS sarà inattivo": the files of the SMS module are missing or the module is locked.
        If TextBoxSMS.Text = "0" Then
            SMSToolStripMenuItem.Enabled = False
        Else
            SMSToolStripMenuItem.Enabled = True
        End If
    End Sub
End Class
