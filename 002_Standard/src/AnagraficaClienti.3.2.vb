' Searches the customer registry and lists matching customers in DataGridView1, with an optional
' second filter on notes in a related table, and offers tools that act on that list or open web
' pages. Clicking Button10 runs riempilistaNote, which counts and then reads Anagrafica rows that
' match the chosen field and match mode. For each row it asks Filtro2 whether the customer has a
' related record in the selected table matching the second text, and only rows that pass reach the
' grid. Both methods share objConnection: riempilistaNote opens it if it is closed and closes it
' at the end, and Filtro2 runs its count queries while it is open. The export and the form
' launcher read the grid, so they work on whatever the last search left there.
Imports System.Data.OleDb
Imports System.IO.File

Partial Public Class AnagraficaClienti
    Inherits Form

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Principale.Audio("Click")
        ' riempilistaNote writes into Rows(x) starting from zero, so it relies on the grid being
        ' empty when it is called; clearlista runs first for that reason.
        clearlista()
        riempilistaNote()
        EvidenziaLinea()
    End Sub

    Private Sub riempilistaNote()
        ' Any runtime error jumps to label 100 and skips the rest of the queries. Label3 is still
        ' updated and the connection still closed before the error is shown and logged.
        On Error GoTo 100
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Cmd As OleDbCommand
        Dim DataReader As OleDbDataReader
        Dim cerca As String = ""
        Dim cerca2 As String = ""
        Dim tabella As String = "Visite"
        Dim NumElements As Integer
        Dim x As Integer
        Dim strsql As String = ""
        Dim stringa As String
        Dim stringa2 As String
        ' The sentinel text "*Mostra Tutti*" means no filter. It becomes an empty string, so the
        ' LIKE patterns built below reduce to bare wildcards.
        If TextBox1.Text = "*Mostra Tutti*" Then
            stringa = ""
        Else
            stringa = TextBox1.Text
        End If
        If TextBox2.Text = "*Mostra Tutti*" Then
            stringa2 = ""
        Else
            stringa2 = TextBox2.Text
        End If
        ' cerca is spliced into the SQL as the Anagrafica column name that the first criterion
        ' tests.
        If RadioButton1.Checked = True Then cerca = "RagioneSociale"
        If RadioButton2.Checked = True Then cerca = "Cognome"
        If RadioButton3.Checked = True Then cerca = "Nome"
        If RadioButton4.Checked = True Then cerca = "CodiceFiscale"
        ' In notes mode the search text moves into cerca2 as LIKE tests over Nota1 to Nota4,
        ' appended after the main condition. stringa is then blanked, so the Cognome test carries
        ' only wildcards. Quotes are doubled here because the text is inserted now; the general
        ' Replace further down then finds an empty string and doubles nothing twice.
        If RadioButton10.Checked = True Then
            stringa = stringa.Replace("'", "''")
            cerca = "Cognome"
            cerca2 = " AND Nota1 LIKE '%" & stringa & "%' "
            cerca2 = cerca2 & " OR Nota2 LIKE '%" & stringa & "%' "
            cerca2 = cerca2 & " OR Nota3 LIKE '%" & stringa & "%' "
            cerca2 = cerca2 & " OR Nota4 LIKE '%" & stringa & "%' "
            stringa = ""
        End If
        ' tabella names the related table that Filtro2 searches with the second text. It stays
        ' "Visite" if none of these buttons is checked.
        If RadioButton11.Checked = True Then tabella = "Visite"
        If RadioButton12.Checked = True Then tabella = "Occhiali"
        If RadioButton13.Checked = True Then tabella = "LentiOcchialiSX"
        If RadioButton16.Checked = True Then tabella = "LentiOcchialiDX"
        If RadioButton14.Checked = True Then tabella = "LentineScheda"
        If RadioButton15.Checked = True Then tabella = "Table09"

        ' Doubling apostrophes keeps the text inside the quoted SQL literal; for example D'Angelo
        ' becomes D''Angelo.
        stringa = stringa.Replace("'", "''")

        ' RadioButton17 builds a starts-with pattern, RadioButton18 a contains pattern and
        ' RadioButton19 an ends-with pattern. With "Ros" they give 'Ros%', '%Ros%' and '%Ros', and
        ' only the first two match "Rossi".
        If RadioButton17.Checked = True Then strsql = "SELECT Count(*) FROM Anagrafica WHERE " & cerca & " LIKE '" & stringa & "%'" & cerca2
        If RadioButton18.Checked = True Then strsql = "SELECT Count(*) FROM Anagrafica WHERE " & cerca & " LIKE '%" & stringa & "%'" & cerca2
        If RadioButton19.Checked = True Then strsql = "SELECT Count(*) FROM Anagrafica WHERE " & cerca & " LIKE '%" & stringa & "'" & cerca2
        Cmd = New OleDbCommand(strsql, objConnection)
        ' The count comes first: NumElements sets how many rows the read loop consumes and is the
        ' total shown in Label3.
        DataReader = Cmd.ExecuteReader
        DataReader.Read()
        NumElements = DataReader(0)
        DataReader.Close()
        If NumElements > 0 Then
            x = 0

            ' The WHERE clause repeats the count query exactly, so the reader returns NumElements
            ' rows, sorted by surname and then first name.
            If RadioButton17.Checked = True Then strsql = "SELECT * FROM Anagrafica WHERE " & cerca & " LIKE '" & stringa & "%' " & cerca2 & " ORDER BY Cognome,Nome"
            If RadioButton18.Checked = True Then strsql = "SELECT * FROM Anagrafica WHERE " & cerca & " LIKE '%" & stringa & "%' " & cerca2 & " ORDER BY Cognome,Nome"
            If RadioButton19.Checked = True Then strsql = "SELECT * FROM Anagrafica WHERE " & cerca & " LIKE '%" & stringa & "' " & cerca2 & " ORDER BY Cognome,Nome"
            Cmd = New OleDbCommand(strsql, objConnection)
            DataReader = Cmd.ExecuteReader
            ' The loop reads exactly NumElements rows. x advances only for rows that pass Filtro2,
            ' so Rows(x) is the row just added as long as the grid started empty.
            For i = 0 To NumElements - 1
                DataReader.Read()
                ' Column 0 of the reader is the customer ID, which Filtro2 uses to find that
                ' customer's related records.
                If Filtro2(tabella, DataReader(0), stringa2) = True Then
                    DataGridView1.Rows.Add(1)
                    ' Reader ordinals are fixed positions in Anagrafica's column order, so a
                    ' change to the table layout shifts what lands in each cell. Cell 6 holds the
                    ' mobile number that the export reads, and cells 0 to 3 hold the ID and names
                    ' it uses.
                    DataGridView1.Rows(x).Cells(0).Value = DataReader(0)    'ID
                    DataGridView1.Rows(x).Cells(1).Value = DataReader(1).ToString   'RagioneSociale 
                    DataGridView1.Rows(x).Cells(2).Value = DataReader(2).ToString   'Cognome 
                    DataGridView1.Rows(x).Cells(3).Value = DataReader(3).ToString   'Nome 
                    DataGridView1.Rows(x).Cells(4).Value = DataReader(4).ToString   'Professione
                    DataGridView1.Rows(x).Cells(5).Value = DataReader(21).ToString  'NumeroRif
                    DataGridView1.Rows(x).Cells(6).Value = DataReader(24).ToString  'Cellulare
                    DataGridView1.Rows(x).Cells(7).Value = DataReader(17).ToString  'TelDomicilio
                    DataGridView1.Rows(x).Cells(8).Value = DataReader(12).ToString  'Via
                    DataGridView1.Rows(x).Cells(9).Value = DataReader(32).ToString  'Nota5
                    DataGridView1.Rows(x).Cells(10).Value = DataReader(13).ToString 'Comune
                    DataGridView1.Rows(x).Cells(11).Value = DataReader(14).ToString 'Provincia
                    DataGridView1.Rows(x).Cells(12).Value = DataReader(15).ToString 'Zona
                    DataGridView1.Rows(x).Cells(13).Value = DataReader(18).ToString 'TelUfficio
                    x = x + 1
                End If
            Next i
            DataReader.Close()
        End If
