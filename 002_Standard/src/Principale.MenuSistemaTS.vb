' Menu, button and timer handlers of the main MDI window that open its child forms, mostly after a
' database check, plus helpers that keep a seen flag per code in an Access table, refresh the
' program's config file from the web and probe a spreadsheet and a MySQL table. Most handlers call
' controlli() and go on only when it returns 0, warn otherwise, then set the shared ReFunControlli
' back to 0 on either branch. Many also need ControlloIntegrità to pass and TextBoxiAccount or
' TextBoxiContabilità to read "0". Closing a default form instance before showing it makes the
' next reference build a new one, so those forms reopen fresh, while handlers without Close bring
' back the instance already open. Database connections are built on each call from the paths and
' credentials held in the window's text boxes.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Net
Imports System.Net.Sockets
Imports MySql.Data.MySqlClient

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clause of its Click handler below can bind to it; its
    ''' visibility is driven by ToolStripMenuItem53.
    ''' </summary>
    Friend WithEvents VisualOperazioniToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem


    ''' <summary>
    ''' Regolamento is not made an MDI child, so it opens as a separate window; Close first makes it
    ''' reopen as a new instance.
    ''' </summary>
    Private Sub ToolStripMenuItem62_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem62.Click
        If controlli() = 0 Then
            Regolamento.Close()
            Regolamento.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' No Close here: if RaccoltaPunti is already open, Show brings back the same instance with its
    ''' current state. RitiraPremi and PromozioneBonus below work the same way.
    ''' </summary>
    Private Sub ToolStripMenuItem63_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem63.Click
        If controlli() = 0 Then
            RaccoltaPunti.MdiParent = Me
            RaccoltaPunti.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Asks first and opens the prize shop's site only on Yes; Process.Start with a web address
    ''' hands it to the shell, which opens the default browser. No database check is needed.
    ''' </summary>
    Private Sub ToolStripMenuItem64_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem64.Click
        If MsgBox("Potrai scegliere i tuoi Premi dal sito Amazon.it secondo le modalità indicate nel 'Regolamento'." & vbNewLine & "Aprire il sito Amazon?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            System.Diagnostics.Process.Start("https://www.amazon.it/")
        End If
    End Sub

    Private Sub ToolStripMenuItem65_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem65.Click
        If controlli() = 0 Then
            RitiraPremi.MdiParent = Me
            RitiraPremi.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripMenuItem66_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem66.Click
        If controlli() = 0 Then
            PromozioneBonus.MdiParent = Me
            PromozioneBonus.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Tells whether the item Codice has already been seen, from the Novità table of the Access
    ''' file named in TextBox5. A code not yet in the table is inserted as unseen, so a first call
    ''' both registers it and returns False. Example: Codice 17 absent → row (17,0) inserted →
    ''' False; after NovitàStop(17) the next call finds Visualizzato 1 → True.
    ''' </summary>
    Public Function Novità(Codice) As Boolean

        Dim OldConnectionCliM As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")
        Novità = False

        Dim ConnectionCliM As OleDbConnection
        Dim filerCliM As String
        Dim dataadapterCliM As OleDbDataAdapter
        Dim commandCliM As OleDbCommand
        Dim rs As OleDbDataReader
        Dim irecord
        Dim visualizzato = 0

        Try
            If OldConnectionCliM.State = ConnectionState.Closed Then
                OldConnectionCliM.Open()
            End If

            ' The count comes first so the read of Visualizzato runs only when a row exists and
            ' Read has a record to land on. Codice is bound as a string to the positional "?"
            ' parameter.
            filerCliM = "SELECT count(*) FROM Novità WHERE Codice=?"
            commandCliM = New OleDbCommand(filerCliM, OldConnectionCliM)
            commandCliM.Parameters.AddWithValue("?", Convert.ToString(Codice))
            rs = commandCliM.ExecuteReader
            rs.Read()
            irecord = rs(0)
            rs.Close()

            If irecord > 0 Then

                filerCliM = "SELECT Visualizzato FROM Novità WHERE Codice=?"
                Dim commandCliM0 As New OleDbCommand(filerCliM, OldConnectionCliM)
                commandCliM0.Parameters.AddWithValue("?", Convert.ToString(Codice))
                Dim rs0 As OleDbDataReader = commandCliM0.ExecuteReader
                rs0.Read()

                ' Any nonzero Visualizzato counts as seen; only 0 gives False.
                If rs0(0) = 0 Then
                    Novità = False
                Else
                    Novità = True
                End If
                rs0.Close()

            Else

                ' New codes start with Visualizzato 0, so they stay news until NovitàStop marks
                ' them.
                filerCliM = "INSERT INTO Novità (Codice,Visualizzato) VALUES (?,0)"
                Dim commandCliM0 As New OleDbCommand(filerCliM, OldConnectionCliM)
                commandCliM0.Parameters.AddWithValue("?", Convert.ToString(Codice))
                Dim dataadapterCliM0 As OleDbDataAdapter = commandCliM0.ExecuteScalar
                Novità = False
            End If

        Finally
            ' Runs whether the queries succeed or throw; with no Catch, an error still reaches the
            ' caller after the connection is closed.
            If OldConnectionCliM.State = ConnectionState.Open Then
                OldConnectionCliM.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Marks Codice as seen by setting Visualizzato to 1, which makes later Novità calls for it
    ''' return True. A code with no row is matched by no row, so nothing changes for it.
    ''' </summary>
    Public Sub NovitàStop(Codice)

        Dim OldConnectionCliM As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + TextBox5.Text + ";Persist Security Info=False")

        Dim ConnectionCliM As OleDbConnection
        Dim filerCliM As String
        Dim dataadapterCliM As OleDbDataAdapter
        Dim commandCliM As OleDbCommand
        Dim rs As OleDbDataReader
        Dim irecord
        Dim visualizzato = 0

        If OldConnectionCliM.State = ConnectionState.Closed Then
            OldConnectionCliM.Open()
        End If

        filerCliM = "UPDATE Novità SET Visualizzato=1 WHERE Codice=?"
        commandCliM = New OleDbCommand(filerCliM, OldConnectionCliM)
        commandCliM.Parameters.AddWithValue("?", Convert.ToString(Codice))
        dataadapterCliM = commandCliM.ExecuteScalar

        If OldConnectionCliM.State = ConnectionState.Open Then
            OldConnectionCliM.Close()
        End If

    End Sub

    ''' <summary>
    ''' Needs the "MutliAccount" integrity check as well; when TextBoxiAccount is not "0" nothing
    ''' opens and no message is shown.
    ''' </summary>
    Private Sub VisualOperazioniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VisualOperazioniToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If ControlloIntegrità("MutliAccount", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                VisualProOperazioni.Close()
                VisualProOperazioni.MdiParent = Me
                VisualProOperazioni.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub


    ''' <summary>
    ''' Keeps this entry shown exactly when ToolStripMenuItem53 is shown.
    ''' </summary>
    Private Sub ToolStripMenuItem53_VisibleChanged(sender As Object, e As EventArgs) Handles ToolStripMenuItem53.VisibleChanged
        If ToolStripMenuItem53.Visible Then
            VisualOperazioniToolStripMenuItem.Visible = True
        Else
            VisualOperazioniToolStripMenuItem.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Opens without any database check.
    ''' </summary>
    Private Sub PartnersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PartnersToolStripMenuItem.Click
        Call Audio("Click")
        Partners.Close()
        Partners.MdiParent = Me
        Partners.Show()
    End Sub

    ''' <summary>
    ''' Same gate as the other data-sending entries below: database check, the "Fatture" integrity
    ''' check, then TextBoxiAccount must be "0".
    ''' </summary>
    Private Sub DatiPropietarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DatiPropietarioToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If ControlloIntegrità("Fatture", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                SistemaTSdati.Close()
                SistemaTSdati.MdiParent = Me
                SistemaTSdati.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Closing first rebuilds SistemaTSGestione, so a send always starts from a new form.
    ''' </summary>
    Private Sub InvioDatiToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InvioDatiToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If ControlloIntegrità("Fatture", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                SistemaTSGestione.Close()
                SistemaTSGestione.MdiParent = Me
                SistemaTSGestione.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub InvioRapidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InvioRapidoToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If ControlloIntegrità("Fatture", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                SistemaTSRapido.Close()
                SistemaTSRapido.MdiParent = Me
                SistemaTSRapido.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Opens the channel form with no database check, rebuilt each time by the Close before Show.
    ''' </summary>
    Private Sub PictureBox3_Click(sender As Object, e As EventArgs) Handles PictureBox3.Click
        CanaleTORVALIO.Close()
        CanaleTORVALIO.MdiParent = Me
        CanaleTORVALIO.Show()
    End Sub

    ''' <summary>
    ''' Replaces the config file next to the executable with a freshly downloaded copy. The download
    ''' is written to a .temp file first, so the live config is touched only once a download has
    ''' arrived.
    ''' </summary>
    Private Sub downloadConfig()

        ' A leftover temp from an earlier run is removed first, so a failed download can't install
        ' an old file.
        If System.IO.File.Exists(Application.StartupPath & "\CyraTro.exe.config.temp") Then
            System.IO.File.Delete(Application.StartupPath & "\CyraTro.exe.config.temp")
        End If

        Try
            Dim urlOU

            urlOU = "http://www.software-updates.example/public/Software/CyraTro/CyraTro.exe.config.zip"

            ' Download errors are swallowed; the only sign of success is the temp file existing
            ' afterwards.
            TCP00A.Dispose()
            TCP00A.DownloadFile(urlOU, Application.StartupPath & "\CyraTro.exe.config.temp")
            TCP00A.Dispose()
        Catch ex As Exception

        End Try


        Try
            ' Case with an existing config: delete it, copy the temp into its place, remove the
            ' temp. The temp is then gone, so the next block skips.
            If System.IO.File.Exists(Application.StartupPath & "\CyraTro.exe.config.temp") Then
                If System.IO.File.Exists(Application.StartupPath & "\CyraTro.exe.config") Then
                    System.IO.File.Delete(Application.StartupPath & "\CyraTro.exe.config")
                    System.IO.File.Copy(Application.StartupPath & "\CyraTro.exe.config.temp", Application.StartupPath & "\CyraTro.exe.config")
                    System.IO.File.Delete(Application.StartupPath & "\CyraTro.exe.config.temp")
                End If
            End If
            ' Case with no config yet: the temp is copied straight into place. When the first
            ' block already ran, the temp no longer exists and this is skipped.
            If System.IO.File.Exists(Application.StartupPath & "\CyraTro.exe.config.temp") Then
                If System.IO.File.Exists(Application.StartupPath & "\CyraTro.exe.config") Then
                    System.IO.File.Delete(Application.StartupPath & "\CyraTro.exe.config")
                End If
                System.IO.File.Copy(Application.StartupPath & "\CyraTro.exe.config.temp", Application.StartupPath & "\CyraTro.exe.config")
                System.IO.File.Delete(Application.StartupPath & "\CyraTro.exe.config.temp")
            End If
        Catch ex As Exception
            ' After a failure in the steps above, the same replacement is tried once more; an
            ' error here is not caught and reaches the caller.
            If System.IO.File.Exists(Application.StartupPath & "\CyraTro.exe.config.temp") Then
                If System.IO.File.Exists(Application.StartupPath & "\CyraTro.exe.config") Then
                    System.IO.File.Delete(Application.StartupPath & "\CyraTro.exe.config")
                End If
                System.IO.File.Copy(Application.StartupPath & "\CyraTro.exe.config.temp", Application.StartupPath & "\CyraTro.exe.config")
                System.IO.File.Delete(Application.StartupPath & "\CyraTro.exe.config.temp")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same gate as the other data-sending entries; this one opens SistemaTSXML.
    ''' </summary>
    Private Sub InvioDaXMLToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InvioDaXMLToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If ControlloIntegrità("Fatture", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                SistemaTSXML.Close()
                SistemaTSXML.MdiParent = Me
                SistemaTSXML.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Same gate; opens SistemaTSRegistratoreCassa, rebuilt each time.
    ''' </summary>
    Private Sub InfioDaRegistratoreDiCassaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InfioDaRegistratoreDiCassaToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If ControlloIntegrità("Fatture", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                SistemaTSRegistratoreCassa.Close()
                SistemaTSRegistratoreCassa.MdiParent = Me
                SistemaTSRegistratoreCassa.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub


    ''' <summary>
    ''' Same gate; opens SistemaTSUtility, rebuilt each time.
    ''' </summary>
    Private Sub UtilityFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UtilityFileToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If ControlloIntegrità("Fatture", TextBoxiAccount.Text) = False Then Exit Sub
            If TextBoxiAccount.Text = "0" Then
                SistemaTSUtility.Close()
                SistemaTSUtility.MdiParent = Me
                SistemaTSUtility.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Only TextBoxiContabilità is checked here, with no integrity check, and without Close an open
    ''' FatturePA12 is brought back as is.
    ''' </summary>
    Private Sub FattureElettronichePAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FattureElettronichePAToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                FatturePA12.MdiParent = Me
                FatturePA12.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub FattureElettronichePRToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FattureElettronichePRToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                FatturePR12.MdiParent = Me
                FatturePR12.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Unlike its neighbours, a TextBoxiContabilità other than "0" does not stop here: it opens
    ''' zFatturePA instead of FatturePA.
    ''' </summary>
    Private Sub VecchieFtPAV11ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VecchieFtPAV11ToolStripMenuItem.Click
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
    ''' Opens FatturePAFast only when TextBoxiContabilità is "0"; otherwise nothing happens and no
    ''' message is shown.
    ''' </summary>
    Private Sub FatturazioneElettRapidaV12ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FatturazioneElettRapidaV12ToolStripMenuItem.Click
        If controlli() = 0 Then
            If TextBoxiContabilità.Text = "0" Then
                FatturePAFast.MdiParent = Me
                FatturePAFast.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ToolStripStatusLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel2.Click

    End Sub

    ''' <summary>
    ''' Opens and at once closes a connection to Size.xlsx in the startup folder without reading
    ''' anything, so the only effect is whether the file and the ACE 12.0 provider can be opened.
    ''' With no Try, an error reaches the caller.
    ''' </summary>
    Private Sub RidimensionamentoXLS()

        'Oggetti XLS
        Dim ConnectionSIZE As OleDbConnection
        Dim filerSIZE As String
        Dim commandSIZE As OleDbCommand
        Dim rs As OleDbDataReader
        Dim irecord


        Dim irecordCli
        Dim irecordRivCli

        Dim connectionStringSIZE As String

        connectionStringSIZE = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Size.xls;Extended Properties=""Excel 8.0;HDR=YES"""

        ' This is the string passed to the connection: ACE 12.0, Excel 12.0 format, with the first
        ' row read as headers (HDR=YES).
        connectionStringSIZE = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & Application.StartupPath & "\Size.xlsx;Extended Properties=""Excel 12.0;HDR=YES"""
        ConnectionSIZE = New OleDbConnection(connectionStringSIZE)
        If ConnectionSIZE.State = ConnectionState.Closed Then ConnectionSIZE.Open()
        If ConnectionSIZE.State = ConnectionState.Open Then ConnectionSIZE.Close()

    End Sub

    ''' <summary>
    ''' Makes sure the MySQL table Manuale exists: a count query is tried first, and if it fails for
    ''' any reason the table is created. The server, database, user and password come from the
    ''' TextBoxi text boxes.
    ''' </summary>
    Private Sub iTabManuale()

        Dim Connection As MySqlConnection
        Dim filer As String
        Dim command As MySqlCommand
        Dim dataadapter As MySqlDataAdapter
        Dim rs As MySqlDataReader
        Dim cod
        Dim irecord

        Connection = New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")

        Try
            If Connection.State = ConnectionState.Closed Then
                Connection.Open()
            End If

            ' Only success or failure of this query matters; the count itself is not used
            ' afterwards.
            filer = "SELECT count(*) FROM Manuale"
            command = New MySqlCommand(filer, Connection)
            rs = command.ExecuteReader
            rs.Read()
            irecord = rs(0)
            rs.Close()

            If Connection.State = ConnectionState.Open Then
                Connection.Close()
            End If

        Catch ex As Exception
            Try
                ' The failed attempt may have left the connection open, so it is opened only if it
                ' is closed.
                If Connection.State = ConnectionState.Closed Then
                    Connection.Open()
                End If

                ' IF NOT EXISTS keeps this harmless when the first query failed for some other
                ' reason and the table is already there. Errors from this step are swallowed.
                filer = "create table if not exists Manuale (ID int auto_increment primary key,Argomento varchar(255),Testo longtext,Img1 longtext,Img2 longtext,Audio longtext)"
                command = New MySqlCommand(filer, Connection)
                dataadapter = command.ExecuteScalar
            Catch ex2 As Exception
            Finally
                If Connection.State = ConnectionState.Open Then
                    Connection.Close()
                End If
            End Try

        End Try

    End Sub

    Private Sub TextBoxREanagrafica_TextChanged(sender As Object, e As EventArgs) Handles TextBoxREanagrafica.TextChanged

    End Sub

    ''' <summary>
    ''' Opens SelROL after the database check, rebuilt each time; the next three handlers follow the
    ''' same pattern for their forms.
    ''' </summary>
    Private Sub ToolStripMenuItem68_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem68.Click
        Call Audio("Click")
        If controlli() = 0 Then
            SelROL.Close()
            SelROL.MdiParent = Me
            SelROL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub SincronizzaAnagraficaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SincronizzaAnagraficaToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            SincronizzaAOL.Close()
            SincronizzaAOL.MdiParent = Me
            SincronizzaAOL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub InventarioCompletoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InventarioCompletoToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            InventarioROL.Close()
            InventarioROL.MdiParent = Me
            InventarioROL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub AnagraficaNellaReteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnagraficaNellaReteToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            AnagraficaClientiOL.Close()
            AnagraficaClientiOL.MdiParent = Me
            AnagraficaClientiOL.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub VerificaInventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerificaInventarioToolStripMenuItem.Click
        Call Audio("Click")
        If controlli() = 0 Then
            VerificaInventario.Close()
            VerificaInventario.MdiParent = Me
            VerificaInventario.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub


    ''' <summary>
    ''' Opens CodiceModuli with no check and no Close, so an open instance is brought back.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Call Audio("Click")
        CodiceModuli.MdiParent = Me
        CodiceModuli.Show()
    End Sub

    ''' <summary>
    ''' "attiva cambio": the clients' registers toggle it when their user clicks a search field; the
    ''' field checked becomes the one the registers open with (RicCliTip).
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        ' Only the active MDI child is searched; with no child open, RicCliTip is left as it is.
        If ActiveMdiChild Is Nothing Then Exit Sub
        ' The last checked button in this order wins. Example: if RadioButton3 is checked in the
        ' child, RicCliTip becomes "3".
        For Each tipo As String In {"1", "2", "3", "4", "10"}
            Dim campo As Control() = ActiveMdiChild.Controls.Find("RadioButton" & tipo, True)
            ' Find with True also looks inside nested containers; a child without a button of that
            ' name is skipped by the length test.
            If campo.Length > 0 AndAlso CType(campo(0), RadioButton).Checked Then RicCliTip.Text = tipo
        Next
    End Sub

    ''' <summary>
    ''' "Attivazione Mod secondari": toggled after a module code is entered, it runs the checks of
    ''' the secondary modules, as CheckBox1 runs those of the main ones.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        controlloMODULI()
    End Sub

    Private Sub AllarmToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AllarmToolStripMenuItem.Click
        Call Audio("Click")
        Allarm.MdiParent = Me
        Allarm.Show()
    End Sub

    ''' <summary>
    ''' Every second while alarms wait (ControlloAllarm and Allarm start it): the alarm icon blinks,
    ''' and an alarm that is on and whose day, hour and minute have come is shown once and turned
    ''' off. With no alarm on, the timer stops.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' Each tick reads the alarms still on (OK=1) fresh from the Access database.
        Dim attivi As DataTable = LeggiRighe(ConnessioneAccess(), "SELECT ID,Data1,Ora1,Min1,Descrizione FROM Allarme WHERE OK=1")
        If attivi.Rows.Count = 0 Then
            Timer2.Stop()
            AllarmToolStripMenuItem.Image = ArcImg.PictureBox10.Image
            Exit Sub
        End If
        ' The blink swaps between the two ArcImg images by comparing references, so the icon
        ' alternates on every tick.
        AllarmToolStripMenuItem.Image = If(AllarmToolStripMenuItem.Image Is ArcImg.PictureBox11.Image, ArcImg.PictureBox10.Image, ArcImg.PictureBox11.Image)
        For Each allarme As DataRow In attivi.Rows
            ' Due time is the date part of Data1 plus Ora1 hours plus Min1 minutes; e.g. Ora1 9
            ' and Min1 30 give 09:30 that day, and the alarm fires on the first tick at or after
            ' it.
            If CDate(allarme("Data1")).Date.AddHours(allarme("Ora1")).AddMinutes(allarme("Min1")) <= Now Then
                ' The row is turned off before the message, so it can't be shown again. The timer
                ' is stopped during the modal MsgBox so that ticks arriving while it is open don't
                ' start more messages, and it is restarted afterwards. Several alarms due at once
                ' are shown one after another in the same tick.
                EseguiComando(ConnessioneAccess(), "UPDATE Allarme SET OK=0 WHERE ID=@p0", allarme("ID"))
                Timer2.Stop()
                MsgBox("ALLARME!!!" & vbCr & allarme("Descrizione").ToString, MsgBoxStyle.Exclamation)
                Timer2.Start()
            End If
        Next
    End Sub

    Private Sub ClientiToolStripMenuItem1_EnabledChanged(sender As Object, e As EventArgs) Handles ClientiToolStripMenuItem1.EnabledChanged
        ' The oculist's register of patients works on the same clients (the Anagrafica module), so
        ' it follows the clients' register.
        AnagraficaToolStripMenuItem.Enabled = ClientiToolStripMenuItem1.Enabled
    End Sub

    ''' <summary>
    ''' The files that the start and the SMS module look for, fetched from the maker's site.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        download1()
    End Sub

    ''' <summary>
    ''' Runs downloadSMS1 on a worker thread so the window stays responsive; BackgroundWorker5 and 6
    ''' do the same for downloadSMS2 and downloadSMS3.
    ''' </summary>
    Private Sub BackgroundWorker4_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        downloadSMS1()
    End Sub

    Private Sub BackgroundWorker5_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker5.DoWork
        downloadSMS2()
    End Sub

    Private Sub BackgroundWorker6_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker6.DoWork
        downloadSMS3()
    End Sub

End Class
