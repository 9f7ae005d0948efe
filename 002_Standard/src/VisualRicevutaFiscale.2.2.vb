' Fills the receipt form's pickers from the OLE DB database, loads the chosen customer's details,
' and works out page counts before showing a print preview. The database routines share the
' form-level objConnection. Each one opens it only if it is closed, runs a count query, reads
' exactly that many rows from a second query, and closes the connection again on both the normal
' path and the error path. riempicomboclienti fills CLIENTE so that each index matches an entry in
' ComboBox8, and riempidaticlienti reads CLIENTE at ComboBox8's selected index, so the first must
' run before the second. Failures show a message box and append a line to Error.log in the
' application's startup folder.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class VisualRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub riempianni()
        ' Any runtime error jumps to errore, which reports it and then closes the reader and the
        ' connection if they are still open.
        On Error GoTo errore
        Dim appDBParam As OleDb.OleDbCommand
        Dim comando As OleDbCommand
        Dim grid As OleDbDataReader
        Dim contatore, conta As Integer
        Dim DC, DC1 As String

        appDBParam = New OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        appDBParam.Connection = objConnection


        'Carico il form con tutti gli ANNI 
        DC = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM RicevuteFiscali)"
        ' The count from this query sets how many times the loop below calls Read on the second
        ' query, so both queries must select the same distinct years.
        comando = New OleDbCommand(DC, objConnection)
        grid = comando.ExecuteReader()
        grid.Read()
        contatore = grid(0)
        grid.Close()
        ComboBox1.Items.Clear()
        ' With zero years the combo is disabled and shows a notice instead of the selection
        ' prompt.
        If contatore <> 0 Then
            DC1 = "SELECT Anno FROM (SELECT DISTINCT Anno FROM RicevuteFiscali)"
            comando = New OleDbCommand(DC1, objConnection)
            grid = comando.ExecuteReader()
            For conta = 0 To contatore - 1
                grid.Read()
                ComboBox1.Items.Add(grid(0))
            Next
            grid.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna Ricevuta Fiscale emessa"
            ComboBox1.Enabled = False
        End If

        ' The connection is closed here, so the next routine finds it closed and reopens it
        ' itself.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        ' On the normal path Err.Number is checked once more, using the same message and log line
        ' as the handler, before leaving.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log entry is one line made of day/month/year, hour:minute, error number,
            ' Err.Erl, form name and the error description.
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        ' The reader is closed only if it was created and is still open, so that the connection
        ' can then be closed.
        If grid IsNot Nothing AndAlso Not grid.IsClosed Then grid.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Lists every CodInterno from Materiale in ComboBox5, using the same count-then-read pattern
    ''' as riempianni; with zero materials the combo stays empty.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errore
        Dim VAL As OleDbCommand
        Dim contatore As OleDbDataReader
        Dim totale As Integer
        Dim QUERY As String
        Dim CO As OleDbCommand
        Dim INsert As OleDbDataReader
        Dim i, cont As Integer

        ' The combo is cleared before the connection opens, so it ends up empty even if the
        ' queries then fail.
        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        QUERY = "SELECT count(*) FROM Materiale"
        VAL = New OleDbCommand(QUERY, objConnection)
        contatore = VAL.ExecuteReader()
        contatore.Read()
        totale = contatore(0)
        contatore.Close()
        If totale > 0 Then
            QUERY = "SELECT CodInterno FROM Materiale"
            CO = New OleDbCommand(QUERY, objConnection)
            INsert = CO.ExecuteReader()
            For i = 0 To totale - 1
                INsert.Read()
                ComboBox5.Items.Add(INsert(0))
            Next
            INsert.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        If INsert IsNot Nothing AndAlso Not INsert.IsClosed Then INsert.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' The parameters are untyped, so values are kept as Object. The items are added in the same
    ''' order as FIVA1 to FIVA4, so ComboBox3 index 0 matches FIVA1, index 1 matches FIVA2, and so
    ''' on.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        'Riempio la Combobox relativa alle Aliquote IVA disponibili.

        ComboBox3.Items.Clear() 'Svuoto la combobox dal contenuto precedente
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub

    ''' <summary>
    ''' Builds one display label per Anagrafica row in ComboBox8 and records each row's ID in
    ''' CLIENTE at the same index, so later code can map a selection back to a customer.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errore
        Dim VAL As OleDbCommand
        Dim contatore As OleDbDataReader
        Dim totale As Integer
        Dim QUERY As String
        Dim CO As OleDbCommand
        Dim INsert As OleDbDataReader
        Dim i As Integer


        ComboBox8.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        QUERY = "SELECT count(*) FROM Anagrafica"
        VAL = New OleDbCommand(QUERY, objConnection)
        contatore = VAL.ExecuteReader()
        contatore.Read()
        totale = contatore(0)
        contatore.Close()
        If totale > 0 Then
            ' This ordering fixes the display order, and CLIENTE is filled in that same order.
            QUERY = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            CO = New OleDbCommand(QUERY, objConnection)
            INsert = CO.ExecuteReader()
            For i = 0 To totale - 1
                INsert.Read()
                ' Label rules: if both RagioneSociale and Cognome are filled, the label is "A (B
                ' C)" for RagioneSociale A, Cognome B, Nome C. If only Cognome is filled, it is "B
                ' C". Otherwise it is RagioneSociale alone, which can be empty.
                If INsert(1).ToString <> "" And INsert(2).ToString <> "" Then ComboBox8.Items.Add(INsert(1).ToString & " " & "(" & INsert(2).ToString & " " & INsert(3).ToString & ")") : GoTo A1
                If INsert(1).ToString = "" And INsert(2).ToString <> "" Then ComboBox8.Items.Add(INsert(2).ToString & " " & INsert(3).ToString) : GoTo A1
                ComboBox8.Items.Add(INsert(1).ToString)
