' Searches the stored sales lists by date range and description text, shows one row per list in
' DataGridView0 and the item lines of the chosen list in DataGridView1, and from there lets the
' user edit the receipt number, cash register number, health-card reference and spending type,
' print the lines, or pass them to the receipt and invoice forms. All database work goes through
' the single objConnection field against a Jet/Access file. Each method opens it if it is closed
' and closes it when done, so no connection stays open between events. The expected order is a
' search (Button4 then cerca), a click on a list row (RiempiDettaglio), and then an action button;
' RiempiDettaglio fills TextBox3, TextBox23 and the two existence flags that the edit and generate
' buttons depend on. Printing keeps its page position in form fields between PrintPage calls.
Imports System.Data.OleDb

Public Class StoricoListaVendite

    ''' <summary>
    ''' The connection string is built when the form instance is created, so the database path in
    ''' Principale.TextBox5 is read once; changing that text box later does not affect a form that
    ''' already exists.
    ''' </summary>
    Dim objConnection As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Print paging state kept between PrintPage calls: NumeroRighe is the total of detail rows,
    ''' NumPagParziale the 1-based page being drawn, STARTC/ENDC the half-open row range of that
    ''' page and NumPagine the page count; PrintPage resets them after the last page.
    ''' </summary>
    Dim NumeroRighe As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer = 0
    Dim ENDC As Integer = 0
    Dim NumPagine As Integer
    ''' <summary>
    ''' Index of the last drawn row plus one; PrintPage compares it with NumeroRighe so no row past
    ''' the total is drawn.
    ''' </summary>
    Dim RIGHEfatte As Integer = 0
    Dim RIGHEfatte2 As Integer = 0
    Dim SAllert As Integer = 0
    ''' <summary>
    ''' Rows per printed page; the vertical position formula in PrintPage uses a literal 20 per
    ''' page, so the two values must change together.
    ''' </summary>
    Dim SRighe As Object = 20
    ''' <summary>
    ''' Set by RiempiDettaglio from the "SI" marks in columns 3 and 4 of the selected list row;
    ''' Button5 and Button9 refuse to generate a receipt or invoice when the matching flag is True.
    ''' </summary>
    Dim EsistenzaRicFis As Boolean = False
    Dim EsistenzaFattura As Boolean = False


    Private Sub StoricoListaVendite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '****AMMINISTRATORE Scontrino
    End Sub
    ''' <summary>
    ''' Computes the row total and page count from DataGridView1 before opening the preview, because
    ''' PrintPage reads them. An empty grid still yields one page with no rows, so the preview shows
    ''' a blank page numbered 1/1.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        '****AMMINISTRATORE Scontrino
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' Ceiling of rows divided by SRighe: 45 rows gives 45/20 = 2.25, minus 0.01 is 2.24,
            ' plus 1 is 3.24, Int gives 3; 40 rows gives 1.99 + 1 = 2.99, Int gives 2, so an exact
            ' multiple adds no empty page.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / SRighe) - 0.01))
        End If

        ' A new dialog is created on each click; ShowDialog renders PrintDocument2, which raises
        ' PrintPage once per page until HasMorePages is False.
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = Me.PrintDocument2
        PrintPreviewDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Draws one page of DataGridView1 per call, four text columns per row (product, quantity, line
    ''' cost, VAT %) at fixed X positions, moves the page counters on, and tells the print system
    ''' whether another page follows. The counters live in form fields, so each call continues where
    ''' the previous one stopped.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        Try
            Dim comando As New System.Data.OleDb.OleDbCommand()
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            comando.Connection = objConnection

            Dim l As Integer = 0
            Dim pFont As New Font("Arial", 8)
            Dim Fbold As New Font("Arial", 9, FontStyle.Bold)
            Dim pFontS As New Font("Arial", 8)
            Dim Fboldmax As New Font("Arial", 10, FontStyle.Bold)

            Dim CaratXRiga As Object = 18
            Dim TestoRiga, DaStringa, AStringa As String
            Dim wP, ContaG, RIG, i As Integer
            Dim campo1, codice As String
            Dim prezzo, TotalePag, prezzoPP As Double
            Dim Spazio As Integer
            Dim STRIComando As String
            Dim Tab As Integer


            TestoRiga = NumPagParziale & "/" & NumPagine

            ' On the last page the range ends at the real row total; on the others it advances by
            ' SRighe. With 45 rows, page 1 covers rows 0 to 19, page 2 rows 20 to 39 and page 3
            ' rows 40 to 44.
            If NumPagParziale = NumPagine Then
                'Ultima pagina
                STARTC = ENDC
                ENDC = NumeroRighe

            Else

                'Pagine in sequenza
                STARTC = ENDC
                ENDC = ENDC + SRighe
            End If


            ' Rows STARTC through ENDC-1 are drawn; ENDC is exclusive, so the next page starts
            ' exactly where this one ended.
            For i = STARTC To (ENDC - 1)
                ' Same as RIGHEfatte < NumeroRighe; it stops drawing once the total has been
                ' reached.
                If RIGHEfatte - 1 < NumeroRighe - 1 Then
                    TestoRiga = "Prodotto:" & DataGridView1.Rows(i).Cells(1).Value
                    ' Y = 100 + 25 per row, shifted up by one full page (20 rows × 25) for each
                    ' earlier page, so every page starts at 100: row 23 on page 2 gives 100 + 575
                    ' - 500 = 175, the fourth line of that page.
                    e.Graphics.DrawString(TestoRiga, pFont, Brushes.Black, 100, 100 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))

                    TestoRiga = "Qt.à:" & DataGridView1.Rows(i).Cells(2).Value
                    e.Graphics.DrawString(TestoRiga, pFont, Brushes.Black, 450, 100 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))

                    ' Line cost is cell 3 times cell 2 (unit price × quantity) rounded to two
                    ' decimals; a price of 3.456 and a quantity of 2 print as 6.91.
                    TestoRiga = "Costo:" & Math.Round(DataGridView1.Rows(i).Cells(3).Value * DataGridView1.Rows(i).Cells(2).Value, 2)
                    e.Graphics.DrawString(TestoRiga, pFont, Brushes.Black, 550, 100 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))

                    TestoRiga = "IVA %:" & DataGridView1.Rows(i).Cells(6).Value
                    e.Graphics.DrawString(TestoRiga, pFont, Brushes.Black, 650, 100 + (i * 25) - ((NumPagParziale - 1) * 20 * 25))

                    RIGHEfatte = i + 1


                End If

            Next


            ' After the last page the job ends and every paging field returns to its start value,
            ' so printing from the preview or opening a new preview begins again at page 1, row 0.
            If NumPagParziale = NumPagine Then
                prezzoPP = 0
                prezzo = 0
                wP = 0
                campo1 = ""
                RIG = 0

                e.HasMorePages = False

                STARTC = 0
                ENDC = 0
                NumPagParziale = 1

                ' The total and page count are recomputed from the grid with the same ceiling
                ' formula as Button15, so a print started from the preview uses the current row
                ' count.
                NumeroRighe = DataGridView1.Rows.Count
                NumPagine = Int(1 + ((DataGridView1.Rows.Count / SRighe) - 0.01))


                RIGHEfatte = 0

            Else '** If NumPagParziale = NumPagine Then
                ' Not the last page: another PrintPage call follows, and NumPagParziale moves on
                ' so the range and the Y shift match the next page.
                e.HasMorePages = True
                NumPagParziale = NumPagParziale + 1
            End If '** If NumPagParziale = NumPagine Then



            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            ' Err is the legacy Visual Basic error object; the same message and log routine
            ' appears in the Catch block and in controlloDS/controlloDS2.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            ' In Visual Basic a caught exception also fills Err, so this shows a message and
            ' appends a line to Error.log in the program folder with day/month/year, hour:minute,
            ' error number, Erl and description; the Finally block still closes the connection
            ' after Exit Sub.
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        Finally
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Clears both grids and the selected list and line IDs before searching, so the edit buttons,
    ''' which check TextBox3 and TextBox4, cannot act on a list from a previous search.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        '** AMMINISTRATORE web
        DataGridView0.Rows.Clear()
        DataGridView1.Rows.Clear()
        TextBox3.Text = ""
        TextBox4.Text = ""

        cerca()

    End Sub
    ''' <summary>
    ''' Fills DataGridView0 with one row per distinct IDLista found in the date range whose
    ''' description contains TextBox1's text. It first counts the distinct IDs to know how many rows
    ''' to read, then reads the header fields of each list from its first row and marks whether
    ''' receipt and invoice records exist for its receipt number.
    ''' </summary>
    Private Sub cerca()
        '** AMMINISTRATORE web
        Dim data1 As Date = DateTimePicker1.Value
        ' The dates are written month/day/year because they are placed inside Jet # date literals,
        ' which are read in that order.
        Dim dal As String = data1.Month & "/" & data1.Day & "/" & data1.Year
        Dim data2 As Date = DateTimePicker2.Value
        Dim al As String = data2.Month & "/" & data2.Day & "/" & data2.Year
        Dim stato As String

        Dim rec As OleDbDataReader
        Dim comando As OleDbCommand

        Dim NF, j As Integer

        stato = ""

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Only a user whose name in Principale is "Amministratore" sees every list; everyone else
        ' is limited to rows with CH='S'. Single quotes in the search text are doubled so they
        ' stay inside the LIKE string.
        If Principale.TextBox1.Text = "Amministratore" Then
            stato = "SELECT count(*) FROM ( SELECT Distinct(IDLista) FROM StoricoListaVendite WHERE DATAlista>=#" & dal & "# AND DATAlista<=#" & al & "# AND Descrizione LIKE '%" & TextBox1.Text.Replace("'", "''") & "%')"
        Else
            stato = "SELECT count(*) FROM ( SELECT Distinct(IDLista) FROM StoricoListaVendite WHERE DATAlista>=#" & dal & "# AND DATAlista<=#" & al & "# AND CH='S' AND Descrizione LIKE '%" & TextBox1.Text.Replace("'", "''") & "%')"
        End If
        ' The count query drives the loop below, and the second query uses the same filter, so
        ' both return the same number of distinct IDs.
        comando = New System.Data.OleDb.OleDbCommand(stato, objConnection)
        rec = comando.ExecuteReader
        rec.Read()
        NF = rec.Item(0)
        rec.Close()

        If NF > 0 Then
            If Principale.TextBox1.Text = "Amministratore" Then
                stato = "SELECT Distinct IDLista FROM StoricoListaVendite WHERE DATAlista>=#" & dal & "# AND DATAlista<=#" & al & "# AND Descrizione LIKE '%" & TextBox1.Text.Replace("'", "''") & "%'"
            Else
                stato = "SELECT Distinct IDLista FROM StoricoListaVendite WHERE DATAlista>=#" & dal & "# AND DATAlista<=#" & al & "# AND CH='S' AND Descrizione LIKE '%" & TextBox1.Text.Replace("'", "''") & "%'"
            End If
            Dim comando1 As New OleDb.OleDbCommand(stato, objConnection)
            Dim rec1 As OleDbDataReader
            rec1 = comando1.ExecuteReader()

            ' For each list ID, a grid row is added and then filled by index j, so the grid row
            ' order follows the order of the distinct query.
            For j = 0 To (NF - 1)
                rec1.Read()
                DataGridView0.Rows.Add(1)


                ' Reads the list's rows and uses only the first one for date, CH, receipt number
                ' and cash register number.
                stato = "SELECT DataLista,CH,NumScontrino,NumeroCassa FROM StoricoListaVendite WHERE IDLista=" & rec1.Item(0)
                Dim comando2 As New System.Data.OleDb.OleDbCommand(stato, objConnection)
                Dim rec2 As OleDbDataReader = comando2.ExecuteReader
                rec2.Read()

                ' Lists whose CH flag is N, in either case, are shown in blue text; only
                ' administrators can see them, because other users' queries require CH='S'.
                If rec2.Item(1).ToString = "N" Or rec2.Item(1).ToString = "n" Then
                    DataGridView0.Rows(j).DefaultCellStyle.ForeColor = Color.Blue

                End If

                DataGridView0.Item(0, j).Value = rec1.Item(0)
                ' Keeps the first ten characters of the date's text form, which is the date part
                ' when the system date format is ten characters long.
                DataGridView0.Item(1, j).Value = rec2.Item(0).ToString.Substring(0, 10)
                DataGridView0.Item(2, j).Value = rec2.Item(2)
                DataGridView0.Item(5, j).Value = rec2.Item(3)
                ' With no receipt number, both mark columns get False instead of a blank, and no
                ' Table01 lookup is done.
                If DataGridView0.Item(2, j).Value = "" Then
                    DataGridView0.Item(3, j).Value = False
                    DataGridView0.Item(4, j).Value = False
                Else
                    ' Column 3 gets "SI" when Table01 has at least one row whose CampoA8 equals
                    ' this receipt number and whose CampoA7 is not empty; column 4 uses CampoA2
                    ' and CampoA1 the same way. RiempiDettaglio turns these marks into
                    ' EsistenzaRicFis and EsistenzaFattura.
                    stato = "SELECT Count(*) FROM Table01 WHERE CampoA8=? And CampoA7<>''"
                    Dim comando5 As New System.Data.OleDb.OleDbCommand(stato, objConnection)
                    comando5.Parameters.AddWithValue("?", DataGridView0.Item(2, j).Value.ToString)
                    Dim rec5 As OleDbDataReader = comando5.ExecuteReader
                    rec5.Read()
                    If rec5.Item(0) > 0 Then
                        DataGridView0.Item(3, j).Value = "SI"
                    Else
                        DataGridView0.Item(3, j).Value = ""
                    End If
                    rec5.Close()
                    stato = "SELECT Count(*) FROM Table01 WHERE CampoA2=? And CampoA1<>''"
                    Dim comando6 As New System.Data.OleDb.OleDbCommand(stato, objConnection)
                    comando6.Parameters.AddWithValue("?", DataGridView0.Item(2, j).Value.ToString)
                    Dim rec6 As OleDbDataReader = comando6.ExecuteReader
                    rec6.Read()
                    If rec6.Item(0) > 0 Then
                        DataGridView0.Item(4, j).Value = "SI"
                    Else
                        DataGridView0.Item(4, j).Value = ""
                    End If
                    rec6.Close()
                End If
                ' Each inner reader is closed before the next list is read, while rec1 stays open
                ' until every row has been added.
                rec2.Close()
            Next j


            rec1.Close()


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    ''' <summary>
    ''' Loads the detail of the clicked list; the ID is taken from column 0 of the current row,
    ''' which the grid has already moved to the clicked row when CellClick fires.
    ''' </summary>
    Private Sub DataGridView0_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView0.CellClick

        Call RiempiDettaglio(DataGridView0.Item(0, DataGridView0.CurrentRow.Index).Value)


    End Sub
    ''' <summary>
    ''' Loads the lines of list Dett into DataGridView1 and fills the detail boxes: TextBox3 with
    ''' the list ID, TextBox2 with the customer name, TextBox23 with the receipt number, TextBox21
    ''' and TextBox20 with further fields of the list rows. It also sets the two existence flags
    ''' from the marks cerca placed in DataGridView0, so it must run after cerca on the same current
    ''' row.
    ''' </summary>
    Private Sub RiempiDettaglio(ByVal Dett As Integer)
        '** AMMINISTRATORE web
        TextBox3.Text = CStr(Dett)
        Dim Skonto As Integer = 0
        Dim IDScontrino, i, NFDat, NF As Integer
        Dim rec As OleDbDataReader
        Dim comando As OleDbCommand
        Dim stato As Object

        IDScontrino = 0
        Dim RifTelAppoggio As String = ""
        DataGridView1.Rows.Clear()


        ' Any value other than "SI", including the False written for lists without a receipt
        ' number, clears the flag.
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


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Counts the lines first so the read loop below runs exactly NF times.
        stato = "SELECT count(*) FROM StoricoListaVendite WHERE IDLista=" & Dett
        comando = New System.Data.OleDb.OleDbCommand(stato, objConnection)
        rec = comando.ExecuteReader
        rec.Read()
        NF = rec.Item(0)
        rec.Close()

        If NF > 0 Then

            ' SELECT * is read by column position, so the cell mapping below depends on the column
            ' order of StoricoListaVendite.
            stato = "SELECT * FROM StoricoListaVendite WHERE IDLista=" & Dett
            Dim comando1 As New System.Data.OleDb.OleDbCommand(stato, objConnection)
            Dim rec1 As OleDbDataReader = comando1.ExecuteReader

            For i = 0 To (NF - 1)
                rec1.Read()
                DataGridView1.Rows.Add(1)


                ' These three values are overwritten on every line, so the last line read supplies
                ' the customer ID, the TextBox20 value and the TextBox21 value.
                IDScontrino = rec1.Item(12)
                RifTelAppoggio = rec1.Item(13)
                Skonto = CInt(rec1.Item(15))

                ' Cell 0 holds the line ID that Button3 matches against TextBox4; cells 1 to 3 are
                ' description, quantity and unit price as printed; cell 4 is the code passed to
                ' IVAOK; cell 6 the VAT %; cell 7 the payment mode used by the generate methods;
                ' cell 8 the spending type that Button3 updates.
                DataGridView1.Rows(i).Cells(0).Value = rec1.Item(2)
                DataGridView1.Rows(i).Cells(1).Value = rec1.Item(3)

                DataGridView1.Rows(i).Cells(2).Value = rec1.Item(4)

                DataGridView1.Rows(i).Cells(3).Value = rec1.Item(5)
                DataGridView1.Rows(i).Cells(4).Value = rec1.Item(6)
                DataGridView1.Rows(i).Cells(5).Value = rec1.Item(7)
                DataGridView1.Rows(i).Cells(6).Value = rec1.Item(8)
                DataGridView1.Rows(i).Cells(7).Value = rec1.Item(10)
                DataGridView1.Rows(i).Cells(8).Value = rec1.Item(14)

            Next i

            rec1.Close()

            ' A customer ID of 0 means no customer is linked, and TextBox2 is cleared; an ID
            ' missing from Anagrafica also clears it.
            If IDScontrino <> 0 Then
                stato = "SELECT count(*) FROM Anagrafica WHERE ID=" & IDScontrino
                Dim comando5 As New System.Data.OleDb.OleDbCommand(stato, objConnection)
                Dim rec5 As OleDbDataReader = comando5.ExecuteReader
                rec5.Read()
                NFDat = rec5.Item(0)
                rec5.Close()

                If NFDat > 0 Then

                    stato = "SELECT ID,Nome,Cognome,Ragionesociale FROM Anagrafica WHERE ID=" & IDScontrino & " ORDER BY RagioneSociale, Cognome, Nome"
                    Dim comando3 As New System.Data.OleDb.OleDbCommand(stato, objConnection)
                    Dim rec3 As OleDbDataReader = comando3.ExecuteReader
                    rec3.Read()
                    ' With a company name the box shows "Ragionesociale (Cognome Nome)", otherwise
                    ' "Cognome Nome"; GeneraFattura and GeneraRicevutaFiscale select this exact
                    ' text in the target form's customer list.
                    If rec3.Item(3).ToString() <> "" Then
                        TextBox2.Text = rec3.Item(3) & " (" & rec3.Item(2) & " " & rec3.Item(1) & ")"
                    Else
                        TextBox2.Text = rec3.Item(2) & " " & rec3.Item(1)
                    End If

                    rec3.Close()

                Else
                    TextBox2.Text = ""
                End If
            Else
                TextBox2.Text = ""
            End If
            ' Setting these boxes raises their TextChanged handlers: TextBox23 turns red when
            ' empty, TextBox21 is cleared if not numeric and TextBox20 is checked when it has 16
            ' characters.
            TextBox23.Text = DataGridView0.Item(2, DataGridView0.CurrentRow.Index).Value
            TextBox21.Text = Skonto
            TextBox20.Text = RifTelAppoggio

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub

    Private Sub DataGridView0_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView0.CellContentClick

    End Sub
    ''' <summary>
    ''' Blocks a second receipt for the same list and requires a receipt number before the checks in
    ''' controlloDS2 run.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        '** AMMINISTRATORE web

        If EsistenzaRicFis = True Then
            MsgBox("La Ricevuta Fiscale di questa vendità è già stata generata.", 64)
            Exit Sub
        End If


        If TextBox23.Text = "" Then
            MsgBox("Per generare una Ricevuta Fiscale, la vendita deve essere associata ad uno scontrino!.", 64)
            Exit Sub
        End If

        Call controlloDS2()

    End Sub
    ''' <summary>
    ''' Before generating a receipt, checks that company header data exist in DatiFatture, offering
    ''' to open DatiFatt when the table is empty, and that the selected list has lines; only after a
    ''' Yes does it call GeneraRicevutaFiscale.
    ''' </summary>
    Private Sub controlloDS2()
        '** AMMINISTRATORE web
        Try
            Dim comando As New System.Data.OleDb.OleDbCommand()
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            comando.Connection = objConnection

            Dim rec As OleDbDataReader
            Dim comando1 As OleDbCommand
            Dim stato, controllo As Object

            stato = "SELECT count(*) FROM DatiFatture"
            comando1 = New System.Data.OleDb.OleDbCommand(stato, objConnection)
            rec = comando1.ExecuteReader
            rec.Read()

            controllo = rec.Item(0)
            rec.Close()

            ' MsgBox style 4 shows Yes/No buttons and 6 is the value returned for Yes; style 64 is
            ' an information icon, 48 a warning and 16 an error.
            If controllo = 0 Then
                If 6 = MsgBox("ATTENZIONE!!!" & vbCr & "Prima di poter Emettere Ricevute Fiscali è necessario" & vbCr & "inserire i Dati Socetari per l'intestazione" & vbCr & vbCr & "Si vuole Inserire i Dati Socetari ora?", 4) Then
                    DatiFatt.MdiParent = Principale
                    DatiFatt.Show()
                End If
            Else
                'COntrollo se la bolla è vuota
                If DataGridView1.RowCount > 0 Then

                    If 6 = MsgBox("Generare una Ricevuta Fiscale da questa lista di vendita?", 4) Then
                        Call GeneraRicevutaFiscale()
                    End If

                Else
                    MsgBox("La lista vendita è vuota!!!", 48)
                End If
            End If

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Opens InsRicevutaFiscale as an MDI child of Principale and fills it from the selected list:
    ''' customer, payment mode, receipt number, then one line per row of DataGridView1. It stops
    ''' when the accounting menu item in Principale is disabled.
    ''' </summary>
    Private Sub GeneraRicevutaFiscale()
        '** AMMINISTRATORE web
        If Principale.FatturazioneToolStripMenuItem1.Enabled = False Then
            MsgBox("ATTENZIONE!!!" & vbCrLf & "Non si dispone del Modulo Contabilità!" & vbCrLf & "Impossibile generare la ricevuta fiscale.", 48)
            Exit Sub
        End If

        Dim i As Integer

        InsRicevutaFiscale.MdiParent = Principale
        InsRicevutaFiscale.Show()

        For i = 0 To 3
            If InsRicevutaFiscale.Visible = True Then
                Exit For
            Else
                i = i - 1
            End If
        Next i

        ' The customer is selected by text, so it is only chosen when the combo contains an item
        ' equal to TextBox2's text.
        If TextBox2.Text <> "" Then
            InsRicevutaFiscale.ComboBox1.SelectedItem = TextBox2.Text
        End If
        ' The payment mode comes from column 7 of the currently selected line of DataGridView1,
        ' not from a fixed row.
        Dim modo As String = DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value
        InsRicevutaFiscale.ComboBox4.Text = modo

        InsRicevutaFiscale.RadioButton1.Checked = True

        InsRicevutaFiscale.TextBox23.Text = DataGridView0.Item(2, DataGridView0.CurrentRow.Index).Value

        ' Before each line is added, the product's suggested VAT is checked and, when missing or
        ' not numeric, asked for and saved, so the VAT selection for that line can succeed.
        For i = 0 To (DataGridView1.RowCount - 1)
            If IVAOK(DataGridView1.Item(4, i).Value) = False Then
                Call SalvaIVA(DataGridView1.Item(4, i).Value)

            End If

            ' The target form's selection and quantity fields are set again for every row, and
            ' InserimentoRiga is called after them, so each line is built from that row's values.
            InsRicevutaFiscale.ComboBox5.SelectedItem = DataGridView1.Item(4, i).Value

            InsRicevutaFiscale.ComboBox2.SelectedItem = "n°"
            InsRicevutaFiscale.TextBox10.Text = DataGridView1.Item(2, i).Value

            InsRicevutaFiscale.InserimentoRiga()
        Next i

    End Sub

    ''' <summary>
    ''' Asks for the VAT of product CodInt, proposing Principale.IVA4 as the default, and saves it
    ''' as IVAConsigliata in Materiale.
    ''' </summary>
    Private Sub SalvaIVA(ByVal CodInt As String)
        '*** WEB AMMINISTRATORE
        Dim strsalv As Object
        Dim Iva As String = ""
        Dim i As Integer
        ' The loop leaves only on a non-empty numeric entry; an invalid entry shows an error and
        ' sets the counter back, so the prompt repeats.
        For i = 0 To 3
            Iva = InputBox("IVA=", "Inserire l'iva dell'articolo " & CodInt, Principale.IVA4.Text)
            If Iva <> "" And IsNumeric(Iva) = True Then
                Exit For
            Else
                MsgBox("Inserimento non valido!", 16)
                i = 1
            End If
        Next i

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' OleDb parameters are positional, so they must be added in the order of the question
        ' marks: VAT first, product code second.
        strsalv = "UPDATE Materiale SET IVAConsigliata=? WHERE CodInterno=?"
        Dim comando1 As New OleDb.OleDbCommand(strsalv, objConnection)
        comando1.Parameters.AddWithValue("?", Iva)
        comando1.Parameters.AddWithValue("?", CodInt)
        Dim adContatore As OleDb.OleDbDataAdapter = comando1.ExecuteScalar

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the product's IVAConsigliata is a non-empty numeric text. Any
    ''' exception, such as no matching product or a null field that cannot be converted to String,
    ''' returns False, and the caller then asks for the VAT.
    ''' </summary>
    Public Function IVAOK(ByVal CodInt As String)
        'web AMMINISTRATORE
        Try
            Dim TestoIVA As String
            Dim com As OleDbCommand
            Dim recIva As OleDbDataReader
            Dim str As Object

            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If

            str = "SELECT IVAConsigliata FROM Materiale WHERE CodInterno=?"
            com = New System.Data.OleDb.OleDbCommand(str, objConnection)
            com.Parameters.AddWithValue("?", CodInt)
            recIva = com.ExecuteReader
            recIva.Read()
            TestoIVA = recIva.Item(0)
            recIva.Close()


            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            ' "22" returns True; "" or "abc" returns False.
            If TestoIVA <> "" And IsNumeric(TestoIVA) = True Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same checks as Button5, using the invoice flag, before the invoice path in controlloDS.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        '** AMMINISTRATORE web
        If EsistenzaFattura = True Then
            MsgBox("La Fattura di questa vendità è già stata generata.", 64)
            Exit Sub
        End If


        If TextBox23.Text = "" Then
            MsgBox("Per generare una Fattura, la vendita deve essere associata ad uno scontrino!.", 64)
            Exit Sub
        End If

        Call controlloDS()

    End Sub
    ''' <summary>
    ''' Invoice counterpart of controlloDS2: the same DatiFatture and empty-list checks, then
    ''' GeneraFattura after a Yes.
    ''' </summary>
    Private Sub controlloDS()
        '** AMMINISTRATORE web
        Try
            Dim comando As New System.Data.OleDb.OleDbCommand()
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            comando.Connection = objConnection

            Dim rec As OleDbDataReader
            Dim comando1 As OleDbCommand
            Dim stato, controllo As Object

            stato = "SELECT count(*) FROM DatiFatture"
            comando1 = New System.Data.OleDb.OleDbCommand(stato, objConnection)
            rec = comando1.ExecuteReader
            rec.Read()

            controllo = rec.Item(0)
            rec.Close()

            If controllo = 0 Then
                If 6 = MsgBox("ATTENZIONE!!!" & vbCr & "Prima di poter Emettere Fatture è necessario" & vbCr & "inserire i Dati Socetari per l'intestazione" & vbCr & vbCr & "Si vuole Inserire i Dati Socetari ora?", 4) Then
                    DatiFatt.MdiParent = Principale
                    DatiFatt.Show()
                End If
            Else
                'COntrollo se la bolla è vuota
                If DataGridView1.RowCount > 0 Then

                    If 6 = MsgBox("Generare una Fattura da questa lista di vendita?", 4) Then
                        Call GeneraFattura()
                    End If

                Else
                    MsgBox("La lista vendita è vuota!!!", 48)
                End If
            End If

            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If

            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If

        Catch ex As Exception
            If Err.Number <> 0 Then
                MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
                System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
                Exit Sub
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills InsFattura exactly as GeneraRicevutaFiscale fills the receipt form: customer, payment
    ''' mode from the current line, receipt number, then one InserimentoRiga per row after the VAT
    ''' check.
    ''' </summary>
    Private Sub GeneraFattura()
        '** AMMINISTRATORE web
        If Principale.FatturazioneToolStripMenuItem1.Enabled = False Then
            MsgBox("ATTENZIONE!!!" & vbCrLf & "Non si dispone del Modulo Contabilità!" & vbCrLf & "Impossibile generare la fattura.", 48)
            Exit Sub
        End If

        Dim i As Integer

        InsFattura.MdiParent = Principale
        InsFattura.Show()

        For i = 0 To 3
            If InsFattura.Visible = True Then
                Exit For
            Else
                i = i - 1
            End If
        Next i

        If TextBox2.Text <> "" Then
            InsFattura.ComboBox1.SelectedItem = TextBox2.Text
        End If
        Dim modo As String = DataGridView1.Item(7, DataGridView1.CurrentRow.Index).Value
        InsFattura.ComboBox4.Text = modo
        InsFattura.RadioButton1.Checked = True
        InsFattura.TextBox23.Text = DataGridView0.Item(2, DataGridView0.CurrentRow.Index).Value

        For i = 0 To (DataGridView1.RowCount - 1)
            If IVAOK(DataGridView1.Item(4, i).Value) = False Then
                Call SalvaIVA(DataGridView1.Item(4, i).Value)

            End If

            InsFattura.ComboBox5.SelectedItem = DataGridView1.Item(4, i).Value

            InsFattura.ComboBox2.SelectedItem = "n°"
            InsFattura.TextBox10.Text = DataGridView1.Item(2, i).Value

            InsFattura.InserimentoRiga()
        Next i

    End Sub

    ''' <summary>
    ''' A red receipt number box shows that Button5 and Button9 will refuse to generate.
    ''' </summary>
    Private Sub TextBox23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged
        '** AMMINISTRATORE web
        If TextBox23.Text = "" Then
            TextBox23.BackColor = Color.Red
        Else
            TextBox23.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Writes TextBox23 as the receipt number of every row of the selected list, after a Yes, and
    ''' then copies it into column 2 of the matching DataGridView0 row so the list grid matches the
    ''' database without a new search.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '** AMMINISTRATORE web
        If TextBox3.Text = "" Then
            MsgBox("Nessuna Lista Vendita selezionata!", 48)
            Exit Sub
        End If

        If MsgBox("Modificare il Numero Scontrino della Lista ID: " & TextBox3.Text & " ?", 4) <> 6 Then

            Exit Sub

        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsalv As Object
        ' Every line of the list is updated, because the filter is IDLista only; TextBox3 holds
        ' the integer ID set by RiempiDettaglio, and quotes in the new number are doubled.
        strsalv = "UPDATE StoricoListaVendite SET NumScontrino='" & TextBox23.Text.Replace("'", "''") & "' WHERE IDLista=" & TextBox3.Text
        Dim comando3 As New OleDb.OleDbCommand(strsalv, objConnection)
        Dim adContatore As OleDb.OleDbDataAdapter = comando3.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Only the grid is updated here; the "SI" marks in columns 3 and 4 keep the values found
        ' for the old number until the next search.
        For i As Integer = 0 To (DataGridView0.RowCount - 1)
            If DataGridView0.Item(0, i).Value = TextBox3.Text Then
                DataGridView0.Item(2, i).Value = TextBox23.Text
            End If
        Next

        MsgBox("Numero Scontrino Modificato!", 64)

    End Sub

    ''' <summary>
    ''' The card reading is typed or swiped into an input box and cut to its first 16 characters;
    ''' the cut changes TextBox20 again and so triggers the check in TextBox20_TextChanged at
    ''' exactly 16 characters.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        '** AMMINISTRATORE web
        TextBox20.Text = InputBox("Strisciare la Tessera Sanitaria:", "Sistema Tessera Sanitaria", "")
        If TextBox20.Text.Length > 16 Then
            TextBox20.Text = TextBox20.Text.Substring(0, 16)
        End If

    End Sub

    ''' <summary>
    ''' The check runs only at exactly 16 characters, the length controlloCODFISC reads, and only
    ''' warns: the value is kept and can still be saved with Button2.
    ''' </summary>
    Private Sub TextBox20_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox20.TextChanged
        '** AMMINISTRATORE web
        If TextBox20.Text.Length = 16 Then
            If controlloCODFISC(TextBox20.Text) = False Then
                MsgBox("ATTENZIONE!!!" & vbCr & "Il Codice Fiscale inserito non è corretto.", 48)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Computes a check character from the first 15 characters of a 16-character code and compares
    ''' it with the 16th. The function needs at least 16 characters, which TextBox20_TextChanged
    ''' guarantees.
    ''' </summary>
    Public Function controlloCODFISC(ByVal stringa As String)
        'AMMINISTRATORE web
        Dim s, con, ris, num, i As Integer

        s = 0
        con = 0
        ris = 0
        num = 0

        ' Zero-based indexes 1, 3 … 13 are the 2nd, 4th … 14th characters; digits add their own
        ' value and A–Z add 0–25, so a digit and the letter in the same place in the alphabet (for
        ' example 3 and D) add the same amount.
        For i = 1 To 13 Step 2
            Select Case stringa.Chars(i)
                Case "0"
                    s = s + 0
                Case "1"
                    s = s + 1
                Case "2"
                    s = s + 2
                Case "3"
                    s = s + 3
                Case "4"
                    s = s + 4
                Case "5"
                    s = s + 5
                Case "6"
                    s = s + 6
                Case "7"
                    s = s + 7
                Case "8"
                    s = s + 8
                Case "9"
                    s = s + 9
                Case "A"
                    s = s + 0
                Case "B"
                    s = s + 1
                Case "C"
                    s = s + 2
                Case "D"
                    s = s + 3
                Case "E"
                    s = s + 4
                Case "F"
                    s = s + 5
                Case "G"
                    s = s + 6
                Case "H"
                    s = s + 7
                Case "I"
                    s = s + 8
                Case "J"
                    s = s + 9
                Case "K"
                    s = s + 10
                Case "L"
                    s = s + 11
                Case "M"
                    s = s + 12
                Case "N"
                    s = s + 13
                Case "O"
                    s = s + 14
                Case "P"
                    s = s + 15
                Case "Q"
                    s = s + 16
                Case "R"
                    s = s + 17
                Case "S"
                    s = s + 18
                Case "T"
                    s = s + 19
                Case "U"
                    s = s + 20
                Case "V"
                    s = s + 21
                Case "W"
                    s = s + 22
                Case "X"
                    s = s + 23
                Case "Y"
                    s = s + 24
                Case "Z"
                    s = s + 25
            End Select
        Next i

        ' Indexes 0, 2 … 14 are the 1st, 3rd … 15th characters and add the second table's values;
        ' characters not listed, such as lowercase letters, add nothing in either loop.
        For i = 0 To 14 Step 2
            Select Case stringa.Chars(i)
                Case "0"
                    con = con + 1
                Case "1"
                    con = con + 0
                Case "2"
                    con = con + 5
                Case "3"
                    con = con + 7
                Case "4"
                    con = con + 9
                Case "5"
                    con = con + 13
                Case "6"
                    con = con + 15
                Case "7"
                    con = con + 17
                Case "8"
                    con = con + 19
                Case "9"
                    con = con + 21
                Case "A"
                    con = con + 1
                Case "B"
                    con = con + 0
                Case "C"
                    con = con + 5
                Case "D"
                    con = con + 7
                Case "E"
                    con = con + 9
                Case "F"
                    con = con + 13
                Case "G"
                    con = con + 15
                Case "H"
                    con = con + 17
                Case "I"
                    con = con + 19
                Case "J"
                    con = con + 21
                Case "K"
                    con = con + 2
                Case "L"
                    con = con + 4
                Case "M"
                    con = con + 18
                Case "N"
                    con = con + 20
                Case "O"
                    con = con + 11
                Case "P"
                    con = con + 3
                Case "Q"
                    con = con + 6
                Case "R"
                    con = con + 8
                Case "S"
                    con = con + 12
                Case "T"
                    con = con + 14
                Case "U"
                    con = con + 16
                Case "V"
                    con = con + 10
                Case "W"
                    con = con + 22
                Case "X"
                    con = con + 25
                Case "Y"
                    con = con + 24
                Case "Z"
                    con = con + 23
            End Select

        Next i

        ' The remainder of the total divided by 26 picks the expected letter, 0 for A up to 25 for
        ' Z: s = 40 and con = 67 give 107, remainder 3, so the 16th character must be "D".
        num = s + con

        Math.DivRem(num, 26, ris)

        ' The comparison is case-sensitive, so a lowercase 16th character never matches.
        Select Case ris
            Case 0
                If stringa(15) = "A" Then
                    Return True
                Else
                    Return False
                End If
            Case 1
                If stringa(15) = "B" Then
                    Return True
                Else
                    Return False
                End If
            Case 2
                If stringa(15) = "C" Then
                    Return True
                Else
                    Return False
                End If
            Case 3
                If stringa(15) = "D" Then
                    Return True
                Else
                    Return False
                End If
            Case 4
                If stringa(15) = "E" Then
                    Return True
                Else
                    Return False
                End If
            Case 5
                If stringa(15) = "F" Then
                    Return True
                Else
                    Return False
                End If
            Case 6
                If stringa(15) = "G" Then
                    Return True
                Else
                    Return False
                End If
            Case 7
                If stringa(15) = "H" Then
                    Return True
                Else
                    Return False
                End If
            Case 8
                If stringa(15) = "I" Then
                    Return True
                Else
                    Return False
                End If
            Case 9
                If stringa(15) = "J" Then
                    Return True
                Else
                    Return False
                End If
            Case 10
                If stringa(15) = "K" Then
                    Return True
                Else
                    Return False
                End If
            Case 11
                If stringa(15) = "L" Then
                    Return True
                Else
                    Return False
                End If
            Case 12
                If stringa(15) = "M" Then
                    Return True
                Else
                    Return False
                End If
            Case 13
                If stringa(15) = "N" Then
                    Return True
                Else
                    Return False
                End If
            Case 14
                If stringa(15) = "O" Then
                    Return True
                Else
                    Return False
                End If
            Case 15
                If stringa(15) = "P" Then
                    Return True
                Else
                    Return False
                End If
            Case 16
                If stringa(15) = "Q" Then
                    Return True
                Else
                    Return False
                End If
            Case 17
                If stringa(15) = "R" Then
                    Return True
                Else
                    Return False
                End If
            Case 18
                If stringa(15) = "S" Then
                    Return True
                Else
                    Return False
                End If
            Case 19
                If stringa(15) = "T" Then
                    Return True
                Else
                    Return False
                End If
            Case 20
                If stringa(15) = "U" Then
                    Return True
                Else
                    Return False
                End If
            Case 21
                If stringa(15) = "V" Then
                    Return True
                Else
                    Return False
                End If
            Case 22
                If stringa(15) = "W" Then
                    Return True
                Else
                    Return False
                End If
            Case 23
                If stringa(15) = "X" Then
                    Return True
                Else
                    Return False
                End If
            Case 24
                If stringa(15) = "Y" Then
                    Return True
                Else
                    Return False
                End If
            Case 25
                If stringa(15) = "Z" Then
                    Return True
                Else
                    Return False
                End If

            Case Else
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Saves TextBox20 as the health-card reference of every row of the selected list after a Yes;
    ''' it is not blocked by a failed check in TextBox20_TextChanged.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '** AMMINISTRATORE web
        If TextBox3.Text = "" Then
            MsgBox("Nessuna Lista Vendita selezionata!", 48)
            Exit Sub
        End If

        If MsgBox("Modificare il riferimento alla Tessera Sanitaria della Lista ID: " & TextBox3.Text & " ?", 4) <> 6 Then

            Exit Sub

        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim strsalv As Object
        strsalv = "UPDATE StoricoListaVendite SET TesseraSanitaria='" & TextBox20.Text.Replace("'", "''") & "' WHERE IDLista=" & TextBox3.Text
        Dim comando3 As New OleDb.OleDbCommand(strsalv, objConnection)
        Dim adContatore As OleDb.OleDbDataAdapter = comando3.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        MsgBox("Riferimento alla Tessera Sanitaria Modificato!", 64)

    End Sub

    ''' <summary>
    ''' Shows the meaning of each spending type code that RiempiTipoDiSpesa loads into ComboBox1.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'WEB AMMINISTRATORE
        'Tipo di spesa.
        Dim Avviso As String = ""
        Avviso = ("Il Campo assume i seguenti valori:" & vbCrLf) & vbCrLf
        Avviso = Avviso & "TK = Ticket (Quota fissa e/o Differenza con il prezzo di riferimento.Franchigia.Pronto Soccorso e accesso diretto)" & vbCrLf & vbCrLf

        Avviso = Avviso & "FC = Farmaco, anche omeopatico" & vbCrLf & vbCrLf

        Avviso = Avviso & "FV = Farmaco per uso veterinario" & vbCrLf & vbCrLf

        Avviso = Avviso & "SV = Spese veterinarie sostenute dalle persone fisiche, riguardanti le tipologie di animali individuate dal decreto del Ministero delle finanze 6 giugno 2001, n. 289" & vbCrLf & vbCrLf

        Avviso = Avviso & "SP = Prestazioni Sanitarie" & vbCrLf & vbCrLf

        Avviso = Avviso & "AD = Acquisto o affitto di dispositivo medico CE" & vbCrLf & vbCrLf

        Avviso = Avviso & "AS = Spese sanitarie relative ad ECG, spirometria, Holter pressorio e cardiaco, test per glicemia, colesterolo e trigliceridi o misurazione della pressione sanguigna, prestazione previste dalla farmacia dei servizi e simili" & vbCrLf & vbCrLf

        Avviso = Avviso & "SR = Spese prestazioni assistenza specialistica ambulatoriale esclusa chirurgia estetica e medicina estetica. Visita medica generica e specialistica o prestazioni diagnostiche e strumentali. Prestazione chirurgica ad esclusione della chirurgia estetica e della medicina estetica. Ricoveri ospedalieri, ad esclusione della chirurgia estetica e della medicina estetica e delle spese riguardanti il comfort. Certificazione medica." & vbCrLf & vbCrLf

        Avviso = Avviso & "CT = Cure Termali" & vbCrLf & vbCrLf

        Avviso = Avviso & "PI = protesica e integrativa" & vbCrLf & vbCrLf

        Avviso = Avviso & "IC = Prestazioni di chirurgia estetica e di medicina estetica (ambulatoriale o ospedaliera)" & vbCrLf & vbCrLf

        Avviso = Avviso & "AA = Altre spese" & vbCrLf & vbCrLf

        MsgBox(Avviso, 64, "Tipologie di Spesa per Detrazioni Sistema TS")
        'WEB AMMINISTRATORE 

    End Sub

    ''' <summary>
    ''' Loads the spending type codes when the form is first shown.
    ''' </summary>
    Private Sub StoricoListaVendite_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '** WEB AMMINISTRATORE
        Call RiempiTipoDiSpesa()
        Me.SetAutoScrollMargin(0, 0)
    End Sub
    ''' <summary>
    ''' The codes are the same twelve that Button8 explains; the combo text is left empty so nothing
    ''' is chosen until the user picks a code.
    ''' </summary>
    Private Sub RiempiTipoDiSpesa()
        '** WEB AMMINISTRATORE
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
    ''' Changes the spending type of a single line, identified by list ID in TextBox3 and line ID in
    ''' TextBox4, both of which must be filled; the confirmation names the description of the
    ''' current DataGridView1 row.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        '** WEB AMMINISTRATORE
        If TextBox3.Text = "" Then
            MsgBox("Nessuna Lista Vendita selezionata!", 48)
            Exit Sub
        End If
        If TextBox4.Text = "" Then
            MsgBox("Selezionare una singola spesa.", 48)
            Exit Sub
        End If

        If MsgBox("Modificare il il Tipo di Spesa della signola spesa Descrizione: " & DataGridView1.Item(1, DataGridView1.CurrentRow.Index).Value & " ?", 4) <> 6 Then

            Exit Sub

        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsalv As Object
        ' The filter uses both IDLista and ID, so only one line of the list changes; the new value
        ' is the combo text, with quotes doubled.
        strsalv = "UPDATE StoricoListaVendite SET TipoSpesa='" & ComboBox1.Text.Replace("'", "''") & "' WHERE IDLista=" & TextBox3.Text & " AND ID=" & TextBox4.Text
        Dim comando3 As New OleDb.OleDbCommand(strsalv, objConnection)
        Dim adContatore As OleDb.OleDbDataAdapter = comando3.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' Copies the new type into column 8 of the grid line whose ID equals TextBox4, so the
        ' detail grid matches the database without reloading.
        For i As Integer = 0 To (DataGridView1.RowCount - 1)
            If DataGridView1.Item(0, i).Value = TextBox4.Text Then
                DataGridView1.Item(8, i).Value = ComboBox1.Text
            End If
        Next

        MsgBox("Tipo di Spesa Modificata!", 64)
    End Sub

    ''' <summary>
    ''' Writes TextBox21 as the cash register number of every row of the selected list and copies it
    ''' into column 5 of the matching DataGridView0 row.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        '** WEB AMMINISTRATORE
        If TextBox3.Text = "" Then
            MsgBox("Nessuna Lista Vendita selezionata!", 48)
            Exit Sub
        End If

        If MsgBox("Modificare il Numero Cassa della Lista ID: " & TextBox3.Text & " ?", 4) <> 6 Then

            Exit Sub

        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsalv As Object
        strsalv = "UPDATE StoricoListaVendite SET NumeroCassa='" & TextBox21.Text.Replace("'", "''") & "' WHERE IDLista=" & TextBox3.Text
        Dim comando3 As New OleDb.OleDbCommand(strsalv, objConnection)
        Dim adContatore As OleDb.OleDbDataAdapter = comando3.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        For i As Integer = 0 To (DataGridView0.RowCount - 1)
            If DataGridView0.Item(0, i).Value = TextBox3.Text Then
                DataGridView0.Item(5, i).Value = TextBox21.Text
            End If
        Next

        MsgBox("Numero Scontrino Modificato!", 64)

    End Sub

    ''' <summary>
    ''' Non-numeric text is cleared, which raises this handler again; the empty text is also not
    ''' numeric, stays empty and turns the box red.
    ''' </summary>
    Private Sub TextBox21_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox21.TextChanged
        '** WEB AMMINISTRATORE
        If IsNumeric(TextBox21.Text) = False Then
            TextBox21.Text = ""
        End If
        If TextBox21.Text = "" Then
            TextBox21.BackColor = Color.Red
        Else
            TextBox21.BackColor = Color.White
        End If
    End Sub
End Class
