' Loads the date stored in the DateListini table for each supplier price list and shows it on the
' form. It also holds the form's start-up sequence and the entry points for importing a price
' list. Each CaricaDati method opens the shared objConnection if it is closed, reads the row whose
' Listino matches its key, formats the eight-character date into its own label and closes the
' connection again, so the methods can run one after another. The Shown handler colors the tabs,
' may start a browser page, then calls CaricaTutteLeDate to fill every label. RicavaNomeFoglio and
' releaseObject wrap Excel automation: the first worksheet name goes into the Foglio field and the
' COM objects are released afterwards.
Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Excel
Partial Public Class AggiornamentoListini
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the third column of the matching DateListini row as a yyyyMMdd string and shows it in
    ''' Label63. The connection is left closed on return whether the lookup succeeds or fails.
    ''' </summary>
    Private Sub CaricaDatiDiesse()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        ' Opening only when Closed lets this method run whether or not a caller already opened the
        ' shared connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='Diesse'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            ' The result of Read is not checked. When no row matches, reading Item(2) throws and
            ' the Catch shows "(Mai)".
            objDataReader.Read()
            ' Index 2 is the third column of SELECT *, so the table's column order matters. A
            ' DBNull here cannot convert to String and also ends in the Catch.
            Data = objDataReader.Item(2)
            objDataReader.Close()
            ' An all-zero string marks a list that was never updated.
            If Data = "00000000" Then
                Label63.Text = "(Mai)"
            Else
                ' Slices the string into 4, 2 and 2 characters, so "12345678" becomes
                ' "(1234/56/78)". A value shorter than eight characters makes Substring throw, and
                ' the Catch turns that into "(Mai)".
                Label63.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label63.Text = "(Mai)"
        End Try
        ' Runs after the Try, so the connection is closed even when the lookup failed.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same read, format and close steps as the method above, for its own Listino key, written to
    ''' Label82.
    ''' </summary>
    Private Sub CaricaDatiOakley()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='Oakley'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            objDataReader.Close()
            If Data = "00000000" Then
                Label82.Text = "(Mai)"
            Else
                Label82.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label82.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same steps again for its own Listino key, with the result shown in Label74.
    ''' </summary>
    Private Sub CaricaDatiLookOcchiali()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='LookOcchiali'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            objDataReader.Close()
            If Data = "00000000" Then
                Label74.Text = "(Mai)"
            Else
                Label74.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label74.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same steps, shown in Label88. Its Listino key in the query is hyphenated while the method
    ''' name is not, so the string must match the table value, not the method name.
    ''' </summary>
    Private Sub CaricaDatiTreviColiseum()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='Trevi-Coliseum'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            objDataReader.Close()
            If Data = "00000000" Then
                Label88.Text = "(Mai)"
            Else
                Label88.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label88.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same steps for its own Listino key, written to Label84.
    ''' </summary>
    Private Sub CaricaDatiVespa()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='Vespa'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            objDataReader.Close()
            If Data = "00000000" Then
                Label84.Text = "(Mai)"
            Else
                Label84.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label84.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same steps for its own Listino key, written to Label80.
    ''' </summary>
    Private Sub CaricaDatiKering()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='Kering'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            objDataReader.Close()
            If Data = "00000000" Then
                Label80.Text = "(Mai)"
            Else
                Label80.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label80.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same steps for its own Listino key, written to Label77.
    ''' </summary>
    Private Sub CaricaDatiSnobMilano()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='SnobMilano'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            objDataReader.Close()
            If Data = "00000000" Then
                Label77.Text = "(Mai)"
            Else
                Label77.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label77.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Besides the date shown in Label7, copies the fourth and fifth columns of the row into
    ''' TextBox7 and TextBox6.
    ''' </summary>
    Private Sub CaricaDatiSafilo()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='Safilo'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            ' ToString turns a DBNull into an empty string, so null columns leave the boxes blank
            ' instead of failing. These lines run after Item(2) succeeds, so a failure there
            ' leaves both boxes unchanged, while a badly formed date still leaves them filled.
            TextBox7.Text = objDataReader.Item(3).ToString
            TextBox6.Text = objDataReader.Item(4).ToString
            objDataReader.Close()
            If Data = "00000000" Then
                Label7.Text = "(Mai)"
            Else
                Label7.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label7.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Same steps for its own Listino key, written to Label12.
    ''' </summary>
    Private Sub CaricaDatiSover()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='Sover'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            objDataReader.Close()
            If Data = "00000000" Then
                Label12.Text = "(Mai)"
            Else
                Label12.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label12.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same steps for its own Listino key, written to Label14.
    ''' </summary>
    Private Sub CaricaDatiDerigo()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='Derigo'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            objDataReader.Close()
            If Data = "00000000" Then
                Label14.Text = "(Mai)"
            Else
                Label14.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label14.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
    ''' <summary>
    ''' Same as the lookup above that fills two text boxes, here TextBox13 and TextBox12 from the
    ''' fourth and fifth columns, with the date in Label10.
    ''' </summary>
    Private Sub CaricaDatiMarcolin()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='Marcolin'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            TextBox13.Text = objDataReader.Item(3).ToString
            TextBox12.Text = objDataReader.Item(4).ToString
            objDataReader.Close()
            If Data = "00000000" Then
                Label10.Text = "(Mai)"
            Else
                Label10.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label10.Text = "(Mai)"
        End Try
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub



    ''' <summary>
    ''' Gives tab pages 0 through 24 the same background. TabControl1 must hold at least 25 pages or
    ''' the indexer throws. Page 19 is set last, which gives the same result as setting it in
    ''' sequence.
    ''' </summary>
    Private Sub Colori()
        TabControl1.TabPages(0).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(1).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(2).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(3).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(4).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(5).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(6).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(7).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(8).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(9).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(10).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(11).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(12).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(13).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(14).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(15).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(16).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(17).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(18).BackColor = Color.LightSteelBlue

        TabControl1.TabPages(20).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(21).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(22).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(23).BackColor = Color.LightSteelBlue
        TabControl1.TabPages(24).BackColor = Color.LightSteelBlue

        TabControl1.TabPages(19).BackColor = Color.LightSteelBlue
    End Sub

    ''' <summary>
    ''' Runs in this order: tab colors, CaricaDate, the optional browser step, filling every date
    ''' label, then scroll margin and script-error suppression for all browsers.
    ''' </summary>
    Private Sub AggiornamentoListini_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Colori()
        CaricaDate()
        ' The browser step runs only when the main form's check text is exactly "1".
        If Principale.TextBoxInternetCheck.Text = "1" Then


            'Scarica File Alcune Date Automaticamente


            WebBrowser1.ScriptErrorsSuppressed = True
            ' Uninitialized means WebBrowser1 has not navigated yet, so the page is requested only
            ' while the control is still fresh.
            If WebBrowser1.ReadyState = WebBrowserReadyState.Uninitialized Then
                WebBrowser1.Navigate("http://luxonline.luxottica.com/webapp/wcs/stores/servlet/LogonForm?storeId=10001&langId=-4")
                ' Runs before CaricaTutteLeDate, which calls the same method again.
                CaricaDatiLuxottica()
            End If
        End If

        CaricaTutteLeDate()
        Me.SetAutoScrollMargin(0, 0)
        ' Suppression for the other browsers happens here, after the labels are filled.
        ' WebBrowser1 was set above only inside the check branch.
        NoErrorScript()
    End Sub

    ''' <summary>
    ''' Each call opens and closes objConnection by itself, so the order only decides which label
    ''' fills first. A failed lookup affects only its own label, because each method catches its own
    ''' exceptions.
    ''' </summary>
    Private Sub CaricaTutteLeDate()
        CaricaDatiLuxottica()
        CaricaDatiMarchon()
        CaricaDatiMarcolin()
        CaricaDatiSafilo()
        CaricaDatiSover()
        CaricaDatiDerigo()
        CaricaDatiPolar()
        CaricaDatiFromangroup()
        CaricaDatiVisibilia()
        CaricaDatiAllison()
        CaricaDatiCibavision()
        CaricaDatiItaliaIndipendent()
        CaricaDatiInottica()
        CaricaDatiPolaroid()
        CaricaDatiSilhouette()
        CaricaDatiVega()
        CaricaDatiMuller32()
        CaricaDatiDiesse()
        CaricaDatiOakley()
        CaricaDatiLookOcchiali()
        CaricaDatiSnobMilano()
        CaricaDatiKering()
        CaricaDatiVespa()
        CaricaDatiTreviColiseum()


    End Sub

    ''' <summary>
    ''' Covers all 24 browser controls and silences script error dialogs from the pages they load.
    ''' </summary>
    Private Sub NoErrorScript()
        WebBrowser1.ScriptErrorsSuppressed = True
        WebBrowser2.ScriptErrorsSuppressed = True
        WebBrowser3.ScriptErrorsSuppressed = True
        WebBrowser4.ScriptErrorsSuppressed = True
        WebBrowser5.ScriptErrorsSuppressed = True
        WebBrowser6.ScriptErrorsSuppressed = True
        WebBrowser7.ScriptErrorsSuppressed = True
        WebBrowser8.ScriptErrorsSuppressed = True
        WebBrowser9.ScriptErrorsSuppressed = True
        WebBrowser10.ScriptErrorsSuppressed = True
        WebBrowser11.ScriptErrorsSuppressed = True
        WebBrowser12.ScriptErrorsSuppressed = True
        WebBrowser13.ScriptErrorsSuppressed = True
        WebBrowser14.ScriptErrorsSuppressed = True
        WebBrowser15.ScriptErrorsSuppressed = True
        WebBrowser16.ScriptErrorsSuppressed = True
        WebBrowser17.ScriptErrorsSuppressed = True
        WebBrowser18.ScriptErrorsSuppressed = True
        WebBrowser19.ScriptErrorsSuppressed = True
        WebBrowser20.ScriptErrorsSuppressed = True
        WebBrowser21.ScriptErrorsSuppressed = True
        WebBrowser22.ScriptErrorsSuppressed = True
        WebBrowser23.ScriptErrorsSuppressed = True
        WebBrowser24.ScriptErrorsSuppressed = True
    End Sub

    ''' <summary>
    ''' Opens the workbook at Percorsofile through a new Excel instance and stores the name of its
    ''' first worksheet in the Foglio field.
    ''' </summary>
    Private Sub RicavaNomeFoglio(ByVal Percorsofile As String)
        Dim excelapp As New Application()
        Dim workbook As Workbook = Nothing
        Try
            workbook = excelapp.Workbooks.Open(Percorsofile)
        Catch
            excelapp.Quit()
            releaseObject(excelapp)
            Throw
        End Try
        ' The body runs once. It closes the workbooks and quits Excel, then Exit For leaves after
        ' the first sheet.
        For Each ws As Worksheet In workbook.Worksheets
            Foglio = ws.Name.ToString
            excelapp.Workbooks.Close()
            excelapp.Quit()
            Exit For
        Next
        ' Both COM references are released after Quit. The workbook reference was obtained through
        ' excelapp.
        releaseObject(excelapp)
        releaseObject(workbook)
    End Sub

    ''' <summary>
    ''' ReleaseComObject lowers the runtime-callable wrapper's reference count. Setting obj to
    ''' Nothing clears only this ByVal parameter, not the caller's variable. GC.Collect in Finally
    ''' runs whether or not the release throws.
    ''' </summary>
    Private Sub releaseObject(ByVal obj As Object)

        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ' LuxOttica ______________________________________

    Private Sub Button33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button33.Click
        ' The zip filter is listed first, so it is the default choice in the dialog.
        OpenFileDialog1.Filter = "Zip|*.zip|All files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            TextBox1.Text = OpenFileDialog1.FileName
        Else
            ' Cancelling clears TextBox1, so no earlier path stays in the box.
            TextBox1.Text = ""
            MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Requires TextBox5 to be non-empty and to name an existing file before importing. VB's
        ' And evaluates both sides, and File.Exists returns False for an empty string.
        If Not TextBox5.Text = "" And File.Exists(TextBox5.Text) Then
            ImportaFileLuxottica()
        Else
            MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Uses TextBox5's path in three steps run in order: the import call, Sostituisci, then
    ''' AggiornaData with the same list name. Nothing here catches exceptions, so a failure skips
    ''' the later steps and the final message.
    ''' </summary>
    Private Sub ImportaFileLuxottica()
        MsgBox("Aggiornamento Avviato! (l'operazione potrebbe richiedere qualche minuto)" & vbCrLf & "Attendere il messaggio di Fine Aggiornamento.", MsgBoxStyle.Information)
        luxottica(TextBox5.Text)
        Sostituisci("LuxOttica")
        AggiornaData("LuxOttica")

        MsgBox("Listini LuxOttica Aggiornati!", MsgBoxStyle.Information)
    End Sub


    ''' <summary>
    ''' Same lookup as CaricaDatiDiesse, for the 'Polar' row, shown in Label28.
    ''' </summary>
    Private Sub CaricaDatiPolar()
        Dim Data As String
        Dim objDataReader As System.Data.OleDb.OleDbDataReader
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Try
            ' Same unchecked single-row read as the other lookups, so a missing row also falls
            ' into the Catch and shows "(Mai)".
            Dim Query As Object = "SELECT * FROM DateListini WHERE Listino='Polar'"
            Dim objCommand As New System.Data.OleDb.OleDbCommand(Query, objConnection)
            objDataReader = objCommand.ExecuteReader
            objDataReader.Read()
            Data = objDataReader.Item(2)
            objDataReader.Close()
            If Data = "00000000" Then
                Label28.Text = "(Mai)"
            Else
                Label28.Text = "(" & Data.Substring(0, 4) & "/" & Data.Substring(4, 2) & "/" & Data.Substring(6, 2) & ")"
            End If

        Catch ex As Exception
            Label28.Text = "(Mai)"
        End Try
        ' Closing here, as in the other lookups, means the next call from CaricaTutteLeDate finds
        ' the connection closed and opens it itself.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub
End Class