' Every branch adds exactly one item before reaching A1, so CLIENTE(i) holds the ID of the
' customer shown at ComboBox8 index i.
A1:             CLIENTE(i) = INsert(0)
            Next
            INsert.Close()
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        If INsert IsNot Nothing AndAlso Not INsert.IsClosed Then INsert.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Copies the selected customer's Anagrafica fields into the text boxes, then sets the radio
    ''' buttons from the Intestazione stored for the receipt named by ComboBox7 and ComboBox1.
    ''' </summary>
    Private Sub riempidaticlienti()
        On Error GoTo errore
        Dim comando, comand1, comand2 As OleDbCommand
        Dim grid, grid1, grid2 As OleDbDataReader
        Dim STRQUERY As String
        Dim ID As Integer

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' This needs a selection in ComboBox8; the ID is taken from CLIENTE at that index and
        ' concatenated into the SQL text.
        STRQUERY = "SELECT * FROM Anagrafica WHERE ID=" & CLIENTE(ComboBox8.SelectedIndex) & ""
        comando = New OleDbCommand(STRQUERY, objConnection)
        grid = comando.ExecuteReader()
        grid.Read()
        ' Columns are read by position, so these lines depend on Anagrafica's column order, for
        ' example position 31 for the email.
        TextBox20.Text = grid(1).ToString 'Ragione Sociale
        TextBox19.Text = grid(2).ToString 'Cognome
        TextBox21.Text = grid(3).ToString 'Nome
        TextBox5.Text = grid(7).ToString 'Indirizzo
        TextBox4.Text = grid(8).ToString 'Citta
        TextBox3.Text = grid(9).ToString 'Provincia
        TextBox7.Text = grid(10).ToString 'CAP
        TextBox18.Text = grid(11).ToString 'Codice Fiscale
        TextBox8.Text = grid(17).ToString 'Partita IVA
        TextBox9.Text = grid(4).ToString 'Telefono
        TextBox6.Text = CLIENTE(ComboBox8.SelectedIndex) 'ID
        TextBox22.Text = grid(31).ToString 'Email
        grid.Close()

        ' Finds the receipt ID from the number in ComboBox7 and the year in ComboBox1. Val turns
        ' text such as "12" into 12 and non-numeric text into 0. OLE DB binds each ? by position,
        ' so the parameters must be added in this order.
        STRQUERY = "SELECT ID FROM RicevuteFiscali WHERE (Numero=? AND Anno=?)"
        comand1 = New OleDbCommand(STRQUERY, objConnection)
        comand1.Parameters.AddWithValue("@Numero", Val(ComboBox7.Text))
        comand1.Parameters.AddWithValue("@Anno", Val(ComboBox1.Text))
        grid1 = comand1.ExecuteReader()
        grid1.Read()
        ' If no receipt matches, reading a column after a failed Read raises an error and control
        ' goes to errore, which leaves the radio buttons as they were.
        ID = grid1(0)
        grid1.Close()

        STRQUERY = "SELECT Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & ID & ""
        comand2 = New OleDbCommand(STRQUERY, objConnection)
        grid2 = comand2.ExecuteReader()
        grid2.Read()
        ' Only the exact value R selects RadioButton1; any other value, including an empty one,
        ' selects RadioButton2.
        If grid2(0).ToString = "R" Then RadioButton1.Checked = True Else RadioButton2.Checked = True
        grid2.Close()

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            Exit Sub
        End If
        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath + "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        End If
        If grid1 IsNot Nothing AndAlso Not grid1.IsClosed Then grid1.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Works out NumeroRighe and NumPagine for the chosen print layout, then opens a print preview
    ''' of the matching document.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim i As Integer

        ' When TextBox11.MaxLength is 36, PrintDocument2 is previewed with a flat 20 rows per
        ' page, and the counters reset further down are left untouched.
        If TextBox11.MaxLength = 36 Then
            If DataGridView1.Rows.Count = 0 Then
                NumPagine = 1
                NumeroRighe = 0
            Else

                NumeroRighe = DataGridView1.Rows.Count
                ' Subtracting 0.01 before Int stops an exact multiple from adding a page. For
                ' example, 20 rows give Int(1.99) = 1 page and 21 rows give Int(2.04) = 2 pages.
                NumPagine = Int(1 + (DataGridView1.Rows.Count / 20 - 0.01))
            End If
            ' A new dialog is created on each click before the document is attached.
            PrintPreviewDialog1 = New PrintPreviewDialog
            PrintPreviewDialog1.Document = PrintDocument2
            ' Uses the printer name held in the main form's TextBox8 when it is not empty;
            ' otherwise the document keeps its current printer.
            If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text 'Verifico se è stata selezionata una stampate particolare
            PrintPreviewDialog1.ShowDialog()
            Exit Sub
        End If

        ' These counters are reset to zero before each preview of PrintDocument1.
        STARTC = 0
        ENDC = 0
        RIGHEfatte = 0
        RigaI = 0


        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = 0
            For i = 0 To DataGridView1.Rows.Count - 1
                ' Each row takes (length - 1) \ 35 + 1 printed lines, e.g. 35 characters take 1
                ' line, 36 take 2 and 71 take 3.
                NumeroRighe = NumeroRighe + ((DataGridView1.Rows(i).Cells(3).Value.ToString.Length - 1) \ 35 + 1)
            Next
            ' The capacity is 20 lines per page only when every description fits on one line. For
            ' example, 3 rows with one 71-character description give 1+1+3 = 5 lines, so 14 per
            ' page applies and Int(1 + 5/14 - 0.01) = 1 page.
            If NumeroRighe = DataGridView1.Rows.Count Then RigheAssegnatePerPagina = 20 Else RigheAssegnatePerPagina = 14
            NumPagine = Int(1 + ((NumeroRighe / RigheAssegnatePerPagina) - 0.01))  'Ogni Pagina può contenere 14 o 20 righe
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        If Principale.TextBox8.Text <> "" Then PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text 'Verifico se è stata selezionata una stampate particolare
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub ComboBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox3.KeyPress
        ' Every keypress is discarded, so the rate can only be picked from the list and not typed.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' This has no Handles clause, so it takes effect only if it is attached with AddHandler.
    ''' </summary>
    Private Sub ComboBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = True
    End Sub

End Class
