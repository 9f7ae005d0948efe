' Runs the main form's menu commands for goods, warehouse, suppliers, billing data and related
' areas, and the startup sequence that follows the first display of the form. Almost every menu
' handler follows one pattern: play a click sound, call controlli(), open one of two forms as an
' MDI child chosen by a TextBoxi* flag, then reset ReFunControlli to 0. Some handlers first call
' ControlloPermesso, which can set ReFunControlli to 1 before controlli() runs. The price-list
' command is also gated by a value stored in the PermessoListini table, which a correct password
' entry writes there. The Shown handler runs the startup checks in a fixed order, marks each
' finished stage in a TextBoxStep field, and sends any error to one handler that logs it and still
' shows the form.
Imports System.Data.OleDb
Imports System.IO
Imports System.Object
Imports System.ServiceModel
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Web
Imports psexec
Imports System.Data.SqlClient
Imports System.ComponentModel

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When this is 1 at the end of startup, the SelROL form is closed and reopened as an MDI child
    ''' of this form.
    ''' </summary>
    Private ApriRicercaOnline As Integer
    ''' <summary>
    ''' Cleared to 0 near the end of the Shown handler, once the startup steps have run without
    ''' error.
    ''' </summary>
    Public AvvioSoftware As Integer
    ''' <summary>
    ''' When non-zero, startup skips ControlloOnLine and Supervisor even if an internet connection
    ''' was detected.
    ''' </summary>
    Public SaltaOnLine As Integer

    ''' <summary>
    ''' TextBoxStep09 to TextBoxStep23 are each set to "1" as a startup stage finishes. After an
    ''' error they show how far the sequence got.
    ''' </summary>
    Friend WithEvents TextBoxStep16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStep15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStep14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStep13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStep12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStep11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStep10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStep09 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Started with a 1 ms interval as one of the last startup steps, so its Tick runs almost as
    ''' soon as the message loop is free.
    ''' </summary>
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents RegaliToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Filled with the text of TextBox6 during startup.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' The warehouse handlers open the plain form when TextBoxiMerce is exactly "0" and the
    ''' z-prefixed form for any other value. Both are attached to this form as MDI children before
    ''' Show.
    ''' </summary>
    Private Sub InserisciMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InserisciMagazzinoToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                InsMagazzino.MdiParent = Me
                InsMagazzino.Show()
            Else
                zInsMagazzino.MdiParent = Me
                zInsMagazzino.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ' This reset runs whatever the outcome, so a 1 left by a previous check does not carry
        ' over to the next menu command.
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the insert command, using the ModMagazzino and zModMagazzino
    ''' pair.
    ''' </summary>
    Private Sub ModificaMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaMagazzinoToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                ModMagazzino.MdiParent = Me
                ModMagazzino.Show()
            Else
                zModMagazzino.MdiParent = Me
                zModMagazzino.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Follows the same pattern, using the DelMagazzino and zDelMagazzino pair.
    ''' </summary>
    Private Sub CancellaMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellaMagazzinoToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                DelMagazzino.MdiParent = Me
                DelMagazzino.Show()
            Else
                zDelMagazzino.MdiParent = Me
                zDelMagazzino.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' The inventory command is the only warehouse command that runs ControlloPermesso before
    ''' controlli(). It also needs a passing integrity check of the "Merce" module before any form
    ''' opens.
    ''' </summary>
    Private Sub InventarioMagazzinoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InventarioMagazzinoToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then
            ' A failed integrity check leaves through Exit Sub, so the ReFunControlli reset at the
            ' end of this handler is not reached on this path.
            If ControlloIntegrità("Merce", TextBoxiMerce.Text) = False Then Exit Sub
            If TextBoxiMerce.Text = "0" Then
                InventarioMagazzini.MdiParent = Me
                InventarioMagazzini.Show()
            Else
                zInventarioMagazzini.MdiParent = Me
                zInventarioMagazzini.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub DatiFatturazioneToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatiFatturazioneToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            ' The plain form is chosen if any one of the three flags is "0". For example, with
            ' Anagrafica "1", Contabilità "0" and Merce "1", DatiFatt opens. zDatiFatt opens only
            ' when none of the three is "0".
            If TextBoxiAnagrafica.Text = "0" Or TextBoxiContabilità.Text = "0" Or TextBoxiMerce.Text = "0" Then
                DatiFatt.MdiParent = Me
                DatiFatt.Show()
            Else
                zDatiFatt.MdiParent = Me
                zDatiFatt.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub CaricoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaricoToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Chooses between the two supplier forms by the TextBoxiAnagrafica flag instead of the goods
    ''' flag.
    ''' </summary>
    Private Sub AnagraficaFornitoriToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaFornitoriToolStripMenuItem.Click
       Audio("Click")
       If controlli() = 0 Then
            If TextBoxiAnagrafica.Text = "0" Then
                AnagraficaFornitori.MdiParent = Me
                AnagraficaFornitori.Show()
            Else
                zAnagraficaFornitori.MdiParent = Me
                zAnagraficaFornitori.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub ScadenzarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScadenzarioToolStripMenuItem.Click
        Audio("Click")
        ControlloPermesso()
        If controlli() = 0 Then
            ' Here the text is compared with the number 0 rather than the string "0", so VB
            ' converts the text to a number first. A value such as "00" therefore also selects the
            ' plain Scadenzario form.
            If TextBoxiScadenzario.Text = 0 Then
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
    ''' The calendar has a single form, so passing controlli() is the only condition for opening it.
    ''' </summary>
    Private Sub CalendarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalendarioToolStripMenuItem.Click
       Audio("Click")
       If controlli() = 0 Then
                Calendario.MdiParent = Me
                Calendario.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Follows the same pattern, using the ScaricoMerce and zScaricoMerce pair.
    ''' </summary>
    Private Sub ScaricoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScaricoToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                ScaricoMerce.MdiParent = Me
                ScaricoMerce.Show()
            Else
                zScaricoMerce.MdiParent = Me
                zScaricoMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub AggiornamentoListiniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AggiornamentoListiniToolStripMenuItem.Click
      Audio("Click")
      ' If the stored price-list value already matches, the permission and database checks run at
      ' once. Otherwise the user is asked for the password.
      If ControlloPermessoListini() = True Then
        ControlloPermesso()
        If controlli() = 0 Then
            AggiornamentoListini.MdiParent = Me
            AggiornamentoListini.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
      Else
            ' InputBox returns an empty string when cancelled. An empty answer fails the
            ' comparison and ends in the "not correct" message.
            Dim Password As String = InputBox("Per tutelare le informazioni riguardanti i prezzi confidenziali, permettendone la visione solamente agli addetti ai lavori è richiesta una password che viene fornita esclusivamente alle ottiche." & vbCrLf & "Se non si dispone della password richiederla al fornitore del software ai seguenti recapiti:" & vbCrLf & " - Ufficio Tecnico " + numtelTEC & vbCrLf & " - Ufficio Commerciale " + numtel & vbCrLf & " - Cellulare " + numcell & vbCrLf & " - E-Mail info@softwarehouse.example" & vbCrLf & "Inserire la Password per poter accedere ai listini", "Password Listini", "")
            ' A matching entry is written into row ID=1 of PermessoListini. Later calls to
            ' ControlloPermessoListini read it back and return True, so the prompt is skipped from
            ' then on.
            If Password = "TORVALIO33" Then
                Dim ApriVenditesql
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()
                ApriVenditesql = "UPDATE PermessoListini SET PassList='TORVALIO33' WHERE ID=1"
                Dim objCmd = New OleDbCommand(ApriVenditesql, objConnection)
                ' ExecuteScalar is only used to run the UPDATE here. Its result is not used
                ' afterwards.
                Dim dsCmd = CType(objCmd.ExecuteScalar, OleDb.OleDbDataAdapter)
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                MsgBox("La Password inserita è corretta!" & vbCrLf & vbCrLf & "La funzione per l'aggionamento dei listini è stata sbloccata su questa postazione.", MsgBoxStyle.Information)
                ' After unlocking, the same ControlloPermesso and controlli() sequence as the
                ' already-unlocked path decides whether AggiornamentoListini opens.
                ControlloPermesso()
                If controlli() = 0 Then
                    AggiornamentoListini.MdiParent = Me
                    AggiornamentoListini.Show()
                Else
                    MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
                End If
                ReFunControlli = 0
            Else
                MsgBox("La Password inserita NON è corretta!", MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the PassList column of row ID=1 equals the expected value. A missing
    ''' row gives "", and a NULL column becomes "" through ToString, so both cases return False.
    ''' </summary>
    Public Function ControlloPermessoListini() As Boolean
        ' This method has no error handler. An exception from the query closes the reader and
        ' objConnection, then reaches the calling menu handler.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Combinazione = "SELECT PassList FROM PermessoListini WHERE ID=1"
        Dim objCmd = New OleDbCommand(Combinazione, objConnection)
        Dim objDR As OleDbDataReader = Nothing
        ' Declared without a type, so it holds whatever object the reader returns. The comparison
        ' below goes through its ToString.
        Dim UltimaCom
        Try
            objDR = objCmd.ExecuteReader
            If objDR.Read() Then UltimaCom = objDR.Item(0) Else UltimaCom = ""
        Finally
            ' Closing the reader before the connection is required: OleDb does not allow a
            ' connection that still has an open reader to be reused cleanly.
            If objDR IsNot Nothing Then objDR.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
        If UltimaCom.ToString = "TORVALIO33" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Controllo di permessi e di integrità funzionale, eseguito prima di controlli(). Il permesso
    ''' (TextBoxPermesso, aggiornato dal controllo online) può essere stato revocato per tutte le
    ''' postazioni (SbloccoPermessi "NO") o per le sole versioni demo ("SOLODEMO"); l'integrità
    ''' funzionale è quella del modulo "Totale". Se manca uno dei due, ReFunControlli passa a 1 e il
    ''' controlli() che segue non dà il consenso.
    ''' </summary>
    Private Sub ControlloPermesso()
        ' Refusal needs TextBoxPermesso to be "0" and either a global block or a demo-only block
        ' on a demo program. For example, with Permesso "0", SbloccoPermessi "SOLODEMO" and
        ' ProgrammaDEMO "NO", no message is shown and the module check runs instead.
        If TextBoxPermesso.Text = "0" And (SbloccoPermessi = "NO" Or (SbloccoPermessi = "SOLODEMO" And ProgrammaDEMO = "SI")) Then
            MsgBox("Permesso di utilizzo non valido." & vbCr & "Contattare il fornitore al numero : " & numtel, MsgBoxStyle.Critical)
            ReFunControlli = 1
        ElseIf ControlloIntegrità("Totale", "") = False Then
            ReFunControlli = 1
        End If
    End Sub
    ''' <summary>
    ''' The goods-movement command uses the same TextBoxiMerce switch between SpostaMerce and
    ''' zSpostaMerce.
    ''' </summary>
    Private Sub SpostamentiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpostamentiToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                SpostaMerce.MdiParent = Me
                SpostaMerce.Show()
            Else
                zSpostaMerce.MdiParent = Me
                zSpostaMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' The search command uses the same TextBoxiMerce switch between RicercaMerce and
    ''' zRicercaMerce.
    ''' </summary>
    Private Sub RicercaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RicercaToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                RicercaMerce.MdiParent = Me
                RicercaMerce.Show()
            Else
                zRicercaMerce.MdiParent = Me
                zRicercaMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' The phone-book and agents commands switch on TextBoxiAnagrafica, like the supplier command.
    ''' </summary>
    Private Sub RubricaTelefonicaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RubricaTelefonicaToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiAnagrafica.Text = "0" Then
                RubricaTelefonica.MdiParent = Me
                RubricaTelefonica.Show()
            Else
                zRubricaTelefonica.MdiParent = Me
                zRubricaTelefonica.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    Private Sub AnagraficaRappresentatiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnagraficaRappresentatiToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiAnagrafica.Text = "0" Then
                AnagraficaRappresentanti.MdiParent = Me
                AnagraficaRappresentanti.Show()
            Else
                zAnagraficaRappresentanti.MdiParent = Me
                zAnagraficaRappresentanti.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Uses the TextBoxiMerce switch between ModMerce and zModMerce.
    ''' </summary>
    Private Sub ModificaMerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaMerceToolStripMenuItem.Click
        Audio("Click")
        If controlli() = 0 Then
            If TextBoxiMerce.Text = "0" Then
                ModMerce.MdiParent = Me
                ModMerce.Show()
            Else
                zModMerce.MdiParent = Me
                zModMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub

    ''' <summary>
    ''' Startup steps run in a fixed order, and several of them run only when InternetCheck is 1.
    ''' </summary>
    Private Sub Principale_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.AutoScaleMode = AutoScaleMode.Dpi


        ' From here on, any runtime error jumps to quiErrore and skips every remaining step. The
        ' TextBoxStep values show which stages had finished.
        On Error GoTo quiErrore

        If InternetCheck = 1 Then
            AggiornaNumeriTelefonici()
        End If
        TextBoxStep09.Text = "1"

        ' The database check runs at startup only when IMPORT1 is 0.
        If IMPORT1 = 0 Then controlli()
        TextBoxStep10.Text = "1"

        ImpostaIva()
        TextBoxStep11.Text = "1"

        controlloMODULI()
        TextBoxStep12.Text = "1"

        If InternetCheck = 1 Then CercaAGGxAGG()
        TextBoxStep13.Text = "1"

        If InternetCheck = 1 Then AggiornamentoPerCAP()
        TextBoxStep14.Text = "1"

        ' ControlloAllarm runs on every startup. The online check after it also needs SaltaOnLine
        ' to be 0.
        ControlloAllarm()
        If InternetCheck = 1 And SaltaOnLine = 0 Then ControlloOnLine()
        TextBoxStep15.Text = "1"

        CaricaBAdvisor()
        If InternetCheck = 1 And SaltaOnLine = 0 Then Supervisor()
        TextBoxStep16.Text = "1"

        ' A non-zero StoAggiornando skips ControlloNumeroV for this startup only, because the flag
        ' is cleared here.
        If StoAggiornando = 0 Then
            ControlloNumeroV()
        Else
            StoAggiornando = 0
        End If
        TextBoxStep17.Text = "1"

        ' When TextBoxFOL is "1", the numbering/dates menu item and its separator are hidden
        ' together. Any other value shows both.
        If TextBoxFOL.Text = "1" Then
            NumerazioniDateToolStripMenuItem.Visible = False
            ToolStripSeparator19.Visible = False
        Else
            NumerazioniDateToolStripMenuItem.Visible = True
            ToolStripSeparator19.Visible = True
        End If
        TextBoxStep18.Text = "1"

        ' A TextBoxiSystem of "0" loads fidelity points locally. Any other value uses the
        ' i-prefixed loader, and only when internet is available.
        If TextBoxiSystem.Text = "0" Then
            LoadPointFidelity()
        Else
            If InternetCheck = 1 Then iLoadPointFidelity()
        End If
        TextBoxStep19.Text = "1"

        InfoAggiornamenti()
        If InternetCheck = 1 Then AssistenzaRemota()
        TextBoxStep20.Text = "1"

        ' Keeps the folder part of the path in TextBox5. For example, "C:\Dati\db.mdb" becomes
        ' "C:\Dati". A path with no backslash makes LastIndexOf return -1, so Substring throws and
        ' the error handler runs.
        PercorsoDati = TextBox5.Text.Substring(0, TextBox5.Text.LastIndexOf("\"))
        TextBoxStep21.Text = "1"

        ' Closes both splash forms once loading is done. The error handler closes them as well.
        Presentazione.Close()
        PresentazioneOLD.Close()

        Me.WindowState = FormWindowState.Maximized

            Me.Focus()
            If InternetCheck = 1 Then
                ' UscitaRapida is 1 only for the duration of the CercaAGG call and is set back to
                ' 0 right after it.
                UscitaRapida = 1
                CercaAGG()
                UscitaRapida = 0
            End If
            ' 1,800,000 ms is 30 minutes between Timer4 ticks.
            Timer4.Interval = 1800000
            Timer4.Start()
            TextBoxStep22.Text = "1"

            Timer5.Interval = 1
            Timer5.Start()

            ' The birthday check runs only when the Clienti menu is enabled and the birthday
            ' option is "SI". TextBoxiSystem chooses the local or i-prefixed variant, and
            ' TextCompleanni records that the check ran.
            If ClientiToolStripMenuItem.Enabled = True And TextOpzioneCompleanni.Text = "SI" Then
                If TextBoxiSystem.Text = "0" Then
                    compleanni()
                Else
                    icompleanni()
                End If

                TextCompleanni.Text = "1"
            End If
            TextBoxStep23.Text = "1"

            RegaliToolStripMenuItem.Visible = True
            ToolStripStatusLabel1.Text = TextBox6.Text

            If ApriRicercaOnline = 1 Then
                ' Closing SelROL first means it is shown again as a fresh MDI child, even if it
                ' was already open.
                SelROL.Close()
                SelROL.MdiParent = Me
                SelROL.Show()
            End If

            FattureElettronichePAToolStripMenuItem.Enabled = True
            FattureElettronichePRToolStripMenuItem.Enabled = True

            ' The Oculista menu is enabled only for the two SERIALC values listed here.
            If SERIALC.Text = "543888983" Or SERIALC.Text = "74978065" Then OculistaToolStripMenuItem.Enabled = True

            AvvioSoftware = 0
            'Controllo che eventualmente non sia presente il file TORVALIO_AVVIO.TXT
            If File.Exists(Application.StartupPath + "\TORVALIO_Avvio.txt") Then
                ' A failed delete of the startup marker file is ignored. The next line restores
                ' the jump to quiErrore for the remaining steps.
                On Error Resume Next
                File.Delete(Application.StartupPath + "\TORVALIO_Avvio.txt")
                On Error GoTo quiErrore
            End If

            ' Inside a fixed window of days, the temporary e-commerce menu entries are shown and
            ' the goods menu is opened. The string literals are converted to dates using the
            ' current culture.
            If Date.Today.Date > "12/05/2020" And Date.Today.Date < "30/06/2020" Then
                ToolStripSeparatorecommrceTemp.Visible = True
                ToolStripMenuItemecommerceTemp.Visible = True
                MerceToolStripMenuItem.ShowDropDown()
            Else
                ToolStripMenuItemecommerceTemp.Visible = False
                ToolStripSeparatorecommrceTemp.Visible = False
            End If

            If TextBoxRinnovo.Text = "1" Then
                ToolStripStatusLabel5.Visible = True
            Else
                ToolStripStatusLabel5.Visible = False
            End If

            ' When Rinnovo is False, the program is not a demo and the renewal flag is "1", the
            ' main menus are disabled. ToolStripMenuItem54 stays enabled and the code-entry item
            ' becomes visible.
            If Rinnovo = False And TextBoxDEMO.Text = "0" And TextBoxRinnovo.Text = "1" Then
                ClientiToolStripMenuItem.Enabled = False
                MerceToolStripMenuItem.Enabled = False
                ScadenzarioToolStripMenuItem1.Enabled = False
                OrdinazioniToolStripMenuItem.Enabled = False
                FatturazioneToolStripMenuItem1.Enabled = False
                ToolStripMenuItem46.Enabled = False
                DatiInterniToolStripMenuItem.Enabled = False
                ToolStripMenuItem54.Enabled = True

                InserisciCodiceValiditàToolStripMenuItem.Visible = True
            End If

            ' ControlloLicenze is the last startup step.
            ControlloLicenze()
        ' Exit Sub stops a successful run from falling through into the error handler.
        Exit Sub

quiErrore:

            ' The message shows only the error number and the form name. The full description goes
            ' to the log file.
            MsgBox("Unexpected error" + Err.Number.ToString() + " in Form " + Me.Name.ToString() + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Error.log sits next to the executable. Each error appends one line with the day,
            ' month, year, hour and minute, the error number and its description.
            Dim pathFile As String = Application.StartupPath + "\Error.log"
            'inserting info in a file
            File.AppendAllText(pathFile, DateTime.Now.Day.ToString() & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl.ToString() & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            ' Even after an error, the splash forms are closed and the form is maximized, so the
            ' user still gets a usable window with the steps that did complete.
            Presentazione.Close()
            PresentazioneOLD.Close()

            Me.WindowState = FormWindowState.Maximized

            Me.Focus()
        End Sub

End Class
