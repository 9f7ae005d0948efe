' Handles several supplier price-list tabs on the form: each tab pairs an embedded browser, loaded
' once by a background worker, with buttons that pick a file, import it, clear a list or open the
' browser's page externally. Every import follows one chain: the click handler checks the path
' box, an ImportaFile method shows a start message, a loader empties the supplier table and
' refills it through the shared objConnectionLOC connection, then Sostituisci and AggiornaData
' receive that table's name. Loaders fill class-level fields such as CODBAR, Modello and PrezzoA
' row by row, so only one loader may run at a time. Sources are a fixed-width text file,
' spreadsheets read through the Jet or ACE OLE DB providers, and an .mdb database copied table to
' table.
Imports System.IO
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Web.HttpUtility
Partial Public Class AggiornamentoListini
    Inherits System.Windows.Forms.Form

#Region "MARCHON"

  Private Sub Button98_Click(sender As System.Object, e As System.EventArgs) Handles Button98.Click
    ' Nothing is downloaded unless a folder is confirmed in the dialog.
    If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso Not FolderBrowserDialog1.SelectedPath = "" Then
      MsgBox("Download Avviato. Attendere il messaggio di fine operazione.", MsgBoxStyle.Information)
      ' The download is written with an .mdb extension in the chosen folder, which is the
      ' extension the open dialog of Button96 filters for, so it can be picked straight away for
      ' import.
      TCP01.DownloadFile("http://download.example/public/Software/listini/Marchon.zip", FolderBrowserDialog1.SelectedPath & "\Marchon.mdb")
    End If
    ' Disposal and the closing message run whether or not a folder was confirmed.
    TCP01.Dispose()
    MsgBox("Download terminato.", MsgBoxStyle.Information)
  End Sub
  'Variabili di Ingresso FILE
  'Variabili Fisse
  Private Sub Button96_Click(sender As System.Object, e As System.EventArgs) Handles Button96.Click
    OpenFileDialog1.Filter = "MDB|*.mdb|All files (*.*)|*.*"
    If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      ' TextBox52 is the only input that Button97 and the import read, so the chosen path must
      ' land here.
      TextBox52.Text = OpenFileDialog1.FileName
    Else
      ' Clearing the box on cancel makes the next import click stop at its empty-path check
      ' instead of reusing an older path.
      TextBox52.Text = ""
      MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
    End If
 End Sub

  Private Sub Button97_Click(sender As System.Object, e As System.EventArgs) Handles Button97.Click
    ' And evaluates both operands, so File.Exists is called even for an empty box; it returns
    ' False for an empty string, so the outcome matches a short-circuit test.
    If TextBox52.Text <> "" And File.Exists(TextBox52.Text) Then
      ImportaFileMarchon2()
    Else
      MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
    End If
  End Sub

#End Region

  Private Sub TabPage21_Click(sender As Object, e As EventArgs) Handles TabPage21.Click

  End Sub

