' Builds a combined phone book in DataGridView4 from the Anagrafica, Fornitori, Dipendenti and
' Rappresentanti tables, shows address details for the clicked row, opens a detail form on double
' click, and prints the grid in landscape pages of 30 rows. Button1_Click first refreshes
' varFiltro through TextBox1_TextChanged, then calls RiempiLista, which clears the grid and calls
' one filler per ticked category. Each filler appends its rows after the ones already present,
' using NrigheLista as the offset. Every database step opens the shared MySQL connection on demand
' and closes it when done. Printing relies on class fields that Button7_Click sets and each
' PrintPage call advances, so the page count and the row window survive from one page to the next.
Imports System.IO
Imports MySql.Data.MySqlClient
Public Class zRubricaTelefonica

    'Dichiarazione Variabili di connessione
    Dim objConnectionLOC As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the text boxes
    ''' on Principale. Later edits to those boxes do not reach this form until a new instance
    ''' exists. All fill, detail and print routines share this one connection.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Counts the grid rows already filled, and the next category writes its rows starting at this
    ''' index. Example: with 3 clients and 2 suppliers, the suppliers land on rows 3 and 4, and the
    ''' count ends at 5.
    ''' </summary>
    Dim NrigheLista As Integer = 0
    Dim varFiltro As String = ""

    ''' <summary>
    ''' These print fields keep their values between PrintPage calls, which is how each call knows
    ''' which 30-row window to draw. NumPagParziale counts pages from 1. PrintPage puts every one of
    ''' them back to its start value once the last page is done, or when an error occurs.
    ''' </summary>
    Dim NumPagine, NumeroRighe As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer = 0 'Riga di inizio della stampa (inizio foglio in stampa)
    Dim ENDC As Integer = 0 'Riga di fine della stampa (fine foglio in stampa)
    Dim RIGHEfatte As Integer = 0 'Numero di righe d'ordine inserite nel foglio in stampa
    Dim RigaI As Integer = 0

    ''' <summary>
    ''' Column 0 holds the record ID that riempicampi, PrintPage and aprischeda read back. It stays
    ''' in the grid but is hidden from the user.
    ''' </summary>
    Private Sub zRubricaTelefonica_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DataGridView4.Columns(0).Visible = False

    End Sub

    ''' <summary>
    ''' The detail boxes and grid rows are cleared, and NrigheLista is reset to 0, before any filler
    ''' runs. This keeps each filler's row offset correct. The order of the four calls sets the
    ''' order of the categories in the grid. A failure inside a filler is handled by that filler's
    ''' own handler, so it does not reach this one.
    ''' </summary>
    Private Sub RiempiLista()

        On Error GoTo errorHandler

        'Cancello le caselle di testo
        cancCampi()

        'Azzero datagrid
        DataGridView4.Rows.Clear()

        'Inizializzo il Contatore delle Righe in DataGrid
        NrigheLista = 0

        'Se sono CLIENTI e se sono stati selezionati
        If CheckBox1.Checked = True Then RiempiClienti()

        'Se sono FORNITORI e se sono stati selezionati
        If CheckBox2.Checked = True Then RiempiFornitori()

        'Se sono DIPENDENTI e se sono stati selezionati
        If CheckBox3.Checked = True Then RiempiDipendenti()

        'Se sono RAPPRESENTANTI e se sono stati selezionati
        If CheckBox4.Checked = True Then RiempiRappresentanti()


        Exit Sub
        'INTERCETTAZIONE DELL'ERRORE
