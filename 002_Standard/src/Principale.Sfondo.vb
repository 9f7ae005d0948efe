' Handles a group of main-form menu actions: a toggled clock in the menu bar, opening goods,
' envelope and statistics child forms, choosing a printer, setting the form background, and
' building a birthday notice from the Anagrafica table. Several handlers choose between an
' Access/OLE DB store and a MySQL server built from the TextBoxi fields, taking the first when a
' selector text box such as TextBoxiSystem, TextBoxiMerce or TextBoxiAnagrafica holds "0".
' Form-opening handlers run controlli() first, open the child only when it returns 0, and reset
' ReFunControlli on their normal path out. Background changes are written to Table19 under CODICE
' 'Sfondo' and then logged to the Operazioni table of the Access file in TextBox5, whichever
' backend holds the setting.
Imports System.Data
Imports System.Data.OleDb
Imports System
Imports System.IO
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports System.Web

Partial Public Class Principale
    Inherits System.Windows.Forms.Form

    '............................................................................
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Builds an HH : MM : SS display by putting a "0" before any part below 10, so 9:05:07
        ' shows as "09 : 05 : 07".
        Dim First, Second, Third As String

        If Now.Hour < 10 Then
            First = "0"
        Else
            First = ""
        End If

        If Now.Minute < 10 Then
            Second = "0"
        Else
            Second = ""
        End If

        If Now.Second < 10 Then
            Third = "0"
        Else
            Third = ""
        End If

        'Real Time View
        ClockToolStripMenuItem.Text = First & Now.Hour & " : " & Second & Now.Minute & " : " & Third & Now.Second
        ' The click handler starts the timer with a 1 ms interval so the clock appears almost at
        ' once; this first tick then slows it to one update per second.
        Timer1.Interval = 1000

    End Sub

    '............................................................................
    Private Sub ClockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClockToolStripMenuItem.Click

        'Orologio On/Off Timer
        If Timer1.Enabled = False Then
            ' Timer1.Enabled is the on/off state, and the icon follows it: PictureBox19's image
            ' while running, PictureBox18's when stopped.
            Timer1.Interval = 1
            Timer1.Enabled = True
            ClockToolStripMenuItem.Image = ArcImg.PictureBox19.Image
        Else
            Timer1.Enabled = False
            ClockToolStripMenuItem.Image = ArcImg.PictureBox18.Image
            ' Clearing the text removes the last time shown, since no further tick will overwrite
            ' it.
            ClockToolStripMenuItem.Text = ""
        End If

    End Sub

    Private Sub StoricoMerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StoricoMerceToolStripMenuItem.Click

        Audio("Click")

        ' A result of 0 from controlli() is the only case that opens a child form; any other value
        ' shows the database warning instead.
        If controlli() = 0 Then

            ' TextBoxiMerce "0" selects StoricoMerce, any other value zStoricoMerce; either is
            ' shown as an MDI child of this form.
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

        ' Reset on both outcomes of the check, so the next menu action starts from 0.
        ReFunControlli = 0

    End Sub
    ''' <summary>
    ''' Reads the Anagrafica rows from the Access file at the path in TextBox5 and, if any birth
    ''' date in column 5 falls on today, shows one message listing those people, built from columns
    ''' 1 to 3. Any failure outside the per-row handling closes the connection and shows nothing.
    ''' </summary>
    Private Sub compleanni()

        Dim objConnection As OleDb.OleDbConnection
        objConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
        "Data Source=" & TextBox5.Text & ";Persist Security Info=False")

        Try
            Dim cmd As OleDb.OleDbCommand
            Dim dr As OleDb.OleDbDataReader
            Dim DataOggi As Date
            Dim DataAnagr As Date
            Dim MeseAnagr As Integer
            Dim GiornoAnagr As Integer
            Dim Conta As Integer
            Dim DataTest As Date
            Dim SqlString As Object
            Dim Stringa As String
            DataOggi = Date.Now.Date
            ' The header takes the first 10 characters of the current date-time text, which is the
            ' date alone for a 10-character format such as dd/MM/yyyy.
            Stringa = "Compleanni di oggi " & Date.Now.ToString.Substring(0, 10) & " :" & vbCr & vbCr
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' The count taken here fixes how many times the second reader is advanced in the loop
            ' below.
            SqlString = "SELECT Count(*) FROM Anagrafica"
            cmd = New OleDb.OleDbCommand(SqlString, objConnection)
            dr = cmd.ExecuteReader()
            dr.Read()
            Conta = dr(0)
            dr.Close()
            If Conta > 0 Then
                SqlString = "SELECT * FROM Anagrafica ORDER BY Cognome"
                Dim Cmd2 As OleDb.OleDbCommand
                Dim dr2 As OleDb.OleDbDataReader
                Cmd2 = New OleDb.OleDbCommand(SqlString, objConnection)
                dr2 = Cmd2.ExecuteReader()
                For i As Integer = 0 To Conta - 1
                    dr2.Read()
                    'Controllo Tipo Data
                    Try
                        ' Setting Nothing first lets the Catch tell a failed CDate (value still
                        ' Nothing) from a failure later in the row.
                        DataAnagr = Nothing
                        DataAnagr = CDate(dr2.Item(5))

                        'Conctruzione Data Test (Stringa)
                        Dim ArrayString(4) As String

                        ' Writes the birth date as month/day/year and tries to parse it with the
                        ' current culture; the outcome decides which part is compared with today's
                        ' month.
                        ArrayString(0) = DataAnagr.Month.ToString()
                        ArrayString(1) = "/"
                        ArrayString(2) = DataAnagr.Day.ToString()
                        ArrayString(3) = "/"
                        ArrayString(4) = DataAnagr.Year.ToString()

                        If Date.TryParse(String.Concat(ArrayString), DataTest) Then
                            MeseAnagr = DataAnagr.Month
                            GiornoAnagr = DataAnagr.Day
                        Else
                            GiornoAnagr = DataAnagr.Month
                            MeseAnagr = DataAnagr.Day
                        End If

                        ' Today's month is tested against GiornoAnagr and today's day against
                        ' MeseAnagr. Birth day 15, month 3 gives "3/15/<year>": under a day-first
                        ' culture it fails to parse, so GiornoAnagr = 3 and MeseAnagr = 15,
                        ' matching on day 15 of month 3. Birth day 3, month 5 gives "5/3/<year>",
                        ' which parses day-first, so MeseAnagr = 5 and GiornoAnagr = 3, matching
                        ' on day 5 of month 3.
                        If DataOggi.Month = GiornoAnagr And DataOggi.Day = MeseAnagr Then
                            ' A column 1 that is blank or only spaces (DBNull also gives an empty
                            ' string) leaves out the bracketed part; every entry ends with "; ".
                            If dr2.Item(1).ToString.TrimEnd(CType(" ", Char)).Length > 0 Then
                                Stringa = Stringa & "(" & dr2.Item(1).ToString & ")" & dr2.Item(2).ToString & " " & dr2.Item(3).ToString & "; "
                            Else
                                Stringa = Stringa & dr2.Item(2).ToString & " " & dr2.Item(3).ToString & "; "
                            End If
                        End If

                    Catch ex As Exception
                        ' Fallback after a failure in the row: month and day are compared in their
                        ' natural order, and a DataAnagr still at Nothing, because CDate failed,
                        ' never passes the test.
                        GiornoAnagr = DataAnagr.Month
                        MeseAnagr = DataAnagr.Day
                        If DataAnagr <> Nothing AndAlso DataOggi.Month = GiornoAnagr And DataOggi.Day = MeseAnagr Then
                            If dr2.Item(1).ToString.TrimEnd(CType(" ", Char)).Length > 0 Then
                                Stringa = Stringa & "(" & dr2.Item(1).ToString & ")" & dr2.Item(2).ToString & " " & dr2.Item(3).ToString & "; "
                            Else
                                Stringa = Stringa & dr2.Item(2).ToString & " " & dr2.Item(3).ToString & "; "
                            End If
                        End If

                    End Try

                Next
                ' The bare header ends in two vbCr, so the text ends with "; " before the closing
                ' line only when at least one entry was added; the message box therefore appears
                ' only if someone has a birthday today.
                Stringa = Stringa & vbCr & "Tanti Auguri anche da TORVALIO!"
                If Stringa.EndsWith("; " & vbCr & "Tanti Auguri anche da TORVALIO!") Then
                    MsgBox(Stringa, MsgBoxStyle.Information, "Avviso Compleanni")
                End If
                dr2.Close()
            End If
            ' The connection is closed here on success and in the Catch on failure, so it is not
            ' left open when the method returns.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If


        Catch ex As Exception
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Builds the same birthday notice as compleanni from the MySQL server named by the TextBoxi
    ''' fields; the difference in logic is that a row whose processing throws is dropped, with no
    ''' natural-order fallback.
    ''' </summary>
    Private Sub icompleanni()

        Dim ConnectionMysql As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";" & _
                                                   "Database=" & TextBoxiDatabase.Text & ";" & _
                                                   "User=" & TextBoxiUser.Text & ";" & _
                                                   "Password=" & TextBoxiPassword.Text & ";" & _
                                                   "Connect Timeout=30;")
        Try
            Dim cmd As MySqlCommand
            Dim dr As MySqlDataReader
            Dim DataOggi As Date
            Dim DataAnagr As Date
            Dim MeseAnagr As Integer
            Dim GiornoAnagr As Integer
            Dim Conta As Integer
            Dim DataTest As Date
            Dim SqlString As Object
            Dim Stringa As String

            DataOggi = Date.Now.Date
            Stringa = "Compleanni di oggi " & Date.Now.ToString.Substring(0, 10) & " :" & vbCr & vbCr
            If ConnectionMysql.State = ConnectionState.Closed Then
                ConnectionMysql.Open()
            End If
            SqlString = "SELECT Count(*) FROM Anagrafica"
            cmd = New MySqlCommand(SqlString, ConnectionMysql)
            dr = cmd.ExecuteReader()
            dr.Read()
            Conta = dr(0)
            dr.Close()
            If Conta > 0 Then
                SqlString = "SELECT * FROM Anagrafica ORDER BY Cognome"
                Dim Cmd2 As MySqlCommand
                Dim dr2 As MySqlDataReader
                Cmd2 = New MySqlCommand(SqlString, ConnectionMysql)
                dr2 = Cmd2.ExecuteReader()
                For i As Integer = 0 To Conta - 1
                    dr2.Read()

                    ' A value CDate cannot convert skips this row through the per-row Catch,
                    ' and the loop goes on with the next row.
                    Try
                        ' DataAnagr is not reset for each row here, but when CDate fails the Catch
                        ' skips the rest of the row, so an earlier row's value is never compared.
                        DataAnagr = CDate(dr2.Item(5))

                        'Conctruzione Data Test (Stringa)
                        Dim ArrayString(4) As String

                        ArrayString(0) = DataAnagr.Month.ToString()
                        ArrayString(1) = "/"
                        ArrayString(2) = DataAnagr.Day.ToString()
                        ArrayString(3) = "/"
                        ArrayString(4) = DataAnagr.Year.ToString()

                        ' Same culture-dependent choice as in compleanni: when the month/day/year
                        ' text parses, MeseAnagr holds the birth month and GiornoAnagr the birth
                        ' day, and the test below compares today's month with GiornoAnagr.
                        If Date.TryParse(String.Concat(ArrayString), DataTest) Then
                            MeseAnagr = DataAnagr.Month
                            GiornoAnagr = DataAnagr.Day
                        Else
                            GiornoAnagr = DataAnagr.Month
                            MeseAnagr = DataAnagr.Day
                        End If

                        If DataOggi.Month = GiornoAnagr And DataOggi.Day = MeseAnagr Then
                            If dr2.Item(1).ToString.TrimEnd(CType(" ", Char)).Length > 0 Then
                                Stringa = Stringa & "(" & dr2.Item(1).ToString & ")" & dr2.Item(2).ToString & " " & dr2.Item(3).ToString & "; "
                            Else
                                Stringa = Stringa & dr2.Item(2).ToString & " " & dr2.Item(3).ToString & "; "
                            End If
                        End If

                    Catch ex As Exception
                    End Try

                Next
                ' The box appears only if some entry ended in "; ", that is, at least one row
                ' matched today.
                Stringa = Stringa & vbCr & "Tanti Auguri anche da TORVALIO!"
                If Stringa.EndsWith("; " & vbCr & "Tanti Auguri anche da TORVALIO!") Then
                    MsgBox(Stringa, MsgBoxStyle.Information, "Avviso Compleanni")
                End If
                dr2.Close()
            End If
            If ConnectionMysql.State = ConnectionState.Open Then
                ConnectionMysql.Close()
            End If


        Catch ex As Exception
            If ConnectionMysql.State = ConnectionState.Open Then
                ConnectionMysql.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Opens StatisticheMerce after the controlli() check; unlike the other goods menus, it has no
    ''' z-prefixed alternative chosen by a selector box.
    ''' </summary>
    Private Sub StatisticheMerceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatisticheMerceToolStripMenuItem.Click

        Audio("Click")

        If controlli() = 0 Then
            StatisticheMerce.MdiParent = Me
            StatisticheMerce.Show()
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

    Private Sub OpsioniDiStampaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpsioniDiStampaToolStripMenuItem.Click

        Audio("Click")

        ' A new PrintDialog is created on each click, preloaded with the printer name kept in
        ' TextBox8 when there is one.
        PrintDialog1 = New PrintDialog

        If TextBox8.Text <> "" Then
            PrintDialog1.PrinterSettings.PrinterName = TextBox8.Text
        End If

        ' The dialog result is not checked, so after Cancel TextBox8 still receives the
        ' PrinterName the settings hold: the preloaded name, or the default printer when none was
        ' set.
        PrintDialog1.ShowDialog()
        TextBox8.Text = PrintDialog1.PrinterSettings.PrinterName

    End Sub

    Private Sub SituazioneBusteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SituazioneBusteToolStripMenuItem.Click

        Audio("Click")
        ' BustaCLi's text is set before the check, so it changes even when the database check
        ' fails; TextBoxiAnagrafica "0" then picks Stampabusta, any other value zStampabusta.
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
    ''' Restores the built-in background: stores CampoA1 'SfondoBase' with an empty CampoA2 under
    ''' CODICE 'Sfondo', shows PictureBox8's image and logs the change. TextBoxiSystem "0" uses the
    ''' shared objConnection field, and any other value uses a new MySQL connection.
    ''' </summary>
    Private Sub PredefinitoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PredefinitoToolStripMenuItem.Click

        Audio("Click")

        If TextBoxiSystem.Text = "0" Then
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            Dim cmd2 As OleDbCommand
            Dim strsql2
            ' Counting the 'Sfondo' rows decides between UPDATE and INSERT, so this handler adds a
            ' row only when none exists.
            strsql2 = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
            cmd2 = New OleDbCommand(strsql2, objConnection)
            Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()
            dr2.Read()
            Dim Conta2 = dr2.Item(0)
            dr2.Close()
            If Conta2 > 0 Then
                strsql2 = "UPDATE Table19 SET CampoA1='SfondoBase',CampoA2='" & "" & "' WHERE CODICE='Sfondo'"
                Dim cmd3 As OleDbCommand
                Dim da3 As OleDbDataAdapter
                cmd3 = New OleDbCommand(strsql2, objConnection)
                ' ExecuteScalar runs the UPDATE; a non-query returns no value, so da3 ends up
                ' Nothing.
                da3 = CType(cmd3.ExecuteScalar(), OleDbDataAdapter)
            Else
                strsql2 = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2) VALUES ('Sfondo','SfondoBase','" & "" & "')"
                Dim cmd4 As OleDbCommand
                Dim da4 As OleDbDataAdapter
                cmd4 = New OleDbCommand(strsql2, objConnection)
                da4 = CType(cmd4.ExecuteScalar(), OleDbDataAdapter)
            End If
            ' The image comes from ArcImg's PictureBox8 rather than a file, so the default
            ' background needs no copy in the startup folder.
            Me.BackgroundImage = ArcImg.PictureBox8.Image
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        Else

            ' A new MySQL connection is built on each call from the address, database, user and
            ' password boxes, with a 30-second connect timeout.
            Dim ConnectionMysql As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";" & _
                                                       "Database=" & TextBoxiDatabase.Text & ";" & _
                                                       "User=" & TextBoxiUser.Text & ";" & _
                                                       "Password=" & TextBoxiPassword.Text & ";" & _
                                                       "Connect Timeout=30;")
            If ConnectionMysql.State = ConnectionState.Closed Then
                ConnectionMysql.Open()
            End If
            Dim Cmd2 As MySqlCommand
            Dim strsql2 As Object
            Dim dr2 As MySqlDataReader
            strsql2 = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
            Cmd2 = New MySqlCommand(strsql2, ConnectionMysql)
            dr2 = Cmd2.ExecuteReader()
            dr2.Read()
            Dim Conta2 = dr2.Item(0)
            dr2.Close()
            ' Same count-then-UPDATE-or-INSERT sequence as the OLE DB branch, run against the
            ' MySQL Table19.
            If Conta2 > 0 Then
                strsql2 = "UPDATE Table19 SET CampoA1='SfondoBase',CampoA2='" & "" & "' WHERE CODICE='Sfondo'"
                Dim Cmd3 As MySqlCommand
                Dim da3 As MySqlDataAdapter
                Cmd3 = New MySqlCommand(strsql2, ConnectionMysql)
                da3 = CType(Cmd3.ExecuteScalar(), MySqlDataAdapter)
            Else
                strsql2 = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2) VALUES ('Sfondo','SfondoBase','" & "" & "')"
                Dim cmd4 As MySqlCommand
                Dim da4 As MySqlDataAdapter
                cmd4 = New MySqlCommand(strsql2, ConnectionMysql)
                da4 = CType(cmd4.ExecuteScalar(), MySqlDataAdapter)
            End If
            Me.BackgroundImage = ArcImg.PictureBox8.Image
            If ConnectionMysql.State = ConnectionState.Open Then
                ConnectionMysql.Close()
            End If
        End If

        'Set Operazioni -----------------------------------------------------------------------------------
        Dim objConnection2 As OleDbConnection
        Dim strSQL
        Dim DaS
        ' The log entry always goes to the Access file in TextBox5, whichever backend stored the
        ' background.
        objConnection2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
        "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
        If objConnection2.State = ConnectionState.Closed Then
            objConnection2.Open()
        End If
        Dim Valore2 As String = TextBox6.Text
        ' Doubling single quotes keeps a user name that contains an apostrophe from closing the
        ' SQL literal early.
        Valore2 = Valore2.Replace("'", "''")
        ' Ora is built without zero padding, so 9:05 is stored as "9:5"; Data is the culture's
        ' text for today's date, placed inside quotes.
        strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & _
        "Selezionato lo Sfodno Predefinito" & "','" & _
        Valore2 & "');"
        Dim Das2 As New OleDbCommand(strSQL, objConnection2)
        DaS = CType(Das2.ExecuteScalar(), OleDbDataAdapter)
        If objConnection2.State = ConnectionState.Open Then
            objConnection2.Close()
        End If
        'Set Operazioni -----------------------------------------------------------------------------------

    End Sub


    ''' <summary>
    ''' Lets the user pick a bmp, jpg or png file, copies it next to the executable as
    ''' Sfondo.&lt;extension&gt;, records SfondoPersonalizzato and the extension in Table19, loads
    ''' the copy as the background and logs the change; if the dialog is not confirmed, nothing
    ''' happens.
    ''' </summary>
    Private Sub PersonalizzaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PersonalizzaToolStripMenuItem.Click

        Audio("Click")

        Dim O As New OpenFileDialog()
        O.ShowReadOnly = True

        O.Title = "Seleziona Sfondo"
        O.Filter = "Bitmap(*.bmp)|*.bmp|Jpeg(*.jpg)|*.jpg|Png(*.png)|*.png"

        Dim R As DialogResult = O.ShowDialog()

        If R = Windows.Forms.DialogResult.OK Then
            Dim st As String = O.FileName
            ' Name and extension are the text after the last "\" and after the last "."; for
            ' D:\img\fondo.jpg they are "fondo.jpg" and "jpg".
            Dim Dim2 As Integer = st.LastIndexOf("\")
            Dim nome As String = st.Remove(0, Dim2 + 1)
            Dim2 = st.LastIndexOf(".")
            Dim Estensione As String = st.Remove(0, Dim2 + 1)
            ' Overwrites an earlier copy with the same extension; a copy with a different
            ' extension stays in the folder, and CampoA2 records the extension of the latest copy.
            File.Copy(st, Application.StartupPath & "\Sfondo." & Estensione, True)

            'Bufferizzazerione ------------------------------------
            If TextBoxiSystem.Text = "0" Then

                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim cmd2 As OleDbCommand
                Dim strsql2
                strsql2 = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
                cmd2 = New OleDbCommand(strsql2, objConnection)
                Dim dr2 As OleDbDataReader = cmd2.ExecuteReader()
                dr2.Read()
                Dim Conta2 = dr2.Item(0)
                dr2.Close()
                If Conta2 > 0 Then
                    ' The extension is passed as a positional ? parameter; OLE DB binds parameters
                    ' by order, so the single AddWithValue fills it.
                    strsql2 = "UPDATE Table19 SET CampoA1='SfondoPersonalizzato',CampoA2=? WHERE CODICE='Sfondo'"
                    Dim cmd3 As OleDbCommand
                    Dim da3 As OleDbDataAdapter
                    cmd3 = New OleDbCommand(strsql2, objConnection)
                    cmd3.Parameters.AddWithValue("?", Estensione)
                    da3 = CType(cmd3.ExecuteScalar(), OleDbDataAdapter)
                Else
                    strsql2 = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2) VALUES ('Sfondo','SfondoPersonalizzato',?)"
                    Dim cmd4 As OleDbCommand
                    Dim da4 As OleDbDataAdapter
                    cmd4 = New OleDbCommand(strsql2, objConnection)
                    cmd4.Parameters.AddWithValue("?", Estensione)
                    da4 = CType(cmd4.ExecuteScalar(), OleDbDataAdapter)
                End If

                ' The background is read from the copy in the startup folder, the same path that
                ' the stored extension points to.
                ArcImg.PictureBox9.Load(Path.Combine(Application.StartupPath, "Sfondo." & Estensione))
                Me.BackgroundImage = ArcImg.PictureBox9.Image
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If

            Else

                Dim ConnectionMysql As New MySqlConnection("Data Source=" & TextBoxiIndirizzo.Text & ";" & _
                                                           "Database=" & TextBoxiDatabase.Text & ";" & _
                                                           "User=" & TextBoxiUser.Text & ";" & _
                                                           "Password=" & TextBoxiPassword.Text & ";" & _
                                                           "Connect Timeout=30;")
                If ConnectionMysql.State = ConnectionState.Closed Then
                    ConnectionMysql.Open()
                End If
                Dim Cmd2 As MySqlCommand
                Dim strsql2 As Object
                Dim dr2 As MySqlDataReader
                strsql2 = "SELECT count(*) FROM Table19 WHERE CODICE='Sfondo'"
                Cmd2 = New MySqlCommand(strsql2, ConnectionMysql)
                dr2 = Cmd2.ExecuteReader()
                dr2.Read()
                Dim Conta2 = dr2.Item(0)
                dr2.Close()
                If Conta2 > 0 Then
                    ' The MySQL commands bind the named @Estensione parameter instead of a
                    ' positional marker.
                    strsql2 = "UPDATE Table19 SET CampoA1='SfondoPersonalizzato',CampoA2=@Estensione WHERE CODICE='Sfondo'"
                    Dim Cmd3 As MySqlCommand
                    Dim da3 As MySqlDataAdapter
                    Cmd3 = New MySqlCommand(strsql2, ConnectionMysql)
                    Cmd3.Parameters.AddWithValue("@Estensione", Estensione)
                    da3 = CType(Cmd3.ExecuteScalar(), MySqlDataAdapter)
                Else
                    strsql2 = "INSERT INTO Table19 (CODICE,CampoA1,CampoA2) VALUES ('Sfondo','SfondoPersonalizzato',@Estensione)"
                    Dim cmd4 As MySqlCommand
                    Dim da4 As MySqlDataAdapter
                    cmd4 = New MySqlCommand(strsql2, ConnectionMysql)
                    cmd4.Parameters.AddWithValue("@Estensione", Estensione)
                    da4 = CType(cmd4.ExecuteScalar(), MySqlDataAdapter)
                End If

                ArcImg.PictureBox9.Load(Path.Combine(Application.StartupPath, "Sfondo." & Estensione))
                Me.BackgroundImage = ArcImg.PictureBox9.Image
                If ConnectionMysql.State = ConnectionState.Open Then
                    ConnectionMysql.Close()
                End If
            End If
            'Bufferizzazerione ------------------------------------

            'Set Operazioni -----------------------------------------------------------------------------------
            Dim objConnection2 As OleDbConnection
            Dim strSQL
            Dim DaS
            ' Logged to the Access file in TextBox5, as in PredefinitoToolStripMenuItem_Click,
            ' with a text for the custom choice.
            objConnection2 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;" & _
            "Data Source=" & TextBox5.Text & ";Persist Security Info=False")
            If objConnection2.State = ConnectionState.Closed Then
                objConnection2.Open()
            End If
            Dim Valore2 As String = TextBox6.Text
            Valore2 = Valore2.Replace("'", "''")
            strSQL = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES ('" & Now.Date & "','" & Now.Hour & ":" & Now.Minute & "','" & _
            "Selezionato uno Sfodno Personalizzato" & "','" & _
            Valore2 & "');"
            Dim Das2 As New OleDbCommand(strSQL, objConnection2)
            DaS = CType(Das2.ExecuteScalar(), OleDbDataAdapter)
            If objConnection2.State = ConnectionState.Open Then
                objConnection2.Close()
            End If
            'Set Operazioni -----------------------------------------------------------------------------------

        End If

    End Sub


    ''' <summary>
    ''' Opens the goods-loading form. ControlloPermesso runs first and CaricoINS is marked "Menu";
    ''' after the controlli() check, ControlloIntegrità("Merce", ...) must return True before
    ''' CaricoMerce or zCaricoMerce opens, chosen by TextBoxiMerce.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

        Audio("Click")
        ControlloPermesso()
        CaricoINS.Text = "Menu"
        If controlli() = 0 Then
            ' On a False integrity result, Exit Sub skips the ReFunControlli reset below, leaving
            ' it as it was after controlli().
            If ControlloIntegrità("Merce", TextBoxiMerce.Text) = False Then : Exit Sub : End If
            If TextBoxiMerce.Text = "0" Then
                CaricoMerce.MdiParent = Me
                CaricoMerce.Show()
            Else
                zCaricoMerce.MdiParent = Me
                zCaricoMerce.Show()
            End If
        Else
            MsgBox("Problema al DataBase!", MsgBoxStyle.Exclamation)
        End If

        ReFunControlli = 0

    End Sub

End Class
