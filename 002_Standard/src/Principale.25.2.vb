' Main MDI form handlers that open child windows, check connectivity and download support files.
' Most menu handlers follow one pattern: controlli() must return 0, a flag text box reading "0"
' selects the plain form and any other value selects its z-prefixed counterpart, the form is shown
' as an MDI child, and ReFunControlli is then cleared. Timer3 starts BackgroundWorker9 each
' minute, and that worker writes InternetCheck back onto the UI thread. Timer4, the status menu
' item and the status text box all read InternetCheck. AdattaMySql and DataMySql turn queries and
' dates into text for MySQL.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports Microsoft.Office.Interop
Imports System.Net
Imports System.Net.Mail
Imports MySql.Data.MySqlClient


Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens DatiFatt only when both TextBoxiAnagrafica and TextBoxiContabilità read "0". Any other
    ''' pair, such as "0" and "1", opens zDatiFatt.
    ''' </summary>
    Private Sub ToolStripMenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem27.Click

        Audio("Click")

        ' A window opens only when controlli() returns 0. Any other result shows the database
        ' warning instead.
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
        ' ReFunControlli is cleared on both branches, so no value left by controlli() carries into
        ' the next menu action.
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one calls ControlloPermesso and then ControlloIntegrità
    ''' before choosing between Scadenzario and zScadenzario.
    ''' </summary>
    Private Sub ScadenzarioToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScadenzarioToolStripMenuItem1.Click

        Audio("Click")

        ControlloPermesso()
        If controlli() = 0 Then
            ' Leaving here skips the ReFunControlli reset at the end of the method, unlike the
            ' other exits.
            If ControlloIntegrità("Scadenzario", TextBoxiScadenzario.Text) = False Then
                Exit Sub
            End If

            If TextBoxiScadenzario.Text = "0" Then
                Scadenzario.MdiParent = Me
                Scadenzario.Show()
            Else
                zScadenzario.MdiParent = Me
                zScadenzario.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Runs on the worker's thread, so the blocking download below does not freeze the form. An
    ''' exception raised there reaches RunWorkerCompleted through its Error property instead of
    ''' being thrown on the UI thread.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ScaricaAGG()
    End Sub
    ''' <summary>
    ''' Downloads LorviTia.exe synchronously through TCP00 into the application's startup folder.
    ''' </summary>
    Private Sub ScaricaAGG()
        Dim SourcePath As String = "http://www.software-updates.example/public/Software/LorviTia.exe"
        TCP00.DownloadFile(SourcePath, Application.StartupPath & "\LorviTia.exe")
    End Sub

    ''' <summary>
    ''' BoxTessereFidelity is set to "Menu" before the database check, so it changes even when the
    ''' check fails and no window opens.
    ''' </summary>
    Private Sub GestioneCardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestioneCardToolStripMenuItem.Click

        Audio("Click")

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

    ''' <summary>
    ''' Chooses between AnagraficaFidelity and zAnagraficaFidelity using the same TextBoxiAnagrafica
    ''' flag as the card handler above.
    ''' </summary>
    Private Sub AnagraficaTessereToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaTessereToolStripMenuItem.Click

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

    ''' <summary>
    ''' Follows the same TextBoxiAnagrafica rule to choose between ImpostazioniFidelity and
    ''' zImpostazioniFidelity.
    ''' </summary>
    Private Sub ImpostazioniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImpostazioniToolStripMenuItem.Click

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
    ''' The window caption decides the mode. Any caption containing "Clinet" (case-sensitive) blocks
    ''' ServerRemoto, and the database check is skipped entirely in that case.
    ''' </summary>
    Private Sub ServerRemotoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ServerRemotoToolStripMenuItem.Click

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
    ''' Repeats the ServerRemoto menu logic without the click sound.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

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
    ''' Replaces every "#" with a single quote, so "x = #abc#" becomes "x = 'abc'". A "#" inside
    ''' literal text is converted too.
    ''' </summary>
    Public Function AdattaMySql(ByVal sql As String) As String
        Dim strA As String = ""

        strA = sql.Replace("#", "'")

        Return strA

    End Function

    ''' <summary>
    ''' Any Modalità other than "D" (case-sensitive) ignores Data1 and uses the current time. Parts
    ''' are not zero-padded, so month 3, day 5 at 9:07:03 gives "-3-5 9:7:3" after the year.
    ''' </summary>
    Public Function DataMySql(ByVal Data1 As Date, ByVal Modalità As String) As String
        Dim Data As String = ""
        If Modalità = "D" Then
            Data = Data1.Year & "-" & Data1.Month & "-" & Data1.Day & " " & Data1.Hour & ":" & Data1.Minute & ":" & Data1.Second
        Else
            Data = DateTime.Now.Year & "-" & DateTime.Now.Month & "-" & DateTime.Now.Day & " " & DateTime.Now.Hour & ":" & DateTime.Now.Minute & ":" & DateTime.Now.Second
        End If
        Return Data
    End Function

    Public Function ConvertData(ByVal Data1 As String) As Date
        Dim Adesso As Date
        Return Adesso
    End Function

    ''' <summary>
    ''' Runs download7 off the UI thread.
    ''' </summary>
    Private Sub BackgroundWorker7_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker7.DoWork
        download7()
    End Sub
    ''' <summary>
    ''' Fetches mysqldump.exe through TCP00 into the startup folder.
    ''' </summary>
    Private Sub download7()
        Dim SourcePath As String = "http://www.software-updates.example/public/Software/mysqldump.exe"
        TCP00.DownloadFile(SourcePath, Application.StartupPath & "\mysqldump.exe")
    End Sub
    ''' <summary>
    ''' Runs scaricaDBCAP off the UI thread.
    ''' </summary>
    Private Sub BackgroundWorker8_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker8.DoWork
        scaricaDBCAP()
    End Sub
    ''' <summary>
    ''' Uses TCP01 instead of TCP00, and saves the downloaded bytes under the local name DBCAP.mdb.
    ''' </summary>
    Private Sub scaricaDBCAP()
        Dim SourcePath As String = "http://www.software-updates.example/public/Software/DBCAP.mdb.zip"
        TCP01.DownloadFile(SourcePath, Application.StartupPath & "\DBCAP." + "mdb")
    End Sub

    ''' <summary>
    ''' EliminaMerce and the other goods windows below are chosen by TextBoxiMerce rather than by
    ''' TextBoxiAnagrafica.
    ''' </summary>
    Private Sub EliminaMerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EliminaMerceToolStripMenuItem.Click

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
    ''' Parameters and result are untyped (Object). A True result lets the caller continue. For
    ''' "Totale", a "1" in TextBTotal returns False with no message. For each other listed module,
    ''' False is returned and Messaggio shown only when that module's flag reads "1" and iSys equals
    ''' TextBiNet.Text. For example, "Scadenzario" with TextBScad "1", iSys "1" and TextBiNet "1"
    ''' stops the caller, while iSys "0" lets it continue.
    ''' </summary>
    Function ControlloIntegrità(ByVal Modulo, ByVal iSys)

        Dim Messaggio As String = "Riscontrato grave errore nel Database!" & vbNewLine & "[ERROR: 85x0001676 - Read error]" & vbNewLine & vbNewLine & "Contattare il fornitore del prodotto per richiedere assistenza."

        Select Case Modulo
            Case "Totale"
                If TextBTotal.Text = "1" Then
                    Return False
                Else
                    Return True
                End If
            Case "Anagrafica"
                If TextBAnag.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(Messaggio, MsgBoxStyle.Critical)
                        Return False
                    End If
                    Return True
                Else
                    Return True
                End If
            Case "Merce"
                If TextBMerc.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(Messaggio, MsgBoxStyle.Critical)
                        Return False
                    End If
                    Return True
                Else
                    Return True
                End If
            Case "Ordinazioni"
                If TextBOrdi.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(Messaggio, MsgBoxStyle.Critical)
                        Return False
                    End If
                    Return True
                Else
                    Return True
                End If
            Case "Fatture"
                If TextBFatt.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(Messaggio, MsgBoxStyle.Critical)
                        Return False
                    End If
                    Return True
                Else
                    Return True
                End If
            Case "Scadenzario"
                If TextBScad.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(Messaggio, MsgBoxStyle.Critical)
                        Return False
                    End If
                    Return True
                Else
                    Return True
                End If
            Case "MultiAccount"
                If TextBMAcc.Text = "1" Then
                    If iSys = TextBiNet.Text Then
                        MsgBox(Messaggio, MsgBoxStyle.Critical)
                        Return False
                    End If
                    Return True
                Else
                    Return True
                End If
            ' Module names not listed, including a differently cased spelling, always pass.
            Case Else
                Return True
        End Select

    End Function

    ''' <summary>
    ''' The data folder is derived by removing "\Database.mdb" from the path in TextBox5. If that
    ''' folder has no Pics subfolder, the method returns without asking anything.
    ''' </summary>
    Sub EsportaPics()
        If Not System.IO.Directory.Exists(TextBox5.Text.Replace("\Database.mdb", "") & "\Pics") Then
            Exit Sub
        End If

        Dim Pad As String
        If MsgBox("Si desidera esportare anche le immagini associate ai clienti?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Cancelling the dialog, or getting an empty path back, ends the export silently.
            If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK OrElse FolderBrowserDialog1.SelectedPath = "" Then Exit Sub
            ' The parts are joined unpadded, so hour 9, minute 5, second 7 contribute "957" to the
            ' end of the folder suffix.
            Dim Folder As String = String.Concat(New String() {System.DateTime.Today.Year.ToString, System.DateTime.Today.Month.ToString, System.DateTime.Today.Day.ToString, System.DateTime.Now.Hour.ToString, System.DateTime.Now.Minute.ToString, System.DateTime.Now.Second.ToString})
            Pad = FolderBrowserDialog1.SelectedPath & "\Pics" & Folder

            If System.IO.Directory.Exists(TextBox5.Text.Replace("\Database.mdb", "") & "\Pics") Then
                Try
                    Dim SField1 As String = TextBox5.Text.Replace("\Database.mdb", "") & "\Pics"
                    ' The True argument overwrites same-named files already in the target. Any
                    ' failure shows the full exception text instead of propagating.
                    My.Computer.FileSystem.CopyDirectory(SField1, Pad, True)
                    MsgBox("Esportazione delle immagini completata.", MsgBoxStyle.Information)
                Catch ex As Exception
                    MsgBox("Exp ERROR: " & ex.ToString)
                End Try
            End If
        End If
    End Sub

    Private Sub StoricoVenditeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StoricoVenditeToolStripMenuItem.Click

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
    ''' Chooses between StoricoMerce and zStoricoMerce by TextBoxiMerce, and plays no click sound.
    ''' </summary>
    Private Sub ToolStripMenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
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

    ''' <summary>
    ''' Chooses between MerceOrdinata and zMerceOrdinata by TextBoxiMerce after the click sound.
    ''' </summary>
    Private Sub MerceOrdinataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MerceOrdinataToolStripMenuItem.Click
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

    ''' <summary>
    ''' Setting the interval on every tick means that, after the first tick, checks run every 60
    ''' seconds whatever interval the designer set.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick

        Timer3.Interval = 60000

        ' The IsBusy guard stops a slow check from overlapping the next one. Calling
        ' RunWorkerAsync on a busy worker would throw.
        If Not BackgroundWorker9.IsBusy Then
            BackgroundWorker9.RunWorkerAsync()
        End If

        ' The worker has only just started, so this copies the InternetCheck result of the
        ' previous completed check, not the one launched above.
        If InternetCheck = 1 Then
            TextBoxInternetCheck.Text = "1"
        Else
            TextBoxInternetCheck.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Only an InternetCheck of exactly 0 is reported as offline. Any other value shows the
    ''' connected message.
    ''' </summary>
    Private Sub AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AToolStripMenuItem.Click

        Dim Msg As String = ""

        If InternetCheck = 0 Then
            Msg = "Rete Internet Assente!" & vbNewLine & vbNewLine
            Msg = Msg & "Non è possibile Aggiornare il Software." & vbNewLine
            Msg = Msg & "Non è possibile Aggiornare i Listini." & vbNewLine
            Msg = Msg & "Non è possibile Inviare E-mail." & vbNewLine
            Msg = Msg & "Non è possibile Richiedere 'Assistenza Remota' ma solo telefonica."
            MsgBox(Msg, MsgBoxStyle.Information)
        Else
            Msg = "PC Connesso ad Internet." & vbNewLine & vbNewLine
            Msg = Msg & "E' possibile Aggiornare il Software." & vbNewLine
            Msg = Msg & "E' possibile Aggiornare i Listini." & vbNewLine
            Msg = Msg & "E' possibile Inviare E-mail." & vbNewLine
            Msg = Msg & "E' possibile Richiedere 'Assistenza Remota'."
            MsgBox(Msg, MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Closes the main form only after the user confirms with Yes.
    ''' </summary>
    Private Sub AToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AToolStripMenuItem1.Click
        Audio("Click")

        If MsgBox("Uscire da TORVALIO Ottica?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub 'AToolStripMenuItem1

    ''' <summary>
    ''' Returns False at once when no network is available. A successful ping returns True. A ping
    ''' that answers False falls through to an HTTP request, whose success also returns True. Any
    ''' exception from the ping or the request returns False.
    ''' </summary>
    Public Function ConnectionOn() As Boolean

        Dim MyAddress As New Uri("http://www.software-updates.example/")
        Dim myWebRequest As WebRequest = WebRequest.Create(MyAddress)

        Dim myHttpWebResponse As WebResponse

        If My.Computer.Network.IsAvailable = True Then
            Try
                If My.Computer.Network.Ping("www.software-updates.example") = True Then
                    Return True
                End If
                myHttpWebResponse = myWebRequest.GetResponse()
                ' Closing the response releases the underlying connection.
                myHttpWebResponse.Close()
                myWebRequest = Nothing
                Return True
            Catch ex As Exception
                myWebRequest = Nothing
                Return False
            End Try
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Succeeds only if the connection opens within the 15-second connect timeout and the count
    ''' query on `Utenze` returns a row. Any exception along the way gives False.
    ''' </summary>
    Public Function ConnectionOnDB() As Boolean

        Dim connection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=sql7.freemysqlhosting.net;Database=YOUR_DATABASE;User=YOUR_USER;Password=YOUR_PASSWORD;Connect Timeout=15;")
        Try
            connection.Open()
            Dim Elem = "SELECT count(*) FROM `Utenze`"
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(Elem, connection)
            Dim dr As MySqlDataReader = cmd.ExecuteReader

            dr.Read()
            Dim Tot As Integer = CInt(dr.Item(0))

            dr.Close()
            connection.Close()
            Return True
        Catch ex As Exception
            Return False
        Finally
            ' Finally disposes the connection on both the success path and the failure path.
            connection.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' ConnectionOn runs on the worker thread. Invoke then moves the InternetCheck write and the
    ''' icon change onto the UI thread, which owns the menu item, and blocks the worker until that
    ''' work finishes.
    ''' </summary>
    Private Sub BackgroundWorker9_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker9.DoWork
        If ConnectionOn() = True Then
            Me.Invoke(Sub()
                          InternetCheck = 1
                          ' ArcImg.PictureBox14 supplies the online icon, and PictureBox15 below
                          ' supplies the offline one.
                          AToolStripMenuItem.Image = ArcImg.PictureBox14.Image
                      End Sub)
        Else
            Me.Invoke(Sub()
                          InternetCheck = 0
                          AToolStripMenuItem.Image = ArcImg.PictureBox15.Image
                      End Sub)
        End If
    End Sub 'BackgroundWorker9

    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        ' Both InternetCheck being 1 and TextBoxAggAuto being exactly "SI" are required.
        ' UscitaRapida stays 1 only while CercaAGG runs.
        If InternetCheck = 1 And TextBoxAggAuto.Text = "SI" Then
            UscitaRapida = 1
            CercaAGG()
            UscitaRapida = 0
        End If

    End Sub 'Timer4

    ''' <summary>
    ''' A TextBoxiSystem value of "1" blocks Client_Server. Any other value calls it.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If TextBoxiSystem.Text = "1" Then
            MsgBox("Impossibile accedere alle funzioni Server/Clinet." & vbNewLine & "Il Prodotto è in modalità Server Remoto.", MsgBoxStyle.Exclamation)
        Else
            Client_Server()
        End If
    End Sub

    ''' <summary>
    ''' Downloads TORVALIOAssistenza.exe through TCP02 into the startup folder on the worker thread.
    ''' </summary>
    Private Sub BackgroundWorker10_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker10.DoWork
        Dim SourcePath As String = "http://www.software-updates.example/public/Software/TORVALIOAssistenza.exe"
        TCP02.DownloadFile(SourcePath, Application.StartupPath & "\TORVALIOAssistenza.exe")
    End Sub

    ''' <summary>
    ''' FatturePA and zFatturePA are chosen by TextBoxiContabilità alone.
    ''' </summary>
    Private Sub FatturazioneElettronicaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FatturazioneElettronicaToolStripMenuItem.Click

        Audio("Click")

        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                FatturePA.MdiParent = Me
                FatturePA.Show()
            Else
                zFatturePA.MdiParent = Me
                zFatturePA.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Closing FAQ first makes each click reopen the window instead of only activating it. With a
    ''' default form instance, a disposed form is replaced by a new one the next time it is
    ''' referenced.
    ''' </summary>
    Private Sub FAQToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FAQToolStripMenuItem.Click

        Audio("Click")

        FAQ.Close()
        FAQ.MdiParent = Me
        FAQ.Show()
    End Sub

    ''' <summary>
    ''' Chooses between GestioneOfferte and zGestioneOfferte by TextBoxiMerce, and plays no click
    ''' sound.
    ''' </summary>
    Private Sub GestioneOfferteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestioneOfferteToolStripMenuItem.Click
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

    ''' <summary>
    ''' Follows the same TextBoxiMerce rule for NuovoVolantino, also without a sound.
    ''' </summary>
    Private Sub NuovoVolantinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuovoVolantinoToolStripMenuItem.Click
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

    ''' <summary>
    ''' Toggles TextBoxAudio between "NO" and "SI", and plays Select.wav only when sound is switched
    ''' on. Any value other than "NO" switches it to "NO".
    ''' </summary>
    Private Sub AToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AToolStripMenuItem2.Click
        If TextBoxAudio.Text = "NO" Then
            TextBoxAudio.Text = "SI"
            My.Computer.Audio.Play(Application.StartupPath & "\Sound\Select.wav", AudioPlayMode.Background)

        Else
            TextBoxAudio.Text = "NO"
        End If
    End Sub


End Class 'Principale
