' Imports supplier price lists into the local database and drives the supplier web pages on the
' form. Diesse reads a semicolon-delimited file through the Jet text driver, using a schema.ini it
' writes beside the file. Oakley reads a fixed-width text file line by line. Each importer empties
' its own table on objConnectionLOC, fills class-level fields for each row and inserts a row when
' the barcode is numeric. The Importa routines then call Sostituisci and AggiornaData with the
' same name, in that order. DeleteListini and Button73 delete from Listini, reset DateListini over
' objConnection and reload the dates, while each tab's Enter handler starts a background worker
' that loads that tab's browser.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class AggiornamentoListini
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the Diesse table on objConnectionLOC from a semicolon-delimited file, replacing
    ''' whatever it held. The file's folder becomes the data source and its name becomes the table
    ''' name: C:\Listini\diesse.csv gives PATH C:\Listini and DAT diesse.csv. Each row passes
    ''' through the class-level fields CODBAR, CODEST, Linea, Modello and the rest before it is
    ''' inserted, so after the loop those fields hold the last row read.
    ''' </summary>
    Private Sub Diesse(ByVal PercorsoFile As String)
        Dim PATH As String = System.IO.Path.GetDirectoryName(PercorsoFile)
        Dim DAT As String = System.IO.Path.GetFileName(PercorsoFile)
        Dim DR As OleDbDataReader
        Dim RecordCount As Integer
        Dim mycom As OleDbCommand
        Dim DA As OleDbDataAdapter


        ' An earlier schema.ini is deleted first because AppendAllText would otherwise add this
        ' section after the old text instead of replacing it.
        If System.IO.File.Exists(PATH & "\" & "schema.ini") Then
            System.IO.File.Delete(PATH & "\" & "schema.ini")
        End If

        ' The section named after the file tells the text driver to split on semicolons and to
        ' read a comma as the decimal separator. The driver looks for schema.ini in the file's own
        ' folder, so the file has to exist before xConnection opens.
        System.IO.File.AppendAllText(PATH & "\" & "schema.ini", "[" & DAT & "]" & vbNewLine & _
                                   "DecimalSymbol=," & vbNewLine & _
                                  "Format=Delimited(;)")

        ' objConnectionLOC is class-level and is opened only when closed, so a connection that is
        ' already open is reused.
        If objConnectionLOC.State = ConnectionState.Closed Then
            objConnectionLOC.Open()
        End If

        ' The table is emptied before the file is read, so a file with no data rows leaves it
        ' empty.
        Dim sql As Object = ("DELETE * FROM Diesse")
        mycom = New OleDbCommand(sql, objConnectionLOC)
        DA = mycom.ExecuteScalar

        ' HDR=Yes makes the file's first line the column header, so that line is neither counted
        ' nor read as a row.
        Dim xConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PATH & ";Extended Properties=""text;HDR=Yes;FMT=Delimited(;)""")

        Try
        If xConnection.State = ConnectionState.Closed Then
            xConnection.Open()
        End If

        Dim NomeFoglio As String = Foglio

        ' Counting first fixes how many times the loop calls Read, one row per iteration; Read's
        ' own return value is not checked.
        sql = ("SELECT  count(*) FROM " & DAT)
        Dim mycom2 As New OleDbCommand(sql, xConnection)
        DR = mycom2.ExecuteReader
        DR.Read()
        ' Item(0) holds the row count, and assigning it to an Integer converts it.
        RecordCount = (DR.Item(0))
        DR.Close()

        If RecordCount > 0 Then
            sql = ("SELECT * FROM " & DAT)
            Dim mycom1 As New OleDbCommand(sql, xConnection)
            DR = mycom1.ExecuteReader
            Dim stringa As String = ""
            Dim Codice As String = ""
            Dim CODMAR As String = ""
            Dim D As Date
            Dim i As Integer

            For i = 0 To RecordCount - 1
                DR.Read()

                ' A first column shorter than 20 characters is taken as a row the driver already
                ' split, and it is read by position from 0 to 13. Otherwise the whole line is
                ' treated as sitting in column 0 and is cut at each semicolon in the Else branch.
                ' Both branches trim spaces and double apostrophes so that the values can sit
                ' inside the quoted literals of the INSERT.
                If DR.Item(0).ToString.Length < 20 Then
                    CODBAR = DR.Item(0).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    CODEST = DR.Item(1).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Linea = DR.Item(2).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    ' Modello joins column 3, " - ", column 10, and then column 9 in brackets. For
                    ' example, AB12, Nero and Sole give "AB12 - Nero (Sole)".
                    Modello = DR.Item(3).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''") & " - " & DR.Item(10).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''") & " (" & DR.Item(9).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''") & ")"
                    Colore = DR.Item(4).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Calibro = DR.Item(5).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Ponte = DR.Item(6).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    asta = DR.Item(7).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Tipologia = DR.Item(11).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    PrezzoA = DR.Item(12).ToString.TrimEnd(" ").TrimStart(" ")
                    ' A value longer than 10 characters is parsed as a date, and its time becomes
                    ' the price. "30/12/1899 12:50:00" gives Hour 12 and Minute 50, so the price
                    ' is "12,50". The minute is not padded, so 12:05 gives "12,5".
                    If PrezzoA.Length > 10 Then
                        D = CDate(PrezzoA)
                        PrezzoA = D.Hour.ToString & "," & D.Minute.ToString
                    End If
                    PrezzoV = DR.Item(13).ToString.TrimEnd(" ").TrimStart(" ").Replace("'", "''")

                Else

                    ' The added semicolon lets the last field, the list price, be found with
                    ' IndexOf like every other field.
                    stringa = DR.Item(0).ToString & ";"
                    'CODMAR
                    CODMAR = stringa.Substring(0, stringa.IndexOf(";"))
                    CODMAR = CODMAR.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    'CODBAR
                    CODBAR = CODMAR
                    stringa = stringa.Replace(CODMAR & ";", "")
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))


                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    CODEST = Codice
                    stringa = stringa.Replace(Codice & ";", "")
                    'LINEA
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Linea = Codice
                    stringa = stringa.Replace(Codice & ";", "")

                    'MODELLO
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Modello = Codice
                    stringa = stringa.Replace(Codice & ";", "")

                    'COLORE
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Colore = Codice
                    stringa = stringa.Replace(Codice & ";", "")

                    'CALIBRO
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Calibro = Codice
                    stringa = stringa.Replace(Codice & ";", "")

                    'PONTE
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Ponte = Codice
                    stringa = stringa.Replace(Codice & ";", "")

                    'ASTA
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    asta = Codice
                    stringa = stringa.Replace(Codice & ";", "")
                    'PRINTCOD
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    ' The field at position 8 is cut only to move the string forward; its value is
                    ' not stored.
                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    stringa = stringa.Replace(Codice & ";", "")

                    'DESCRIZIONE
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Dim Descrizione As String = Codice
                    stringa = stringa.Replace(Codice & ";", "")

                    'MODELLO & DESCRIZIONE
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    ' Same join as the If branch: Modello, " - ", field 10, then Descrizione in
                    ' brackets.
                    Modello = Modello & " - " & Codice & " (" & Descrizione & ")"
                    stringa = stringa.Replace(Codice & ";", "")

                    'TIPOLOGIA
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    Tipologia = Codice
                    stringa = stringa.Replace(Codice & ";", "")

                    'PREZZO ACQUISTO
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    PrezzoA = Codice
                    stringa = stringa.Replace(Codice & ";", "")
                    ' Same date-to-time conversion as in the If branch, giving hour and minute
                    ' joined by a comma.
                    If PrezzoA.Length > 10 Then
                        D = CDate(PrezzoA)
                        PrezzoA = D.Hour.ToString & "," & D.Minute.ToString
                    End If

                    'PREZZO LISTINO
                    Codice = stringa.Substring(0, stringa.IndexOf(";"))

                    Codice = Codice.TrimEnd(" ").TrimStart(" ").Replace("'", "''")
                    PrezzoV = Codice
                    stringa = stringa.Replace(Codice & ";", "")


                End If

                ' A purchase price that is still not numeric, including an empty one, is stored as
                ' "0,00". The list price gets no such default.
                If IsNumeric(PrezzoA) = False Then
                    PrezzoA = "0,00"
                End If

                ' Rows whose barcode is not numeric are not inserted. Each INSERT runs on
                ' objConnectionLOC while DR is still reading through xConnection, so both
                ' connections stay open together for the whole loop.
                If IsNumeric(CODBAR) Then
                    sql = ("INSERT INTO Diesse (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES ('" & CODBAR & "','" & Linea & "','" & Modello & "','" & Calibro & "','" & Ponte & "','" & asta & "','" & Colore & "','" & Tipologia & "','" & CODEST & "','" & PrezzoA & "','" & PrezzoV & "','Diesse')")
                    Dim mycome As OleDbCommand
                    mycome = New OleDbCommand(sql, objConnectionLOC)
                    Dim DA1 As OleDbDataAdapter
                    DA1 = mycome.ExecuteScalar

                End If
            Next
            DR.Close()
        End If

        Finally
        ' The Finally block closes the text connection even when reading or inserting throws. The
        ' local connection and schema.ini are handled only after the Try block.
        If xConnection.State = ConnectionState.Open Then
            xConnection.Close()
        End If
        End Try

        If objConnectionLOC.State = ConnectionState.Open Then
            objConnectionLOC.Close()
        End If

        ' Deleting schema.ini here removes the driver settings written at the start, leaving the
        ' folder as it was before the import.
        If System.IO.File.Exists(PATH & "\" & "schema.ini") Then
            System.IO.File.Delete(PATH & "\" & "schema.ini")
        End If


    End Sub

    ''' <summary>
    ''' After a Yes answer, empties Listini for every supplier and sets Data to '00000000' on every
    ''' DateListini row, then reloads the dates with CaricaTutteLeDate. The two tables are reached
    ''' through two different connections, and each connection is opened and closed around its own
    ''' statement.
    ''' </summary>
    Private Sub Button73_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button73.Click
        If MsgBox("Tutti i listini di tutti i fornitori precedentemente caricati saranno cancellati definitivamente." & vbNewLine & "Procedere?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The message box is modal, so the delete starts only after it is closed, and all of
            ' the work runs on the UI thread.
            MsgBox("Operazione avviata. Attendere il messaggio di completamento.", MsgBoxStyle.Information)


            Dim mycom As OleDbCommand
            Dim DA As OleDbDataAdapter
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If

            Dim sql As Object = ("DELETE * FROM Listini")
            mycom = New OleDbCommand(sql, objConnectionLOC)
            DA = mycom.ExecuteScalar

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            sql = ("UPDATE DateListini SET Data='00000000'")
            Dim mycomd As OleDbCommand
            mycomd = New OleDbCommand(sql, objConnection)
            Dim DAd As OleDbDataAdapter
            DAd = mycomd.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            CaricaTutteLeDate()
            MsgBox("Listini Cancellati!")

        End If
    End Sub


    ''' <summary>
    ''' Every DoWork handler below has the same shape. Navigate is sent to the UI thread with Invoke
    ''' because the WebBrowser belongs to that thread, and Invoke waits until the call returns. The
    ''' CaricaDati routine then runs on the worker's own thread.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser1.Navigate("http://luxonline.luxottica.com/webapp/wcs/stores/servlet/LogonForm?storeId=10001&langId=-4")))
        CaricaDatiLuxottica()
    End Sub

    Private Sub BackgroundWorker2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser2.Navigate("www.safilo.com/bbs")))
        CaricaDatiSafilo()
    End Sub

    Private Sub BackgroundWorker3_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser3.Navigate("http://saleseu.marcolin.com")))
        CaricaDatiMarcolin()
    End Sub

    Private Sub BackgroundWorker4_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker4.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser4.Navigate("http://marchon1.com/catalogViewer.nsf/CatalogHome?OpenForm")))
        CaricaDatiMarchon()
    End Sub


    Private Sub BackgroundWorker6_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker6.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser6.Navigate("http://www.derigo.com/ita/")))
        CaricaDatiDerigo()
    End Sub

    Private Sub BackgroundWorker18_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker18.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser18.Navigate("http://www.sover.it/")))
        CaricaDatiSover()
    End Sub

    Private Sub BackgroundWorker7_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker7.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser7.Navigate("http://www.fromangroup.it/")))
        CaricaDatiFromangroup()
    End Sub

    Private Sub BackgroundWorker5_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker5.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser5.Navigate("http://www.polar.it/")))
        CaricaDatiPolar()
    End Sub

    Private Sub BackgroundWorker8_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker8.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser8.Navigate("http://www.visibilia.com/")))
        CaricaDatiVisibilia()
    End Sub

    Private Sub BackgroundWorker9_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker9.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser9.Navigate("http://www.allison.it/")))
        CaricaDatiAllison()
    End Sub


    Private Sub BackgroundWorker10_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker10.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser10.Navigate("http://congliocchi.it/")))
        CaricaDatiCibavision()
    End Sub

    Private Sub BackgroundWorker11_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker11.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser11.Navigate("http://www.italiaindependent.com/it")))
        CaricaDatiItaliaIndipendent()

    End Sub

    Private Sub BackgroundWorker12_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker12.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser12.Navigate("http://www.inottica.com/")))
        CaricaDatiInottica()

    End Sub

    Private Sub BackgroundWorker13_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker13.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser13.Navigate("http://www.polaroideyewear.com/it/")))
        CaricaDatiPolaroid()
    End Sub


    Private Sub BackgroundWorker14_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker14.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser14.Navigate("http://www.silhouette.com/ch/it/home/")))
        CaricaDatiSilhouette()
    End Sub

    Private Sub BackgroundWorker15_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker15.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser15.Navigate("http://www.vegaoptic.it/")))
        CaricaDatiVega()
    End Sub


    Private Sub BackgroundWorker16_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker16.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser16.Navigate("http://www.muller32.it/")))
        CaricaDatiMuller32()
    End Sub

    Private Sub BackgroundWorker17_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker17.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser17.Navigate("http://www.diesseocchiali.com/")))
        CaricaDatiDiesse()
    End Sub

    Private Sub Button76_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button76.Click
        ' Opens the address currently shown in WebBrowser19 with the system's default handler
        ' through Process.Start.
        System.Diagnostics.Process.Start(WebBrowser19.Url.ToString())
    End Sub

    Private Sub TabPage20_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage20.Click

    End Sub

    Private Sub TabPage20_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage20.Enter
        ' Same steps as ApriSito, applied to WebBrowser19 and BackgroundWorker19. The worker
        ' starts only while the browser has never navigated and the worker is idle, so later
        ' visits to the page do not reload it.
        Me.WebBrowser19.ScriptErrorsSuppressed = True
        If WebBrowser19.ReadyState = WebBrowserReadyState.Uninitialized Then
            ' RunWorkerAsync throws InvalidOperationException on a busy worker, and this check
            ' avoids that.
            If BackgroundWorker19.IsBusy <> True Then
                BackgroundWorker19.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub BackgroundWorker19_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker19.DoWork
        Me.Invoke(New MethodInvoker(Sub() WebBrowser19.Navigate("http://www.oakley.it/")))
        CaricaDatiOakley()
    End Sub
    Private Sub Button74_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button74.Click
        ' The filter lists .dat files first. Cancelling clears TextBox51, so Button75 refuses to
        ' start the import.
        OpenFileDialog1.Filter = "DAT (*.dat)|*.dat| All files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            TextBox51.Text = OpenFileDialog1.FileName

        Else
            TextBox51.Text = ""
            MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
        End If
    End Sub
    Private Sub Button75_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button75.Click
        ' And evaluates both operands. File.Exists returns False for an empty path, so the two
        ' checks agree when nothing is selected.
        If TextBox51.Text <> "" And File.Exists(TextBox51.Text) Then
            ImportaFileOakley()
        Else
            MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
        End If
    End Sub
    ''' <summary>
    ''' Runs the import synchronously on the UI thread. Oakley refills its table from the chosen
    ''' file first, and only then are Sostituisci and AggiornaData called with the same name, so
    ''' they see the new rows.
    ''' </summary>
    Private Sub ImportaFileOakley()
        MsgBox("Aggiornamento Avviato! (l'operazione potrebbe richiedere qualche minuto)" & vbNewLine & "Attendere il messaggio di Fine Aggiornamento.", MsgBoxStyle.Information)
        Oakley(TextBox51.Text)
        Sostituisci("Oakley")
        AggiornaData("Oakley")
        MsgBox("Listini Oakley Aggiornati!", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Refills the Oakley table on objConnectionLOC from a fixed-width text file read line by line.
    ''' Values pass through the same class-level fields that Diesse uses, and it also uses the
    ''' class-level reader oRead and the class-level string stringa.
    ''' </summary>
    Private Sub Oakley(ByVal PercorsoFile As String)


        If objConnectionLOC.State = ConnectionState.Closed Then
            objConnectionLOC.Open()
        End If

        Dim mycom As OleDbCommand
        Dim DA As OleDbDataAdapter

        ' Emptied before reading, so only the lines from this file remain afterwards.
        Dim sql As Object = ("DELETE * FROM Oakley")
        mycom = New OleDbCommand(sql, objConnectionLOC)
        DA = mycom.ExecuteScalar

        oRead = File.OpenText(PercorsoFile)

        Try
        ' Peek returns -1 at the end of the stream, which ends the loop.
        While (oRead.Peek() <> -1)
            stringa = oRead.ReadLine

            ' A line shorter than 10 characters ends the whole read, not just that line. A blank
            ' line has length 0, so every row after it is ignored.
            If stringa.Length < 10 Then
                Exit While
            End If

            ' Fixed-width layout: barcode at 20 (12 characters), code at 13, model at 32, line at
            ' 45, colour at 52, bridge at 67, size at 69 and temple at 71. The price fields read
            ' up to position 97, so only a line at least 98 long is read.
            If stringa.Length > 97 Then
                ' CODBAR and CODEST keep any padding spaces, unlike the fields below that go
                ' through TrimEnd.
                CODBAR = stringa.Substring(20, 12)
                Modello = stringa.Substring(32, 10).ToString.TrimEnd(" ").Replace("'", "''")
                Colore = stringa.Substring(52, 6).ToString.TrimEnd(" ").Replace("'", "''")
                Calibro = stringa.Substring(69, 2).ToString.TrimEnd(" ").Replace("'", "''")
                Ponte = stringa.Substring(67, 2).ToString.TrimEnd(" ").Replace("'", "''")
                asta = stringa.Substring(71, 3).ToString.TrimEnd(" ").Replace("'", "''")
                Linea = stringa.Substring(45, 7).ToString.TrimEnd(" ").Replace("'", "''")
                CODEST = stringa.Substring(13, 7).Replace("'", "''")
                ' Tipologia takes the same seven characters as Linea but without trimming.
                Tipologia = stringa.Substring(45, 7).Replace("'", "''")
                ' Each price joins two slices with a comma. PrezzoV takes six characters from 91
                ' and two from 96, and PrezzoA takes six from 83 and two from 90. Neither price is
                ' tested for being numeric before the insert.
                PrezzoV = (stringa.Substring(91, 6) & "," & stringa.Substring(96, 2)).Replace("'", "''")
                PrezzoA = (stringa.Substring(83, 6) & "," & stringa.Substring(90, 2)).Replace("'", "''")

                ' Only lines with a numeric barcode are inserted; any other line of 98 or more
                ' characters is read but not stored.
                If IsNumeric(CODBAR) Then
                    sql = ("INSERT INTO Oakley (CODBAR,Linea,Modello,Calibro,Ponte,Asta,Colore,Tipologia,CODEST,PrezzoA,PrezzoV,Fornitore) VALUES ('" & CODBAR & "','" & Linea & "','" & Modello & "','" & Calibro & "','" & Ponte & "','" & asta & "','" & Colore & "','" & Tipologia & "','" & CODEST & "','" & PrezzoA & "','" & PrezzoV & "','Oakley')")
                    Dim mycome As OleDbCommand
                    mycome = New OleDbCommand(sql, objConnectionLOC)
                    Dim DA1 As OleDbDataAdapter
                    DA1 = mycome.ExecuteScalar

                End If
            End If

        End While
        Finally
        ' The Finally block closes the reader even if an insert throws. objConnectionLOC is closed
        ' only on the normal path after it.
        oRead.Close()
        End Try

        If objConnectionLOC.State = ConnectionState.Open Then
            objConnectionLOC.Close()
        End If


    End Sub

    Private Sub Button77_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button77.Click
        DeleteListini("LuxOttica")
    End Sub

    ''' <summary>
    ''' After a Yes answer, deletes the named supplier's rows from LISTINI, resets its DateListini
    ''' date and reloads all dates. Marca is untyped. Hyphens are removed from the name only in the
    ''' LISTINI filter; none of the names passed in this class contains one, so both statements use
    ''' the same text.
    ''' </summary>
    Private Sub DeleteListini(ByVal Marca)
        If MsgBox("Eliminare i listini " & Marca & " attualmente caricati?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim mycom As OleDbCommand
            Dim DA As OleDbDataAdapter
            If objConnectionLOC.State = ConnectionState.Closed Then
                objConnectionLOC.Open()
            End If

            Dim sql As Object = ("DELETE FROM LISTINI WHERE Fornitore='" & Marca.ToString().Replace("-", "") & "'")
            mycom = New OleDbCommand(sql, objConnectionLOC)
            DA = mycom.ExecuteScalar

            If objConnectionLOC.State = ConnectionState.Open Then
                objConnectionLOC.Close()
            End If

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            ' DateListini is reached through objConnection, a different connection from the one
            ' used for LISTINI.
            sql = ("UPDATE DateListini SET Data='00000000' WHERE Listino='" & Marca & "'")
            Dim mycomd As OleDbCommand
            mycomd = New OleDbCommand(sql, objConnection)
            Dim DAd As OleDbDataAdapter
            DAd = mycomd.ExecuteScalar
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            ' CaricaTutteLeDate runs after both statements, so the dates it loads include this
            ' reset.
            CaricaTutteLeDate()
        End If
    End Sub

    Private Sub Button78_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button78.Click
        DeleteListini("Safilo")
    End Sub

    Private Sub Button79_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button79.Click
        DeleteListini("Marcolin")
    End Sub

    Private Sub Button80_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button80.Click
        DeleteListini("Marchon")
    End Sub

    Private Sub Button81_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button81.Click
        DeleteListini("Sover")
    End Sub

    Private Sub Button82_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button82.Click
        DeleteListini("DeRigo")
    End Sub

    Private Sub Button83_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button83.Click
        DeleteListini("FromaGroup")
    End Sub

    Private Sub Button84_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button84.Click
        DeleteListini("Polar")
    End Sub

    Private Sub Button85_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button85.Click
        DeleteListini("Visibilia")
    End Sub

    Private Sub Button86_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button86.Click
        DeleteListini("Allison")
    End Sub

    Private Sub Button87_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button87.Click
        DeleteListini("CibaVision")
    End Sub

    Private Sub Button88_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button88.Click
        DeleteListini("ItaliaIndependent")
    End Sub

    Private Sub Button89_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button89.Click
        DeleteListini("Inottica")
    End Sub

    Private Sub Button90_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button90.Click
        DeleteListini("Polaroid")
    End Sub

    Private Sub Button91_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button91.Click
        DeleteListini("Silhouette")
    End Sub

    Private Sub Button92_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button92.Click
        DeleteListini("Vega")
    End Sub

    Private Sub Button93_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button93.Click
        DeleteListini("Muller32")
    End Sub

    Private Sub Button94_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button94.Click
        DeleteListini("Diesse")
    End Sub

    Private Sub Button95_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button95.Click
        DeleteListini("Oakley")
    End Sub

    ''' <summary>
    ''' The supplier's site is loaded by its worker the first time its page is entered, as on the
    ''' pages of Safilo, Marcolin and Marchon.
    ''' </summary>
    Private Sub ApriSito(ByVal browser As WebBrowser, ByVal lavoro As System.ComponentModel.BackgroundWorker)
        ' Suppressing script errors stops the loaded pages from opening script error dialogs.
        browser.ScriptErrorsSuppressed = True
        ' AndAlso reads IsBusy only for a browser that has never navigated; a browser that has
        ' already loaded is left as it is.
        If browser.ReadyState = WebBrowserReadyState.Uninitialized AndAlso Not lavoro.IsBusy Then lavoro.RunWorkerAsync()
    End Sub

    Private Sub TabPage5_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage5.Enter
        ApriSito(WebBrowser5, BackgroundWorker5)
    End Sub

    Private Sub TabPage6_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage6.Enter
        ApriSito(WebBrowser6, BackgroundWorker6)
    End Sub

    Private Sub TabPage7_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage7.Enter
        ApriSito(WebBrowser7, BackgroundWorker7)
    End Sub

    Private Sub TabPage8_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage8.Enter
        ApriSito(WebBrowser8, BackgroundWorker8)
    End Sub

    Private Sub TabPage9_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage9.Enter
        ApriSito(WebBrowser9, BackgroundWorker9)
    End Sub

    Private Sub TabPage10_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage10.Enter
        ApriSito(WebBrowser10, BackgroundWorker10)
    End Sub

    Private Sub TabPage11_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage11.Enter
        ApriSito(WebBrowser11, BackgroundWorker11)
    End Sub

    Private Sub TabPage12_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage12.Enter
        ApriSito(WebBrowser12, BackgroundWorker12)
    End Sub

    Private Sub TabPage13_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage13.Enter
        ApriSito(WebBrowser13, BackgroundWorker13)
    End Sub

    Private Sub TabPage14_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage14.Enter
        ApriSito(WebBrowser14, BackgroundWorker14)
    End Sub

    Private Sub TabPage15_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage15.Enter
        ApriSito(WebBrowser15, BackgroundWorker15)
    End Sub

    Private Sub TabPage16_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage16.Enter
        ApriSito(WebBrowser16, BackgroundWorker16)
    End Sub

    Private Sub TabPage17_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage17.Enter
        ApriSito(WebBrowser17, BackgroundWorker17)
    End Sub

    Private Sub TabPage18_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage18.Enter
        ApriSito(WebBrowser18, BackgroundWorker18)
    End Sub

    Private Sub TabPage24_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage24.Enter
        ' TabPage24 is paired with WebBrowser23 and BackgroundWorker23, and TabPage25 with
        ' WebBrowser24 and BackgroundWorker24; their numbers are one lower than the page numbers.
        ApriSito(WebBrowser23, BackgroundWorker23)
    End Sub

    Private Sub TabPage25_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles TabPage25.Enter
        ApriSito(WebBrowser24, BackgroundWorker24)
    End Sub

    ''' <summary>
    ''' Opens in the system's browser the page shown on the button's own page, as Button76 does on
    ''' Oakley's.
    ''' </summary>
    Private Sub ApriPagina_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button22.Click, Button40.Click, Button41.Click, Button42.Click, Button43.Click, Button44.Click, Button45.Click, Button46.Click, Button47.Click, Button48.Click, Button49.Click, Button50.Click, Button51.Click, Button68.Click, Button115.Click, Button119.Click
        ' The browser used is the first WebBrowser among the direct children of the button's
        ' parent. First throws InvalidOperationException if that container holds none, and the
        ' browser's Url must already be set.
        System.Diagnostics.Process.Start(CType(sender, Control).Parent.Controls.OfType(Of WebBrowser)().First().Url.ToString())
    End Sub

    ' Diesse ______________________________________

    Private Sub Button71_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button71.Click
        ' The filter lists .csv files first. Cancelling clears TextBox49, so Button72 refuses to
        ' start the import.
        OpenFileDialog1.Filter = "CSV (*.csv)|*.csv| All files (*.*)|*.*"
        If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            TextBox49.Text = OpenFileDialog1.FileName
        Else
            TextBox49.Text = ""
            MsgBox("Nessun File Selezionato", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button72_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button72.Click
        ' Same check as Button75: the text must be non-empty and name an existing file.
        If TextBox49.Text <> "" And File.Exists(TextBox49.Text) Then
            ImportaFileDiesse()
        Else
            MsgBox("Impossibile proseguire! Nessun File Selezionato!", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Same order as ImportaFileOakley: Diesse refills its table, then Sostituisci and AggiornaData
    ''' run with the same name, all on the UI thread.
    ''' </summary>
    Private Sub ImportaFileDiesse()
        MsgBox("Aggiornamento Avviato! (l'operazione potrebbe richiedere qualche minuto)" & vbNewLine & "Attendere il messaggio di Fine Aggiornamento.", MsgBoxStyle.Information)
        Diesse(TextBox49.Text)
        Sostituisci("Diesse")
        AggiornaData("Diesse")
        MsgBox("Listini Diesse Aggiornati!", MsgBoxStyle.Information)
    End Sub
End Class
