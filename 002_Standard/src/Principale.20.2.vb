' Belongs to the main MDI form and covers four jobs. It checks for updates by downloading
' plain-text version files and comparing their first line with local numbers, then starts a
' background worker or hands over to an external updater executable. It keeps a shared version
' record in TABNumeroV in step with this installation and checks for alarms that are due. Its menu
' handlers open child forms, choosing between two form variants by a settings text box, after
' controlli() returns 0, and reset ReFunControlli afterwards.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.Odbc
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Net.Mail
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Downloads Vagg.txt, splits it on CRLF dropping empty lines, and reads the first line as an
    ''' integer to compare with NumeroVagg. Any exception is swallowed, so startup simply continues
    ''' with no message. Causes include no network, an empty file (index out of range) or a
    ''' non-numeric first line.
    ''' </summary>
    Private Sub CercaAGGxAGG()    'LO CERCA PER L'AGGIONAMENTO DI AGGIONAMENTI
        Dim linkComunicato As String = "http://www.updates.example/public/Software/Vagg.txt"
        Dim leggiComunicato As New System.Net.WebClient
        Dim linesVagg() As String
        Try

            'downlaod e split del file
            Dim s As String = System.Text.Encoding.ASCII.GetString(leggiComunicato.DownloadData(New System.Uri(linkComunicato)))
            linesVagg = s.Split(New String() {vbCr & vbLf}, System.StringSplitOptions.RemoveEmptyEntries)
            If NumeroVagg < Int(linesVagg(0).ToString) Then

                ConnessioneInternet()

                ' Both conditions are required: Connessione must be True and at least one of the
                ' low three bits of StatoInternet must be set. For example, StatoInternet = 4
                ' passes and 8 fails.
                If Connessione = True And (StatoInternet And &H7) <> 0 Then
                    ' The empty Then branch skips the start while the worker runs, because
                    ' RunWorkerAsync on a busy BackgroundWorker throws InvalidOperationException.
                    Dim again2 As Boolean = BackgroundWorker1.IsBusy
                    If again2 = True Then
                    Else
                        BackgroundWorker1.RunWorkerAsync()
                    End If
                Else
                    MsgBox("ATTENZIONE!!!" & Chr(13) & "Impossibile trovare il file Aggiornamenti" & Chr(13) & "La funzione Aggiornamento sarà inattiva." & Chr(13) & Chr(13) & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & Chr(13) & "oppure contattare il fornitore al numero 0123/456789", MsgBoxStyle.Critical)
                    AggiornamentoSoftwareToolStripMenuItem.Enabled = False
                End If

                ' This call runs after either branch, so the remote number is passed on even when
                ' the connectivity check failed and the worker was not started.
                MODVaggDB((Int(linesVagg(0).ToString)))

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same download-and-split pattern as CercaAGGxAGG, with V.txt compared against
    ''' NumeroV. If the user agrees, it ends in AutoAGG, which closes the form; errors are swallowed
    ''' silently.
    ''' </summary>
    Private Sub CercaAGG() 'LO CERCA PER IL PRIMO AGGIORNAMENTO DI OGNI VERSIONE
        Dim linkComunicato As String = "http://www.updates.example/public/Software/CyraTro/V.txt"
        Dim leggiComunicato As New System.Net.WebClient
        Dim lines() As String
        Try

            'downlaod e split del file
            Dim s As String = System.Text.Encoding.ASCII.GetString(leggiComunicato.DownloadData(New System.Uri(linkComunicato)))
            lines = s.Split(New String() {vbCr & vbLf}, System.StringSplitOptions.RemoveEmptyEntries)
            If NumeroV < Int(lines(0).ToString) Then

                ' Worked example for NumeroV = 1000149: Substring(1,3) = "000", and 6.0 + "000" is
                ' evaluated numerically to 6, giving "6". Substring(4,1) = "1" and Substring(5,2)
                ' = "49", so the text is "6.1.49". Values shorter than 7 characters throw, and the
                ' outer Try then ends the check with no prompt.
                If MsgBox("State utilizzando la versione " & CStr(6.0 + NumeroV.ToString.Substring(1, 3)) & "." & NumeroV.ToString.Substring(4, 1) & "." & NumeroV.ToString.Substring(5, 2) & " " & Chr(13) & Chr(10) & "E' disponibile l'aggiornamento alla versione" & " " & CStr(6.0 + lines(0).Substring(1, 3)) & "." & lines(0).Substring(4, 1) & "." & lines(0).Substring(5, 2) & " " & Chr(13) & Chr(10) & "Si desidera aggiornare il software ora?", MsgBoxStyle.YesNo) = vbYes Then

                    ' Only this single installed version gets the extra confirmation; answering No
                    ' leaves without calling AutoAGG.
                    If NumeroV = ("1000149") Then
                        If MsgBox("Attenzione! Il prossimo aggiornamento (6.1.50) sarà utilizzabile SOLO con Framework 4.0 (Preferibile Framework 4.5). Proseguire?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If

                    AutoAGG()

                End If

            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Refuses to run without the updater executable in the startup folder. It makes at most one
    ''' database backup per month, runs downloadConfig when ConnectionOn() is true, launches the
    ''' updater, and closes this form.
    ''' </summary>
    Private Sub AutoAGG()
        If System.IO.File.Exists(Application.StartupPath & "/LorviTia.exe") = False Then
            MsgBox("Il supporto per l'aggiornamento automatico non è stato installato.")
            Exit Sub
        End If
        ' Backup names are the year immediately followed by the unpadded month. The file from the
        ' same month one year earlier is deleted first, so roughly twelve monthly copies are kept.
        If System.IO.File.Exists(Application.StartupPath & "\AutoBackup" & "\" & CStr(DateTime.Today.Year - 1) & DateTime.Today.Month & ".mdb") Then
            System.IO.File.Delete(Application.StartupPath & "\AutoBackup" & "\" & CStr(DateTime.Today.Year - 1) & DateTime.Today.Month & ".mdb")
        End If
        If System.IO.File.Exists(Application.StartupPath & "\AutoBackup" & "\" & DateTime.Today.Year & DateTime.Today.Month & ".mdb") = False Then

            System.IO.Directory.CreateDirectory(Application.StartupPath & "\AutoBackup")
            ' The source database path is read from TextBox5; Copy overwrites because its last
            ' argument is True.
            Dim vo As String = TextBox5.Text
            System.IO.File.Copy(vo, Application.StartupPath & "\AutoBackup" & "\" & DateTime.Today.Year & DateTime.Today.Month & (".mdb"), True)
            ' OneSave is set only when a new backup file is actually written in this run.
            OneSave = 1

        End If

        If ConnectionOn() Then
            downloadConfig()
        End If

        Dim pathstr As String
        Dim idresult As Object

        ' Shell is tried first; if it throws, Process.Start launches the same executable with the
        ' argument "open".
        Try
            pathstr = Application.StartupPath & "/LorviTia.exe"
            idresult = Shell(pathstr, vbNormalFocus)
        Catch ex As Exception
            System.Diagnostics.Process.Start(Application.StartupPath & "/LorviTia.exe", "open")
        End Try

        ' The flag is set before Close, so it already holds 1 while this form is closing.
        StoAggiornando = 1
        Me.Close()
    End Sub

    ''' <summary>
    ''' Row ID=0 of TABNumeroV stores a version number shared by every station using the same
    ''' database. An empty table gets this station's NumeroV, and a lower stored value is raised to
    ''' it. A higher stored value asks whether several stations are networked: Yes offers an update,
    ''' No overwrites the stored value with this lower one, and equal values leave the row
    ''' unchanged.
    ''' </summary>
    Private Sub ControlloNumeroV()
        If objConnection.State = ConnectionState.Closed Then
            ' objConnection is opened here only if closed and is closed again at the end, so
            ' callers need not manage it.
            objConnection.Open()
        End If

        Dim SQL = "SELECT count(*) FROM TABNumeroV"
        Dim dbCmd = New OleDbCommand(SQL, objConnection)
        Dim result As OleDbDataReader = dbCmd.ExecuteReader()
        result.Read()

        Dim Verifica = result(0)
        result.Close()

        If Verifica = 0 Then
            SQL = ("INSERT INTO TABNumeroV (ID,NumeroV ) VALUES (0,?)")
            Dim dbCmda = New OleDbCommand(SQL, objConnection)
            dbCmda.Parameters.AddWithValue("NumeroV", NumeroV)
            ' The returned value is not used; ExecuteScalar is called only to run the INSERT.
            Dim dbDataAdapterB As OleDbDataAdapter = dbCmda.ExecuteScalar()

        Else

            SQL = ("SELECT NumeroV FROM TABNumeroV WHERE ID=0")
            Dim dbCmdDa = New OleDbCommand(SQL, objConnection)
            Dim result1 As OleDbDataReader = dbCmdDa.ExecuteReader()
            result1.Read()

            Dim Verifica1 = result1(0)
            result1.Close()

            ' Example: stored 1000150 and local 1000149 take this branch; stored 1000148 takes the
            ' ElseIf and is raised to 1000149.
            If Verifica1 > NumeroV Then

                If MsgBox("Si sta utilizzando più postazioni del software CyraTro collegate tra loro?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                    If MsgBox("ATTENZIONE!!!" & Chr(13) & "Si consiglia di aggiornare la versione del software prima di continuare." & Chr(13) & Chr(13) & "Aggiornare automaticamente ora?", MsgBoxStyle.YesNo, "Sincronizzazione Aggionramenti per uso di rete") = MsgBoxResult.Yes Then

                        ' UscitaRapida is 1 only for the duration of this AutoAGG call and is
                        ' reset to 0 afterwards.
                        UscitaRapida = 1
                        AutoAGG()
                        UscitaRapida = 0

                    End If

                Else
                    SQL = ("UPDATE TABNumeroV SET NumeroV=? WHERE ID=0")
                    Dim dbCmdb = New OleDbCommand(SQL, objConnection)
                    dbCmdb.Parameters.AddWithValue("NumeroV", NumeroV)
                    Dim dbDataAdapter As OleDbDataAdapter = dbCmdb.ExecuteScalar()

                End If

            ElseIf Verifica1 < NumeroV Then

                SQL = ("UPDATE TABNumeroV SET NumeroV=? WHERE ID=0")
                Dim dbCmdc = New OleDbCommand(SQL, objConnection)
                dbCmdc.Parameters.AddWithValue("NumeroV", NumeroV)
                Dim dbDataAdapterC As OleDbDataAdapter = dbCmdc.ExecuteScalar()

            End If
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens its own Jet connection to Database.mdb in the startup folder and runs two counts on
    ''' Allarme. The first reports active alarms already past due and opens the Allarm form. The
    ''' second chooses the alarm menu icon and starts or stops Timer2.
    ''' </summary>
    Private Sub ControlloAllarm()
        On Error GoTo errh
        ' Dates are written as Jet SQL literals in #month/day/year# form, built from the parts so
        ' the result does not depend on the regional date format.
        Dim CercaH As String = "Data1<" + ChrW(35) + (DateTime.Today.AddDays(1).Month & "/" & DateTime.Today.AddDays(1).Day & "/" & DateTime.Today.AddDays(1).Year) & ChrW(35)
        Dim CercaM1 As String = ("Ora1<" & DateTime.Now.AddHours(1).Hour)
        Dim CercaM2 As String = ("Min1<" & DateTime.Now.AddMinutes(1).Minute)
        ' Minute-of-day limit: at 14:30 it is 30 + 1 + 14*60 = 871, so an alarm matches when
        ' Ora1*60 + Min1 < 871, that is, at or before 14:30.
        Dim CercaM3 As String = ("(Min1+(Ora1*60))<" & Int(DateTime.Now.Minute) + 1 + Int(DateTime.Now.Hour) * 60)

        Dim CercaHa As String = "Data1>" + ChrW(35) + (DateTime.Today.AddDays(-1).Month & "/" & DateTime.Today.AddDays(-1).Day & "/" & DateTime.Today.AddDays(-1).Year) & ChrW(35)
        Dim CercaM1a As String = ("Ora1>" & DateTime.Now.AddHours(-1).Hour)
        Dim CercaM2a As String = ("Min1>" & DateTime.Now.AddMinutes(-1).Minute)
        Dim CercaM3a As String = ("(Min1+(Ora1*60))>" & Int(DateTime.Now.AddMinutes(-1).Minute) + Int(DateTime.Now.Hour) * 60)

        Dim CercaI As String = "Data1>" + ChrW(35) + (DateTime.Today.Month & "/" & DateTime.Today.Day) & "/" & DateTime.Today.Year & ChrW(35)
        Dim CercaG As String = "Data1<" + ChrW(35) + (DateTime.Today.Month & "/" & DateTime.Today.Day & "/" & DateTime.Today.Year) & ChrW(35)

        Dim strConnessione As String = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Database.mdb;Persist Security Info=False")
        Dim Connessionecur4 As New OleDbConnection(strConnessione)

        If Connessionecur4.State = ConnectionState.Closed Then
            Connessionecur4.Open()
        End If

        ' The count matches alarms with OK=1 that are dated before today, or dated before tomorrow
        ' with their time up to the current minute.
        Dim a = "SELECT count(*) FROM Allarme WHERE (OK=1 AND ((" & CercaG & ") OR (" & CercaH & " AND " & CercaM3 & ")))"
        Dim dbCmd = New OleDbCommand(a, Connessionecur4)
        Dim result As OleDbDataReader = dbCmd.ExecuteReader()
        result.Read()

        If result(0) > 0 Then
            MsgBox("ATTENZIONE!!!" & Chr(13) & "Ci sono degli allarmi che sono scaduti mentre il software non era attivo!", MsgBoxStyle.Information)
            Allarm.MdiParent = Me
            Allarm.Show()
        End If
        result.Close()


        ' Counts alarms with OK=1 dated before tomorrow and due by the current minute, plus any
        ' alarm dated after today whatever its OK value. Any match switches to the PictureBox11
        ' icon and ticks Timer2 every second.
        Dim ad = "SELECT count(*) FROM Allarme WHERE ((OK=1 AND ((" & CercaH & ") AND (" & CercaH & " AND " & CercaM3 & "))) OR " & CercaI & " )"
        Dim dbCmda = New OleDbCommand(ad, Connessionecur4)
        Dim result1 As OleDbDataReader = dbCmda.ExecuteReader()
        result1.Read()

        If result1(0) > 0 Then
            AllarmToolStripMenuItem.Image = ArcImg.PictureBox11.Image
            Timer2.Interval = 1000
            Timer2.Start()
        Else : AllarmToolStripMenuItem.Image = ArcImg.PictureBox10.Image
            Timer2.Stop()
        End If
        result1.Close()


        If Connessionecur4.State = ConnectionState.Open Then
            Connessionecur4.Close()
        End If

        Exit Sub
' The error path closes the connection if it is open and shows the error number. It also appends
' one line to Error.log with day/month/year, hour:minute, Err.Number, Err.Erl and the description.
errh:
        If Connessionecur4 IsNot Nothing AndAlso Connessionecur4.State = ConnectionState.Open Then
            Connessionecur4.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim filePathCat2 As String = Application.StartupPath & "\Error.log"
            Dim errore As String = (System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString _
                             & " Ora:" & System.DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & CStr(Err.Number) & " Line:" & CStr(Err.Erl) _
                             + " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))

            File.AppendAllText(filePathCat2, errore)
        End If

    End Sub

    ''' <summary>
    ''' If either the updater executable or LorviTia4.txt is missing, it tries to fetch them with
    ''' BackgroundWorker2 after the same connectivity test as CercaAGGxAGG. When both are present,
    ''' it just enables the update menu.
    ''' </summary>
    Private Sub AggiornamentoPerAggiornamenti()

        ' Or (not OrElse) evaluates both File.Exists calls; the condition is true when either file
        ' is absent.
        If System.IO.File.Exists(Application.StartupPath & "\LorviTia.exe") = False Or System.IO.File.Exists(Application.StartupPath & "\LorviTia4.txt") = False Then


            ConnessioneInternet()

            If Connessione = True And (StatoInternet And &H7) <> 0 Then
                Dim again2 As Boolean = BackgroundWorker2.IsBusy
                If again2 = True Then
                Else
                    BackgroundWorker2.RunWorkerAsync()
                End If
            Else
                MsgBox("ATTENZIONE!!!" & Chr(13) & "Impossibile trovare il file Aggiornamenti" & Chr(13) & "La funzione Aggiornamento sarà inattiva." & Chr(13) & Chr(13) & "Per risolvere il problema collegare i pc ad internet e riavviare il software." & Chr(13) & "oppure contattare il fornitore al numero 0123/456789", MsgBoxStyle.Critical)
                AggiornamentoSoftwareToolStripMenuItem.Enabled = False
            End If
        Else
            AggiornamentoSoftwareToolStripMenuItem.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' controlli() returning 0 is the gate for opening the form; any other value shows the database
    ''' warning. TextBoxiAnagrafica = "0" selects ScriviMailM, and any other text selects
    ''' zScriviMailM.
    ''' </summary>
    Private Sub InviaEmailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InviaEmailToolStripMenuItem.Click

        Audio("Click")

        If controlli() = 0 Then

            If TextBoxiAnagrafica.Text = "0" Then
                ScriviMailM.MdiParent = Me
                ScriviMailM.Show()
            Else
                zScriviMailM.MdiParent = Me
                zScriviMailM.Show()
            End If


        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ' ReFunControlli is reset on both paths, after the form is shown or after the warning.
        ReFunControlli = 0

    End Sub

    Private Sub SfogliaListiniToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SfogliaListiniToolStripMenuItem.Click

        Audio("Click")

        If controlli() = 0 Then

            SfogliaListini.MdiParent = Me
            SfogliaListini.Show()

        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' IMPORT1 is cleared only when the menu item becomes enabled; disabling it leaves the value
    ''' unchanged.
    ''' </summary>
    Private Sub EsportaToolStripMenuItem_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EsportaToolStripMenuItem.EnabledChanged

        If EsportaToolStripMenuItem.Enabled = True Then
            IMPORT1 = 0
        End If

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

        ' Button1 is visible only while the text equals this exact literal, and the comparison is
        ' case-sensitive under the default binary compare.
        If TextBox4.Text = ("FCSK") Then
            Button1.Visible = True
        Else : Button1.Visible = False
        End If

    End Sub

    Private Sub EmettiToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmettiToolStripMenuItem.Click
        Audio("Click")

        If controlli() = 0 Then

            ' A failed integrity check for "Fatture" leaves through Exit Sub. No form is shown,
            ' and the ReFunControlli reset below is skipped on this path.
            If ControlloIntegrità("Fatture", TextBoxiContabilità.Text) = False Then : Exit Sub : End If

            ' TextBoxiContabilità = "0" selects the plain form; any other text selects the
            ' z-prefixed variant. ModificaToolStripMenuItem_Click, CancellaToolStripMenuItem_Click
            ' and ListaToolStripMenuItem_Click choose their forms the same way.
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

        ReFunControlli = 0

    End Sub

    ''' <summary>
    ''' Follows the same pattern as EmettiToolStripMenuItem_Click but has no ControlloIntegrità
    ''' check before opening the form.
    ''' </summary>
    Private Sub ModificaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificaToolStripMenuItem.Click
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
    ''' Opens DelDDT or zDelDDT through the controlli() gate, with no integrity check.
    ''' </summary>
    Private Sub CancellaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancellaToolStripMenuItem.Click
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
    ''' Opens VisualDDT or zVisualDDT through the controlli() gate, with no integrity check;
    ''' ReFunControlli is reset on both paths.
    ''' </summary>
    Private Sub ListaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListaToolStripMenuItem.Click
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
End Class
