' Shows past sales lists stored in a Jet database, read through OLE DB. It lets the user edit a
' list's receipt number, till number and health-card code, and the expense type of each line. It
' also prints the selected list's lines and passes a list to the receipt or invoice entry forms.
' Button4 runs cerca, which fills DataGridView0 with one row per list. Clicking a row runs
' RiempiDettaglio, which fills DataGridView1 and the detail boxes and sets the two flags that
' Button5 and Button9 check; TextBox3 (list ID) and TextBox4 (line ID) carry the selection to the
' update buttons. The database methods share objConnection, opening it if closed and closing it
' again before they return normally.
Imports System.Data.OleDb
Imports System.IO

Public Class StoricoListaVendite
    ' The screen (StoricoListaVendite.Designer.vb) is shared with zStoricoListaVendite.
    Inherits SchermataStoricoListaVendite
    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when this form instance is created,
    ''' so a path changed there later is not used until a new instance exists. Each method opens
    ''' this shared connection only if it is closed. As a result, nested calls such as IVAOK and
    ''' SalvaIVA inside GeneraFattura reuse it and may close it before their caller reaches its own
    ''' close.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' NumeroRighe is the print job's row count. NumPagParziale is the page being drawn; PrintPage
    ''' advances it and sets it back to 1 after the last page.
    ''' </summary>
    Dim NumeroRighe As Integer, NumPagParziale As Integer = 1
    ''' <summary>
    ''' STARTC and ENDC bound the rows drawn on the current page, from STARTC up to but not
    ''' including ENDC. Each page starts where the previous one ended.
    ''' </summary>
    Dim STARTC As Integer = 0, ENDC As Integer = 0
    ''' <summary>
    ''' Total pages of the print job. Button15 sets it before the preview, and PrintPage sets it
    ''' again after the last page.
    ''' </summary>
    Dim NumPagine As Integer
    ''' <summary>
    ''' Number of grid rows already drawn. A row is drawn only while this is below NumeroRighe, and
    ''' it returns to 0 after the last page.
    ''' </summary>
    Dim RIGHEfatte As Integer = 0
    Dim RIGHEfatte2 As Integer = 0
    Dim SAllert As Integer = 0
    ''' <summary>
    ''' Rows per printed page. The vertical offset in PrintPage uses the literal 20 * 25, so the
    ''' rows only line up on each page while this value is 20.
    ''' </summary>
    Dim SRighe As Object = 20
    ''' <summary>
    ''' RiempiDettaglio sets these from the SI marks in columns 3 and 4 of the selected
    ''' DataGridView0 row. While they are True, Button5 and Button9 refuse to create a second
    ''' receipt or invoice for the list.
    ''' </summary>
    Dim EsistenzaRicFis As Boolean = False, EsistenzaFattura As Boolean = False


    ''' <summary>
    ''' Button7 (Sistema TS access) is shown only when the billing menu item in Principale is
    ''' enabled; Button7_Click checks the same item again before acting.
    ''' </summary>
    Private Sub StoricoListaVendite_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'Attivazione / Disattivazione buttons per Accesso Sistema TS
        If Principale.FatturazioneToolStripMenuItem1.Enabled = True Then
            Button7.Visible = True
        Else
            Button7.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Sets the page count and row count before the preview starts, because PrintPage reads
    ''' NumPagine and NumeroRighe but never sets them for the first page. An empty grid still gives
    ''' one page, so the preview has something to show.
    ''' </summary>
    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Pages = Int(1 + rows / SRighe - 0.01). With 45 rows, Int(3.24) gives 3 pages;
            ' exactly 40 rows gives Int(2.99) = 2, so a full last page does not add an empty one.
            ' Fractions of 20 are multiples of 0.05, so the 0.01 margin never drops a partly
            ' filled page.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / SRighe - 0.01))

        End If

        ' A new dialog is made each time. The preview renders by raising PrintDocument2.PrintPage
        ' once per page until HasMorePages is False.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument2
        PrintPreviewDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Draws one page per call and keeps its progress in form fields (STARTC, ENDC, NumPagParziale,
    ''' RIGHEfatte), so pages must be requested in order. The last page resets that state, so
    ''' printing again from the preview starts at page 1 with the current row count.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        ' Any error jumps to ErrorHandlerLoss. That handler closes the connection, shows a message
        ' and appends a line with date, time, error number and description to Error.log in the
        ' application folder.
        On Error GoTo ErrorHandlerLoss
        Dim MyCommand As New OleDbCommand
        Dim MyDataAdapter As OleDbDataAdapter
        Dim MyDataReader As OleDbDataReader
        Dim DataI As Date
        Dim DataF As Date

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        MyCommand.Connection = objConnection

        'Dichiarazione Pagina
        Dim Riga As Integer = 0
        ' Create a new Font object.
        Dim myFont As New Font("Arial", 8)
        ' Create a new Font object.
        Dim myFontBold As New Font("Arial", 9, FontStyle.Bold)
        ' Create a new Font object.
        Dim myFontP As New Font("Arial", 8)
        '\Passaggio a n° Pag diversa per causa sfondamento\Scrittura Pagina
        ' Create a new Font object.
        Dim myFontT As New Font("Arial", 10, FontStyle.Bold)
        Dim ContaLinee As Object = 18
        Dim Testo As String
        Testo = NumPagParziale & "/" & NumPagine
        ' On the last page the window runs to the end of the rows; otherwise it covers the next
        ' SRighe rows. With 45 rows, page 1 draws rows 0 to 19, page 2 rows 20 to 39, and page 3
        ' rows 40 to 44.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + SRighe

        End If

        '\\Corpo Pagina (con <<RIGHE>>)
        For RR As Integer = STARTC To (ENDC - 1)

            ' Equivalent to RIGHEfatte < NumeroRighe, so drawing stops once every row has been
            ' output, even if the window reaches further.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                Testo = "Prodotto:" & DataGridView1.Rows(RR).Cells(1).Value
                ' Y = 100 + RR * 25 - (page - 1) * 500, giving 25 points per row and restarting at
                ' 100 on each page. For example, row 23 on page 2 lands at 100 + 575 - 500 = 175,
                ' the fourth slot. The four fields sit at fixed x positions 100, 450, 550 and 650.
                e.Graphics.DrawString(Testo, myFont, Brushes.Black, 100, 100 + (RR * 25 - ((NumPagParziale - 1) * (20 * 25))))
                Testo = "Qt.à:" & DataGridView1.Rows(RR).Cells(2).Value
                e.Graphics.DrawString(Testo, myFont, Brushes.Black, 450, 100 + (RR * 25 - ((NumPagParziale - 1) * (20 * 25))))
                ' The line cost is the unit price (column 3) times the quantity (column 2),
                ' rounded to two decimals. For example, 3 items at 1.25 print as 3.75.
                Testo = "Costo:" & Math.Round(DataGridView1.Rows(RR).Cells(3).Value * DataGridView1.Rows(RR).Cells(2).Value, 2)
                e.Graphics.DrawString(Testo, myFont, Brushes.Black, 550, 100 + (RR * 25 - ((NumPagParziale - 1) * (20 * 25))))
                ' Column 6 holds the value RiempiDettaglio took from field 8 of the
                ' StoricoListaVendite row.
                Testo = "IVA %:" & DataGridView1.Rows(RR).Cells(6).Value
                e.Graphics.DrawString(Testo, myFont, Brushes.Black, 650, 100 + (RR * 25 - ((NumPagParziale - 1) * (20 * 25))))


                RIGHEfatte = RR + 1
            End If
        Next


        ' After the last page the job state is reset and the page count is recomputed from the
        ' grid. A second rendering, such as printing from the preview, then repeats the same pages
        ' from the start.
        If NumPagParziale >= NumPagine Then
            Dim SOMMASCOMPLESSIVO As Double = 0
            Dim VAL_PESATURA As Double = 0.01
            Dim TOT_PESATO As Integer = 0
            Dim LIBERA As String = ""
            Dim STAMPACORPO_PAG_RIDOTTO As Integer = 0
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / SRighe - 0.01))

            RIGHEfatte = 0
        Else
            ' Asking for another page makes the print system call this handler again, now with
            ' NumPagParziale one higher.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' The fonts are created on each call, so they are disposed at the end of each page.
        myFont.Dispose()
        myFontBold.Dispose()
        myFontP.Dispose()
        myFontT.Dispose()

        Exit Sub