errorHandler:
        ' This handler shows the error number to the user. It then appends one line to Error.log
        ' in the application folder, with day/month/year, hour:minute, the error number, Err.Erl
        ' and the description. The same pattern repeats in every handler of this form.
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub

    End Sub

    ''' <summary>
    ''' This filler reads clients from Anagrafica. It runs a count query first so that Rows.Add can
    ''' create all the grid rows in one call. It then reads the full rows and copies ten fields by
    ''' column position into cells 0 and 2 to 10, with cell 1 set to the category label.
    ''' </summary>
    Private Sub RiempiClienti()

        On Error GoTo errorHandler

        Dim sql As String
        Dim cmdC As MySqlCommand
        Dim rdC As MySqlDataReader
        Dim NumResultC As Integer

        'APERTURA DATBASE
        '----------------
        If objConnection.State <> ConnectionState.Closed Then
        Else
            ' The connection is opened only when it is closed. Each filler closes it at the end,
            ' so the next filler opens it again.
            objConnection.Open()
        End If


        'Devo sapere quante righe mi restituisce la query INIZIO
        '-------------------------------------------------------
        sql = "SELECT count(*) FROM Anagrafica" & " WHERE 1" & varFiltro
        cmdC = New MySqlCommand(sql, objConnection)
        ' The search text is wrapped in % on both sides, so the LIKE clause in varFiltro matches
        ' it anywhere in the field. With an empty search box the pattern becomes "%%", which
        ' matches any non-null value.
        cmdC.Parameters.AddWithValue("@Filtro", "%" & TextBox1.Text & "%")
        rdC = cmdC.ExecuteReader
        rdC.Read()
        ' The count is used as the exact number of rows to add and read in the loop below. If it
        ' is 0, the fill block is skipped entirely.
        NumResultC = CInt(rdC(0)) 'Numero di Risultati, relativi alla Query
        rdC.Close()
        'Devo sapere quante righe mi restituisce la query FINE

        'Devo fare il fill del datagrid INIZIO
        '-------------------------------------
        If NumResultC > 0 Then

            'Aggiungo le n righe (n=NumResultC)
            DataGridView4.Rows.Add(NumResultC)

            'Nuova query
            sql = "SELECT * FROM Anagrafica" & " WHERE 1 " & varFiltro

            ' SELECT * returns Anagrafica's columns in table order. The ordinals read in the loop
            ' therefore depend on that layout, unlike the named column list used in the other
            ' three fillers.
            Dim cmdCS As New MySqlCommand(sql, objConnection)
            cmdCS.Parameters.AddWithValue("@Filtro", "%" & TextBox1.Text & "%")
            Dim rdCS As MySqlDataReader = cmdCS.ExecuteReader

            Dim RigaA As Integer = 0
            For cicla = 0 To NumResultC - 1
                rdCS.Read()
                ' RigaA adds the offset of the rows already in the grid. Because RiempiLista
                ' resets NrigheLista to 0 and calls this filler first, the offset here is always
                ' 0.
                RigaA = cicla + NrigheLista
                DataGridView4.Rows(RigaA).Cells(0).Value = rdCS(0).ToString 'ID
                DataGridView4.Rows(RigaA).Cells(1).Value = "CLIENTE" 'Tipo
                DataGridView4.Rows(RigaA).Cells(2).Value = rdCS(1).ToString 'Rag. Sociale
                DataGridView4.Rows(RigaA).Cells(3).Value = rdCS(2).ToString 'Cognome
                DataGridView4.Rows(RigaA).Cells(4).Value = rdCS(3).ToString 'Nome
                DataGridView4.Rows(RigaA).Cells(5).Value = rdCS(20).ToString 'Telefono 1
                DataGridView4.Rows(RigaA).Cells(6).Value = rdCS(21).ToString 'Telefono 2
                DataGridView4.Rows(RigaA).Cells(7).Value = rdCS(24).ToString 'Cellulare 1
                DataGridView4.Rows(RigaA).Cells(8).Value = rdCS(25).ToString 'Cellulare 2
                DataGridView4.Rows(RigaA).Cells(9).Value = rdCS(18).ToString 'E-Mail 1
                DataGridView4.Rows(RigaA).Cells(10).Value = rdCS(19).ToString 'E-Mail 2

            Next
            rdCS.Close()
            ' Plain assignment gives the same result as adding, because the offset was 0 before
            ' this filler ran. The other fillers add to the running total instead.
            NrigheLista = NumResultC
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
        'INTERCETTAZIONE DELL'ERRORE
errorHandler:
        ' The connection is closed before the message so it is not left open for the next filler
        ' or lookup.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Same count-then-fill pattern as RiempiClienti, applied to Fornitori with the label
    ''' FORNITORE. The SELECT names its ten columns, so reader ordinals 0 to 9 map directly onto
    ''' grid columns 0 and 2 to 10.
    ''' </summary>
    Private Sub RiempiFornitori()

        On Error GoTo errorHandler

        Dim sql As String
        Dim cmdC As MySqlCommand
        Dim rdC As MySqlDataReader
        Dim NumResultC As Integer

        'APERTURA DATBASE
        '----------------
        If objConnection.State <> ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If


        'Devo sapere quante righe mi restituisce la query INIZIO
        '-------------------------------------------------------
        sql = "SELECT count(*) FROM Fornitori" & " WHERE 1 " & varFiltro
        cmdC = New MySqlCommand(sql, objConnection)
        cmdC.Parameters.AddWithValue("@Filtro", "%" & TextBox1.Text & "%")
        rdC = cmdC.ExecuteReader
        rdC.Read()
        NumResultC = CInt(rdC(0)) 'Numero di Risultati, relativi alla Query
        rdC.Close()
        'Devo sapere quante righe mi restituisce la query FINE

        'Devo fare il fill del datagrid INIZIO
        '-------------------------------------
        If NumResultC > 0 Then

            'Aggiungo le n righe (n=NumResultC)
            DataGridView4.Rows.Add(NumResultC)

            'Nuova query
            sql = "SELECT ID,RagioneSociale,Cognome,Nome,Tel1,Tel2,Cell1,Cell2,Mail1,Mail2 FROM Fornitori" & " WHERE 1 " & varFiltro

            Dim cmdCS As New MySqlCommand(sql, objConnection)
            cmdCS.Parameters.AddWithValue("@Filtro", "%" & TextBox1.Text & "%")
            Dim rdCS As MySqlDataReader = cmdCS.ExecuteReader

            For cicla = 0 To NumResultC - 1
                rdCS.Read()
                ' Item(column, row) addresses the same cell as Rows(row).Cells(column). The row is
                ' shifted by the rows that earlier categories already filled.
                DataGridView4.Item(0, cicla + NrigheLista).Value = rdCS(0).ToString
                DataGridView4.Item(1, cicla + NrigheLista).Value = "FORNITORE"
                DataGridView4.Item(2, cicla + NrigheLista).Value = rdCS(1).ToString
                DataGridView4.Item(3, cicla + NrigheLista).Value = rdCS(2).ToString
                DataGridView4.Item(4, cicla + NrigheLista).Value = rdCS(3).ToString
                DataGridView4.Item(5, cicla + NrigheLista).Value = rdCS(4).ToString
                DataGridView4.Item(6, cicla + NrigheLista).Value = rdCS(5).ToString
                DataGridView4.Item(7, cicla + NrigheLista).Value = rdCS(6).ToString
                DataGridView4.Item(8, cicla + NrigheLista).Value = rdCS(7).ToString
                DataGridView4.Item(9, cicla + NrigheLista).Value = rdCS(8).ToString
                DataGridView4.Item(10, cicla + NrigheLista).Value = rdCS(9).ToString
            Next
            rdCS.Close()
            ' The total grows so that the next category starts after the last supplier row.
            NrigheLista = NrigheLista + NumResultC
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
        'INTERCETTAZIONE DELL'ERRORE
