' Switches the workstation between server and client mode, drives a toolbar clock, shows today's
' birthdays and handles several menu commands of the main MDI form. Client mode is marked by a row
' with CODICE='NET' in Table19 of the local Access database, reached through the shared
' objConnection, which each method here opens when closed and closes again when done. TextBox5
' holds the Access database path used for birthdays and the operation log. The TextBoxi fields
' hold the MySQL connection values and the "0"/other flags that pick Access or MySQL code paths.
' Menu handlers open a child form only when controlli() returns 0, and they reset ReFunControlli
' to 0 on every path.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mode is read from Table19: no 'NET' row means server and any such row means client. Going to
    ''' client stores the chosen database path, shifted by three character codes, in a new 'NET'
    ''' row. Going to server deletes that row. Both directions rewrite DatiSoftware.DataInstall and
    ''' then start the program again and close the form.
    ''' </summary>
    Private Sub Client_Server()

        ' objConnection is shared with the rest of the form, so it is opened only if closed. It is
        ' closed again at the end of this method.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim risp As Integer
        Dim strsql As String = "SELECT count(*) FROM Table19 WHERE CODICE='NET'"
        Dim cmd = New OleDbCommand(strsql, objConnection)
        Dim drr As OleDbDataReader = cmd.ExecuteReader
        drr.Read()
        ' risp is the number of 'NET' rows. Zero takes the server branch and any positive count
        ' takes the client branch.
        risp = CInt(drr(0))
        drr.Close()

        If risp = 0 Then
            ' Style 4 gives Yes/No buttons, so only Yes proceeds.
            If MsgBox("Questa postazione è attualmente impostata come SERVER." & vbCr & "Si desidera modificarla in modalità CLIENT?", 4) = MsgBoxResult.Yes Then
                OpenFileDialog1.InitialDirectory = "C:\"
                OpenFileDialog1.Filter = "Text Files (*.mdb)|*.mdb"
                Dim esito As System.Windows.Forms.DialogResult = OpenFileDialog1.ShowDialog()
                ' String.Contains is case-sensitive, so the full path must contain "Database" with
                ' that exact casing. For example, "C:\rete\Database.mdb" passes, while
                ' "C:\rete\database.mdb" goes to the cancel message.
                If esito = System.Windows.Forms.DialogResult.OK And OpenFileDialog1.CheckFileExists = True And OpenFileDialog1.FileName.Contains("Database") Then
                    If MsgBox("ATTENZIONE !!!" & vbCr & "Si sta per impostare il percorso di rete del cliente." & vbCr & "PROCEDERE?", vbYesNo) = MsgBoxResult.Yes Then
                        Dim Ris As String = ""
                        ' TextBox5 is set before the connection string is built, so con opens the
                        ' chosen file. Later Access work in this form (birthdays, operation log)
                        ' also uses this path.
                        TextBox5.Text = OpenFileDialog1.FileName
                        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
                        Dim i As Integer
                        ' Each character's code is raised by 3 before storage in Clan. For
                        ' example, "C:\" becomes "F=_" because C(67)→F(70), :(58)→=(61) and
                        ' \(92)→_(95).
                        For i = 0 To OpenFileDialog1.FileName.Length - 1
                            Ris = Ris & Chr(Asc(OpenFileDialog1.FileName.Substring(i, 1)) + 3)
                        Next

                        Dim DataInstall As Date
                        ' Reads the date of the lowest-ID Operazioni row of the chosen database.
                        ' If that table is empty, Read returns False and reading column 0 throws.
                        ' Any failure closes both connections and rethrows, so no 'NET' row is
                        ' written.
                        Try
                            If con.State = ConnectionState.Closed Then
                                con.Open()
                            End If

                            strsql = "SELECT Data FROM Operazioni ORDER BY ID"
                            Dim cmd4 = New OleDb.OleDbCommand(strsql, con)
                            Dim dr4 As OleDbDataReader = cmd4.ExecuteReader
                            dr4.Read()
                            DataInstall = dr4(0)
                            dr4.Close()
                        Catch ex As Exception
                            If con.State = ConnectionState.Open Then
                                con.Close()
                            End If
                            If objConnection.State = ConnectionState.Open Then
                                objConnection.Close()
                            End If
                            Throw
                        End Try

                        If con.State = ConnectionState.Open Then
                            con.Close()
                        End If

                        ' OleDb binds "?" placeholders by position, so the "@Clan" name only
                        ' labels the single value.
                        strsql = "INSERT INTO Table19 (Clan,CODICE) VALUES (?,'NET')"
                        Dim Cmd3 = New OleDb.OleDbCommand(strsql, objConnection)
                        Cmd3.Parameters.AddWithValue("@Clan", Ris)
                        Dim Dar3 As OleDbDataAdapter = Cmd3.ExecuteScalar

                        ' The same query against the local database gives its first operation
                        ' date, for comparison with the chosen database's date.
                        strsql = "SELECT Data FROM Operazioni ORDER BY ID"
                        Dim cmd5 = New OleDb.OleDbCommand(strsql, objConnection)
                        Dim dr3 As OleDbDataReader = cmd5.ExecuteReader
                        dr3.Read()
                        Dim DataOp As DateTime = dr3(0)
                        dr3.Close()

                        ' DataInstall is overwritten only when the chosen database's first
                        ' operation falls on an earlier calendar day than the local one. The date
                        ' is written as month/day/year, so 5 March is stored as "3/5/" followed by
                        ' the year.
                        If DataInstall.Date < DataOp.Date Then
                            strsql = "UPDATE DatiSoftware SET DataInstall='" & DataInstall.Month & "/" & DataInstall.Day & "/" & DataInstall.Year & "' WHERE ID=0"
                            Dim cmd2 = New OleDb.OleDbCommand(strsql, objConnection)
                            Dim dar2 As OleDbDataAdapter = cmd2.ExecuteScalar
                        End If

                        ' Style 64 shows the information icon.
                        MsgBox("Postazione impostata come CLIENT." & vbCr & "Il software sarà riavviato per rendere effettive le modifiche.", 64)
                        ' The restart passes "open" to CyraTro.exe in the start-up folder. The
                        ' connection is still closed at the end of this method after Me.Close.
                        Process.Start(Application.StartupPath & "\CyraTro.exe", "open")
                        ' After Close, execution continues to the end of the method, where
                        ' objConnection is closed.
                        Me.Close()
                    Else
                        MsgBox("Operazione annullata!", vbInformation)
                    End If
                Else
                    MsgBox("Operazione Annullata!" & vbCr & "Collegamento non effettuato.", 64)
                End If

            Else
                MsgBox("Nessuna modifica apportata.", vbInformation)
            End If

        Else
            ' Same Yes/No test as the server branch, here leading back to server mode.
            If MsgBox("Questa postazione è attualmente impostata come CLINET." & vbCr & "Si desidera modificarla in modalità SERVER?", 4) = MsgBoxResult.Yes Then
                ' Every 'NET' row is removed, so the count checked above returns 0 on the next
                ' run.
                strsql = "DELETE FROM Table19 WHERE CODICE='NET'"
                Dim cmd1 = New OleDb.OleDbCommand(strsql, objConnection)
                Dim dar As OleDbDataAdapter = cmd1.ExecuteScalar
                strsql = "SELECT Data FROM Operazioni ORDER BY ID"
                Dim cmd2 = New OleDb.OleDbCommand(strsql, objConnection)
                Dim dr As OleDbDataReader = cmd2.ExecuteReader
                dr.Read()
                Dim DataOp As DateTime = dr(0)
                dr.Close()
                ' In server mode the local first operation date becomes the install date
                ' unconditionally, in the same month/day/year text form.
                strsql = "UPDATE DatiSoftware SET DataInstall='" & DataOp.Month & "/" & DataOp.Day & "/" & DataOp.Year & "' WHERE ID=0"
                Dim cmd3 = New OleDb.OleDbCommand(strsql, objConnection)
                Dim dar2 As OleDbDataAdapter = cmd3.ExecuteScalar
                ' Points the Access path back to Database.mdb in the start-up folder.
                TextBox5.Text = Application.StartupPath & "\Database.mdb"
                MsgBox("Postazione impostata come SERVER." & vbCr & "Il software sarà riavviato per rendere effettive le modifiche.", 64)
                Process.Start(Application.StartupPath & "\CyraTro.exe", "open")
                Me.Close()
            Else
                MsgBox("Nessuna modifica apportata.", vbInformation)
            End If
        End If

        ' Reached on every path that does not throw, including the cancel messages.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Each part of the time gets a leading "0" when below 10, so 9:05:30 is shown as "09 : 05 :
    ''' 30".
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Zero1, Zero2, Zero3 As String
        If System.DateTime.Now.Hour < 10 Then
            Zero1 = "0"
        Else
            Zero1 = ""
        End If
        If System.DateTime.Now.Minute < 10 Then
            Zero2 = "0"
        Else
            Zero2 = ""
        End If
        If System.DateTime.Now.Second < 10 Then
            Zero3 = "0"
        Else
            Zero3 = ""
        End If
        ClockToolStripMenuItem.Text = Zero1 & CStr(Date.Now.Hour) & " : " & Zero2 & CStr(Date.Now.Minute) & " : " & Zero3 & CStr(Date.Now.Second)
        ' Restores the one-second interval after the 1 ms start set by the click handler.
        Timer1.Interval = 1000
    End Sub
    ''' <summary>
    ''' Toggles the clock. Stopping clears the text and swaps the icon. Starting uses a 1 ms
    ''' interval so the first tick shows the time almost at once.
    ''' </summary>
    Private Sub ClockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClockToolStripMenuItem.Click
        If Timer1.Enabled = True Then
            Timer1.Enabled = False
            ClockToolStripMenuItem.Image = ArcImg.PictureBox18.Image
            ClockToolStripMenuItem.Text = ""
        Else
            Timer1.Interval = 1
            Timer1.Enabled = True
            ClockToolStripMenuItem.Image = ArcImg.PictureBox19.Image
        End If

    End Sub
    ''' <summary>
    ''' TextBoxiMerce "0" selects StoricoMerce and any other value selects zStoricoMerce.
    ''' </summary>
    Private Sub StoricoMerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StoricoMerceToolStripMenuItem.Click 'Storia Merce
        Audio("Click")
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
    ''' Compares the month and day of column 5 in each Anagrafica row with today. Matches are
    ''' collected into one message, shown only if at least one row matched. Any error outside the
    ''' per-row handler is swallowed after the connection is closed.
    ''' </summary>
    Private Sub compleanni() 'Controllo compleanni
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        Try

            Dim cmd As OleDb.OleDbCommand
            Dim mese As Integer, giorno As Integer
            Dim oggi As Date = System.DateTime.Now.Date
            Dim sData As DateTime
            Dim dr As OleDb.OleDbDataReader
            Dim C As Integer
            Dim sn As Object
            Dim Stringa As String

            Dim ok As DateTime
            Dim sr As OleDbDataReader
            Dim Cmd1 As OleDbCommand
            Dim a2 As Integer

            ' The header takes the first 10 characters of Now.ToString, so its content follows the
            ' current culture's date format.
            Stringa = "Compleanni di oggi " & System.DateTime.Now.ToString.Substring(0, 10) & " :" & vbCr & vbCr

            If con.State = ConnectionState.Closed Then
                con.Open()
            End If

            sn = "SELECT Count(*) FROM Anagrafica"
            cmd = New OleDb.OleDbCommand(sn, con)
            dr = cmd.ExecuteReader
            dr.Read()
            C = dr(0)
            dr.Close()

            If C > 0 Then

                sn = "SELECT * FROM Anagrafica ORDER BY Cognome"
                Cmd1 = New OleDb.OleDbCommand(sn, con)
                sr = Cmd1.ExecuteReader

                ' The loop runs as many times as the earlier Count(*) returned, one Read per row.
                For a2 = 0 To C - 1
                    sr.Read()
                    ' Resetting to Nothing (DateTime.MinValue) means that when column 5 cannot be
                    ' converted, sData stays at that value. The catch block's "<> Nothing" guard
                    ' then skips the row.
                    sData = Nothing

                    Try
                        sData = sr(5)

                        ' The mapping depends on whether "M/D/Y" text parses under the current
                        ' culture. For a stored month 3 and day 15, "3/15/…" fails under a
                        ' day-first culture. That gives giorno=3 and mese=15, and the row matches
                        ' on 15 March.
                        If DateTime.TryParse(sData.Month.ToString & "/" & sData.Day.ToString & "/" & sData.Year.ToString, ok) Then
                            mese = sData.Month
                            giorno = sData.Day
                        Else
                            giorno = sData.Month
                            mese = sData.Day
                        End If

                        ' Today's month is compared with giorno and today's day with mese, in the
                        ' crossed arrangement set up above.
                        If oggi.Month = giorno And oggi.Day = mese Then
                            ' A non-blank column 1 (trailing spaces ignored) is put in parentheses
                            ' before columns 2 and 3. Each entry ends with "; ".
                            If (sr(1).ToString).TrimEnd(" ").Length > 0 Then
                                Stringa = Stringa & "(" & sr(1).ToString & ")" & sr(2).ToString & " " & sr(3).ToString & "; "
                            Else
                                Stringa = Stringa & sr(2).ToString & " " & sr(3).ToString & "; "
                            End If
                        End If

                    Catch f As Exception
                        'Cliente creato del DB
                        giorno = sData.Month
                        ' In the catch path the swapped mapping is used without the parse test.
                        ' Rows whose date was never read are excluded by the Nothing check below.
                        mese = sData.Day

                        If sData <> Nothing And oggi.Month = giorno And oggi.Day = mese Then
                            If (sr(1).ToString).TrimEnd(" ").Length > 0 Then
                                Stringa = Stringa & "(" & sr(1).ToString & ")" & sr(2).ToString & " " & sr(3).ToString & "; "
                            Else
                                Stringa = Stringa & sr(2).ToString & " " & sr(3).ToString & "; "
                            End If
                        End If
                    End Try
                Next
                ' The trailer is appended whether or not anything matched.
                Stringa = Stringa & vbCr & "Tanti Auguri anche da TORVALIO!"
                ' The text ends in "; " plus the trailer only if at least one entry was added.
                ' With no matches the header's two line breaks precede the trailer, so no message
                ' appears.
                If Stringa.EndsWith("; " & vbCr & "Tanti Auguri anche da TORVALIO!") Then
                    MsgBox(Stringa, vbInformation, "Avviso Compleanni")
                End If
                sr.Close()
            End If

            ' Normal-path close; the catch below covers the error path.
            If con.State = ConnectionState.Open Then
                con.Close()
            End If

        Catch err As Exception
            If con.State = ConnectionState.Open Then
                con.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same check as compleanni, but against MySQL. A row whose date cannot be read is skipped.
    ''' </summary>
    Private Sub icompleanni() 'Controllo compleanni
        ' The connection string is assembled from the MySQL fields of the form. Values containing
        ' ";" would change the string's parts.
        Dim con As New Mysql.Data.MySqlClient.MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")
        Try
            Dim cmd As MySqlCommand
            Dim mese As Integer, giorno As Integer
            Dim oggi As Date = System.DateTime.Now.Date
            Dim sData As DateTime
            Dim dr As MySqlDataReader
            Dim C As Integer
            Dim sn As Object
            Dim Stringa As String

            Dim ok As DateTime
            Dim sr As MySqlDataReader
            Dim Cmd1 As MySqlCommand
            Dim a2 As Integer

            Stringa = "Compleanni di oggi " & System.DateTime.Now.ToString.Substring(0, 10) & " :" & vbCr & vbCr

            If con.State = ConnectionState.Closed Then
                con.Open()
            End If

            sn = "SELECT Count(*) FROM Anagrafica"
            cmd = New MySqlCommand(sn, con)
            dr = cmd.ExecuteReader
            dr.Read()
            C = dr(0)
            dr.Close()

            If C > 0 Then

                sn = "SELECT * FROM Anagrafica ORDER BY Cognome"
                Cmd1 = New MySqlCommand(sn, con)
                sr = Cmd1.ExecuteReader

                ' Unlike compleanni, sData is not reset per row. The empty catch just moves on to
                ' the next row.
                For a2 = 0 To C - 1
                    sr.Read()
                    Try
                        sData = sr(5)
                        If DateTime.TryParse(sData.Month.ToString & "/" & sData.Day.ToString & "/" & sData.Year.ToString, ok) Then
                            mese = sData.Month
                            giorno = sData.Day
                        Else
                            giorno = sData.Month
                            mese = sData.Day
                        End If

                        If oggi.Month = giorno And oggi.Day = mese Then
                            If (sr(1).ToString).TrimEnd(" ").Length > 0 Then
                                Stringa = Stringa & "(" & sr(1).ToString & ")" & sr(2).ToString & " " & sr(3).ToString & "; "
                            Else
                                Stringa = Stringa & sr(2).ToString & " " & sr(3).ToString & "; "
                            End If
                        End If
                    Catch f As Exception
                    End Try
                Next
                ' Same trailer test as compleanni decides whether the message is shown.
                Stringa = Stringa & vbCr & "Tanti Auguri anche da TORVALIO!"
                If Stringa.EndsWith("; " & vbCr & "Tanti Auguri anche da TORVALIO!") Then
                    MsgBox(Stringa, vbInformation, "Avviso Compleanni")
                End If
                sr.Close()
            End If

            If con.State = ConnectionState.Open Then
                con.Close()
            End If

        Catch err2 As Exception
            If con.State = ConnectionState.Open Then
                con.Close()

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same controlli() gate and ReFunControlli reset as the other menu handlers.
    ''' </summary>
    Private Sub StatisticheMerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatisticheMerceToolStripMenuItem.Click 'Statistiche Merce
        Audio("Click")
        If controlli() = 0 Then
            StatisticheMerce.MdiParent = Me
            StatisticheMerce.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0
    End Sub
    ''' <summary>
    ''' The printer name kept in TextBox8 preselects the dialog's printer. It is read back whatever
    ''' button closed the dialog.
    ''' </summary>
    Private Sub OpsioniDiStampaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpsioniDiStampaToolStripMenuItem.Click
        Audio("Click")
        PrintDialog1 = New PrintDialog()
        If TextBox8.Text <> "" Then
            PrintDialog1.PrinterSettings.PrinterName = TextBox8.Text
        End If
        PrintDialog1.ShowDialog()
        TextBox8.Text = PrintDialog1.PrinterSettings.PrinterName
    End Sub
    ''' <summary>
    ''' BustaCLi.Text is set to "Menu" before the form opens. TextBoxiAnagrafica "0" selects
    ''' Stampabusta and any other value selects zStampabusta.
    ''' </summary>
    Private Sub SituazioneBusteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SituazioneBusteToolStripMenuItem.Click
        Audio("Click")
        BustaCLi.Text = "Menu"
        If controlli() = 0 Then

            If TextBoxiAnagrafica.Text = "0" Then
                Stampabusta.MdiParent = Me
                Stampabusta.Show()
            Else
                zStampabusta.MdiParent = Me
                zStampabusta.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If
        ReFunControlli = 0

    End Sub
    ''' <summary>
    ''' Resets the background to the default image. The 'Sfondo' row in Table19 is updated, or
    ''' inserted if missing, with CampoA1='SfondoBase' and an empty CampoA2. That happens in Access
    ''' when TextBoxiSystem is "0" and in MySQL otherwise. The change is then logged in the Access
    ''' Operazioni table in either case.
    ''' </summary>
    Private Sub PredefinitoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PredefinitoToolStripMenuItem.Click
        Audio("Click")

        If TextBoxiSystem.Text = "0" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            Dim strsql3 As Object = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
            Dim cmd3 = New OleDbCommand(strsql3, objConnection)
            Dim drr3 As OleDbDataReader = cmd3.ExecuteReader
            drr3.Read()
            Dim Rispos3 As Object = drr3(0)
            drr3.Close()

            ' Count-then-write keeps one 'Sfondo' row. If none exists it is inserted; otherwise
            ' every existing one is updated.
            If Rispos3 > 0 Then
                strsql3 = "UPDATE Table19 SET CampoA1='SfondoBase',CampoA2='' WHERE CODICE='Sfondo'"
                Dim Cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(strsql3, objConnection)
                Dim Dar As OleDb.OleDbDataAdapter = Cmd.ExecuteScalar
            Else
                strsql3 = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2) VALUES ('Sfondo','SfondoBase','')"
                Dim Cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand(strsql3, objConnection)
                Dim Dar As OleDb.OleDbDataAdapter = Cmd.ExecuteScalar
            End If

            Me.BackgroundImage = ArcImg.PictureBox8.Image

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

        Else
            ' The MySQL branch repeats the Access logic on its own connection, opened and closed
            ' inside this branch.
            Dim g_conn As MySqlConnection = New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";Database=" & TextBoxiDatabase.Text & ";User=" & TextBoxiUser.Text & ";Password=" & TextBoxiPassword.Text & ";Connect Timeout=30;")

            If g_conn.State = ConnectionState.Closed Then
                g_conn.Open()
            End If

            Dim strsql3 As Object = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
            Dim cmd3 = New MySqlCommand(strsql3, g_conn)
            Dim drr3 As MySqlDataReader = cmd3.ExecuteReader
            drr3.Read()
            Dim Rispos3 As Object = drr3(0)
            drr3.Close()

            If Rispos3 > 0 Then
                strsql3 = "UPDATE Table19 SET CampoA1='SfondoBase',CampoA2='' WHERE CODICE='Sfondo'"
                Dim Cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strsql3, g_conn)
                Dim Dar As MySql.Data.MySqlClient.MySqlDataAdapter = Cmd.ExecuteScalar
            Else
                strsql3 = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2) VALUES ('Sfondo','SfondoBase','')"
                Dim Cmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strsql3, g_conn)
                Dim Dar As MySql.Data.MySqlClient.MySqlDataAdapter = Cmd.ExecuteScalar
            End If

            Me.BackgroundImage = ArcImg.PictureBox8.Image

            If g_conn.State = ConnectionState.Open Then
                g_conn.Close()
            End If

        End If

        ' The log always goes to the Access file at TextBox5, even when the background row was
        ' written to MySQL.
        Dim con As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        If con.State = ConnectionState.Closed Then
            con.Open()
        End If
        Dim Ver As String = TextBox6.Text
        ' Doubling single quotes stops a user name containing an apostrophe from ending the SQL
        ' literal early.
        Ver = Ver.Replace("'", "''")
        ' Date text comes from Now.Date in the current culture. The time has no zero padding, so
        ' 9:05 is stored as "9:5".
        Dim strsql As Object = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','Selezionato lo Sfodno Predefinito','" & Ver & "');"
        Dim cmd4 = New Oledb.OleDbCommand(strsql, con)
        Dim dar4 As Oledb.OleDbDataAdapter = cmd4.ExecuteScalar
        If con.State = ConnectionState.Open Then
            con.Close()
        End If

    End Sub
End Class