ErrorHandlerLoss:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub

    ''' <summary>
    ''' Clears both grids and both ID boxes, so the update buttons keep no stale list or line ID. It
    ''' then reloads the lists for the chosen dates and search text.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        'Svuotamento datagridview
        DataGridView0.Rows.Clear()
        DataGridView1.Rows.Clear()
        TextBox3.Text = ""
        TextBox4.Text = ""
        'Riempimento esercizi in datagridview0
        '--------------------------------Richiamo funzione di ricerca per riempimento datagridview

        cerca()
    End Sub

    ''' <summary>
    ''' Fills DataGridView0 with one row per distinct IDLista whose date is within the two pickers
    ''' and whose Descrizione contains TextBox1's text. A count query runs first, and the loop then
    ''' reads exactly that many rows, adding them by index KL from 0.
    ''' </summary>
    Private Sub cerca()
        Dim DataI, DataF As Date
        DataI = DateTimePicker1.Value
        DataF = DateTimePicker2.Value
        Dim DataI2, DataF2 As String
        ' Jet reads date literals between # signs as month/day/year, so the dates are built in
        ' that order whatever the regional settings. For example, the 5th of March in year Y
        ' becomes #3/5/Y#.
        DataI2 = DataI.Month & "/" & DataI.Day & "/" & DataI.Year
        DataF2 = DataF.Month & "/" & DataF.Day & "/" & DataF.Year

        'Ricerca numero di campi da riportare 
        Dim MyCommand As OleDbCommand
        Dim MyDataReader As OleDbDataReader
        Dim Ok As Integer
        Dim SQLString As String = ""

        'Coelgamento al Database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The user named Amministratore sees every list; other users see only lists with CH='S'.
        ' Single quotes in the search text are doubled so the LIKE pattern stays one string
        ' literal.
        If Principale.TextBox1.Text = "Amministratore" Then
            SQLString = "SELECT count(*) FROM ( SELECT Distinct(IDLista) FROM StoricoListaVendite WHERE DATAlista>=#" + DataI2 + "# AND DATAlista<=#" + DataF2 + "# AND Descrizione LIKE '%" + TextBox1.Text.Replace("'", "''") + "%')"
        Else
            SQLString = "SELECT count(*) FROM ( SELECT Distinct(IDLista) FROM StoricoListaVendite WHERE DATAlista>=#" + DataI2 + "# AND DATAlista<=#" + DataF2 + "# AND CH='S' AND Descrizione LIKE '%" + TextBox1.Text.Replace("'", "''") + "%')"
        End If
        MyCommand = New OleDbCommand(SQLString, objConnection)
        MyDataReader = MyCommand.ExecuteReader()
        MyDataReader.Read()
        ' Ok is the number of distinct lists. When it is 0, the grid stays empty and no detail
        ' queries run.
        Ok = MyDataReader(0)
        MyDataReader.Close()

        If Ok > 0 Then

            If Principale.TextBox1.Text = "Amministratore" Then
                SQLString = "SELECT Distinct(IDLista) FROM StoricoListaVendite WHERE DATAlista>=#" + DataI2 + "# AND DATAlista<=#" + DataF2 + "# AND Descrizione LIKE '%" + TextBox1.Text.Replace("'", "''") + "%'"
            Else
                SQLString = "SELECT Distinct(IDLista) FROM StoricoListaVendite WHERE DATAlista>=#" + DataI2 + "# AND DATAlista<=#" + DataF2 + "# AND CH='S' AND Descrizione LIKE '%" + TextBox1.Text.Replace("'", "''") + "%'"
            End If
            MyCommand = New OleDbCommand(SQLString, objConnection)
            MyDataReader = MyCommand.ExecuteReader()
            For KL As Integer = 0 To Ok - 1
                MyDataReader.Read()
                DataGridView0.Rows.Add(1)

                ' A list has one StoricoListaVendite row per line. The first row read for the list
                ' supplies the date, CH flag, receipt number and till number shown for the whole
                ' list.
                SQLString = "SELECT DataLista,CH,NumScontrino,NumeroCassa FROM StoricoListaVendite WHERE IDLista=" & MyDataReader(0)

                Dim MyCommand2 As OleDbCommand = New OleDbCommand(SQLString, objConnection)
                Dim MyDataReader2 As OleDbDataReader = MyCommand2.ExecuteReader()
                MyDataReader2.Read()
                ' Lists whose CH is N or n are drawn in blue; they only appear for Amministratore,
                ' since other users' query requires CH='S'.
                If MyDataReader2(1).ToString = "N" Or MyDataReader2(1).ToString = "n" Then DataGridView0.Rows(KL).DefaultCellStyle.ForeColor = Color.Blue

                DataGridView0.Item(0, KL).Value = MyDataReader(0)
                ' Keeps the first 10 characters of the date's string form, which drops the time
                ' part. This needs that string to be at least 10 characters long.
                DataGridView0.Item(1, KL).Value = MyDataReader2(0).ToString.Substring(0, 10)
                DataGridView0.Item(2, KL).Value = MyDataReader2(2)
                DataGridView0.Item(5, KL).Value = MyDataReader2(3)
                'Se esiste già la ricevuta fiscale
                If DataGridView0.Item(2, KL).Value = "" Then
                    DataGridView0.Item(3, KL).Value = ""
                    DataGridView0.Item(4, KL).Value = ""
                Else

                    ' Column 3 becomes SI when Table01 has a row with this receipt number in
                    ' CampoA8 and a non-empty CampoA7; RiempiDettaglio turns that mark into
                    ' EsistenzaRicFis.
                    SQLString = "SELECT Count(*) FROM Table01 WHERE CampoA8=? And CampoA7<>''"
                    Dim MyCommand0 As OleDbCommand = New OleDbCommand(SQLString, objConnection)
                    MyCommand0.Parameters.AddWithValue("?", DataGridView0.Item(2, KL).Value.ToString)
                    Dim MyDataReader0 As OleDbDataReader = MyCommand0.ExecuteReader()
                    MyDataReader0.Read()
                    If MyDataReader0(0) > 0 Then
                        DataGridView0.Item(3, KL).Value = "SI"
                    Else
                        DataGridView0.Item(3, KL).Value = ""
                    End If
                    MyDataReader0.Close()

                    ' Column 4 is filled the same way from CampoA2 and CampoA1, and later becomes
                    ' EsistenzaFattura.
                    SQLString = "SELECT Count(*) FROM Table01 WHERE CampoA2=? And CampoA1<>''"
                    Dim MyCommand1 As OleDbCommand = New OleDbCommand(SQLString, objConnection)
                    MyCommand1.Parameters.AddWithValue("?", DataGridView0.Item(2, KL).Value.ToString)
                    Dim MyDataReader1 As OleDbDataReader = MyCommand1.ExecuteReader()
                    MyDataReader1.Read()
                    If MyDataReader1(0) > 0 Then
                        DataGridView0.Item(4, KL).Value = "SI"
                    Else
                        DataGridView0.Item(4, KL).Value = ""
                    End If
                    MyDataReader1.Close()

                End If
                ' The per-list reader is closed before the next list is read. The outer reader
                ' over the distinct IDLista values stays open for the whole loop.
                MyDataReader2.Close()
            Next
            MyDataReader.Close()

        End If
        'Disconnessione al Database
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads the detail of the list whose ID is in column 0 of the grid's current row.
    ''' </summary>
    Private Sub DataGridView0_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView0.CellClick
        RiempiDettaglio(DataGridView0.Item(0, DataGridView0.CurrentRow.Index).Value)

    End Sub
    ''' <summary>
    ''' Loads every StoricoListaVendite row of list Dett into DataGridView1 and fills the client,
    ''' receipt, till and health-card boxes. TextBox3 is set first, so the update buttons treat the
    ''' list as selected even when it has no rows.
    ''' </summary>
    Private Sub RiempiDettaglio(ByVal Dett As Integer)
        TextBox3.Text = Dett
        Dim NumeroCassa As String = "0"
        Dim IDCliente As Integer = 0
        'Ricerca campi appartenenti alla lista vendita
        Dim SQLString As Object
        Dim MyCommand As OleDbCommand
        Dim MyDataReader As OleDbDataReader
        Dim Ok As Integer
        Dim TesseraSanitaria As String = ""

        ' Clearing first lets lines be added by index KK starting at 0.
        DataGridView1.Rows.Clear()


        ' The flags are read from the current DataGridView0 row, the same row that supplied Dett
        ' through the click handler.
        If DataGridView0.Item(3, DataGridView0.CurrentRow.Index).Value = "SI" Then
            EsistenzaRicFis = True
        Else
            EsistenzaRicFis = False
        End If

        If DataGridView0.Item(4, DataGridView0.CurrentRow.Index).Value = "SI" Then
            EsistenzaFattura = True
        Else
            EsistenzaFattura = False
        End If

        'Coelgamento al Database
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        SQLString = "SELECT count(*) FROM StoricoListaVendite WHERE IDLista=" & Dett
        MyCommand = New OleDbCommand(SQLString, objConnection)
        MyDataReader = MyCommand.ExecuteReader()
        MyDataReader.Read()
        Ok = MyDataReader(0)
        MyDataReader.Close()

        If Ok > 0 Then
            ' Fields are read by position, so this depends on the column order of
            ' StoricoListaVendite: 0 line ID, 3-8 description to IVA, 10 payment mode, 12 client
            ' ID, 13 health card, 14 expense type, 15 till number.
            SQLString = "SELECT * FROM StoricoListaVendite WHERE IDLista=" & Dett
            MyCommand = New OleDbCommand(SQLString, objConnection)
            MyDataReader = MyCommand.ExecuteReader()

            For KK As Integer = 0 To Ok - 1
                MyDataReader.Read()
                DataGridView1.Rows.Add(1)
                ' Client ID, health card and till number are overwritten for each line, so the
                ' values kept are those of the last line read.
                IDCliente = MyDataReader(12)
                TesseraSanitaria = MyDataReader(13).ToString
                NumeroCassa = MyDataReader(15)

                ' Column 0 holds the line ID that Button3 combines with IDLista, so its update
                ' touches a single row.
                DataGridView1.Rows(KK).Cells(0).Value = MyDataReader(0)

                DataGridView1.Rows(KK).Cells(1).Value = MyDataReader(3)
                DataGridView1.Rows(KK).Cells(2).Value = MyDataReader(4)
                DataGridView1.Rows(KK).Cells(3).Value = MyDataReader(5)
                DataGridView1.Rows(KK).Cells(4).Value = MyDataReader(6)
                DataGridView1.Rows(KK).Cells(5).Value = MyDataReader(7)
                DataGridView1.Rows(KK).Cells(6).Value = MyDataReader(8)
                ' Column 7 holds the payment mode that GeneraFattura and GeneraRicevutaFiscale
                ' copy to the new document. Column 8 holds the expense type they append to each
                ' description and that Button3 edits.
                DataGridView1.Rows(KK).Cells(7).Value = MyDataReader(10)
                DataGridView1.Rows(KK).Cells(8).Value = MyDataReader(14)

            Next
            MyDataReader.Close()

            'Esecuzione query con il seguente comando SQL: cerco per ID
            If IDCliente <> 0 Then
                ' An ID of 0 means no client. The count check keeps a missing Anagrafica row from
                ' being read; both cases leave TextBox2 empty.
                SQLString = "SELECT count(*) FROM Anagrafica WHERE ID=" & IDCliente
                MyCommand = New OleDbCommand(SQLString, objConnection)
                MyDataReader = MyCommand.ExecuteReader()
                MyDataReader.Read()
                Dim numero As Integer = MyDataReader(0)
                MyDataReader.Close()
                If numero > 0 Then
                    SQLString = "SELECT ID,Nome,Cognome,Ragionesociale FROM Anagrafica WHERE ID=" & IDCliente & " ORDER BY RagioneSociale, Cognome, Nome"
                    MyCommand = New OleDbCommand(SQLString, objConnection)
                    MyDataReader = MyCommand.ExecuteReader()
                    MyDataReader.Read()
                    ' A company name comes first with the person in brackets, for example
                    ' CompanyName (Surname Name); otherwise the text is surname then name.
                    ' GeneraFattura and GeneraRicevutaFiscale select this exact text in the target
                    ' form's ComboBox1.
                    If MyDataReader(3).ToString <> "" Then
                        TextBox2.Text = MyDataReader(3) & " (" & MyDataReader(2) & " " & MyDataReader(1) & ")"
                    Else
                        TextBox2.Text = MyDataReader(2) & " " & MyDataReader(1)
                    End If
                    MyDataReader.Close()
                Else
                    TextBox2.Text = ""
                End If

            Else
                TextBox2.Text = ""

            End If

            ' The receipt number comes from the list grid rather than from the line rows, so it
            ' matches what cerca showed and what Button1 last saved.
            TextBox23.Text = DataGridView0.Item(2, DataGridView0.CurrentRow.Index).Value
            TextBox21.Text = NumeroCassa
            TextBox20.Text = TesseraSanitaria

        End If
        'Disconnessione al Database
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub DataGridView0_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView0.CellContentClick

    End Sub

    ''' <summary>
    ''' Refuses when a receipt already exists or when the list has no receipt number, because
    ''' GeneraRicevutaFiscale copies TextBox23 into the new document.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        If EsistenzaRicFis Then
            MsgBox("La Ricevuta Fiscale di questa vendità è già stata generata.", MsgBoxStyle.Information)
            Exit Sub
        End If

        If TextBox23.Text = "" Then
            MsgBox("Per generare una Ricevuta Fiscale, la vendita deve essere associata ad uno scontrino!.", MsgBoxStyle.Information)
            Exit Sub
        End If

        controlloDS2()

    End Sub

    ''' <summary>
    ''' Requires at least one row of company data in DatiFatture; when there is none, it offers to
    ''' open DatiFatt instead. Otherwise it asks for confirmation if DataGridView1 has lines, or
    ''' reports an empty list if it has none.
    ''' </summary>
    Private Sub controlloDS2()
        On Error GoTo ErrorHandlerLoss
        Dim NumFatt As Object
        Dim MyCommand5 As New OleDbCommand
        Dim MyDataAdapter5 As OleDbDataAdapter
        Dim MyDataReader5 As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        MyCommand5.Connection = objConnection

        NumFatt = "SELECT count(*) FROM DatiFatture"
        MyCommand5 = New OleDbCommand(NumFatt, objConnection)
        MyDataReader5 = MyCommand5.ExecuteReader()
        MyDataReader5.Read()
        ' NumFatt is reused: it first holds the query text, then the count.
        NumFatt = MyDataReader5(0)
        MyDataReader5.Close()
        If NumFatt = 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere Ricevute Fiscali è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                DatiFatt.MdiParent = Principale
                DatiFatt.Show()

            End If

        ElseIf DataGridView1.RowCount > 0 Then

            If MsgBox("Generare una Ricevuta Fiscale da questa lista di vendita?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                GeneraRicevutaFiscale()

            End If

        Else
            MsgBox("La lista vendita è vuota!!!", MsgBoxStyle.Exclamation)
        End If

        'chiudo e dissolvo le risorse impegnate per la connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub
ErrorHandlerLoss:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub

    ''' <summary>
    ''' Opens InsRicevutaFiscale as an MDI child of Principale and fills it as a user would: client,
    ''' payment mode and receipt number first, then one line per DataGridView1 row.
    ''' </summary>
    Private Sub GeneraRicevutaFiscale()

        ' Stops unless the billing module is enabled in Principale.
        If Principale.FatturazioneToolStripMenuItem1.Enabled = False Then
            MsgBox("ATTENZIONE!!!" & Chr(13) & Chr(10) & "Non si dispone del Modulo Contabilità!" & Chr(13) & Chr(10) & "Impossibile generare la ricevuta fiscale.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If


        'Ricevuta Fiscale

        InsRicevutaFiscale.MdiParent = Principale
        InsRicevutaFiscale.Show()

        Dim MyTimer As Integer = 0
        'Delay
        Do
            If InsRicevutaFiscale.Visible Then Exit Do
            MyTimer = MyTimer - 1
            MyTimer = MyTimer + 1
            If MyTimer > 3 Then Exit Do
        Loop




        ' Selecting by text only finds a client when TextBox2 matches an item of the combo
        ' exactly.
        If TextBox2.Text <> "" Then InsRicevutaFiscale.ComboBox1.SelectedItem = TextBox2.Text

        ' The payment mode is taken from whichever DataGridView1 line is current. If lines differ,
        ' the one the user last clicked decides.
        Dim Modpag As String = DataGridView1(7, DataGridView1.CurrentRow.Index).Value
        InsRicevutaFiscale.ComboBox4.Text = Modpag


        InsRicevutaFiscale.RadioButton1.Checked = True

        InsRicevutaFiscale.TextBox23.Text = DataGridView0.Item(2, DataGridView0.CurrentRow.Index).Value

        ' For each line, the value in column 4 serves both as the product code for the VAT check
        ' and as the item selected in ComboBox5. If that product has no numeric suggested VAT,
        ' SalvaIVA asks for one first. The unit, quantity and description are then set, and
        ' InserimentoRiga is called once the fields hold this line's values.
        For CicloTOT As Integer = 0 To DataGridView1.RowCount - 1

            If IVAOK(DataGridView1.Item(4, CicloTOT).Value) = False Then
                SalvaIVA(DataGridView1.Item(4, CicloTOT).Value)
            End If
            InsRicevutaFiscale.ComboBox5.SelectedItem = DataGridView1.Item(4, CicloTOT).Value

            InsRicevutaFiscale.ComboBox2.SelectedItem = "n°"
            InsRicevutaFiscale.TextBox10.Text = DataGridView1.Item(2, CicloTOT).Value
            ' TextBox11 is appended to rather than replaced, so each line adds its expense type in
            ' brackets, such as " (FC) ".
            If DataGridView1.Item(8, CicloTOT).Value <> "" Then InsRicevutaFiscale.TextBox11.Text &= " (" & DataGridView1.Item(8, CicloTOT).Value & ") "
            InsRicevutaFiscale.InserimentoRiga()
        Next CicloTOT

        '-----------------------------------

    End Sub


    ''' <summary>
    ''' Prompts for a VAT value for the product code, offering Principale.IVA4 as the default, and
    ''' stores it as IVAConsigliata in Materiale. Setting KKK back to 1 after an invalid entry keeps
    ''' the loop from reaching its end, so the prompt repeats until a non-empty numeric value is
    ''' entered. Cancel returns an empty string and counts as invalid.
    ''' </summary>
    Private Sub SalvaIVA(ByVal CodInt As String)
        Dim MyCommand As OleDbCommand
        Dim MyDataAdapter As OleDbDataAdapter
        Dim sqlstring
        Dim ChangeIva As String = ""

        For KKK As Integer = 0 To 3

            ChangeIva = InputBox("IVA=", "Inserire l'iva dell'articolo " & CodInt, Principale.IVA4.Text)

            If ChangeIva <> "" And IsNumeric(ChangeIva) Then
                Exit For
            Else
                MsgBox("Inserimento non valido!", MsgBoxStyle.Critical)
                KKK = 1
                Continue For
            End If

        Next KKK

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' The ? parameters are positional and follow the order of the SQL text: the VAT value
        ' first, then the product code.
        sqlstring = "UPDATE Materiale SET IVAConsigliata=? WHERE CodInterno=?"
        MyCommand = New OleDbCommand(sqlstring, objConnection)
        MyCommand.Parameters.AddWithValue("?", ChangeIva)
        MyCommand.Parameters.AddWithValue("?", CodInt)
        MyDataAdapter = MyCommand.ExecuteScalar()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the product is found and its IVAConsigliata is a non-empty numeric
    ''' string. Any other outcome returns False, which makes the callers run SalvaIVA for that
    ''' product.
    ''' </summary>
    Function IVAOK(ByVal CodInt As String)
        Try
            '''''''Volendo verificare che il codice esite in anagrafica

            'Database
            If objConnection.State = ConnectionState.Closed Then objConnection.Open()

            ' Quotes in the code are doubled so the code stays inside the SQL string literal.
            Dim sqlstring = "SELECT IVAConsigliata FROM Materiale WHERE CodInterno='" & CodInt.Replace("'", "''") & "'"

            Dim VerCommand As OleDbCommand = New OleDbCommand(sqlstring, objConnection)
            Dim MyReader2 As OleDbDataReader = VerCommand.ExecuteReader()
            Dim NuoCodice As String

            'verifica inserimento già esistente
            MyReader2.Read()
            ' Read is not checked. With no matching row, or a null field, reading column 0 throws
            ' and control goes to the Catch, which returns False.
            NuoCodice = MyReader2(0)
            MyReader2.Close()

            'chiudo e dissolvo le risorse impegnate per la connessione
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

            If NuoCodice <> "" And IsNumeric(NuoCodice) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Same checks as Button5, applied to invoices through EsistenzaFattura.
    ''' </summary>
    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        If EsistenzaFattura Then
            MsgBox("La Fattura di questa vendità è già stata generata.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If TextBox23.Text = "" Then
            MsgBox("Per generare una Fattura, la vendita deve essere associata ad uno scontrino!.", MsgBoxStyle.Information)
            Exit Sub
        End If

        controlloDS()

    End Sub

    ''' <summary>
    ''' Same flow as controlloDS2, but it ends in GeneraFattura; the two differ only in their
    ''' messages and the method they call.
    ''' </summary>
    Private Sub controlloDS()
        On Error GoTo ErrorHandlerLoss
        Dim NumFatt As Object
        Dim MyCommand5 As New OleDbCommand
        Dim MyDataAdapter5 As OleDbDataAdapter
        Dim MyDataReader5 As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        MyCommand5.Connection = objConnection

        NumFatt = "SELECT count(*) FROM DatiFatture"
        MyCommand5 = New OleDbCommand(NumFatt, objConnection)
        MyDataReader5 = MyCommand5.ExecuteReader()
        MyDataReader5.Read()
        NumFatt = MyDataReader5(0)
        MyDataReader5.Close()
        If NumFatt = 0 Then
            If MsgBox("ATTENZIONE!!!" & Chr(13) & "Prima di poter Emettere Fatture è necessario" & Chr(13) & "inserire i Dati Socetari per l'intestazione" & Chr(13) & Chr(13) & "Si vuole Inserire i Dati Socetari ora?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                DatiFatt.MdiParent = Principale
                DatiFatt.Show()

            End If

        ElseIf DataGridView1.RowCount > 0 Then

            If MsgBox("Generare una Fattura da questa lista di vendita?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                GeneraFattura()

            End If

        Else
            MsgBox("La lista vendita è vuota!!!", MsgBoxStyle.Exclamation)
        End If

        'chiudo e dissolvo le risorse impegnate per la connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        Exit Sub
ErrorHandlerLoss:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else

        End If

    End Sub

    ''' <summary>
    ''' Fills InsFattura the same way GeneraRicevutaFiscale fills InsRicevutaFiscale, after the same
    ''' billing-module check.
    ''' </summary>
    Private Sub GeneraFattura()

        If Principale.FatturazioneToolStripMenuItem1.Enabled = False Then
            MsgBox("ATTENZIONE!!!" & Chr(13) & Chr(10) & "Non si dispone del Modulo Contabilità!" & Chr(13) & Chr(10) & "Impossibile generare la fattura.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If


        'Fattura

        InsFattura.MdiParent = Principale
        InsFattura.Show()


        Dim MyTimer As Integer = 0
        'Delay
        Do
            If InsFattura.Visible Then Exit Do
            MyTimer = MyTimer - 1
            MyTimer = MyTimer + 1
            If MyTimer > 3 Then Exit Do
        Loop


        If TextBox2.Text <> "" Then InsFattura.ComboBox1.SelectedItem = TextBox2.Text


        Dim Modpag As String = DataGridView1(7, DataGridView1.CurrentRow.Index).Value
        InsFattura.ComboBox4.Text = Modpag
        InsFattura.RadioButton1.Checked = True

        InsFattura.TextBox23.Text = DataGridView0.Item(2, DataGridView0.CurrentRow.Index).Value
        'Inserimento Records
        For CicloTOT As Integer = 0 To DataGridView1.RowCount - 1

            ' As in GeneraRicevutaFiscale, a product without a numeric suggested VAT triggers a
            ' prompt before its line is added.
            If IVAOK(DataGridView1.Item(4, CicloTOT).Value) = False Then
                SalvaIVA(DataGridView1.Item(4, CicloTOT).Value)
            End If
            InsFattura.ComboBox5.SelectedItem = DataGridView1.Item(4, CicloTOT).Value

            InsFattura.ComboBox2.SelectedItem = "n°"
            InsFattura.TextBox10.Text = DataGridView1.Item(2, CicloTOT).Value
            If DataGridView1.Item(8, CicloTOT).Value <> "" Then InsFattura.TextBox11.Text &= " (" & DataGridView1.Item(8, CicloTOT).Value & ") "
            InsFattura.InserimentoRiga()

        Next CicloTOT

        '-----------------------------------

    End Sub

    ''' <summary>
    ''' Red marks a missing receipt number, which Button5 and Button9 require before generating a
    ''' document.
    ''' </summary>
    Private Sub TextBox23_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox23.TextChanged
        If TextBox23.Text = "" Then
            TextBox23.BackColor = Color.Red
        Else
            TextBox23.BackColor = Color.White

        End If
    End Sub

    ''' <summary>
    ''' Writes TextBox23 as the receipt number of every row of the selected list. It then updates
    ''' the matching DataGridView0 row, so the list grid shows the new value without a reload.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If TextBox3.Text = "" Then
            MsgBox("Nessuna Lista Vendita selezionata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Modificare il Numero Scontrino della Lista ID: " & TextBox3.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim MyCommand As OleDbCommand
            Dim MyDataAdapter As OleDbDataAdapter
            Dim sqlstring

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            sqlstring = "UPDATE StoricoListaVendite SET NumScontrino=? WHERE IDLista=?"

            MyCommand = New OleDbCommand(sqlstring, objConnection)
            MyCommand.Parameters.AddWithValue("?", TextBox23.Text)
            ' CInt needs TextBox3 to hold a whole number; RiempiDettaglio fills it with a list ID,
            ' and Button4 empties it.
            MyCommand.Parameters.AddWithValue("?", CInt(TextBox3.Text))
            MyDataAdapter = MyCommand.ExecuteScalar()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            'Datagridview
            For CK As Integer = 0 To DataGridView0.RowCount - 1
                ' Compares the grid's ID with TextBox3's text using Visual Basic's loose
                ' comparison, so a numeric 12 matches the text 12.
                If DataGridView0.Item(0, CK).Value = TextBox3.Text Then
                    DataGridView0.Item(2, CK).Value = TextBox23.Text
                End If
            Next
            MsgBox("Numero Scontrino Modificato!", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' The card read is cut to 16 characters, the length at which TextBox20_TextChanged checks it.
    ''' </summary>
    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        TextBox20.Text = InputBox("Strisciare la Tessera Sanitaria:", "Sistema Tessera Sanitaria", "")
        If TextBox20.Text.Length > 16 Then TextBox20.Text = TextBox20.Text.Substring(0, 16)
    End Sub

    Private Sub TextBox20_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox20.TextChanged
        ' Only a 16-character text is checked, so partial typing raises no warning. The warning
        ' does not stop Button2 from saving the value.
        If TextBox20.Text.Length = 16 Then
            If controlloCODFISC(TextBox20.Text) = False Then MsgBox("ATTENZIONE!!!" & Chr(13) & "Il Codice Fiscale inserito non è corretto.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Checks the 16th character of a 16-character Italian fiscal code against the check letter
    ''' computed from the first 15 characters. The input must have at least 16 characters, because
    ''' character 15 is read. Characters not listed in either table, lowercase letters included, add
    ''' nothing to the sums.
    ''' </summary>
    Function controlloCODFISC(ByVal stringa As String)
        Dim sommap, sommad, sommat As Integer

        Dim conta As Integer

        sommap = 0
        sommad = 0

        sommat = 0
        conta = 0


        ' Indexes 1, 3 and so on up to 13 (the 2nd, 4th and so on up to the 14th character) add
        ' their value from this first table.
        For C As Integer = 1 To 13 Step 2
            Select Case stringa.Chars(C)
                Case "0"
                    sommap = sommap + 0
                Case "1"
                    sommap = sommap + 1
                Case "2"
                    sommap = sommap + 2
                Case "3"
                    sommap = sommap + 3
                Case "4"
                    sommap = sommap + 4
                Case "5"
                    sommap = sommap + 5
                Case "6"
                    sommap = sommap + 6
                Case "7"
                    sommap = sommap + 7
                Case "8"
                    sommap = sommap + 8
                Case "9"
                    sommap = sommap + 9
                Case "A"
                    sommap = sommap + 0
                Case "B"
                    sommap = sommap + 1
                Case "C"
                    sommap = sommap + 2
                Case "D"
                    sommap = sommap + 3
                Case "E"
                    sommap = sommap + 4
                Case "F"
                    sommap = sommap + 5
                Case "G"
                    sommap = sommap + 6
                Case "H"
                    sommap = sommap + 7
                Case "I"
                    sommap = sommap + 8
                Case "J"
                    sommap = sommap + 9
                Case "K"
                    sommap = sommap + 10
                Case "L"
                    sommap = sommap + 11
                Case "M"
                    sommap = sommap + 12
                Case "N"
                    sommap = sommap + 13
                Case "O"
                    sommap = sommap + 14
                Case "P"
                    sommap = sommap + 15
                Case "Q"
                    sommap = sommap + 16
                Case "R"
                    sommap = sommap + 17
                Case "S"
                    sommap = sommap + 18
                Case "T"
                    sommap = sommap + 19
                Case "U"
                    sommap = sommap + 20
                Case "V"
                    sommap = sommap + 21
                Case "W"
                    sommap = sommap + 22
                Case "X"
                    sommap = sommap + 23
                Case "Y"
                    sommap = sommap + 24
                Case "Z"
                    sommap = sommap + 25
            End Select
        Next

        ' Indexes 0, 2 and so on up to 14 (the 1st, 3rd and so on up to the 15th character) add
        ' their value from this second table.
        For C As Integer = 0 To 14 Step 2
            Select Case stringa.Chars(C)
                Case "0"
                    sommad = sommad + 1
                Case "1"
                    sommad = sommad + 0
                Case "2"
                    sommad = sommad + 5
                Case "3"
                    sommad = sommad + 7
                Case "4"
                    sommad = sommad + 9
                Case "5"
                    sommad = sommad + 13
                Case "6"
                    sommad = sommad + 15
                Case "7"
                    sommad = sommad + 17
                Case "8"
                    sommad = sommad + 19
                Case "9"
                    sommad = sommad + 21
                Case "A"
                    sommad = sommad + 1
                Case "B"
                    sommad = sommad + 0
                Case "C"
                    sommad = sommad + 5
                Case "D"
                    sommad = sommad + 7
                Case "E"
                    sommad = sommad + 9
                Case "F"
                    sommad = sommad + 13
                Case "G"
                    sommad = sommad + 15
                Case "H"
                    sommad = sommad + 17
                Case "I"
                    sommad = sommad + 19
                Case "J"
                    sommad = sommad + 21
                Case "K"
                    sommad = sommad + 2
                Case "L"
                    sommad = sommad + 4
                Case "M"
                    sommad = sommad + 18
                Case "N"
                    sommad = sommad + 20
                Case "O"
                    sommad = sommad + 11
                Case "P"
                    sommad = sommad + 3
                Case "Q"
                    sommad = sommad + 6
                Case "R"
                    sommad = sommad + 8
                Case "S"
                    sommad = sommad + 12
                Case "T"
                    sommad = sommad + 14
                Case "U"
                    sommad = sommad + 16
                Case "V"
                    sommad = sommad + 10
                Case "W"
                    sommad = sommad + 22
                Case "X"
                    sommad = sommad + 25
                Case "Y"
                    sommad = sommad + 24
                Case "Z"
                    sommad = sommad + 23
            End Select
        Next

        ' The remainder of the total divided by 26 selects the expected letter, from 0 = A to 25 =
        ' Z. For example, a total of 57 leaves 5, so the code is valid only if its last character
        ' is F.
        sommat = sommap + sommad
        ' The quotient DivRem returns is discarded; only the remainder, written into conta, is
        ' used.
        Math.DivRem(sommat, 26, conta)
        Select Case conta
            Case 0
                If stringa(15) = "A" Then Return True Else Return False
            Case 1
                If stringa(15) = "B" Then Return True Else Return False
            Case 2
                If stringa(15) = "C" Then Return True Else Return False
            Case 3
                If stringa(15) = "D" Then Return True Else Return False
            Case 4
                If stringa(15) = "E" Then Return True Else Return False
            Case 5
                If stringa(15) = "F" Then Return True Else Return False
            Case 6
                If stringa(15) = "G" Then Return True Else Return False
            Case 7
                If stringa(15) = "H" Then Return True Else Return False
            Case 8
                If stringa(15) = "I" Then Return True Else Return False
            Case 9
                If stringa(15) = "J" Then Return True Else Return False
            Case 10
                If stringa(15) = "K" Then Return True Else Return False
            Case 11
                If stringa(15) = "L" Then Return True Else Return False
            Case 12
                If stringa(15) = "M" Then Return True Else Return False
            Case 13
                If stringa(15) = "N" Then Return True Else Return False
            Case 14
                If stringa(15) = "O" Then Return True Else Return False
            Case 15
                If stringa(15) = "P" Then Return True Else Return False
            Case 16
                If stringa(15) = "Q" Then Return True Else Return False
            Case 17
                If stringa(15) = "R" Then Return True Else Return False
            Case 18
                If stringa(15) = "S" Then Return True Else Return False
            Case 19
                If stringa(15) = "T" Then Return True Else Return False
            Case 20
                If stringa(15) = "U" Then Return True Else Return False
            Case 21
                If stringa(15) = "V" Then Return True Else Return False
            Case 22
                If stringa(15) = "W" Then Return True Else Return False
            Case 23
                If stringa(15) = "X" Then Return True Else Return False
            Case 24
                If stringa(15) = "Y" Then Return True Else Return False
            Case 25
                If stringa(15) = "Z" Then Return True Else Return False

            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Saves TextBox20 as the health-card code of every row of the selected list. No grid is
    ''' refreshed, since this value is shown only in TextBox20.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If TextBox3.Text = "" Then
            MsgBox("Nessuna Lista Vendita selezionata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Modificare il riferimento alla Tessera Sanitaria della Lista ID: " & TextBox3.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim MyCommand As OleDbCommand
            Dim MyDataAdapter As OleDbDataAdapter
            Dim sqlstring

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            sqlstring = "UPDATE StoricoListaVendite SET TesseraSanitaria=? WHERE IDLista=?"

            MyCommand = New OleDbCommand(sqlstring, objConnection)
            MyCommand.Parameters.AddWithValue("?", TextBox20.Text)
            MyCommand.Parameters.AddWithValue("?", CInt(TextBox3.Text))
            MyDataAdapter = MyCommand.ExecuteScalar()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            MsgBox("Riferimento alla Tessera Sanitaria Modificato!", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Explains the expense-type codes that RiempiTipoDiSpesa loads into ComboBox1.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Dim Avviso As String = ""
        Avviso = "Il Campo assume i seguenti valori:" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "FC = Farmaco, anche omeopatico" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "FV = Farmaco per uso veterinario" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "SP = Prestazioni Sanitarie" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "AD = Acquisto o affitto di dispositivo medico CE" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "CT = Cure Termali" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "PI = protesica e integrativa" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Avviso &= "AA = Altre spese" & Chr(13) & Chr(10) & Chr(13) & Chr(10)

        MsgBox(Avviso, MsgBoxStyle.Information, "Tipologie di Spesa per Detrazioni Sistema TS")

    End Sub

    ''' <summary>
    ''' The expense-type list is loaded when the form is first shown, before any line can be
    ''' clicked.
    ''' </summary>
    Private Sub StoricoListaVendite_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Disposizione del carattere sulla form
        Call RiempiTipoDiSpesa()
        Me.SetAutoScrollMargin(0, 0)
    End Sub

    ''' <summary>
    ''' Clearing first keeps the codes from being added twice if this runs again. Emptying the text
    ''' means no type is preselected until a line is clicked.
    ''' </summary>
    Private Sub RiempiTipoDiSpesa()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("TK")
        ComboBox1.Items.Add("FC")
        ComboBox1.Items.Add("FV")
        ComboBox1.Items.Add("SV")
        ComboBox1.Items.Add("SP")
        ComboBox1.Items.Add("AD")
        ComboBox1.Items.Add("AS")
        ComboBox1.Items.Add("SR")
        ComboBox1.Items.Add("CT")
        ComboBox1.Items.Add("PI")
        ComboBox1.Items.Add("IC")
        ComboBox1.Items.Add("AA")
        ComboBox1.Text = ""

    End Sub

    ''' <summary>
    ''' Both a list (TextBox3) and a line (TextBox4) must be selected, because the update is keyed
    ''' on IDLista and line ID together and so changes one row.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If TextBox3.Text = "" Then
            MsgBox("Nessuna Lista Vendita selezionata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            MsgBox("Selezionare una singola spesa.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If MsgBox("Modificare il il Tipo di Spesa della signola spesa Descrizione: " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim MyCommand As OleDbCommand
            Dim MyDataAdapter As OleDbDataAdapter
            Dim sqlstring

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            sqlstring = "UPDATE StoricoListaVendite SET TipoSpesa=? WHERE IDLista=? AND ID=?"

            MyCommand = New OleDbCommand(sqlstring, objConnection)
            MyCommand.Parameters.AddWithValue("?", ComboBox1.Text)
            MyCommand.Parameters.AddWithValue("?", CInt(TextBox3.Text))
            MyCommand.Parameters.AddWithValue("?", CInt(TextBox4.Text))
            MyDataAdapter = MyCommand.ExecuteScalar()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If


            'Datagridview
            For CK As Integer = 0 To DataGridView1.RowCount - 1
                ' Only the edited line's column 8 is refreshed. GeneraFattura and
                ' GeneraRicevutaFiscale then append the new type to that line's description.
                If DataGridView1.Item(0, CK).Value = TextBox4.Text Then
                    DataGridView1.Item(8, CK).Value = ComboBox1.Text
                End If
            Next
            MsgBox("Tipo di Spesa Modificata!", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Saves TextBox21 as the till number of every row of the selected list and refreshes column 5
    ''' of the matching DataGridView0 row.
    ''' </summary>
    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        If TextBox3.Text = "" Then
            MsgBox("Nessuna Lista Vendita selezionata!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If MsgBox("Modificare il Numero Cassa della Lista ID: " & TextBox3.Text & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            Dim MyCommand As OleDbCommand
            Dim MyDataAdapter As OleDbDataAdapter
            Dim sqlstring

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            sqlstring = "UPDATE StoricoListaVendite SET NumeroCassa=? WHERE IDLista=?"

            MyCommand = New OleDbCommand(sqlstring, objConnection)
            MyCommand.Parameters.AddWithValue("?", TextBox21.Text)
            MyCommand.Parameters.AddWithValue("?", CInt(TextBox3.Text))
            MyDataAdapter = MyCommand.ExecuteScalar()

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            'Datagridview
            For CK As Integer = 0 To DataGridView0.RowCount - 1
                If DataGridView0.Item(0, CK).Value = TextBox3.Text Then
                    DataGridView0.Item(5, CK).Value = TextBox21.Text
                End If
            Next
            MsgBox("Numero Scontrino Modificato!", MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Non-numeric text is wiped, which raises this event again with empty text and turns the box
    ''' red. Only a number or nothing can remain.
    ''' </summary>
    Private Sub TextBox21_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox21.TextChanged
        If Not IsNumeric(TextBox21.Text) Then TextBox21.Text = ""
        If TextBox21.Text = "" Then
            TextBox21.BackColor = Color.Red
        Else
            TextBox21.BackColor = Color.White

        End If
    End Sub

    ''' <summary>
    ''' Checks the billing module again, since the button can be reached only while it is visible
    ''' and that state is set once at load.
    ''' </summary>
    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click

        If Principale.FatturazioneToolStripMenuItem1.Enabled = False Then
            MsgBox("ATTENZIONE!!!" & Chr(13) & Chr(10) & "Non si dispone del Modulo Contabilità!" & Chr(13) & Chr(10) & "Impossibile accedere al Sistema TS.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Closing and showing again brings up the TS management form as a fresh MDI child of
        ' Principale, because the default form instance is recreated on its next use.
        SistemaTSGestione.Close()
        SistemaTSGestione.MdiParent = Principale
        SistemaTSGestione.Show()
    End Sub

    ''' <summary>
    ''' The line clicked is the single expense Button3 changes (its ID in TextBox4), its type shown.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        TextBox4.Text = DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value
        ' Appending an empty string turns a null cell into empty text for the combo.
        ComboBox1.Text = DataGridView1.Item(8, DataGridView1.CurrentRow.Index).Value & ""
    End Sub

End Class
