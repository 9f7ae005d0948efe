' On load, the form fills a four-row VAT summary grid and a one-row accessory-costs grid with zero
' amounts, then fills its combo boxes from the MySQL tables Anagrafica, Materiale, ARTIVA and
' RicevuteFiscali and from the four VAT rates shown on Principale. Every database routine shares
' one connection: it opens it if it is closed, runs a count query, then reads exactly that many
' rows with a second query, and closes the connection at its end. The routines that use On Error
' GoTo show a message box, append a line to Error.log in the startup folder and close the
' connection. The last load step sets the window title and a text box's length limit from a flag
' on Principale.
Imports MySql.Data.MySqlClient

Partial Public Class zDelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column15 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog

    ''' <summary>
    ''' The connection string is read from Principale's address, database, user and password text
    ''' boxes once, when this form instance is created, so later edits to those boxes do not reach
    ''' an already open form.
    ''' </summary>
    Dim objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' Holds Anagrafica IDs parallel to the ComboBox8 items: index i here belongs to item i there,
    ''' filled by riempicomboclienti.
    ''' </summary>
    Dim CLIENTE() As Integer
    Dim ARTIVA ' variabile contenente la percentuale IVA predefinita dell'Articolo
    ''' <summary>
    ''' These four fields are set by riempiiva from the same texts shown in ComboBox3, converted to
    ''' Integer on assignment.
    ''' </summary>
    Dim FIVA1 As Integer 'Iva 1
    Dim FIVA2 As Integer 'Iva 2
    Dim FIVA3 As Integer 'Iva 3
    Dim FIVA4 As Integer 'Iva 4

    Private Sub zDelRicevutaFiscale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' *************************************************
        '  PULISCO E CARICO LA TABELLA DELLE % e TOT.
        ' *************************************************
        Me.DataGridView2.Rows.Add(4)
        Dim K As Integer = 0
        Do
            ' Amount cells use the comma decimal format "0,00", matching the other zero defaults
            ' set on this form.
            Me.DataGridView2.Rows(K).Cells(0).Value = "0,00"
            Select Case K
                Case 0
                    ' Column 1 shows the rate as text with a percent sign; for example an IVA1
                    ' text of "22" becomes "22%".
                    Me.DataGridView2.Rows(K).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    Me.DataGridView2.Rows(K).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    Me.DataGridView2.Rows(K).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    Me.DataGridView2.Rows(K).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            Me.DataGridView2.Rows(K).Cells(2).Value = "0,00"
            Me.DataGridView2.Rows(K).Cells(3).Value = "0,00"
            K = K + 1
        Loop Until K = 4
        ' ************************************************
        '  PULISCO E CARICO LA TABELLA DELLE SPESE ACCESSORIE
        ' ************************************************
        Me.DataGridView3.Rows.Add(1)
        Me.DataGridView3.Rows(0).Cells(0).Value = "0,00" ' Spese  
        Me.DataGridView3.Rows(0).Cells(1).Value = "0,00" ' IVA

        ' The fill routines each open and close the shared connection themselves, so their order
        ' here does not depend on connection state.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' The four VAT texts are passed as values; riempiiva both lists them and stores them in
        ' FIVA1 to FIVA4.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()

        riempicombofatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' Quantity defaults to 1 while the amount boxes default to "0,00".
        TextBox10.Text = "1"  'Quantità articolo
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        ' Runs last so the title it sets overrides any title given earlier.
        controllomoduloPLUS()
    End Sub
    '************************************
    ' NUMERO CLIENTI
    '************************************
    Public Function NumeroClienti()
        ' Opens the shared connection if needed and returns the Anagrafica row count read from the
        ' first column of the single result row; it does not close the connection, so the next
        ' routine finds it open and skips its own Open.
        Dim nClienti As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim sSQL = "SELECT Count(*) FROM Anagrafica"
        Dim objCommand As New MySqlCommand(sSQL, objConnection)
        Dim objReader As MySqlDataReader
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        nClienti = objReader(0)
        objReader.Close()
        Return nClienti
    End Function
    Private Sub controllomoduloPLUS()
        ' Only the exact texts "SI" and "NO" change anything; any other value leaves the title and
        ' the 36 or 200 limit as they were.
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Text = "Elimina Ricevuta Fiscale Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Text = "Elimina Ricevuta Fiscale"
        End If
    End Sub
    '  RIEMPI A.RIVA
    '************************************
    Private Sub riempiartiva()
        Dim objReader As MySqlDataReader

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' The row count is read first so the loop below calls Read exactly n times on the second
        ' query.
        Dim sSQL = "SELECT count(*) FROM ARTIVA "
        Dim objCommand As New MySqlCommand(sSQL, objConnection)

        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim n As Integer
        n = objReader(0)
        objReader.Close()
        Dim str As String
        sSQL = "SELECT ARTIVA FROM ARTIVA "
        Dim objCommand_dare As New MySqlCommand(sSQL, objConnection)
        Dim objReader1 As MySqlDataReader
        objReader1 = objCommand_dare.ExecuteReader()
        ' With zero rows ComboBox6 stays as it is and nothing is read.
        If n > 0 Then
            For i As Integer = 0 To n - 1
                objReader1.Read()
                str = objReader1(0).ToString
                ComboBox6.Items.Add(str)
            Next
            objReader1.Close()
        End If
        ' The connection is closed here whatever the count was, so later routines reopen it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    '
    '  RIEMPI TUTTO COMBOFATTURE
    '*****************************
    ' 
    Private Sub riempicombofatture()
        ' The receipts combo is filled only with years here; riempianni does all the work.
        riempianni()
    End Sub
    '************************************
    '  RIEMPI IL COMBOBOX CON GLI ANNI
    '************************************
    Private Sub riempianni()


        On Error GoTo Err_Manager

        Dim objCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand.Connection = objConnection
        '*************************************************
        Dim Q As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM RicevuteFiscali) as T1"

        Dim objCommandConta As New MySqlCommand(Q, objConnection)

        Dim objReaderConta As MySqlDataReader
        objReaderConta = objCommandConta.ExecuteReader()
        objReaderConta.Read()
        Dim conta As Integer = objReaderConta(0)
        objReaderConta.Close()

        ' Cleared before refilling so repeated calls do not duplicate years.
        ComboBox1.Items.Clear()
        ' With at least one year the three year-related combos are enabled and a prompt is shown;
        ' with none they are disabled and the text says no receipt has been issued.
        If conta <> 0 Then
            Q = "SELECT Anno FROM (SELECT DISTINCT Anno FROM RicevuteFiscali) as T1"
            Dim objCommandAnni As New MySqlCommand(Q, objConnection)

            Dim objReaderAnni As MySqlDataReader
            objReaderAnni = objCommandAnni.ExecuteReader()
            ' Reads conta rows, the count taken just before, adding each year value as it comes
            ' from the reader.
            For i As Integer = 0 To conta - 1
                objReaderAnni.Read()
                ComboBox1.Items.Add(objReaderAnni.Item(0))
            Next
            objReaderAnni.Close()
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
            ComboBox9.Enabled = True
            ComboBox7.Enabled = True
        Else
            ComboBox1.Text = "Nessuna ricevuta fiscale emessa"
            ComboBox1.Enabled = False
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

' Reached on any runtime error above; it reports the error number and form name, appends a dated
' entry with day/month/year, hour:minute, error number and description to Error.log beside the
' executable, then closes the connection if still open.
Err_Manager:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim appPath As String = Application.StartupPath + "\Error.log"
        System.IO.File.AppendAllText(appPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    '*****************************
    '  RIEMPI IL COMBOBOX CODICI
    '****************************
    Private Sub riempicodici()

        On Error GoTo Err_Manager
        ' Cleared first so reloading does not leave old codes behind.
        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objReader As MySqlDataReader
        ' The count from Materiale decides how many CodInterno rows the loop below reads.
        Dim sSQL = "SELECT count(*) FROM Materiale"
        Dim objCommand As New MySqlCommand(sSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim n As Integer
        n = objReader(0)
        objReader.Close()
        Dim contatore As Integer = 0
        If n > 0 Then
            sSQL = "SELECT CodInterno FROM Materiale"
            Dim objCommand_dare As New MySqlCommand(sSQL, objConnection)
            Dim objReader1 As MySqlDataReader
            objReader1 = objCommand_dare.ExecuteReader()
            For contatore = 0 To n - 1
                objReader1.Read()
                ComboBox5.Items.Add(objReader1(0))
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
' Same handling as in riempianni: message box, one appended Error.log line, connection closed.
Err_Manager:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim appPath As String = Application.StartupPath + "\Error.log"
        System.IO.File.AppendAllText(appPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
    '************************************
    '  RIEMPI iva 1 2 3 e 4
    '************************************

    Private Sub riempiiva(ByVal iva1, iva2, iva3, iva4)
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub
    '************************************
    '  RIEMPI COMBOBOX CLIENTI
    '************************************
    Private Sub riempicomboclienti()
        On Error GoTo Err_Manager

        ' Emptied before reloading so each client appears once and stays aligned with CLIENTE.
        ComboBox8.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim objReader As MySqlDataReader
        Dim sSQL = "SELECT count(*) FROM Anagrafica"
        Dim objCommand As New MySqlCommand(sSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim n As Integer
        n = objReader(0)
        objReader.Close()
        ' With no clients the combo stays empty and CLIENTE keeps whatever it held before.
        If n > 0 Then
            ' Sorting by company name, then surname, then first name fixes the combo order, and
            ' CLIENTE follows the same order.
            sSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCommand_dare As New MySqlCommand(sSQL, objConnection)
            Dim objReader1 As MySqlDataReader
            objReader1 = objCommand_dare.ExecuteReader()
            ' ReDim makes n + 1 slots, indices 0 to n; the loop fills 0 to n - 1.
            ReDim CLIENTE(n)
            For i As Integer = 0 To n - 1
                objReader1.Read()
                ' Exactly one of these two lines adds an item per row, so combo index i matches
                ' CLIENTE(i); a row with a company name shows "Company (Surname Name)", one with
                ' an empty company name shows just "Surname Name".
                If objReader1(1).ToString() <> "" Then ComboBox8.Items.Add((objReader1(1).ToString()) + " (" + (objReader1(2).ToString()) + " " + (objReader1(3).ToString()) + ")")
                If objReader1(1).ToString() = "" Then ComboBox8.Items.Add((objReader1(2).ToString()) + " " + (objReader1(3).ToString()))
                ' The ID from the first column is stored at the same index as the combo item just
                ' added.
                CLIENTE(i) = objReader1(0)
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
' Same handling as the other routines: message, Error.log entry, connection closed.
Err_Manager:
        MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim appPath As String = Application.StartupPath + "\Error.log"
        System.IO.File.AppendAllText(appPath, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub
End Class
