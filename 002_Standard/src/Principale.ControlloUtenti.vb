' Decides how the main MDI form opens by counting the active rows of the Utente table. The table
' is read from a Jet database file when TextBoxiSystem is "0" and from a MySQL server otherwise. A
' lone active user without TextBoxPass1Ac set to "SI" is logged in directly; otherwise the menus
' are locked and a user-selection child is shown. Log-in and log-out each append a row to
' Operazioni, and TextBox6 carries the user name from one to the other. The menu Enabled flags are
' the shared state that these handlers and ControlloUtenti keep switching. Every handler with an
' error label reports through a message box and an append to Error.log in the startup folder.
Imports Excel = Microsoft.Office.Interop.Excel
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb
Imports System.Data
Imports System.IO
Imports System.IO.Directory
Partial Public Class Principale
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Defaults to False and is only read in this file. In ControlloUtenti it can allow the direct
    ''' log-in, and on MySQL it is required for both branches; it also decides ToolStripMenuItem46
    ''' on the Jet selection path.
    ''' </summary>
    Dim Rinnovo As Boolean
#Region "Controlli Utenti"
    ''' <summary>
    ''' Example on Jet: one active user, TextBoxPass1Ac "NO", Rinnovo False and TextBoxRinnovo "0"
    ''' gives the direct log-in. The same values on MySQL match neither branch and leave the menus
    ''' as they were. Two active users always go to the selection form on Jet, and on MySQL only
    ''' when Rinnovo is True.
    ''' </summary>
    Private Sub ControlloUtenti()
        On Error GoTo salta
        ' Typed as IDbConnection so the shared error handler can close either the OLE DB or the
        ' MySQL connection without knowing which backend was chosen.
        Dim conAperta As IDbConnection = Nothing

        If TextBoxiSystem.Text = "0" Then
            Dim objCom As OleDbCommand
            Dim Righe As Integer
            Dim leggitore As OleDbDataReader
            ' The Jet provider opens the database file whose path is in TextBox5.
            Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
            conAperta = objConnection
            Dim myQuery As String

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' Righe, the number of active users, drives every branch that follows. Zero matches
            ' neither log-in branch, so that case only prompts and closes.
            myQuery = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
            objCom = New OleDbCommand(myQuery, objConnection)

            leggitore = objCom.ExecuteReader()
            leggitore.Read()
            Righe = leggitore(0)
            leggitore.Close()

            ' With no active user the splash forms are closed and the form maximized first, so the
            ' prompt and the InsUtente child appear over the main window; Primoaccesso is set to 1
            ' only here.
            If Righe = 0 Then
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Presentazione.Close()
                PresentazioneOLD.Close()
                Me.WindowState = FormWindowState.Maximized
                Me.Focus()
                ' TopMost is held True only while the modal message box is up, then released.
                TopMost = True
                MsgBox("Per prima cosa inserire i dati dell'Utente Amministratore")
                TopMost = False
                InsUtente.MdiParent = Me
                InsUtente.Show()
                Primoaccesso = 1
            Else

                ' PRIMO is zeroed whenever at least one active user exists.
                PRIMO = 0
            End If

            ' The full menu set is enabled, ToolStripMenuItem47 is disabled, and TextBox1 is
            ' labelled "Amministratore" for the single active user.
            If (Righe = 1 And TextBoxPass1Ac.Text = "NO" And (Rinnovo = True Or TextBoxRinnovo.Text = "0")) Then
                ClientiToolStripMenuItem.Enabled = True
                MerceToolStripMenuItem.Enabled = True
                MagazzinoToolStripMenuItem.Enabled = True
                OrdinazioniToolStripMenuItem.Enabled = True
                ToolStripMenuItem5.Enabled = True
                FatturazioneToolStripMenuItem1.Enabled = True
                DatiInterniToolStripMenuItem.Enabled = True
                ToolStripMenuItem54.Enabled = True
                ScadenzarioToolStripMenuItem1.Enabled = True
                ToolStripMenuItem46.Enabled = True
                ToolStripMenuItem48.Enabled = True
                ToolStripMenuItem49.Enabled = True
                ToolStripMenuItem50.Enabled = True
                ToolStripMenuItem51.Enabled = True
                ToolStripMenuItem52.Enabled = True
                ToolStripMenuItem53.Enabled = True
                ToolStripMenuItem57.Enabled = True
                ElencoUtentiToolStripMenuItem.Enabled = True
                ToolStripMenuItem47.Enabled = False

                TextBox1.Text = "Amministratore"


                myQuery = "SELECT Nome FROM Utente WHERE Attivo='SI'"
                objCom = New OleDbCommand(myQuery, objConnection)
                leggitore = objCom.ExecuteReader()
                leggitore.Read()
                ' Righe is 1 here, so this reads the one active row. A NULL Nome cannot convert to
                ' String and lands in the error handler with the connection closed there.
                Dim Nome As String = leggitore(0)
                leggitore.Close()

                TextBox6.Text = Nome


                Dim OTemp As OleDbDataReader
                Dim Otemp2 As String
                Dim QuantitaUtenti As Integer


                ' Counts inactive users; a non-zero count enables ToolStripMenuItem52.
                myQuery = "SELECT count(*) FROM Utente WHERE Attivo='NO'"
                objCom = New OleDbCommand(myQuery, objConnection)


                OTemp = objCom.ExecuteReader()
                OTemp.Read()
                QuantitaUtenti = OTemp(0)
                OTemp.Close()

                If QuantitaUtenti > 0 Then
                    ToolStripMenuItem52.Enabled = True
                End If

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Dim yuser As String
                yuser = TextBox6.Text
                ' Doubling single quotes keeps the name inside the SQL literal, so O'Neil is
                ' written as O''Neil.
                yuser = yuser.Replace("'", "''")

                ' Hour and minute are joined unpadded, so 9:05 is stored as "9:5"; Now.Date is
                ' turned into text by VB's date conversion for the current culture.
                myQuery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','L''Utente Amministratore ha avviato il Software','" & yuser & "');"

                Otemp2 = myQuery

                objCom = New OleDbCommand(Otemp2, objConnection)
                Dim adapter As OleDbDataAdapter = objCom.ExecuteScalar()

                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                ' The connection is already closed above, so leaving early skips only the second
                ' close check.
                Exit Sub

            ElseIf (Righe > 1 Or (Righe = 1 And TextBoxPass1Ac.Text = "SI")) Then

                ' Several users, or one who has TextBoxPass1Ac set to "SI", must pick a user
                ' through SelUtente. All menus are locked except ToolStripMenuItem47, and
                ' ToolStripMenuItem46 follows Rinnovo.
                If Rinnovo = True Then
                    ToolStripMenuItem46.Enabled = True
                Else
                    ToolStripMenuItem46.Enabled = False
                End If

                ToolStripMenuItem48.Enabled = False
                ToolStripMenuItem49.Enabled = False
                ToolStripMenuItem50.Enabled = False
                ToolStripMenuItem51.Enabled = False
                ToolStripMenuItem52.Enabled = False
                ToolStripMenuItem53.Enabled = False
                ToolStripMenuItem57.Enabled = False
                ElencoUtentiToolStripMenuItem.Enabled = False
                ToolStripMenuItem47.Enabled = True
                ClientiToolStripMenuItem.Enabled = False
                MerceToolStripMenuItem.Enabled = False
                MagazzinoToolStripMenuItem.Enabled = False
                OrdinazioniToolStripMenuItem.Enabled = False
                ToolStripMenuItem5.Enabled = False
                FatturazioneToolStripMenuItem1.Enabled = False
                DatiInterniToolStripMenuItem.Enabled = False
                ToolStripMenuItem54.Enabled = False
                ScadenzarioToolStripMenuItem1.Enabled = False
                SelUtente.MdiParent = Me
                SelUtente.Show()

            End If
            ' Reached after the selection branch, after the empty-table case and when no branch
            ' matched.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else
            ' Server address, database, user and password come from the TextBoxi boxes; the
            ' connection attempt gives up after 30 seconds.
            Dim objConnection As New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")
            ' Assigned before Open so that a failed Open still leaves the handler a connection to
            ' close.
            conAperta = objConnection
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim myQuery As String
            myQuery = "SELECT count(*) FROM Utente WHERE Attivo='SI'"
            Dim objCom As MySqlCommand

            objCom = New MySqlCommand(myQuery, objConnection)
            Dim Righe As Integer
            Dim leggitore As MySqlDataReader = objCom.ExecuteReader()
            leggitore.Read()

            Righe = leggitore(0)
            leggitore.Close()

            If Righe = 0 Then
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Presentazione.Close()
                PresentazioneOLD.Close()
                Me.WindowState = FormWindowState.Maximized
                Me.Focus()
                TopMost = True
                MsgBox("Per prima cosa inserire i dati dell'Utente Amministratore")
                TopMost = False
                ' MySQL counterpart of the Jet path, using zInsUtente and later zSelUtente instead
                ' of InsUtente and SelUtente.
                zInsUtente.MdiParent = Me
                zInsUtente.Show()
                Primoaccesso = 1
            Else

                PRIMO = 0
            End If

            ' As on the Jet path, one active user is logged in by itself only when TextBoxPass1Ac is
            ' "NO"; here both branches also need Rinnovo, with no check of TextBoxRinnovo.
            If (Righe = 1 And TextBoxPass1Ac.Text = "NO" And Rinnovo = True) Then
                ClientiToolStripMenuItem.Enabled = True

                MerceToolStripMenuItem.Enabled = True
                MagazzinoToolStripMenuItem.Enabled = True
                OrdinazioniToolStripMenuItem.Enabled = True
                ToolStripMenuItem5.Enabled = True
                FatturazioneToolStripMenuItem1.Enabled = True
                DatiInterniToolStripMenuItem.Enabled = True
                ToolStripMenuItem54.Enabled = True
                ScadenzarioToolStripMenuItem1.Enabled = True
                ToolStripMenuItem46.Enabled = True
                ToolStripMenuItem48.Enabled = True
                ToolStripMenuItem49.Enabled = True
                ToolStripMenuItem50.Enabled = True
                ToolStripMenuItem51.Enabled = True
                ToolStripMenuItem52.Enabled = True
                ToolStripMenuItem53.Enabled = True
                ToolStripMenuItem57.Enabled = True
                ElencoUtentiToolStripMenuItem.Enabled = True
                ToolStripMenuItem47.Enabled = False

                Dim leggitore2 As MySqlDataAdapter

                TextBox1.Text = "Amministratore"
                myQuery = "SELECT Nome FROM Utente WHERE Attivo='SI'"
                objCom = New MySqlCommand(myQuery, objConnection)
                leggitore = objCom.ExecuteReader()
                leggitore.Read()
                Dim Nome As String = leggitore(0)
                leggitore.Close()
                TextBox6.Text = Nome


                Dim QuantitaUtenti As Integer
                myQuery = "SELECT count(*) FROM Utente WHERE Attivo='NO'"
                objCom = New MySqlCommand(myQuery, objConnection)


                leggitore = objCom.ExecuteReader()
                leggitore.Read()
                QuantitaUtenti = leggitore(0)
                leggitore.Close()
                If QuantitaUtenti > 0 Then
                    ToolStripMenuItem52.Enabled = True
                End If
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If

                Dim yuser As String
                yuser = TextBox6.Text
                ' MySqlHelper.EscapeString backslash-escapes quotes and other special characters
                ' instead of doubling quotes as the Jet path does.
                yuser = MySqlHelper.EscapeString(yuser)
                ' Here the date goes through DataMySql with "D" rather than being concatenated
                ' directly as on Jet.
                myQuery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & DataMySql(Now.Date, "D") & "','" & Now.Hour & ":" & Now.Minute & "','L''Utente Amministratore ha avviato il Software','" & yuser & "');"
                objCom = New MySqlCommand(myQuery, objConnection)
                leggitore2 = objCom.ExecuteScalar()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                Exit Sub

            ElseIf ((Righe > 1 Or (Righe = 1 And TextBoxPass1Ac.Text = "SI")) And Rinnovo = True) Then

                ' Rinnovo is already required by this branch's condition, so ToolStripMenuItem46
                ' is enabled unconditionally here.
                ToolStripMenuItem46.Enabled = True
                ToolStripMenuItem48.Enabled = False
                ToolStripMenuItem49.Enabled = False
                ToolStripMenuItem50.Enabled = False
                ToolStripMenuItem51.Enabled = False
                ToolStripMenuItem52.Enabled = False
                ToolStripMenuItem53.Enabled = False
                ToolStripMenuItem57.Enabled = False
                ElencoUtentiToolStripMenuItem.Enabled = False
                ToolStripMenuItem47.Enabled = True
                ClientiToolStripMenuItem.Enabled = False

                MerceToolStripMenuItem.Enabled = False
                MagazzinoToolStripMenuItem.Enabled = False
                OrdinazioniToolStripMenuItem.Enabled = False
                ToolStripMenuItem5.Enabled = False
                FatturazioneToolStripMenuItem1.Enabled = False
                DatiInterniToolStripMenuItem.Enabled = False
                ToolStripMenuItem54.Enabled = False
                ScadenzarioToolStripMenuItem1.Enabled = False
                zSelUtente.MdiParent = Me
                zSelUtente.Show()

            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        End If
        Exit Sub
salta:
        ' A non-zero error number closes any connection held in conAperta, tells the user, and
        ' appends one line to Error.log.
        If Err.Number Then
            If conAperta IsNot Nothing Then conAperta.Close()
            MsgBox("Unexpected error" + Str(Err.Number) & " in Form " _
            + Me.Name.ToString & vbCrLf _
            + "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log line carries day/month/year and hour:minute, all unpadded, the error
            ' number, Err.Erl, the form name and the error description.
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
#If DEBUG Then
            Resume
#End If
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Audio runs before On Error is set, so a failure there is not caught by this handler.
    ''' </summary>
    Private Sub ToolStripMenuItem55_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem55.Click
        Call Audio("Click")
        Dim Url As String = "http://www.produttore.example/public/Software/Ottica/Manuale/Introduzione.txt"
        On Error GoTo salta
        ' When this path passes File.Exists, Manuale2 is closed and reshown as an MDI child.
        ' Otherwise the handler falls back to Manuale.pdf in the startup folder.
        If IO.File.Exists(Url) = True Then
            Manuale2.Close()
            Manuale2.MdiParent = Me
            Manuale2.Show()
        Else
            If IO.File.Exists(Application.StartupPath + "\Manuale.pdf") = False Then
                MsgBox("Manuale non disponibile!", MsgBoxStyle.Critical)
            Else
                ' Process.Start with a document path opens it in the program Windows associates
                ' with PDF files.
                Process.Start(Application.StartupPath + "\Manuale.pdf")
            End If
        End If
        Exit Sub