errorHandler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Fills employees from Dipendenti with the label DIPENDENTE. It uses the same named column
    ''' list and offset logic as RiempiFornitori.
    ''' </summary>
    Private Sub RiempiDipendenti()

        On Error GoTo errorHandler

        Dim sql As String
        Dim cmdC As MySqlCommand
        Dim rdC As MySqlDataReader
        Dim NumResultC As Integer

        'APERTURA DATBASE
        '----------------
        If objConnection.State <> ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If


        'Devo sapere quante righe mi restituisce la query INIZIO
        '-------------------------------------------------------
        sql = "SELECT count(*) FROM Dipendenti" & " WHERE 1 " & varFiltro
        cmdC = New MySqlCommand(sql, objConnection)
        cmdC.Parameters.AddWithValue("@Filtro", "%" & TextBox1.Text & "%")
        rdC = cmdC.ExecuteReader
        rdC.Read()
        NumResultC = CInt(rdC(0)) 'Numero di Risultati, relativi alla Query
        rdC.Close()
        'Devo sapere quante righe mi restituisce la query FINE

        'Devo fare il fill del datagrid INIZIO
        '-------------------------------------
        If NumResultC > 0 Then

            'Aggiungo le n righe (n=NumResultC)
            DataGridView4.Rows.Add(NumResultC)

            'Nuova query
            sql = "SELECT ID,RagioneSociale,Cognome,Nome,Tel1,Tel2,Cell1,Cell2,Mail1,Mail2 FROM Dipendenti" & " WHERE 1 " & varFiltro

            Dim cmdCS As New MySqlCommand(sql, objConnection)
            cmdCS.Parameters.AddWithValue("@Filtro", "%" & TextBox1.Text & "%")
            Dim rdCS As MySqlDataReader = cmdCS.ExecuteReader

            For cicla = 0 To NumResultC - 1
                rdCS.Read()
                DataGridView4.Item(0, cicla + NrigheLista).Value = rdCS(0).ToString
                DataGridView4.Item(1, cicla + NrigheLista).Value = "DIPENDENTE"
                DataGridView4.Item(2, cicla + NrigheLista).Value = rdCS(1).ToString
                DataGridView4.Item(3, cicla + NrigheLista).Value = rdCS(2).ToString
                DataGridView4.Item(4, cicla + NrigheLista).Value = rdCS(3).ToString
                DataGridView4.Item(5, cicla + NrigheLista).Value = rdCS(4).ToString
                DataGridView4.Item(6, cicla + NrigheLista).Value = rdCS(5).ToString
                DataGridView4.Item(7, cicla + NrigheLista).Value = rdCS(6).ToString
                DataGridView4.Item(8, cicla + NrigheLista).Value = rdCS(7).ToString
                DataGridView4.Item(9, cicla + NrigheLista).Value = rdCS(8).ToString
                DataGridView4.Item(10, cicla + NrigheLista).Value = rdCS(9).ToString
            Next
            rdCS.Close()
            ' The running total is advanced so that representatives, if selected, follow the
            ' employees.
            NrigheLista = NrigheLista + NumResultC
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
        'INTERCETTAZIONE DELL'ERRORE