#Region "LookOcchiali"

  Private Sub TabPage21_Enter(sender As Object, e As EventArgs) Handles TabPage21.Enter
    ' Script errors from the loaded page are suppressed so they raise no dialogs over the form.
    Me.WebBrowser20.ScriptErrorsSuppressed = True
    ' The worker starts only on the first visit: after the first Navigate the browser leaves the
    ' Uninitialized state, and the IsBusy check prevents a second RunWorkerAsync while the first
    ' run is going, which would throw.
    If (Me.WebBrowser20.ReadyState = WebBrowserReadyState.Uninitialized AndAlso Not BackgroundWorker20.IsBusy) Then Me.BackgroundWorker20.RunWorkerAsync()
  End Sub

  ''' <summary>
  ''' Runs on a thread-pool thread; Invoke marshals Navigate to the UI thread and waits for it to
  ''' return, and the CaricaDati loader then runs on the worker thread.
  ''' </summary>
  Private Sub BackgroundWorker20_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker20.DoWork
    Me.Invoke(New MethodInvoker(Sub() Me.WebBrowser20.Navigate("http://www.lookocchiali.it/")))
    CaricaDatiLookOcchiali()

  End Sub

  Private Sub Button100_Click(sender As System.Object, e As System.EventArgs) Handles Button100.Click
    ' Text filter, for the fixed-width format the text loader below parses.
    OpenFileDialog1.Filter = "TXT (*.txt)|*.txt| All files (*.*)|*.*"
    If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      TextBox55.Text = OpenFileDialog1.FileName
    Else
      TextBox55.Text = ""
      MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
    End If

  End Sub

  Private Sub Button101_Click(sender As System.Object, e As System.EventArgs) Handles Button101.Click
    If TextBox55.Text <> "" And File.Exists(TextBox55.Text) Then
      ImportaFileLookOcchiali()
    Else
      MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
    End If
  End Sub
  Private Sub ImportaFileLookOcchiali()
    MsgBox("Aggiornamento Avviato! (l'operazione potrebbe richiedere qualche minuto)" & vbCrLf & "Attendere il messaggio di Fine Aggiornamento.", MsgBoxStyle.Information)
    ' The table is refilled first; the two following calls then take the same table name.
    LookOcchiali(TextBox55.Text)
    Sostituisci("LookOcchiali")
    AggiornaData("LookOcchiali")
    MsgBox("Listini LookOcchiali Aggiornati!", MsgBoxStyle.Information)
  End Sub
  ''' <summary>
  ''' Empties the supplier table and refills it from a fixed-width text file, one row per long line
  ''' whose barcode slice is numeric; the stream oRead, the line buffer stringa and the column
  ''' values are class fields, not locals.
  ''' </summary>
  Private Sub LookOcchiali(ByVal PercorsoFile As String)
    ' The shared connection is opened only if closed, so one left open elsewhere is reused rather
    ' than opened twice, which would throw.
    If objConnectionLOC.State = ConnectionState.Closed Then
      objConnectionLOC.Open()
    End If
    Dim objCmdDel As OleDbCommand
    Dim StrSql As Object
    Dim objAdapt As OleDbDataAdapter
    'Cancello i dati attualmente presenti nella tabella LookOcchiali
    StrSql = "DELETE * FROM LookOcchiali"
    objCmdDel = New OleDbCommand(StrSql, objConnectionLOC)
    ' ExecuteScalar runs the DELETE; a DELETE returns no result set, so the assigned value is
    ' Nothing and is not used.
    objAdapt = objCmdDel.ExecuteScalar()
    'Leggiamo il lotto di file
    oRead = File.OpenText(PercorsoFile)
    Try
    ' Peek returns -1 at end of stream, ending the loop even when no short line is met.
    While oRead.Peek <> -1
      stringa = oRead.ReadLine
      ' The first line shorter than 10 chars is taken as the end of the data and stops the read.
      ' Lines of 10 to 98 chars are skipped without stopping.
      If stringa.Length < 10 Then
        Exit While
      End If
      ' The sale price slice starts at index 97 and takes 2 characters, so it needs index 98 to
      ' exist; a 98-character line would make that Substring throw, hence the test for length
      ' above 98.
      If stringa.Length > 98 Then
        ' Slices are fixed offsets: characters 0-18 hold CODEST and 19-31 the 13-character
        ' barcode.
        CODBAR = stringa.Substring(19, 13)
        Modello = stringa.Substring(32, 26).ToString.TrimEnd(" ")
        Colore = stringa.Substring(46, 6).ToString.TrimEnd(" ")
        Calibro = stringa.Substring(67, 2).ToString.TrimEnd(" ")
        Ponte = stringa.Substring(70, 2).ToString.TrimEnd(" ")
        asta = stringa.Substring(72, 3).ToString.TrimEnd(" ")
        Linea = stringa.Substring(77, 6).ToString.TrimEnd(" ")
        CODEST = stringa.Substring(0, 19)
        Tipologia = stringa.Substring(79, 1)
        ' Prices are rebuilt as comma-decimal strings from an integer part and two decimals:
        ' characters 83-88 "000123" and 89-90 "45" give "000123,45"; the sale price uses 91-96 and
        ' 97-98.
        PrezzoA = stringa.Substring(83, 6) & "," & stringa.Substring(89, 2)
        PrezzoV = stringa.Substring(91, 6) & "," & stringa.Substring(97, 2)
        ' Only an exact "V" gives VISTA; any other character, a blank included, gives SOLE.
        If Tipologia = "V" Then
          Tipologia = "VISTA"
        Else
          Tipologia = "SOLE"
        End If
        ' Lines whose barcode slice is not numeric are skipped, so header or note lines longer
        ' than 98 characters never reach the table.
        If IsNumeric(CODBAR) Then
          ' Fornitore is a literal in the SQL, so only the eleven placeholders take parameters.
          StrSql = "INSERT INTO LookOcchiali (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES (?,?,?,?,?,?,?,?,?,?,?,'LookOcchiali')"
          Dim myOleDbCommand1 As OleDbCommand = New OleDbCommand(StrSql, objConnectionLOC)
          ' OLE DB binds ? placeholders by position, not by name, so this array order must match
          ' the column list; a new command is built per line, so parameters never pile up across
          ' rows.
          For Each Valore As String In {CODBAR, Linea, Modello, Calibro, Ponte, asta, Colore, Tipologia, CODEST, PrezzoA, PrezzoV}
            myOleDbCommand1.Parameters.AddWithValue("?", Valore)
          Next
          Dim objAdaptP1 As OleDbDataAdapter = myOleDbCommand1.ExecuteScalar()
        End If
      End If
    End While
    Finally
    ' Closing in Finally releases the file even when a Substring or insert throws mid-file.
    oRead.Close()
    End Try
    ' Closing here leaves the shared connection closed, the state the next loader checks before
    ' reopening it.
    If objConnectionLOC.State = ConnectionState.Open Then
      objConnectionLOC.Close()
    End If
  End Sub

  Private Sub Button99_Click(sender As System.Object, e As System.EventArgs) Handles Button99.Click
    DeleteListini("LookOcchiali")
  End Sub


  Private Sub Button102_Click(sender As System.Object, e As System.EventArgs) Handles Button102.Click
    ' Hands the embedded browser's current address to the shell, which opens it in the system's
    ' default handler.
    Process.Start(Me.WebBrowser20.Url.ToString())
  End Sub

#End Region

  Private Sub Button103_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button103.Click
    Process.Start(Me.WebBrowser1.Url.ToString())
  End Sub

  Private Sub TabPage22_Click(sender As Object, e As EventArgs) Handles TabPage22.Click

  End Sub

#Region "Snob Milano"

  Private Sub TabPage22_Enter(sender As Object, e As EventArgs) Handles TabPage22.Enter
    Me.WebBrowser21.ScriptErrorsSuppressed = True
    ' Same once-only start as the other tabs: first visit only, and never while the worker is
    ' busy.
    If (Me.WebBrowser21.ReadyState = WebBrowserReadyState.Uninitialized AndAlso Not BackgroundWorker21.IsBusy) Then Me.BackgroundWorker21.RunWorkerAsync()
  End Sub

  Private Sub BackgroundWorker21_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker21.DoWork
    Me.Invoke(New MethodInvoker(Sub() Me.WebBrowser21.Navigate("http://www.snobmilano.com/")))
    CaricaDatiSnobMilano()
  End Sub

  Private Sub Button107_Click(sender As System.Object, e As System.EventArgs) Handles Button107.Click
    Process.Start(Me.WebBrowser21.Url.ToString())
  End Sub

  Private Sub Button104_Click(sender As System.Object, e As System.EventArgs) Handles Button104.Click
    DeleteListini("SnobMilano")
  End Sub

  Private Sub Button105_Click(sender As System.Object, e As System.EventArgs) Handles Button105.Click
    OpenFileDialog1.Filter = "XLS (*.xls)|*.xls| All files (*.*)|*.*"
    If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      TextBox57.Text = OpenFileDialog1.FileName
    Else
      TextBox57.Text = ""
      MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
    End If
  End Sub

  Private Sub Button106_Click(sender As System.Object, e As System.EventArgs) Handles Button106.Click
    If TextBox57.Text <> "" And File.Exists(TextBox57.Text) Then
      ImportaFileSnobMilano()
    Else
      MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
    End If
  End Sub

  Private Sub ImportaFileSnobMilano()
    MsgBox("Aggiornamento Avviato! (l'operazione potrebbe richiedere qualche minuto)" & vbCrLf & "Attendere il messaggio di Fine Aggiornamento.", MsgBoxStyle.Information)
    ' RicavaNomeFoglio gets the same path just before loading, and the loader takes its sheet name
    ' from the Foglio field.
    RicavaNomeFoglio(TextBox57.Text)
    SnobMilano(TextBox57.Text)
    Sostituisci("SnobMilano")
    AggiornaData("SnobMilano")
    MsgBox("Listini SnobMilano Aggiornati!", MsgBoxStyle.Information)
  End Sub

  ''' <summary>
  ''' Empties the supplier table and refills it from one worksheet, reading the rows by column
  ''' position and inserting those whose code column is numeric.
  ''' </summary>
  Private Sub SnobMilano(ByVal PercorsoFile As String)
    If objConnectionLOC.State = ConnectionState.Closed Then
      objConnectionLOC.Open()
    End If
    Dim objCmdDel As OleDbCommand
    Dim StrSql, SheetName As String
    Dim objAdapt As OleDbDataAdapter
    'Cancello i dati attualmente presenti nella tabella
    StrSql = "DELETE * FROM SnobMilano"
    objCmdDel = New OleDbCommand(StrSql, objConnectionLOC)
    objAdapt = objCmdDel.ExecuteScalar()
    'Carichiamo i valori dal file excel
    Dim sConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PercorsoFile & ";Extended Properties=""Excel 8.0;HDR=YES"""
    'For XLSX
    If PercorsoFile(PercorsoFile.Length - 1) = "x" Then
      sConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & PercorsoFile & ";Extended Properties=""Excel 12.0;HDR=YES"""
    End If
    Dim objConn As New OleDbConnection(sConnectionString)
    Try
    If objConn.State = ConnectionState.Closed Then
      objConn.Open()
    End If
    SheetName = Foglio
    ' The $ suffix addresses the whole worksheet named by Foglio; the row count taken here bounds
    ' the read loop below.
    Dim myOleDbCommand1 As New OleDbCommand("SELECT  count(*) FROM [" & SheetName & "$]", objConn)
    Dim rs As OleDbDataReader = myOleDbCommand1.ExecuteReader ' Read the data.
    rs.Read()
    Dim count As Integer = rs(0)
    rs.Close()
    If count > 0 Then
      Dim myOleDbCommand2 As New OleDbCommand("SELECT * FROM [" & SheetName & "$]", objConn)
      Dim rs2 As OleDbDataReader = myOleDbCommand2.ExecuteReader ' Read the data.
      ' Exactly count rows are read and the Boolean from Read is not checked, so the loop relies
      ' on the count matching the rows the second query returns.
      For i = 0 To count - 1
        rs2.Read()
        ' Column 11 feeds both CODBAR and CODEST; rows with a non-numeric code, such as empty
        ' lines, are skipped at the insert test.
        CODBAR = rs2(11).ToString.TrimEnd(" ").TrimStart(" ")
        Modello = rs2(0).ToString.TrimEnd(" ").TrimStart(" ")
        Linea = rs2(3).ToString.TrimEnd(" ").TrimStart(" ")
        Colore = rs2(2).ToString.TrimEnd(" ").TrimStart(" ")
        ' Calibro joins two columns, e.g. "S" and "52" give "S - 52"; asta likewise joins columns
        ' 10 and 13 with " / ".
        Calibro = rs2(8).ToString.TrimEnd(" ").TrimStart(" ") & " - " & rs2(6).ToString.TrimEnd(" ").TrimStart(" ") 'TAGLIA + MISURA 1
        Ponte = rs2(9).ToString.TrimEnd(" ").TrimStart(" ") 'MISURA 2
        asta = rs2(10).ToString.TrimEnd(" ").TrimStart(" ") & " / " & rs2(13).ToString.TrimEnd(" ").TrimStart(" ") 'Misura 3 + 6
        CODEST = rs2(11).ToString.TrimEnd(" ").TrimStart(" ")
        Tipologia = rs2(4).ToString.TrimEnd(" ").TrimStart(" ")
        ' A type containing SOLO becomes SOLE and anything else VISTA; the other spreadsheet
        ' loader tests for SOLE instead.
        If Tipologia.Contains("SOLO") Then
          Tipologia = "SOLE"
        Else
          Tipologia = "VISTA"
        End If
        Dim usdprice As String = rs2(5).ToString.TrimEnd(" ").TrimStart(" ")
        PrezzoA = rs2(12).ToString.TrimEnd(" ").TrimStart(" ")
        PrezzoV = rs2(13).ToString.TrimEnd(" ").TrimStart(" ")
        ' Blank or text prices are stored as "0,00" so the row is still inserted.
        If Not IsNumeric(PrezzoA) Then PrezzoA = "0,00"
        If Not IsNumeric(PrezzoV) Then PrezzoV = "0,00"
        If IsNumeric(CODBAR) Then
          StrSql = "INSERT INTO SnobMilano (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES (?,?,?,?,?,?,?,?,?,?,?,'SnobMilano')"
          ' Inserts go through objConnectionLOC while rs2 stays open on the spreadsheet
          ' connection, so both connections are open at once.
          Dim myOleDbCommand3 As OleDbCommand = New OleDbCommand(StrSql, objConnectionLOC)
          For Each Valore As String In {CODBAR, Linea, Modello, Calibro, Ponte, asta, Colore, Tipologia, CODEST, PrezzoA, PrezzoV}
            myOleDbCommand3.Parameters.AddWithValue("?", Valore)
          Next
          Dim objAdaptP1 As OleDbDataAdapter = myOleDbCommand3.ExecuteScalar()
        End If
      Next
      rs2.Close()
    End If
    Finally
    ' Closed in Finally so the spreadsheet file is released even when a read or insert throws.
    If objConn.State = ConnectionState.Open Then
      objConn.Close()
    End If
    End Try
    If objConnectionLOC.State = ConnectionState.Open Then
      objConnectionLOC.Close()
    End If
  End Sub

#End Region

  Private Sub TabPage23_Click(sender As Object, e As EventArgs) Handles TabPage23.Click

  End Sub

#Region "Kering"

  Private Sub TabPage23_Enter(sender As Object, e As EventArgs) Handles TabPage23.Enter
    Me.WebBrowser22.ScriptErrorsSuppressed = True
    If (Me.WebBrowser22.ReadyState = WebBrowserReadyState.Uninitialized AndAlso Not BackgroundWorker22.IsBusy) Then Me.BackgroundWorker22.RunWorkerAsync()
  End Sub

  Private Sub BackgroundWorker22_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker22.DoWork
    Me.Invoke(New MethodInvoker(Sub() Me.WebBrowser22.Navigate("http://www.Kering.com/")))
    CaricaDatiKering()
  End Sub

  Private Sub Button109_Click(sender As System.Object, e As System.EventArgs) Handles Button109.Click
    ' An .xlsx path ends in "x", which makes the loader choose the ACE provider.
    OpenFileDialog1.Filter = "XLSX (*.xlsx)|*.xlsx| All files (*.*)|*.*"
    If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      TextBox59.Text = OpenFileDialog1.FileName
    Else
      TextBox59.Text = ""
      MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
    End If
  End Sub

  Private Sub Button110_Click(sender As System.Object, e As System.EventArgs) Handles Button110.Click
    If TextBox59.Text <> "" And File.Exists(TextBox59.Text) Then
      ImportaFileKering()
    Else
      MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
    End If
  End Sub

  Private Sub ImportaFileKering()
    MsgBox("Aggiornamento Avviato! (l'operazione potrebbe richiedere qualche minuto)" & vbCrLf & "Attendere il messaggio di Fine Aggiornamento.", MsgBoxStyle.Information)
    RicavaNomeFoglio(TextBox59.Text)
    Kering(TextBox59.Text)
    Sostituisci("Kering")
    AggiornaData("Kering")
    MsgBox("Listini Kering Aggiornati!", MsgBoxStyle.Information)
  End Sub

  ''' <summary>
  ''' Same flow as the other spreadsheet loader with other column positions: code in column 0,
  ''' CODEST in 1, type in 8, prices in 13 and 14.
  ''' </summary>
  Private Sub Kering(ByVal PercorsoFile As String)
    If objConnectionLOC.State = ConnectionState.Closed Then
      objConnectionLOC.Open()
    End If
    Dim objCmdDel, myOleDbCommand3 As OleDbCommand
    Dim StrSql, SheetName As String
    Dim objAdapt As OleDbDataAdapter
    'Cancello i dati attualmente presenti nella tabella
    StrSql = "DELETE * FROM Kering"
    objCmdDel = New OleDbCommand(StrSql, objConnectionLOC)
    objAdapt = objCmdDel.ExecuteScalar()
    'Carichiamo i valori dal file excel
    Dim sConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PercorsoFile & ";Extended Properties=""Excel 8.0;HDR=YES"""
    'For XLSX
    If PercorsoFile(PercorsoFile.Length - 1) = "x" Then
      sConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & PercorsoFile & ";Extended Properties=""Excel 12.0;HDR=YES"""
    End If
    Dim objConn As New OleDbConnection(sConnectionString)
    Try
    If objConn.State = ConnectionState.Closed Then
      objConn.Open()
    End If
    SheetName = Foglio
    Dim myOleDbCommand1 As New OleDbCommand("SELECT  count(*) FROM [" & SheetName & "$]", objConn)
    Dim rs As OleDbDataReader = myOleDbCommand1.ExecuteReader ' Read the data.
    rs.Read()
    Dim count As Integer = rs(0)
    rs.Close()
    If count > 0 Then
      Dim myOleDbCommand2 As New OleDbCommand("SELECT * FROM [" & SheetName & "$]", objConn)
      Dim rs2 As OleDbDataReader = myOleDbCommand2.ExecuteReader ' Read the data.
      For i = 0 To count - 1
        rs2.Read()
        ' Apostrophes are stripped so a code stored as text, e.g. "'0123", becomes "0123" and
        ' passes the numeric test.
        CODBAR = rs2(0).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "")
        Modello = rs2(3).ToString.TrimEnd(" ").TrimStart(" ")
        Linea = rs2(2).ToString.TrimEnd(" ").TrimStart(" ")
        Colore = rs2(4).ToString.TrimEnd(" ").TrimStart(" ")
        ' Column 6 serves both as the second half of Calibro and as Ponte; column 13 is both the
        ' tail of asta and PrezzoA.
        Calibro = rs2(5).ToString.TrimEnd(" ").TrimStart(" ") & " - " & rs2(6).ToString.TrimEnd(" ").TrimStart(" ") 'TAGLIA + MISURA 1
        Ponte = rs2(6).ToString.TrimEnd(" ").TrimStart(" ") 'MISURA 2
        asta = rs2(7).ToString.TrimEnd(" ").TrimStart(" ") & " / " & rs2(13).ToString.TrimEnd(" ").TrimStart(" ") 'Misura 3 + 6
        CODEST = rs2(1).ToString.TrimEnd(" ").TrimStart(" ")
        Tipologia = rs2(8).ToString.TrimEnd(" ").TrimStart(" ")
        ' Here any type text containing SOLE gives SOLE, everything else VISTA.
        If Tipologia.Contains("SOLE") Then
          Tipologia = "SOLE"
        Else
          Tipologia = "VISTA"
        End If
        Dim usdprice As String = rs2(9).ToString.TrimEnd(" ").TrimStart(" ")
        PrezzoA = rs2(13).ToString.TrimEnd(" ").TrimStart(" ")
        PrezzoV = rs2(14).ToString.TrimEnd(" ").TrimStart(" ")
        If Not IsNumeric(PrezzoA) Then PrezzoA = "0,00"
        If Not IsNumeric(PrezzoV) Then PrezzoV = "0,00"
        If IsNumeric(CODBAR) Then
          StrSql = "INSERT INTO Kering (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES (?,?,?,?,?,?,?,?,?,?,?,'Kering')"
          ' A new command is created for each row, so the method-level variable never carries
          ' parameters over.
          myOleDbCommand3 = New OleDbCommand(StrSql, objConnectionLOC)
          For Each Valore As String In {CODBAR, Linea, Modello, Calibro, Ponte, asta, Colore, Tipologia, CODEST, PrezzoA, PrezzoV}
            myOleDbCommand3.Parameters.AddWithValue("?", Valore)
          Next
          Dim objAdaptP1 As OleDbDataAdapter = myOleDbCommand3.ExecuteScalar()
        End If
      Next
      rs2.Close()
    End If
    Finally
    If objConn.State = ConnectionState.Open Then
      objConn.Close()
    End If
    End Try
    If objConnectionLOC.State = ConnectionState.Open Then
      objConnectionLOC.Close()
    End If
  End Sub

  Private Sub Button111_Click(sender As System.Object, e As System.EventArgs) Handles Button111.Click
    Process.Start(Me.WebBrowser22.Url.ToString())
  End Sub

  Private Sub Button108_Click(sender As System.Object, e As System.EventArgs) Handles Button108.Click
    DeleteListini("Kering")
  End Sub
#End Region


#Region "Marchon"

  Private Sub ImportaFileMarchon2()
    ' No sheet name is needed for a database source, so RicavaNomeFoglio is not called before
    ' loading.
    MsgBox("Aggiornamento Avviato! (l'operazione potrebbe richiedere qualche minuto)" & vbCrLf & "Attendere il messaggio di Fine Aggiornamento.", MsgBoxStyle.Information)
    Marchon(TextBox52.Text)
    Sostituisci("Marchon")
    AggiornaData("Marchon")
    MsgBox("Listini Marchon Aggiornati!", MsgBoxStyle.Information)
  End Sub

  ''' <summary>
  ''' The Marchon list comes as an Access file (the Marchon.mdb that Button98 downloads) holding a
  ''' Marchon table laid out as every supplier table is, so its columns are read by position 1 to
  ''' 11, as Sostituisci reads them.
  ''' </summary>
  Private Sub Marchon(ByVal PercorsoFile As String)
    If objConnectionLOC.State = ConnectionState.Closed Then
      objConnectionLOC.Open()
    End If
    ' Target and source tables share a name; the two connections keep them apart, the DELETE
    ' running only on objConnectionLOC.
    Dim objCmdDel As New OleDbCommand("DELETE * FROM Marchon", objConnectionLOC)
    Dim objAdapt As OleDbDataAdapter = objCmdDel.ExecuteScalar()
    ' Jet 4.0 opens the .mdb file directly; it stays open as a second connection while rows are
    ' copied.
    Dim objConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PercorsoFile & ";Persist Security Info=False")
    Try
    objConn.Open()
    Dim rs As OleDbDataReader = New OleDbCommand("SELECT * FROM Marchon", objConn).ExecuteReader
    ' No row count is taken first; Read returns False after the last row, ending the copy.
    While rs.Read()
      Dim StrSql As String = "INSERT INTO Marchon (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES (?,?,?,?,?,?,?,?,?,?,?,'Marchon')"
      Dim myOleDbCommand As New OleDbCommand(StrSql, objConnectionLOC)
      For c As Integer = 1 To 11
        ' rs(c) is passed as Object, so values keep their source types instead of being converted
        ' to strings as the other loaders do.
        myOleDbCommand.Parameters.AddWithValue("?", rs(c))
      Next
      Dim objAdaptP1 As OleDbDataAdapter = myOleDbCommand.ExecuteScalar()
    End While
    rs.Close()
    Finally
    ' Closing the source in Finally releases the file even if an insert throws.
    objConn.Close()
    End Try
    If objConnectionLOC.State = ConnectionState.Open Then
      objConnectionLOC.Close()
    End If
  End Sub

#End Region

#Region "Vespa e Trevi Coliseum"

  ''' <summary>
  ''' Same pattern as the other tabs: Navigate marshalled to the UI thread, then the data loader
  ''' runs on the worker thread.
  ''' </summary>
  Private Sub BackgroundWorker23_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker23.DoWork
    Me.Invoke(New MethodInvoker(Sub() Me.WebBrowser23.Navigate("http://www.vespa.com/")))
    CaricaDatiVespa()
  End Sub

  Private Sub BackgroundWorker24_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker24.DoWork
    Me.Invoke(New MethodInvoker(Sub() Me.WebBrowser24.Navigate("http://www.trevicoliseum.it/")))
    CaricaDatiTreviColiseum()
  End Sub

  Private Sub Button112_Click(sender As System.Object, e As System.EventArgs) Handles Button112.Click
    ' Clears the list by table name through DeleteListini, as the other delete buttons do.
    DeleteListini("Vespa")
  End Sub

  Private Sub Button116_Click(sender As System.Object, e As System.EventArgs) Handles Button116.Click
    DeleteListini("Trevi-Coliseum")
  End Sub

#End Region
End Class