salta:
        If Err.Number Then
            MsgBox("Unexpected error" + Str(Err.Number) & " in Form " _
            + Me.Name.ToString & vbCrLf _
            + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
#If DEBUG Then
            Resume
#End If
        End If
    End Sub


    ''' <summary>
    ''' After a Yes the menus return to the locked state used for user selection, with
    ''' ToolStripMenuItem47 and ToolStripMenuItem46 enabled. A disconnect row is then written to
    ''' Operazioni.
    ''' </summary>
    Private Sub ToolStripMenuItem48_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem48.Click
        Call Audio("Click")

        On Error GoTo salta
        If MsgBox("Si desidera disconnettere l'UTENTE attualmente in uso?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ToolStripMenuItem48.Enabled = False
            ToolStripMenuItem49.Enabled = False
            ToolStripMenuItem50.Enabled = False
            ToolStripMenuItem51.Enabled = False
            ToolStripMenuItem52.Enabled = False
            ToolStripMenuItem53.Enabled = False

            ToolStripMenuItem57.Enabled = False
            ElencoUtentiToolStripMenuItem.Enabled = False
            ToolStripMenuItem47.Enabled = True
            ToolStripMenuItem46.Enabled = True
            ClientiToolStripMenuItem.Enabled = False
            MerceToolStripMenuItem.Enabled = False
            MagazzinoToolStripMenuItem.Enabled = False
            OrdinazioniToolStripMenuItem.Enabled = False
            ToolStripMenuItem5.Enabled = False
            FatturazioneToolStripMenuItem1.Enabled = False
            DatiInterniToolStripMenuItem.Enabled = False
            ToolStripMenuItem54.Enabled = False
            ScadenzarioToolStripMenuItem1.Enabled = False
            ' Only TextBox1 is cleared; TextBox6 still holds the user name, which both log-out
            ' inserts read.
            TextBox1.Text = ""

            ' objConnection is opened here and closed after the insert, but both inserts use their
            ' own new connections.
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' The log-out row is written through OLE DB to the file named in TextBox5 when
            ' TextBoxiSystem is "0", otherwise to the MySQL server.
            If TextBoxiSystem.Text = "0" Then
                ' Separate Jet connection to the TextBox5 file, opened and closed around the
                ' single insert.
                Dim objConnectionUSER As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")

                If objConnectionUSER.State = ConnectionState.Closed Then
                    objConnectionUSER.Open()
                End If
                Dim myQuery As String
                Dim objCom As OleDbCommand
                Dim leggitore As OleDbDataAdapter

                Dim yuser As String
                yuser = TextBox6.Text
                ' The doubled quotes matter twice: the name appears both inside the Testo message
                ' and in the Utente column.
                yuser = yuser.Replace("'", "''")

                myQuery = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','L''Utente con username: " & yuser & " si è disconnesso','" & yuser & "');"


                objCom = New OleDbCommand(myQuery, objConnectionUSER)
                leggitore = objCom.ExecuteScalar()
                If objConnectionUSER.State = ConnectionState.Open Then
                    objConnectionUSER.Close()
                End If
            Else
                Dim objConnectionMY As New MySqlConnection("Data Source=" + TextBoxiIndirizzo.Text + ";Database=" + TextBoxiDatabase.Text + ";User=" + TextBoxiUser.Text + ";Password=" + TextBoxiPassword.Text + ";Connect Timeout=30;")
                objConnectionMY.Open()
                ' Only the date and time are concatenated; the message text and user name go
                ' through @Testo and @Utente parameters, so no manual escaping is needed.
                Dim objComMY As New MySqlCommand("INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & DataMySql(Now.Date, "D") & "','" & Now.Hour & ":" & Now.Minute & "',@Testo,@Utente);", objConnectionMY)
                objComMY.Parameters.AddWithValue("@Testo", "L'Utente con username: " & TextBox6.Text & " si è disconnesso")
                objComMY.Parameters.AddWithValue("@Utente", TextBox6.Text)
                objComMY.ExecuteScalar()
                objConnectionMY.Close()
            End If
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            ' Clearing the status label is the last step of a confirmed log-out; choosing No
            ' changes nothing.
            ToolStripStatusLabel1.Text = ""


        End If
        Exit Sub

salta:
        If Err.Number Then
            MsgBox("Unexpected error" + Str(Err.Number) & " in Form " _
            + Me.Name.ToString & vbCrLf _
            + "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(Application.StartupPath + "\Error.log", Date.Now.Day.ToString + "/" + Date.Now.Month.ToString + "/" + Date.Now.Year.ToString + " Ora:" & Now.Hour & ":" & Now.Minute & " - Error Number: " + Err.Number.ToString + " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " + Err.Description + vbCrLf)
        Else
#If DEBUG Then
            Resume
#End If
        End If
    End Sub

    ''' <summary>
    ''' The warehouse-insert child opens only when controlli returns 0; any other result shows a
    ''' database warning instead.
    ''' </summary>
    Private Sub InsMagazzinoToolStripMenuItem_Click(sender As Object, e As EventArgs)
        If controlli() = 0 Then
            InsMagazzino.MdiParent = Me
            InsMagazzino.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ' ReFunControlli is reset to 0 after either outcome.
        ReFunControlli = 0
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Call Audio("Click")

        If MsgBox("Uscire dal programma?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' SalvataggioAUTOMATICO runs before Me.Close, while the form and its controls still
            ' exist.
            Call SalvataggioAUTOMATICO()
            Me.Close()
        End If

    End Sub
End Class