errorHandler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Fills representatives from Rappresentanti with the label RAPPRESENTANTE. It is the last
    ''' filler called, so its rows end the grid.
    ''' </summary>
    Private Sub RiempiRappresentanti()

        On Error GoTo errorHandler

        Dim sql As String
        Dim cmdC As MySqlCommand
        Dim rdC As MySqlDataReader
        Dim NumResultC As Integer

        'APERTURA DATBASE
        '----------------
        If objConnection.State <> ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If


        'Devo sapere quante righe mi restituisce la query INIZIO
        '-------------------------------------------------------
        sql = "SELECT count(*) FROM Rappresentanti" & " WHERE 1 " & varFiltro
        cmdC = New MySqlCommand(sql, objConnection)
        cmdC.Parameters.AddWithValue("@Filtro", "%" & TextBox1.Text & "%")
        rdC = cmdC.ExecuteReader
        rdC.Read()
        NumResultC = CInt(rdC(0)) 'Numero di Risultati, relativi alla Query
        rdC.Close()
        'Devo sapere quante righe mi restituisce la query FINE

        'Devo fare il fill del datagrid INIZIO
        '-------------------------------------
        If NumResultC > 0 Then

            'Aggiungo le n righe (n=NumResultC)
            DataGridView4.Rows.Add(NumResultC)

            'Nuova query
            sql = "SELECT ID,RagioneSociale,Cognome,Nome,Tel1,Tel2,Cell1,Cell2,Mail1,Mail2 FROM Rappresentanti" & " WHERE 1 " & varFiltro

            Dim cmdCS As New MySqlCommand(sql, objConnection)
            cmdCS.Parameters.AddWithValue("@Filtro", "%" & TextBox1.Text & "%")
            Dim rdCS As MySqlDataReader = cmdCS.ExecuteReader

            For cicla = 0 To NumResultC - 1
                rdCS.Read()
                DataGridView4.Item(0, cicla + NrigheLista).Value = rdCS(0).ToString
                DataGridView4.Item(1, cicla + NrigheLista).Value = "RAPPRESENTANTE"
                DataGridView4.Item(2, cicla + NrigheLista).Value = rdCS(1).ToString
                DataGridView4.Item(3, cicla + NrigheLista).Value = rdCS(2).ToString
                DataGridView4.Item(4, cicla + NrigheLista).Value = rdCS(3).ToString
                DataGridView4.Item(5, cicla + NrigheLista).Value = rdCS(4).ToString
                DataGridView4.Item(6, cicla + NrigheLista).Value = rdCS(5).ToString
                DataGridView4.Item(7, cicla + NrigheLista).Value = rdCS(6).ToString
                DataGridView4.Item(8, cicla + NrigheLista).Value = rdCS(7).ToString
                DataGridView4.Item(9, cicla + NrigheLista).Value = rdCS(8).ToString
                DataGridView4.Item(10, cicla + NrigheLista).Value = rdCS(9).ToString
            Next
            rdCS.Close()
            NrigheLista = NrigheLista + NumResultC
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
        'INTERCETTAZIONE DELL'ERRORE
