' Handles the main form's file menu, the remote-assistance launcher and the startup checks that
' turn add-on menu items on or off, and prepares the SMS module's files and databases. The
' file-menu handlers call controlli() and, depending on TextBoxiContabilità, open one of two sets
' of MDI child forms. controlloMODULI runs one check per add-on in a fixed order. Each check reads
' the Sblocco value from DatiSoftware, counts matching rows in Table19, and sets menu items and
' SI/NO marker textboxes from the result. The SMS chain checks for the helper files, downloads any
' that are missing, records the database path in the SMS table, and keeps a copy of the database
' under SMSonLine. TextBox5 holds the main database path that several of these methods share, and
' objConnection is opened and closed inside each module check.
Imports System.IO
Imports System.IO.Compression
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Threading.Thread
Imports System.Net.WebClient
Imports System.Data.OleDb
Imports System.Data
Imports MySql.Data.MySqlClient
Imports System.ServiceModel
Imports Microsoft.Office.Interop
Imports System.Security.Cryptography
Imports System.Web

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ' ***********************                 DICHARAZIONE VARIABILI                         ***************************'


    ' ***********************************    MENU FILE   ********************************************************

    Private Sub EmettiToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EmettiToolStripMenuItem.Click

        Audio("Click")

        ' controlli() must return 0 before any form opens. TextBoxiContabilità equal to "0" picks
        ' the plain form, and any other value picks the z-prefixed form.
        If controlli() = 0 Then
            ' Only the issue path runs ControlloIntegrità on "Fatture". A False result leaves
            ' silently, which also skips the ReFunControlli reset at the end.
            If ControlloIntegrità("Fatture", TextBoxiContabilità.Text) = False Then
                Exit Sub
            End If
            If TextBoxiContabilità.Text = "0" Then
                InsDDT.MdiParent = Me
                InsDDT.Show()
            Else
                zInsDDT.MdiParent = Me
                zInsDDT.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ' ReFunControlli is cleared whichever branch ran, whether a form opened or the database
        ' message was shown.
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Uses the same routing as the issue menu, but without the integrity check.
    ''' </summary>
    Private Sub ModificaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModificaToolStripMenuItem.Click

        Audio("Click")

        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                ModDDT.MdiParent = Me
                ModDDT.Show()
            Else
                zModDDT.MdiParent = Me
                zModDDT.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Uses the same routing between DelDDT and zDelDDT as the other file-menu handlers.
    ''' </summary>
    Private Sub CancellaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancellaToolStripMenuItem.Click
        Audio("Click")

        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                DelDDT.MdiParent = Me
                DelDDT.Show()
            Else
                zDelDDT.MdiParent = Me
                zDelDDT.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0

    End Sub

    ''' <summary>
    ''' Uses the same routing between VisualDDT and zVisualDDT as the other file-menu handlers.
    ''' </summary>
    Private Sub ListaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListaToolStripMenuItem.Click
        Audio("Click")

        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                VisualDDT.MdiParent = Me
                VisualDDT.Show()
            Else
                zVisualDDT.MdiParent = Me
                zVisualDDT.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ' ***********************************    MENU INTERNET   ********************************************************

    Private Sub AssistenzaRemotaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AssistenzaRemotaToolStripMenuItem.Click
        Audio("Click")

        ' The assistance program must sit in the application folder. When it is missing, only the
        ' message is shown and nothing is logged.
        If Not File.Exists(Application.StartupPath + "/TORVALIOAssistenza.exe") Then
            MsgBox("Il supporto per l'assistenza remota non è stato installato." + vbCr + vbCr + "Scaricare il supporto dal link http://fornitore.example/servizi/assistenzaremota/TORVALIOAssistenza.exe" + vbCr + vbCr + "Oppure contattare il fornitore al numero telefonico 000/1111111 o via e-mail all'indirizzo di posta elettronica info@fornitore.example", MsgBoxStyle.Critical)
        Else
            ' A missing connection only produces a warning. The program is still started and the
            ' operation is still logged.
            If InternetCheck = 0 Then MsgBox("Il Supporto per l'Assistenza Remota sarà aperto" & vbCrLf & "ma non risulta nessuna connesisone Internet.", MsgBoxStyle.Critical)
            System.Diagnostics.Process.Start(Application.StartupPath + "/TORVALIOAssistenza.exe", "open")

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' The log entry goes to the database named in TextBox5 through a separate Jet
            ' connection, not through objConnection.
            Dim ConnectionSMS As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
            Dim sSql As String
            Dim oCmd04 As OleDbCommand
            Dim oDr04 As OleDbDataAdapter

            If ConnectionSMS.State = ConnectionState.Closed Then
                ConnectionSMS.Open()
            End If
            '*****           SALVA SU OPERAZIONI
            Dim txtmemostampe As String = TextBox6.Text
            ' Single quotes are doubled so that the user name from TextBox6 can sit inside the SQL
            ' literal, so O'Neil becomes O''Neil.
            txtmemostampe = txtmemostampe.Replace("'", "''")
            ' Date and time are written as text. Ora is built from Hour and Minute with no
            ' padding, so 9:05 is stored as "9:5".
            sSql = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Avviato il procedimento per l''assistenza remota','" & txtmemostampe & "');"
            oCmd04 = New OleDbCommand(sSql, ConnectionSMS)
            oDr04 = oCmd04.ExecuteScalar


            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If ConnectionSMS.State = ConnectionState.Open Then
                ConnectionSMS.Close()
            End If
        End If


    End Sub


    ''' <summary>
    ''' Each module check opens and closes objConnection itself. ModuloMenuOculista runs last and
    ''' reads FatturazioneElettronicaToolStripMenuItem.Enabled, so its outcome depends on that
    ''' item's state at the moment it runs.
    ''' </summary>
    Private Sub controlloMODULI()

        ModuloFidelity()
        ModuloPrimaNota()
        ModuloFatturePlus()

        ModuloRicercaOnLine()
        ModuloFattureOnLine()
        ModuloSMS()
        ModuloMarketing()
        ModuloBuste()
        ModuloMerceOrdinata()
        ModuloMenuOculista()
    End Sub

    Private Sub ModuloMenuOculista()
        ' With On Error Resume Next, a failing step is skipped. If DatiSoftware has no row,
        ' SblockoModuli stays Nothing, which compares equal to "" and so unequal to the zero
        ' string. ControlloModuli then stays 0, leaving the item disabled unless the extra
        ' permission applies.
        On Error Resume Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSql As String
        Dim oCmd04 As OleDbCommand
        Dim oDr04 As OleDbDataReader
        Dim SblockoModuli As String
        Dim DataSblocco As Date
        Dim ControlloModuli As Integer

        ' Only the row with ID 0 is read. DataSblocco is read here but used only by ModuloBuste.
        sSql = "SELECT Sblocco,DataInstall FROM DatiSoftware WHERE ID=0"
        oCmd04 = New OleDbCommand(sSql, objConnection)
        oDr04 = oCmd04.ExecuteReader()
        oDr04.Read()
        SblockoModuli = oDr04(0).ToString
        DataSblocco = oDr04(1)
        oDr04.Close()

        ' The expected Note1 wraps "MOC" between two copies of Sblocco, so Sblocco "AB12" gives
        ' 'AB12MOCAB12'. The check below needs exactly one matching row, so two duplicate rows
        ' fail it.
        sSql = "SELECT Count(*) FROM Table19 WHERE (CODICE='MO' AND CampoA1='M') and Note1='" & SblockoModuli & "MOC" & SblockoModuli & "'"

        oCmd04 = New OleDbCommand(sSql, objConnection)
        oDr04 = oCmd04.ExecuteReader()
        oDr04.Read()
        ControlloModuli = oDr04(0)
        oDr04.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If ControlloModuli = 1 Or SblockoModuli = "0000000000" Then
            OculistaToolStripMenuItem.Enabled = True
            ' The all-zero Sblocco enables Oculista but labels it "(Mod Agg)" and disables
            ' ToolStripMenuItem70. In the Else branch ControlloModuli is already 1, so
            ' ToolStripMenuItem70 is enabled there. When the module is not licensed,
            ' ToolStripMenuItem70 is left as it was.
            If SblockoModuli = "0000000000" Then
                OculistaToolStripMenuItem.Text = "Oculista (Mod Agg)"
                ToolStripMenuItem70.Enabled = False
            Else
                OculistaToolStripMenuItem.Text = "Oculista"
                If ControlloModuli = 1 Or FatturazioneElettronicaToolStripMenuItem.Enabled Then
                    ToolStripMenuItem70.Enabled = True
                End If
            End If
        Else
            OculistaToolStripMenuItem.Enabled = False
            OculistaToolStripMenuItem.Text = "Oculista (Mod Agg)"
        End If
        ' PermessoStraordinarioDiUtilizzo runs after the license logic and can only enable items,
        ' overriding a disabled state set above.
        If PermessoStraordinarioDiUtilizzo("MenuOculista") Then
            OculistaToolStripMenuItem.Enabled = True
            ToolStripMenuItem70.Enabled = True
        End If
    End Sub

    Private Sub ModuloMerceOrdinata()


        On Error Resume Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSql As String
        Dim oCmd04 As OleDbCommand
        Dim oDr04 As OleDbDataReader
        Dim SblockoModuli As String
        Dim DataSblocco As Date
        Dim ControlloModuli As Integer

        sSql = "SELECT Sblocco,DataInstall FROM DatiSoftware WHERE ID=0"
        oCmd04 = New OleDbCommand(sSql, objConnection)
        oDr04 = oCmd04.ExecuteReader()
        oDr04.Read()
        SblockoModuli = oDr04(0).ToString
        DataSblocco = oDr04(1)
        oDr04.Close()

        ' Sblocco first has A replaced by E, then G replaced by Z, and then "MOLI" is appended.
        ' For example "GA12" becomes 'ZE12MOLI'. The two replacements do not interact because E
        ' and Z are not themselves replaced.
        sSql = "SELECT Count(*) FROM Table19 WHERE (CODICE='MO' AND CampoA1='33') and Note1='" & SblockoModuli.Replace("A", "E").Replace("G", "Z") & "MOLI'"

        oCmd04 = New OleDbCommand(sSql, objConnection)
        oDr04 = oCmd04.ExecuteReader()
        oDr04.Read()
        ControlloModuli = oDr04(0)
        oDr04.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If ControlloModuli = 1 Or SblockoModuli = "0000000000" Then
            MerceOrdinataToolStripMenuItem.Enabled = True
            ' TextBoxModAggMerceOrdinata mirrors the menu state as "SI" or "NO" for other code on
            ' the form to read.
            TextBoxModAggMerceOrdinata.Text = "SI"
            If SblockoModuli = "0000000000" Then
                MerceOrdinataToolStripMenuItem.Text = "Merce Ordinata (Mod Agg)"
            Else
                MerceOrdinataToolStripMenuItem.Text = "Merce Ordinata"
            End If
        Else
            MerceOrdinataToolStripMenuItem.Enabled = False
            MerceOrdinataToolStripMenuItem.Text = "Merce Ordinata (Mod Agg)"
            TextBoxModAggMerceOrdinata.Text = "NO"
        End If
        If PermessoStraordinarioDiUtilizzo("MerceOrdinata") Then
            MerceOrdinataToolStripMenuItem.Enabled = True
            TextBoxModAggMerceOrdinata.Text = "SI"
        End If


    End Sub

    Private Sub ModuloBuste()


        On Error Resume Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSql As String
        Dim oCmd04 As OleDbCommand
        Dim oDr04 As OleDbDataReader
        Dim SblockoModuli As String
        Dim DataSblocco As Date
        Dim ControlloModuli As Integer

        sSql = "SELECT Sblocco,DataInstall FROM DatiSoftware WHERE ID=0"
        oCmd04 = New OleDbCommand(sSql, objConnection)
        oDr04 = oCmd04.ExecuteReader()
        oDr04.Read()
        SblockoModuli = oDr04(0).ToString
        DataSblocco = oDr04(1)
        oDr04.Close()

        sSql = "SELECT Count(*) FROM Table19 WHERE (CODICE='BL' AND CampoA1='X') and Note3='" & SblockoModuli.Replace("O", "T").Replace("I", "U") & "BL'"

        oCmd04 = New OleDbCommand(sSql, objConnection)
        oDr04 = oCmd04.ExecuteReader()
        oDr04.Read()
        ControlloModuli = oDr04(0)
        oDr04.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Installations with DataInstall before 1 January 2015 are also enabled. "01/01/2015"
        ' reads the same whether the day or the month comes first. If reading DataInstall fails,
        ' DataSblocco keeps its default of year 1, so this condition holds.
        If ControlloModuli = 1 Or SblockoModuli = "0000000000" Or DataSblocco < CDate("01/01/2015") Then
            SituazioneBusteToolStripMenuItem.Enabled = True
            TextBoxModAggBuste.Text = "SI"
            If SblockoModuli = "0000000000" Then
                SituazioneBusteToolStripMenuItem.Text = "Situazione Buste (Mod Agg)"
                ' The all-zero Sblocco gets "NI", a third value distinct from "SI" and "NO".
                TextBoxModAggBuste.Text = "NI"
            Else
                SituazioneBusteToolStripMenuItem.Text = "Situazione Buste"
            End If
        Else
            SituazioneBusteToolStripMenuItem.Enabled = False
            SituazioneBusteToolStripMenuItem.Text = "Situazione Buste (Mod Agg)"
            TextBoxModAggBuste.Text = "NO"
        End If
        If PermessoStraordinarioDiUtilizzo("Buste") Then
            SituazioneBusteToolStripMenuItem.Enabled = True
            TextBoxModAggBuste.Text = "SI"
        End If


    End Sub

    Private Sub ModuloMarketing()

        On Error Resume Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSql As String
        Dim oCmd04 As OleDbCommand
        Dim oDr04 As OleDbDataReader
        Dim SblockoModuli As String
        Dim ControlloModuli As Integer
        sSql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        oCmd04 = New OleDbCommand(sSql, objConnection)
        oDr04 = oCmd04.ExecuteReader()
        oDr04.Read()
        SblockoModuli = oDr04(0).ToString
        oDr04.Close()

        ' The expected Note3 is Sblocco wrapped in "M" on each side, matched together with CODICE
        ' 'MM' and CampoA3 'M'.
        sSql = "SELECT Count(*) FROM Table19 WHERE (CODICE='MM' AND CampoA3='M') and Note3='M" & SblockoModuli & "M'"
        oCmd04 = New OleDbCommand(sSql, objConnection)
        oDr04 = oCmd04.ExecuteReader()
        oDr04.Read()
        ControlloModuli = oDr04(0)
        oDr04.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        If ControlloModuli = 1 Or SblockoModuli = "0000000000" Then
            StatisticheVenditeToolStripMenuItem.Enabled = True
            ' StatisticheMerceToolStripMenuItem is hidden while the marketing items are available
            ' and shown while they are disabled.
            StatisticheMerceToolStripMenuItem.Visible = False
            ToolStripMenuItem29.Enabled = True
            GestioneOfferteToolStripMenuItem.Enabled = True
            NuovoVolantinoToolStripMenuItem.Enabled = True
            ' Only the all-zero case changes the labels here. The licensed case leaves whatever
            ' text the items already have.
            If SblockoModuli = "0000000000" Then
                StatisticheVenditeToolStripMenuItem.Text = "Marketing & Statistiche (Mod Agg)"
                ToolStripMenuItem29.Text = "Volantini Promozionali (Mod Agg)"
            End If
        Else
            StatisticheVenditeToolStripMenuItem.Enabled = False
            StatisticheMerceToolStripMenuItem.Visible = True
            StatisticheVenditeToolStripMenuItem.Text = "Marketing & Statistiche (Mod Agg)"
            ToolStripMenuItem29.Text = "Volantini Promozionali (Mod Agg)"
            GestioneOfferteToolStripMenuItem.Enabled = False
            NuovoVolantinoToolStripMenuItem.Enabled = False

        End If
        ' Extra permission enables all of the marketing items and hides StatisticheMerce, as the
        ' licensed branch does.
        If PermessoStraordinarioDiUtilizzo("Marketing") Then
            StatisticheVenditeToolStripMenuItem.Enabled = True
            StatisticheMerceToolStripMenuItem.Visible = False
            ToolStripMenuItem29.Enabled = True
            GestioneOfferteToolStripMenuItem.Enabled = True
            NuovoVolantinoToolStripMenuItem.Enabled = True

        End If

    End Sub

    Private Sub ModuloSMS()
        On Error Resume Next

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSql As String
        Dim oCmd04 As OleDbCommand
        Dim oDr04 As OleDbDataReader
        Dim SblockoModuli As String
        Dim ControlloModuli As Integer
        sSql = "SELECT Sblocco FROM DatiSoftware WHERE ID=0"
        oCmd04 = New OleDbCommand(sSql, objConnection)
        oDr04 = oCmd04.ExecuteReader()
        oDr04.Read()
        SblockoModuli = oDr04(0).ToString
        oDr04.Close()

        ' The key is Sblocco followed by "ZAK" in Note2. Unlike the other modules, neither the
        ' all-zero Sblocco nor PermessoStraordinarioDiUtilizzo enables SMS.
        sSql = "SELECT Count(*) FROM Table19 WHERE (CODICE='6GR' AND CampoA2='5') and Note2='" & SblockoModuli & "ZAK'"
        oCmd04 = New OleDbCommand(sSql, objConnection)
        oDr04 = oCmd04.ExecuteReader()
        oDr04.Read()
        ControlloModuli = oDr04(0)
        oDr04.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If ControlloModuli = 1 Then

            ' TextBoxSMS is set to "1" before the file check, because ControllaFileSMSIniziale
            ' shows its missing-file messages and returns False only when TextBoxSMS is "1".
            TextBoxSMS.Text = "1"
            If ControllaFileSMSIniziale() = True Then
                ' Runs when the files exist or their downloads were started. In the second case
                ' they may still be missing at this point.
                TabSMS()
                DBonlineSMS()
            Else
                TextBoxSMS.Text = "0"
                SMSToolStripMenuItem.Text = "Invio SMS (Mod Agg)"
            End If
        Else
            TextBoxSMS.Text = "0"
            SMSToolStripMenuItem.Text = "Invio SMS (Mod Agg)"

        End If

    End Sub

    ''' <summary>
    ''' On the first run, copies the main database from TextBox5 into SMSonLine and empties its
    ''' Anagrafica. On later runs, only empties Anagrafica again. A failing copy, for example when
    ''' the SMSonLine folder is absent, raises an exception to the caller.
    ''' </summary>
    Private Sub DBonlineSMS()
        ' *****************  DB COPIA PER ONLINE

        If Not File.Exists(Application.StartupPath + "\SMSonLine\Database.mdb") Then
            System.IO.File.Copy(TextBox5.Text, Application.StartupPath + "\SMSonLine\Database.mdb")

            Dim ConnectionSMS As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\SMSonLine\Database.mdb" & ";Persist Security Info=False")
            Dim sSql As String = ""
            Dim oCmd04 As OleDbCommand
            Dim oDr04 As OleDbDataAdapter

            If ConnectionSMS.State = ConnectionState.Closed Then
                ConnectionSMS.Open()
            End If
            Try

                '*******************     pulisce la tabella anagrafiche
                '*********    senza questo non scrive bene il recordcount nell'sms_pub
                sSql = "DELETE * FROM Anagrafica"
                oCmd04 = New OleDbCommand(sSql, ConnectionSMS)
                oDr04 = oCmd04.ExecuteScalar

                ' This runs inside a Try that has only a Finally, so an error from this statement
                ' closes the connection and then propagates to the caller.
                sSql = "Alter Table Anagrafica Customer MODIFY Addr int"
                oCmd04 = New OleDbCommand(sSql, ConnectionSMS)
                oDr04 = oCmd04.ExecuteScalar

            Finally
                If ConnectionSMS.State = ConnectionState.Open Then
                    ConnectionSMS.Close()
                End If
            End Try
        Else
            Dim ConnectionSMS As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\SMSonLine\Database.mdb" & ";Persist Security Info=False")
            Dim sSql As String = ""
            Dim oCmd04 As OleDbCommand
            Dim oDr04 As OleDbDataAdapter

            If ConnectionSMS.State = ConnectionState.Closed Then
                ConnectionSMS.Open()
            End If

            '*******************     pulisce la tabella anagrafiche
            '*********    senza questo non scrive bene il recordcount nell'sms_pub
            sSql = "DELETE * FROM Anagrafica"
            oCmd04 = New OleDbCommand(sSql, ConnectionSMS)
            oDr04 = oCmd04.ExecuteScalar

            If ConnectionSMS.State = ConnectionState.Open Then
                ConnectionSMS.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works on Database.mdb in the application folder and stores TextBox5's path in row 0 of table
    ''' SMS. When row 0 does not exist, the UPDATE changes nothing and raises no error.
    ''' </summary>
    Sub TabSMS()
        Dim ConnectionSMS As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb" & ";Persist Security Info=False")
        Dim sSql As String
        Try
            If ConnectionSMS.State = ConnectionState.Closed Then
                ConnectionSMS.Open()
            End If
            sSql = "SELECT count(*) FROM SMS"
            Dim oCmd01 As New OleDbCommand(sSql, ConnectionSMS)

            Dim oDr As OleDbDataReader = oCmd01.ExecuteReader
            oDr.Read()
            ' The count is not used further. A missing SMS table makes this query throw, which
            ' sends control to the Catch that creates the table.
            Dim valore = oDr.Item(0)
            oDr.Close()

            sSql = "UPDATE SMS SET Percorso=? WHERE ID=0"
            Dim oCmd03 As New OleDbCommand(sSql, ConnectionSMS)
            oCmd03.Parameters.AddWithValue("@Percorso", TextBox5.Text)
            Dim oDr03 As OleDbDataAdapter
            oDr03 = oCmd03.ExecuteScalar
            If ConnectionSMS.State = ConnectionState.Open Then
                ConnectionSMS.Close()
            End If

        Catch ex As Exception
            ' The connection is reopened only if the failure happened before or during Open.
            If ConnectionSMS.State = ConnectionState.Closed Then
                ConnectionSMS.Open()
            End If
            ' Percorso is a memo column, so long paths fit. If the table already exists, this
            ' statement throws out of TabSMS.
            sSql = "create table SMS (ID int primary key, Percorso memo)"
            Dim oCmd02 As New OleDbCommand(sSql, ConnectionSMS)
            Dim oDr02 As OleDbDataAdapter
            oDr02 = oCmd02.ExecuteScalar

            sSql = "INSERT INTO SMS (ID, Percorso) VALUES (0,?)"
            Dim oCmd03 As New OleDbCommand(sSql, ConnectionSMS)
            oCmd03.Parameters.AddWithValue("@Percorso", TextBox5.Text)
            Dim oDr03 As OleDbDataAdapter
            oDr03 = oCmd03.ExecuteScalar

            If ConnectionSMS.State = ConnectionState.Open Then
                ConnectionSMS.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Points row 0 of SMS at the SMSonLine copy. The next TabSMS call writes TextBox5's path back.
    ''' </summary>
    Public Sub PreparaPerSMSOnLine()

        Dim ConnectionSMS As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb" & ";Persist Security Info=False")
        Dim sSql As String = ""
        Dim oCmd04 As OleDbCommand
        Dim oDr04 As OleDbDataAdapter

        If ConnectionSMS.State = ConnectionState.Closed Then
            ConnectionSMS.Open()
        End If
        sSql = "UPDATE SMS SET Percorso=? WHERE ID=0"
        oCmd04 = New OleDbCommand(sSql, ConnectionSMS)
        oCmd04.Parameters.AddWithValue("@Percorso", Application.StartupPath & "\SMSonLine\Database.mdb")
        oDr04 = oCmd04.ExecuteScalar

        If ConnectionSMS.State = ConnectionState.Open Then
            ConnectionSMS.Close()
        End If


    End Sub

    ''' <summary>
    ''' Checks Sms_Pub.exe, its .config and Dati_SMS.mdb in that order, and downloads each missing
    ''' one synchronously when online. When offline, it returns False only if TextBoxSMS is "1".
    ''' Otherwise it continues and can return True with files still missing. Any exception,
    ''' including a failed download, returns False.
    ''' </summary>
    Function ControllaFileSMS()

        Try
            If Not File.Exists(Application.StartupPath + "\Sms_Pub.exe") Then
                ConnessioneInternet()
                ' A modem, LAN or proxy flag in the StatoInternet set by ConnessioneInternet counts
                ' as usable, and any other state is treated as offline. And/Or do not short-circuit, which is
                ' harmless here because both sides are plain field reads.
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    downloadSMS1()

                Else
                    If TextBoxSMS.Text = "1" Then
                        MsgBox("ATTENZIONE!!!" + vbCr + "Impossibile trovare il file Sms_Pub.exe" + vbCr + "Il menu SMS sarà inattivo." + vbCr + vbCr + "Per risolvere il problema collegare i pc ad internet e riavviare il software." + vbCr + "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                        Return False
                    End If
                End If
            End If
            If Not File.Exists(Application.StartupPath + "\Sms_Pub.exe.config") Then
                ConnessioneInternet()
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    downloadSMS2()

                Else
                    ' If TextBoxSMS is not "1" while files are missing offline, the check goes on
                    ' to the next file without a message.
                    If TextBoxSMS.Text = "1" Then     '-servirebbe per evitare che venga effettuato il controllo quando si entra nel solftware e stanno caricando le finestre mdi
                        MsgBox("ATTENZIONE!!!" + vbCr + "Impossibile trovare il file Sms_Pub.exe.config" + vbCr + "Il menu SMS sarà inattivo." + vbCr + vbCr + "Per risolvere il problema collegare i pc ad internet e riavviare il software." + vbCr + "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                        Return False
                    End If
                End If

            End If
            If Not File.Exists(Application.StartupPath + "\Dati_SMS.mdb") Then
                ConnessioneInternet()
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    downloadSMS3()
                Else
                    If TextBoxSMS.Text = "1" Then
                        MsgBox("ATTENZIONE!!!" + vbCr + "Impossibile trovare il file Dati_SMS.mdb" + vbCr + "Il menu SMS sarà inattivo." + vbCr + vbCr + "Per risolvere il problema collegare i pc ad internet e riavviare il software." + vbCr + "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                        Return False
                    End If

                End If
            End If
            Return True
        Catch ex As Exception
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Follows the same sequence as ControllaFileSMS but hands each download to BackgroundWorker4,
    ''' 5 or 6 and skips a worker that is already busy. It returns True without waiting for those
    ''' workers to finish.
    ''' </summary>
    Function ControllaFileSMSIniziale()
        Try
            If Not File.Exists(Application.StartupPath + "\Sms_Pub.exe") Then
                ConnessioneInternet()
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    If Not BackgroundWorker4.IsBusy Then
                        BackgroundWorker4.RunWorkerAsync()
                    End If
                Else
                    If TextBoxSMS.Text = "1" Then
                        MsgBox("ATTENZIONE!!!" + vbCr + "Impossibile trovare il file Sms_Pub.exe" + vbCr + "Il menu SMS sarà inattivo." + vbCr + vbCr + "Per risolvere il problema collegare i pc ad internet e riavviare il software." + vbCr + "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                        Return False
                    End If
                End If
            End If
            If Not File.Exists(Application.StartupPath + "\Sms_Pub.exe.config") Then
                ConnessioneInternet()
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    If Not BackgroundWorker5.IsBusy Then
                        BackgroundWorker5.RunWorkerAsync()
                    End If
                Else
                    If TextBoxSMS.Text = "1" Then     '-servirebbe per evitare che venga effettuato il controllo quando si entra nel solftware e stanno caricando le finestre mdi
                        MsgBox("ATTENZIONE!!!" + vbCr + "Impossibile trovare il file Sms_Pub.exe.config" + vbCr + "Il menu SMS sarà inattivo." + vbCr + vbCr + "Per risolvere il problema collegare i pc ad internet e riavviare il software." + vbCr + "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                        Return False
                    End If
                End If

            End If
            If Not File.Exists(Application.StartupPath + "\Dati_SMS.mdb") Then
                ConnessioneInternet()
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    If Not BackgroundWorker6.IsBusy Then
                        BackgroundWorker6.RunWorkerAsync()
                    End If
                Else
                    If TextBoxSMS.Text = "1" Then
                        MsgBox("ATTENZIONE!!!" + vbCr + "Impossibile trovare il file Dati_SMS.mdb" + vbCr + "Il menu SMS sarà inattivo." + vbCr + vbCr + "Per risolvere il problema collegare i pc ad internet e riavviare il software." + vbCr + "oppure contattare il fornitore al numero 000/2222222", MsgBoxStyle.Critical)
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Return False

        End Try
    End Function


    ''' <summary>
    ''' Saves into the application folder under the same name that the existence checks look for. An
    ''' exception here reaches ControllaFileSMS's Catch, which returns False.
    ''' </summary>
    Private Sub downloadSMS1()
        Dim serverUri As String
        serverUri = "http://www.updates.example/public/Software/Sms_Pub.exe"
        TCP00.DownloadFile(serverUri, Application.StartupPath & "\" & "Sms_Pub.exe")
    End Sub

    ''' <summary>
    ''' Fetches Sms_Pub.exe.config, which is the second file that ControllaFileSMS checks for.
    ''' </summary>
    Private Sub downloadSMS2()
        Dim serverUri As String
        serverUri = "http://www.updates.example/public/Software/Sms_Pub.exe.config"
        TCP00.DownloadFile(serverUri, Application.StartupPath & "\" & "Sms_Pub.exe.config")
    End Sub

    ''' <summary>
    ''' Fetches Dati_SMS.mdb, which is the last of the three files that ControllaFileSMS requires.
    ''' </summary>
    Private Sub downloadSMS3()
        Dim serverUri As String
        serverUri = "http://www.updates.example/public/Software/Dati_SMS.mdb"
        TCP00.DownloadFile(serverUri, Application.StartupPath & "\" & "Dati_SMS.mdb")
    End Sub
End Class