100:
        ' The label compares rows kept after Filtro2 with rows matched by the first query. For
        ' example, 10 name matches of which 4 pass Filtro2 add 4 grid rows against a total of 10.
        If NumElements > 1 Then
            Label3.Text = "Elementi trovati" & DataGridView1.RowCount & " su " & NumElements
        ElseIf NumElements = 1 Then
            Label3.Text = "Elementi trovati" & DataGridView1.RowCount & " su " & NumElements
        Else
            ' Buttons 2, 3 and 5 are disabled only when nothing matched; nothing in this method
            ' enables them again.
            Label3.Text = "Nessun elemento trovato"
            Button2.Enabled = False
            Button3.Enabled = False
            Button5.Enabled = False
        End If
        ' The connection is closed even after an error, because the error branch also ends up here
        ' via label 100.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        ' Err.Number is still set when an error jumped to label 100. The user sees the error
        ' number, and a line with date, time, number, Erl and description is appended to Error.log
        ' in the startup folder.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " + Me.Name.ToString + vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            AppendAllText(path, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString + "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString + " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Filtro2 returns True when the customer IDCli has at least one record in Tabella, or in its
    ''' join for lens tables, where a searched text field contains stringa2. It uses objConnection
    ''' without opening it, so the caller must have it open. With an empty stringa2 the pattern '%%'
    ''' still requires such a record with a non-null searched field.
    ''' </summary>
    Public Function Filtro2(ByVal Tabella As String, ByVal IDCli As Integer, ByVal stringa2 As String) As Boolean
        Dim NumRecord As Integer = 0
        Dim strsql As String
        Dim stringa As String
        ' Apostrophes are doubled so the text fits inside the quoted LIKE literals below.
        If stringa2 IsNot Nothing Then stringa2 = stringa2.Replace("'", "''")
        Select Case Tabella
            Case "Visite"
                stringa = " Note1 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR Note2 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR Note3 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR Note4 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR Dottore LIKE '%" & stringa2 & "%' "
                Dim data As DateTime
                Dim RisultatoRef As Boolean
                ' Text that parses as a date after dots become slashes also matches the DATA
                ' field. It is rebuilt as day/month/year without zero padding, so "5.3" style
                ' input searches for 5/3.
                RisultatoRef = DateTime.TryParse(stringa2.Replace(".", "/"), data)
                If RisultatoRef = True Then stringa = stringa & " OR DATA LIKE '%" & data.Day & "/" & data.Month & "/" & data.Year & "%' "
                ' The OR list is wrapped in parentheses so the Cliente condition applies to every
                ' alternative, not just the first.
                strsql = "SELECT Count(*) FROM " & Tabella & " WHERE Cliente=" & IDCli & " AND (" & stringa & ")"
                Dim Cmd As OleDbCommand = New OleDbCommand(strsql, objConnection)
                Dim DataReader As OleDbDataReader = Cmd.ExecuteReader
                DataReader.Read()
                NumRecord = DataReader(0)
                DataReader.Close()
            Case "Occhiali"
                stringa = " Note1 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR Note2 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR Note3 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR Note4 LIKE '%" & stringa2 & "%' "
                strsql = "SELECT Count(*) FROM " & Tabella & " WHERE Cliente=" & IDCli & " AND (" & stringa & ")"
                Dim Cmd As OleDbCommand = New OleDbCommand(strsql, objConnection)
                Dim DataReader As OleDbDataReader = Cmd.ExecuteReader
                DataReader.Read()
                NumRecord = DataReader(0)
                DataReader.Close()
            Case "LentiOcchialiSX"
                ' Column names are qualified with the table because Occhiali also has Note1 to
                ' Note4, and the join would otherwise make them ambiguous.
                stringa = " " & Tabella & ".Note1 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR " & Tabella & ".Note2 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR " & Tabella & ".Note3 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR " & Tabella & ".Note4 LIKE '%" & stringa2 & "%' "
                ' Lens records belong to a frame, so they are joined to Occhiali on the Occhiale
                ' field and filtered by the frame's customer.
                strsql = "SELECT Count(*) FROM Occhiali INNER JOIN " & Tabella & " ON Occhiali.ID=" & Tabella & ".Occhiale WHERE Occhiali.Cliente=" & IDCli & " AND (" & stringa & ")"
                Dim Cmd As OleDbCommand = New OleDbCommand(strsql, objConnection)
                Dim DataReader As OleDbDataReader = Cmd.ExecuteReader
                DataReader.Read()
                NumRecord = DataReader(0)
                DataReader.Close()
            Case "LentiOcchialiDX"
                stringa = " " & Tabella & ".Note1 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR " & Tabella & ".Note2 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR " & Tabella & ".Note3 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR " & Tabella & ".Note4 LIKE '%" & stringa2 & "%' "
                strsql = "SELECT Count(*) FROM Occhiali INNER JOIN " & Tabella & " ON Occhiali.ID=" & Tabella & ".Occhiale WHERE Occhiali.Cliente=" & IDCli & " AND (" & stringa & ")"
                Dim Cmd As OleDbCommand = New OleDbCommand(strsql, objConnection)
                Dim DataReader As OleDbDataReader = Cmd.ExecuteReader
                DataReader.Read()
                NumRecord = DataReader(0)
                DataReader.Close()
            Case "LentineScheda"
                stringa = " Note1 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR Note2 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR Note3 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR Note4 LIKE '%" & stringa2 & "%' "
                ' This table adds the right and left producer, model and material fields to the
                ' four note fields.
                stringa = stringa & " OR ProduttoreD LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR ProduttoreS LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR ModelloD LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR ModelloS LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR MaterialeD LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR MaterialeS LIKE '%" & stringa2 & "%' "
                strsql = "SELECT Count(*) FROM " & Tabella & " WHERE Cliente=" & IDCli & " AND (" & stringa & ")"
                Dim Cmd As OleDbCommand = New OleDbCommand(strsql, objConnection)
                Dim DataReader As OleDbDataReader = Cmd.ExecuteReader
                DataReader.Read()
                NumRecord = DataReader(0)
                DataReader.Close()
            Case "Table09"
                stringa = " CampoA2 LIKE '%" & stringa2 & "%' "
                stringa = stringa & " OR CampoA3 LIKE '%" & stringa2 & "%' "
                ' CampoA1 is compared with the ID as a quoted string, so this table stores the
                ' customer reference as text.
                strsql = "SELECT Count(*) FROM " & Tabella & " WHERE CampoA1='" & IDCli.ToString & "' AND (" & stringa & ")"
                Dim Cmd As OleDbCommand = New OleDbCommand(strsql, objConnection)
                Dim DataReader As OleDbDataReader = Cmd.ExecuteReader
                DataReader.Read()
                NumRecord = DataReader(0)
                DataReader.Close()
        End Select
        ' Any count above zero passes. A table name not listed in the Select Case leaves NumRecord
        ' at 0 and returns False.
        If NumRecord > 0 Then Return True
        Return False
    End Function

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        ' Help text for the second filter: it narrows the first criterion and does not replace it.
        MsgBox("La Ricerca PLUS permette di aggiungere un ulteriore filtro al primo criterio di ricerca," & vbCrLf & _
               "Questo secondo filtro coinvolge le note delle visite, delle montature, delle lenti, delle LAC " & vbCrLf & _
               "e i dettagli delle soluzioni per LAC." & vbCrLf & vbCrLf & _
               "ATTENZIONE! Questa ricerca non escude il primo criterio di ricerca!")
    End Sub

    ''' <summary>
    ''' Notes mode hides Panel3, and leaving notes mode shows it again. Both branches reset the
    ''' match mode to contains (RadioButton18).
    ''' </summary>
    Private Sub RadioButton10_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton10.CheckedChanged
        Principale.Audio("Select")
        If RadioButton10.Checked Then
            Panel3.Visible = False
            RadioButton18.Checked = True
        Else
            Panel3.Visible = True
            RadioButton18.Checked = True
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged
        ' These handlers play the sound only while Apertura equals 1. The unguarded ones play on
        ' every change, and because CheckedChanged also fires on the button being unchecked, one
        ' switch can sound twice.
        If Apertura = 1 Then Principale.Audio("Select")
    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton17_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton17.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton18_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton18.CheckedChanged
        If Apertura = 1 Then Principale.Audio("Select")
    End Sub

    Private Sub RadioButton19_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton19.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton11_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton11.CheckedChanged
        If Apertura = 1 Then Principale.Audio("Select")
    End Sub

    Private Sub RadioButton12_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton12.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton13_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton13.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton16_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton16.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton14_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton14.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton15_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton15.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton5_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton5.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton6_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton6.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton7_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton7.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton8_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton8.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub RadioButton9_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton9.CheckedChanged
        Principale.Audio("Select")
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' Opens the web page in the default browser through the shell.
        Process.Start("http://www.sms-promo.example/")
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        InvioPostMetodoAPP()
    End Sub

    ''' <summary>
    ''' Does nothing on an empty list. Otherwise it closes the form's default instance before
    ''' showing it, so with VB default form instances a fresh one is created. It is shown as an MDI
    ''' child of Principale.
    ''' </summary>
    Private Sub InvioPostMetodoAPP()
        If DataGridView1.RowCount > 0 Then
            InvioPostMetodoAPPForm.Close()
            InvioPostMetodoAPPForm.MdiParent = Principale
            InvioPostMetodoAPPForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Writes one line per grid row that has a usable mobile number, in the form
    ''' name;digits;PC&lt;serial&gt;CLI&lt;ID&gt;, then creates a separate confirmation file.
    ''' </summary>
    Private Sub ExportFileMetodoAPP()
        If DataGridView1.RowCount > 0 Then
            Dim riga As String = ""
            Dim CellullareFiltrato As String = ""
            ' Both files are deleted first, so the appends below start from empty files.
            If Not IO.Directory.Exists("C:\TORVALIO\MetodoAPP\") Then
                IO.Directory.CreateDirectory("C:\TORVALIO\MetodoAPP\")
            End If
            If IO.File.Exists("C:\TORVALIO\MetodoAPP\FileMetodoAPP.txt") = True Then
                IO.File.Delete("C:\TORVALIO\MetodoAPP\FileMetodoAPP.txt")
            End If
            If IO.File.Exists("C:\TORVALIO\MetodoAPP\Pronto.txt") = True Then
                IO.File.Delete("C:\TORVALIO\MetodoAPP\Pronto.txt")
            End If
            For i = 0 To DataGridView1.RowCount - 1
                ' Every character of the cell that IsNumeric rejects is removed with all its
                ' occurrences, leaving only digits. For example, "333 123-4567" becomes
                ' "3331234567".
                CellullareFiltrato = DataGridView1.Item(6, i).Value.ToString.Replace(";", "")
                For x = 0 To DataGridView1.Item(6, i).Value.ToString.Length - 1
                    If Not IsNumeric(DataGridView1.Item(6, i).Value.ToString(x)) Then
                        CellullareFiltrato = CellullareFiltrato.Replace(DataGridView1.Item(6, i).Value.ToString(x), "")
                    End If
                Next
                CellullareFiltrato = CellullareFiltrato.Replace(" ", "").Replace(";", "")
                ' Rows whose number has no digits left are skipped entirely.
                If CellullareFiltrato <> "" Then
                    ' The company name is used when it is not blank; otherwise surname and first
                    ' name joined by a space. Semicolons are stripped from every field because
                    ' they separate the fields.
                    If DataGridView1.Item(1, i).Value.ToString.Replace(" ", "") <> "" Then
                        riga = riga & DataGridView1.Item(1, i).Value.ToString.Replace(";", "") & ";"
                    Else
                        riga = riga & DataGridView1.Item(2, i).Value.ToString.Replace(";", "") & " " & DataGridView1.Item(3, i).Value.ToString.Replace(";", "") & ";"
                    End If
                    riga = riga & CellullareFiltrato & ";"
                    ' The third field joins the serial shown in Principale.SERIALC with the
                    ' customer ID.
                    riga = riga & "PC" & Principale.SERIALC.Text.Replace(";", "") & "CLI" & DataGridView1.Item(0, i).Value.ToString.Replace(";", "") & vbCrLf
                End If
            Next i
            ' The data file is written completely before the confirmation file is created, so the
            ' confirmation only appears after the data is in place.
            AppendAllText("C:\TORVALIO\MetodoAPP\FileMetodoAPP.txt", riga)
            AppendAllText("C:\TORVALIO\MetodoAPP\Pronto.txt", "File di conferma.")
            MsgBox("Il File è stato generato! Utilizzare l'APP Metodo per l'invio degli SMS.", MsgBoxStyle.Information)
        Else
            MsgBox("Nessun Nominativo in elenco!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        ' The confirmation dialog and the page are offered only when ConnectionOn reports the host
        ' reachable.
        If ConnectionOn() = True Then
            If MsgBox("Questa Funzione ti permette di inviare la tua pubblicità nella tua zona a potenziali clienti di cui non hai i contatti." & vbCrLf & vbCrLf & _
                   "Un sistema molto rapido ed estremamente efficace per aumentare in tempi brevissimi la propria clientela." & vbCrLf & vbCrLf & _
                   "Proseguire con la campagna SMS Marketing?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Process.Start("http://www.torvalio.example/public/SMSmarketing/smsmarketing.html")
            End If
        Else
            MsgBox("Questa funzione è disponibile solamente se si dispone di un collegamento ad internet!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Returns False at once if no network is available. Otherwise a successful ping returns True,
    ''' and a failed ping falls back to an HTTP request to the same host.
    ''' </summary>
    Public Function ConnectionOn() As Boolean
        Dim Uri As New Uri("http://www.torvalio.example/")
        Dim WReq As System.Net.WebRequest = System.Net.WebRequest.Create(Uri)
        Dim WResp As System.Net.WebResponse
        If My.Computer.Network.IsAvailable Then
            Try
                If My.Computer.Network.Ping("www.torvalio.example") Then
                    Return True
                End If
                ' A response of any kind counts as connected; the response is closed straight
                ' away.
                WResp = WReq.GetResponse
                WResp.Close()
                WReq = Nothing
                Return True
            Catch ex As Exception
                WReq = Nothing
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        ' Opens the web page in the default browser, with no connection check first.
        Process.Start("http://www.torvalio.example/public/SMSmarketing/ricaricasms.html")
    End Sub

End Class