errorHandler:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds varFiltro from the checked radio button. The field names used (RagioneSociale,
    ''' Cognome, Nome, Tel1/Tel2, Cell1/Cell2, Mail1/Mail2) must exist in all four tables, because
    ''' one clause serves every filler. The clause is rebuilt only when the text changes or when
    ''' Button1 is pressed with non-empty text. The radio button handlers below are empty, so
    ''' changing the choice alone does not rebuild it.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        On Error GoTo errorHandler

        ' The clause is reset before the checks. If no radio button is checked, it stays empty and
        ' the queries return every row.
        varFiltro = ""

        'Filtro le Ragioni Sociali
        If RadioButton1.Checked = True Then varFiltro = " AND RagioneSociale LIKE @Filtro" 'Tramite la Ragione Sociale
        'Filtro i Cognomi
        If RadioButton2.Checked = True Then varFiltro = " AND Cognome LIKE @Filtro" 'Tramite il Cognome
        'Filtro i Nomi
        If RadioButton3.Checked = True Then varFiltro = " AND Nome LIKE @Filtro" 'Tramite il Nome
        'Filtro i Telefoni
        If RadioButton4.Checked = True Then varFiltro = " AND Tel1 LIKE @Filtro OR Tel2 LIKE @Filtro" 'Tramite il Telefono (Rif.1 o Rif.2)
        'Filtro i Cellulari
        If RadioButton5.Checked = True Then varFiltro = " AND Cell1 LIKE @Filtro OR Cell2 LIKE @Filtro" 'Tramite il Cellulare (Rif.1 o Rif.2)
        'Filtro le eMail
        If RadioButton6.Checked = True Then varFiltro = " AND Mail1 LIKE @Filtro OR Mail2 LIKE @Filtro" 'Tramite la eMail (Rif.1 o Rif.2)

        Exit Sub
        'INTERCETTAZIONE DELL'ERRORE
errorHandler:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
    End Sub

    ''' <summary>
    ''' Row index -1 is the column header row, so header clicks do not trigger a detail lookup.
    ''' </summary>
    Private Sub DataGridView4_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellClick

        'Se non ho cliccato sull'intestazione delle colonne
        If e.RowIndex <> -1 Then
            'Riempio i campi
            riempicampi()
        End If

    End Sub

    Private Sub DataGridView4_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellContentClick

    End Sub

    ''' <summary>
    ''' Reads the category label in column 1 of the current row to choose the source table. It then
    ''' fetches that full record by the hidden ID in column 0 and fills the three detail boxes. The
    ''' address text is built from fixed column positions of SELECT *, so every table it can select
    ''' must share that column layout.
    ''' </summary>
    Private Sub riempicampi()

        On Error GoTo errorHandler

        'Cancello le Caselle di Testo
        cancCampi()

        Dim sql As String
        Dim cmd As MySqlCommand
        Dim rd As MySqlDataReader
        Dim Database As String = ""

        'APERTURA DATBASE
        '----------------
        If objConnection.State <> ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If

        ' The label-to-table mapping must stay in step with the labels the fillers write into
        ' column 1. A row with any other label leaves Database empty.
        If DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value = "CLIENTE" Then Database = "Anagrafica"
        If DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value = "FORNITORE" Then Database = "Fornitori"
        If DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value = "DIPENDENTE" Then Database = "Dipendenti"
        If DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value = "RAPPRESENTANTE" Then Database = "Rappresentanti"

        sql = "SELECT * FROM " & Database & " WHERE ID=@ID"

        cmd = New MySqlCommand(sql, objConnection)
        ' The ID comes from the hidden column 0 and is passed as a parameter, not concatenated
        ' into the SQL text.
        cmd.Parameters.AddWithValue("@ID", DataGridView4.Item(0, DataGridView4.CurrentRow.Index).Value)
        rd = cmd.ExecuteReader
        rd.Read()

        ' Both lines follow the same template: street and number, then the value from column 7 or
        ' 12 with column 31 or 32 in parentheses, then the postal code and the value from column
        ' 11 or 16.
        TextBox2.Text = " Via " & rd(8).ToString & "  N° " & rd(9).ToString & "  ,  " & rd(7).ToString & " (" & rd(31).ToString & ")  ,  C.A.P. " & rd(10).ToString & "  -  " & rd(11).ToString
        TextBox3.Text = " Via " & rd(13).ToString & "  N° " & rd(14).ToString & "  ,  " & rd(12).ToString & " (" & rd(32).ToString & ")  ,  C.A.P. " & rd(15).ToString & "  -  " & rd(16).ToString
        TextBox26.Text = rd(26).ToString & rd(27).ToString & rd(28).ToString & rd(29).ToString

        rd.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
        'INTERCETTAZIONE DELL'ERRORE
errorHandler:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Clears only the three detail boxes. The search box and the grid are left untouched.
    ''' </summary>
    Private Sub cancCampi()

        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox26.Text = ""

    End Sub

    ''' <summary>
    ''' As with single clicks, header double clicks are ignored. For a data row, CurrentRow already
    ''' points at the clicked row when aprischeda reads it.
    ''' </summary>
    Private Sub DataGridView4_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView4.CellDoubleClick

        'Se non ho cliccato sull'intestazione delle colonne
        If e.RowIndex <> -1 Then
            aprischeda()
        End If

    End Sub

    ''' <summary>
    ''' Chooses which form to open from the category label in column 1 of the current row. Each form
    ''' is shown as an MDI child of Principale. A RAPPRESENTANTE row matches a case with no
    ''' statements, so nothing opens for it.
    ''' </summary>
    Private Sub aprischeda()

        On Error GoTo errorHandler

        Select Case CStr(DataGridView4.Item(1, DataGridView4.CurrentRow.Index).Value)
            Case "CLIENTE"
                ' The card takes its client from the phone book's current row.
                Principale.TextSchedaCli.Text = "6"
                ' Closing the default instance first makes the following MdiParent and Show act on
                ' a fresh instance. That new instance is what reads the current row.
                zSchedaCliente.Close()
                zSchedaCliente.MdiParent = Principale
                zSchedaCliente.Show()
            Case "FORNITORE"
                SchedaFornitore.MdiParent = Principale
                SchedaFornitore.Show()
            Case "DIPENDENTE"
                SchedaDipendente.MdiParent = Principale
                SchedaDipendente.Show()
            Case "RAPPRESENTANTE"
        End Select

        Exit Sub
        'INTERCETTAZIONE DELL'ERRORE
errorHandler:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Refreshing the filter first ensures the fill uses the current radio choice even if only the
    ''' radio button changed. With an empty search box the previous clause is kept, and it then
    ''' matches any non-null value through "%%".
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text <> "" Then TextBox1_TextChanged(TextBox1, EventArgs.Empty)
        RiempiLista()
    End Sub

    Private Sub zRubricaTelefonica_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    End Sub

    ''' <summary>
    ''' Sets the totals that PrintPage reads before the preview starts. NumPagine = Int(1 + rows/30
    ''' - 0.01). For example, 30 rows give Int(1.99) = 1 page, 31 rows give Int(2.023) = 2 pages,
    ''' and 65 rows give Int(3.157) = 3 pages. An empty grid still counts as one page with zero
    ''' rows, so the preview shows a blank page.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If DataGridView4.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView4.Rows.Count
            NumPagine = Int(1 + ((DataGridView4.Rows.Count) / 30 - 0.01))
        End If

        ' The previous preview dialog is disposed and replaced with a new one on each click. The
        ' same PrintDocument1 is reused, so its page settings and printer name carry over.
        If PrintPreviewDialog1 IsNot Nothing Then PrintPreviewDialog1.Dispose()
        PrintPreviewDialog1 = New PrintPreviewDialog()

        PrintDocument1.DefaultPageSettings.Landscape = True

        PrintPreviewDialog1.Document = PrintDocument1

        ' A printer name is set only when Principale's TextBox8 holds one. Otherwise the document
        ' keeps the printer it already had.
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text

        PrintPreviewDialog1.ShowDialog()

    End Sub

    ''' <summary>
    ''' Draws one page per call. The rows come from the window STARTC to ENDC-1, and the fields
    ''' advance after each page. With 65 rows and 3 pages, the windows are 0-29, 30-59 and 60-64.
    ''' One text line is built per row from the fields whose print checkboxes are ticked. When
    ''' CheckBox9 is ticked, the primary address is also read from the database.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Resume Next covers the connection opening and font creation. The GoTo below then sends
        ' later failures to the handler, which resets the paging state.
        On Error Resume Next

        Dim sqlT As String
        Dim cmdT As New MySqlCommand
        Dim rdT As MySqlDataReader
        Dim Database As String = ""
        Dim Stringa As String = ""
        Dim NumCelle As Integer = 0

        'APERTURA DATBASE
        '----------------
        If objConnection.State <> ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If
        cmdT.Connection = objConnection

        Dim RiempiStampa As Integer = 0

        Dim pageFontNor8T As New Font("Arial", 8)
        Dim pageFontNor10T As New Font("Arial", 10)
        Dim pageFontBoldT As New Font("Arial", 11, FontStyle.Bold)
        Dim pageFontNor As New Font("Arial", 10)
        Dim pageFontBoldG As New Font("Arial", 16, FontStyle.Bold)
        Dim PiccoloBold As New Font("Arial", 7, FontStyle.Bold)
        Dim PiccoloNor As New Font("Arial", 8)
        Dim PiccoloNorM As New Font("Arial", 6)

        On Error GoTo errorHandler

        ' The last page ends at the real row count instead of a fixed 30 rows. This stops the loop
        ' from indexing past the final grid row.
        If NumPagParziale >= NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + 30
        End If

        For y = STARTC To ENDC - 1

            NumCelle = 0 'inizializzo il contatore a zero per stabilire la grandezza del Carattere di stampa

            'Devo stampare le righe SE c'è qualcosa da stampare
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                'Stampa delle righe del DataGrid--INIZIO----------------

                If CheckBox5.Checked = True Then
                    ' The category is printed whenever its box is ticked. From column 2 onward,
                    ' empty cells are skipped so no bare labels appear. The second phone, mobile
                    ' and e-mail values carry no label and follow their first value.
                    Stringa = Stringa & "Tipo : " & CStr(DataGridView4.Rows(y).Cells(1).Value) & "   "
                    NumCelle = NumCelle + 1
                End If
                If CheckBox6.Checked = True And DataGridView4.Rows(y).Cells(2).Value <> "" Then
                    Stringa = Stringa & "Rag. Soc. : " & CStr(DataGridView4.Rows(y).Cells(2).Value) & "   "
                    NumCelle = NumCelle + 1
                End If
                If CheckBox7.Checked = True And DataGridView4.Rows(y).Cells(3).Value <> "" Then
                    Stringa = Stringa & "Cognome : " & CStr(DataGridView4.Rows(y).Cells(3).Value) & "   "
                    NumCelle = NumCelle + 1
                End If
                If CheckBox8.Checked = True And DataGridView4.Rows(y).Cells(4).Value <> "" Then
                    Stringa = Stringa & "Nome : " & CStr(DataGridView4.Rows(y).Cells(4).Value) & "   "
                    NumCelle = NumCelle + 1
                End If
                If CheckBox10.Checked = True And DataGridView4.Rows(y).Cells(5).Value <> "" Then
                    Stringa = Stringa & "Tel :" & CStr(DataGridView4.Rows(y).Cells(5).Value) & "   "
                    NumCelle = NumCelle + 1
                End If
                If CheckBox11.Checked = True And DataGridView4.Rows(y).Cells(6).Value <> "" Then
                    Stringa = Stringa & CStr(DataGridView4.Rows(y).Cells(6).Value) & "   "
                    NumCelle = NumCelle + 1
                End If
                If CheckBox12.Checked = True And DataGridView4.Rows(y).Cells(7).Value <> "" Then
                    Stringa = Stringa & "Cell : " & CStr(DataGridView4.Rows(y).Cells(7).Value) & "   "
                    NumCelle = NumCelle + 1
                End If
                If CheckBox13.Checked = True And DataGridView4.Rows(y).Cells(8).Value <> "" Then
                    Stringa = Stringa & CStr(DataGridView4.Rows(y).Cells(8).Value) & "   "
                    NumCelle = NumCelle + 1
                End If
                If CheckBox14.Checked = True And DataGridView4.Rows(y).Cells(9).Value <> "" Then
                    Stringa = Stringa & "E-Mail : " & CStr(DataGridView4.Rows(y).Cells(9).Value) & "   "
                    NumCelle = NumCelle + 1
                End If
                If CheckBox15.Checked = True And DataGridView4.Rows(y).Cells(10).Value <> "" Then
                    Stringa = Stringa & CStr(DataGridView4.Rows(y).Cells(10).Value) & "   "
                    NumCelle = NumCelle + 1
                End If


                ' The table lookup mirrors riempicampi. The address is built with the same
                ' template as TextBox2, from fixed column positions of SELECT *.
                If CheckBox9.Checked = True Then 'Dal Database

                    If DataGridView4.Item(1, y).Value = "CLIENTE" Then Database = "Anagrafica"
                    If DataGridView4.Item(1, y).Value = "FORNITORE" Then Database = "Fornitori"
                    If DataGridView4.Item(1, y).Value = "DIPENDENTE" Then Database = "Dipendenti"
                    If DataGridView4.Item(1, y).Value = "RAPPRESENTANTE" Then Database = "Rappresentanti"

                    'APERTURA DATBASE
                    '----------------
                    If objConnection.State <> ConnectionState.Closed Then
                    Else
                        objConnection.Open()
                    End If

                    sqlT = "SELECT * FROM " & Database & " WHERE ID=@ID"

                    cmdT = New MySqlCommand(sqlT, objConnection)
                    cmdT.Parameters.AddWithValue("@ID", DataGridView4.Item(0, y).Value)
                    rdT = cmdT.ExecuteReader
                    rdT.Read()

                    Stringa = Stringa & " Via " & rdT(8).ToString & "  N° " & rdT(9).ToString & "  ,  " & rdT(7).ToString & " (" & rdT(31).ToString & ")  ,  C.A.P. " & rdT(10).ToString & "  -  " & rdT(11).ToString

                    rdT.Close()
                    ' An address counts as five fields when choosing the font size. This makes the
                    ' address alone plus six grid fields (11 > 10) switch to the smaller font.
                    NumCelle = NumCelle + 5

                End If

                ' Lines with more than 10 counted fields use the 6-point font instead of the
                ' 8-point one. Each row sits 25 units below the previous one. Subtracting (page -
                ' 1) × 750 restarts each page at 40. For example, row 30 on page 2 is drawn at 40
                ' + 750 - 750 = 40.
                If NumCelle > 10 Then
                    e.Graphics.DrawString(Stringa, PiccoloNorM, Brushes.Black, 40, 40 + (y * 25) - ((NumPagParziale - 1) * 30 * 25))
                Else
                    e.Graphics.DrawString(Stringa, PiccoloNor, Brushes.Black, 40, 40 + (y * 25) - ((NumPagParziale - 1) * 30 * 25))
                End If

            End If
            ' The line buffer is cleared after every row, including rows skipped by the guard, so
            ' text never carries over to the next row.
            Stringa = ""

            RIGHEfatte = y + 1

        Next

        ' On the last page, all paging fields return to their start values. NumPagine and
        ' NumeroRighe are recomputed from the grid, so printing from the preview runs the document
        ' again from row 0.
        If NumPagParziale >= NumPagine Then
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView4.Rows.Count
            NumPagine = Int(1 + ((DataGridView4.Rows.Count) / 30 - 0.01))
            RIGHEfatte = 0
            RigaI = 0
        Else
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The fonts are created fresh on every page and disposed before returning, on both the
        ' normal and the error path.
        LiberaFont(pageFontNor8T, pageFontNor10T, pageFontBoldT, pageFontNor, pageFontBoldG, PiccoloBold, PiccoloNor, PiccoloNorM)

        Exit Sub
        'INTERCETTAZIONE DELL'ERRORE
errorHandler:
        ' On error, the paging fields are reset so the next print or preview starts from row 0.
        ' HasMorePages is not set here, so it keeps its default value of False and the job ends
        ' after this page.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        LiberaFont(pageFontNor8T, pageFontNor10T, pageFontBoldT, pageFontNor, pageFontBoldG, PiccoloBold, PiccoloNor, PiccoloNorM)
        STARTC = 0
        ENDC = 0
        NumPagParziale = 1
        RIGHEfatte = 0
        RigaI = 0
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Disposes each font passed in and skips Nothing entries. The ParamArray lets PrintPage free
    ''' all eight fonts with a single call.
    ''' </summary>
    Private Sub LiberaFont(ByVal ParamArray fonts() As Font)
        For Each f As Font In fonts
            If f IsNot Nothing Then f.Dispose()
        Next
    End Sub

End Class
