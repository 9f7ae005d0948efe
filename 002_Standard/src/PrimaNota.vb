' Keeps a ledger of 'Entrata' and 'Uscita' movements in Table07 of the Jet database whose path is
' read from Principale.TextBox5. It lists them by date range and filters, adds, edits and deletes
' rows, and prints the list with totals. When the form is shown it fills the combo boxes and the
' parallel customer and supplier arrays, then carica loads the grid and totals, and contollacolore
' colours the totals. Every add, edit or delete calls carica and contollacolore again. Database
' methods share the single objConnection, most opening it only when closed and closing it only
' when open. Printing runs through Button7_Click, which sets the page count, and
' PrintDocument1_PrintPage, which keeps its page cursor in form fields between calls.
Imports System.Data.OleDb
Public Class PrimaNota
    ''' <summary>
    ''' Jet OLE DB connection shared by every query in the form. Its data source is read from
    ''' Principale.TextBox5 once, when the form is constructed, so changing that text later does not
    ''' retarget an existing PrimaNota.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' Number of grid rows the print run covers. Button7_Click sets it, and so does the last page.
    ''' PrintPage uses it as the end of the final page's slice and as the limit on rows drawn.
    ''' </summary>
    Dim NumeroRighe As Integer
    ''' <summary>
    ''' Parallel arrays sized at construction from the table counts. Slot i holds the ID,
    ''' CodiceFiscale and Piva of the entry at index i of ComboBox3 (customers) or ComboBox4
    ''' (suppliers). Field initializers run in declaration order, so objConnection above must be
    ''' declared first for these count calls to work. With 5 customer rows the bound is CInt(5 - 1)
    ''' = 4, giving slots 0 to 4; with none it is -1, an empty array. The three NumeroClienti calls
    ''' open the connection and the first NumeroFornitori call closes it.
    ''' </summary>
    Dim CLIENTE(CInt(NumeroClienti() - 1)) As Integer
    Dim CF_CLIENTE(CInt(NumeroClienti() - 1)) As String
    Dim PIVA_CLIENTE(CInt(NumeroClienti() - 1)) As String
    Dim FORNITORI(CInt(NumeroFornitori() - 1)) As Integer
    Dim CF_FORNITORI(CInt(NumeroFornitori() - 1)) As String
    Dim PIVA_FORNITORI(CInt(NumeroFornitori() - 1)) As String
    ''' <summary>
    ''' Print paging state that must survive between PrintPage calls. It is reset when the last
    ''' page is drawn or when drawing a page fails.
    ''' </summary>
    Dim NumPagParziale As Integer = 1
    ''' <summary>
    ''' STARTC (inclusive) and ENDC (exclusive) bound the slice of grid rows drawn on the current
    ''' page; each page starts where the previous one ended.
    ''' </summary>
    Dim STARTC As Integer = 0
    Dim ENDC As Integer = 0
    ''' <summary>
    ''' Total pages for the current print run, counted from the grid rows at 25 per page.
    ''' </summary>
    Dim NumPagine As Integer
    ''' <summary>
    ''' Count of grid rows already drawn in this print run; PrintPage draws a row only while this is
    ''' below NumeroRighe.
    ''' </summary>
    Dim RIGHEfatte As Integer = 0
    Private Sub PrimaNota_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub
    ''' <summary>
    ''' Returns the row count of Fornitori. It opens the connection if it is closed and closes it
    ''' whenever it is open at the end, so a caller that had it open finds it closed on return.
    ''' </summary>
    Public Function NumeroFornitori()
        Dim NRecord As Integer = 0
        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If
        Dim strSQL = "SELECT Count(*) FROM Fornitori"
        Dim objCommand As New OleDbCommand(strSQL, objConnection)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader
        ' Count(*) always yields exactly one row, so a single Read is enough.
        objReader.Read()
        NRecord = objReader(0)
        objReader.Close()
        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If
        Return NRecord
    End Function
    ''' <summary>
    ''' Returns the row count of Anagrafica, opening the connection if closed. It leaves the
    ''' connection open; during construction, the following NumeroFornitori call is what closes it.
    ''' </summary>
    Public Function NumeroClienti()
        Dim NRecord As Integer = 0
        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If
        Dim strSQL = "SELECT Count(*) FROM Anagrafica"
        Dim objCommand As New OleDbCommand(strSQL, objConnection)
        Dim objReader As OleDbDataReader = objCommand.ExecuteReader
        objReader.Read()
        NRecord = objReader(0)
        objReader.Close()
        Return NRecord
    End Function
    ''' <summary>
    ''' Refills ComboBox4 and the three supplier arrays from Fornitori in one pass, so list entry i
    ''' and slot i of each array describe the same record. ComboBox4_SelectedIndexChanged and the
    ''' CodiceFiscale/Piva searches depend on that alignment. The arrays must have room for as many
    ''' rows as the count returns.
    ''' </summary>
    Private Sub riempicombofornitori()
        ComboBox4.Items.Clear()
        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        ' The count taken first sets how many rows the loop reads; the ORDER BY query after it
        ' fixes the list order.
        strSQL = "SELECT count(*) FROM Fornitori"
        objCommand = New OleDbCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim n_righe As Integer = objReader(0)
        objReader.Close()
        If n_righe > 0 Then
            strSQL = "SELECT ID,RagioneSociale,Cognome,Nome,CodiceFiscale,Piva FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCommand1 As New OleDbCommand(strSQL, objConnection)
            Dim objReader1 As OleDbDataReader = objCommand1.ExecuteReader()
            For i As Integer = 0 To n_righe - 1
                objReader1.Read()
                ' The label is 'RagioneSociale (Cognome Nome)' when RagioneSociale is not empty,
                ' otherwise 'Cognome Nome'. For example, an empty RagioneSociale with Cognome A
                ' and Nome B gives 'A B'.
                If objReader1.Item(1).ToString <> "" Then
                    ComboBox4.Items.Add(objReader1.Item(1) & " (" & objReader1.Item(2) & " " & objReader1.Item(3) & ")")
                Else
                    ComboBox4.Items.Add(objReader1.Item(2) & " " & objReader1.Item(3))
                End If
                FORNITORI(i) = CInt(objReader1.Item(0))
                ' A null CodiceFiscale cannot be assigned to a String, so the Catch stores an
                ' empty string; the same holds for Piva below.
                Try
                    CF_FORNITORI(i) = objReader1.Item(4)
                Catch ex As Exception
                    CF_FORNITORI(i) = ""
                End Try
                Try
                    PIVA_FORNITORI(i) = objReader1.Item(5)
                Catch ex As Exception
                    PIVA_FORNITORI(i) = ""
                End Try
            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Fills ComboBox3 and the customer arrays from Anagrafica with the same count-then-read
    ''' pattern and the same label rule as the supplier fill, keeping list index and array slot
    ''' aligned.
    ''' </summary>
    Private Sub riempicomboclienti()
        ' Any failure shows a message and appends one line to Error.log in the startup folder. The
        ' connection is closed.
        On Error GoTo L0

        ComboBox3.Items.Clear()
        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If
        Dim strSQL As String
        Dim objCommand As OleDbCommand
        Dim objReader As OleDbDataReader
        strSQL = "SELECT count(*) FROM Anagrafica"
        objCommand = New OleDbCommand(strSQL, objConnection)
        objReader = objCommand.ExecuteReader()
        objReader.Read()
        Dim n_righe As Integer = objReader(0)
        objReader.Close()
        If n_righe > 0 Then
            strSQL = "SELECT ID,RagioneSociale,Cognome,Nome,CodiceFiscale,Piva FROM Anagrafica ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCommand1 As New OleDbCommand(strSQL, objConnection)
            Dim objReader1 As OleDbDataReader = objCommand1.ExecuteReader()
            For i As Integer = 0 To n_righe - 1
                objReader1.Read()
                If objReader1.Item(1).ToString <> "" Then
                    ComboBox3.Items.Add(objReader1.Item(1) & " (" & objReader1.Item(2) & " " & objReader1.Item(3) & ")")
                Else
                    ComboBox3.Items.Add(objReader1.Item(2) & " " & objReader1.Item(3))
                End If
                ' Unlike the supplier fill, a null ID here raises an
                ' error handled at L0, which stops filling at that row.
                CLIENTE(i) = objReader1.Item(0)
                ' ToString turns a null CodiceFiscale or Piva into an empty string, so these two
                ' lines need no Try.
                CF_CLIENTE(i) = objReader1.Item(4).ToString
                PIVA_CLIENTE(i) = objReader1.Item(5).ToString

            Next
            objReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
L0:
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogFile As String = Application.StartupPath & "\Error.log"
            Dim MessaggioDiErrore(-1) As String
            ' ReDim gives slots 0 to 17. Joined with no separator, the pieces form one line:
            ' day/month/year Ora:hour:minute - Error Number: n Line:x in Form name - Descrizione
            ' Tecnica: text, followed by a newline. Hour and minute have no padding, so five past
            ' nine is written 9:5. AppendAllText creates Error.log if it does not exist.
            ReDim MessaggioDiErrore(17)
            MessaggioDiErrore(0) = DateTime.Now.Day.ToString
            MessaggioDiErrore(1) = "/"
            MessaggioDiErrore(2) = DateTime.Now.Month.ToString
            MessaggioDiErrore(3) = "/"
            MessaggioDiErrore(4) = DateTime.Now.Year.ToString
            MessaggioDiErrore(5) = " Ora:"
            MessaggioDiErrore(6) = DateTime.Now.Hour
            MessaggioDiErrore(7) = ":"
            MessaggioDiErrore(8) = DateTime.Now.Minute
            MessaggioDiErrore(9) = " - Error Number: "
            MessaggioDiErrore(10) = Err.Number
            MessaggioDiErrore(11) = " Line:"
            MessaggioDiErrore(12) = Err.Erl
            MessaggioDiErrore(13) = " in Form " & Me.Name.ToString
            MessaggioDiErrore(14) = " - Descrizione Tecnica: "
            MessaggioDiErrore(15) = Err.Description
            MessaggioDiErrore(16) = vbNewLine
            Call System.IO.File.AppendAllText(LogFile, Join(MessaggioDiErrore, ""))
        Else

        End If

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Setting Handled to 1 (True) swallows every key, so TextBox1 shows the computed balance
        ' and cannot be typed into.
        e.Handled = 1
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        ' ComboBox1 likewise rejects typed text; its value comes from picking from the list or
        ' from a grid click.
        e.Handled = 1
    End Sub
    ''' <summary>
    ''' Start-up order matters: the lists and arrays are filled before carica loads the grid, and
    ''' contollacolore runs last because it reads the totals that carica writes.
    ''' </summary>
    Private Sub PrimaNota_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' Builds '01/<month>/<year>' and parses it with the current culture. Under a day-first
        ' culture this sets the start of the range to the first of the current month;
        ' DateTimePicker2 keeps its own value.
        DateTimePicker1.Value = CDate("01/" & DateTime.Today.Month & "/" & DateTime.Today.Year)
        riempicombo()
        carica()
        contollacolore()
    End Sub
    ''' <summary>
    ''' Offers the four rates set on Principale. Assigning SelectedItem = "22" selects that entry
    ''' only if one of the four texts equals "22"; otherwise the selection is left as it was.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox2.Items.Clear()
        ComboBox2.Items.Add(Principale.IVA1.Text)
        ComboBox2.Items.Add(Principale.IVA2.Text)
        ComboBox2.Items.Add(Principale.IVA3.Text)
        ComboBox2.Items.Add(Principale.IVA4.Text)
        ComboBox2.SelectedItem = "22"
        Exit Sub
    End Sub
    ''' <summary>
    ''' Resets the type list to 'Entrata' and 'Uscita' with 'Entrata' selected, then refills the
    ''' rate, customer and supplier lists.
    ''' </summary>
    Private Sub riempicombo()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("Entrata")
        ComboBox1.Items.Add("Uscita")
        ComboBox1.SelectedIndex = 0
        riempiiva()
        riempicomboclienti()
        riempicombofornitori()
        Exit Sub
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Copies DateTimePicker3 into TextBox2 as day/month/year, because INSERT reads the date
        ' from TextBox2, not from the picker. After inserting, edit mode is switched off, the grid
        ' and totals are reloaded, and the entry fields are cleared.
        TextBox2.Text = CDate(DateTimePicker3.Value).Day & "/" & CDate(DateTimePicker3.Value).Month & "/" & CDate(DateTimePicker3.Value).Year
        INSERT()
        Button2.Enabled = False
        carica()
        contollacolore()
        canc()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Clears the entry fields. SelectedIndex 3 picks the fourth rate, Principale.IVA4, whatever
    ''' its value. The amount goes back to the '0,00' placeholder that TextBox5_MouseClick clears.
    ''' </summary>
    Private Sub canc()
        TextBox2.Text = ""
        TextBox3.Text = ""
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 3
        TextBox5.Text = "0,00"
        Exit Sub
    End Sub
    ''' <summary>
    ''' Appends one movement to Table07 from the entry fields. Data01 gets the date text, Note1 the
    ''' description, CampoA2 the type, CampoV1 the amount text and CampoV2 the rate. CampoA1 and
    ''' CampoN1 get the name and ID of the linked customer or supplier, or '' and 0 when none is
    ''' linked. Values are spliced into the SQL text with single quotes doubled.
    ''' </summary>
    Private Sub INSERT()
        Dim DataValida As Date
        Dim DATA As String
        Dim ID_cliente_fornitore As String = ""
        Dim ID As Integer = 0
            ' Dots and dashes become slashes before parsing, so d.m.yyyy and d-m-yyyy are read
            ' like d/m/yyyy. The parsed date is rewritten as day/month/year without leading zeros.
            If Date.TryParse(TextBox2.Text.Replace(".", "/").Replace("-", "/"), DataValida) Then
                DATA = CDate(DataValida).Day & "/" & CDate(DataValida).Month & "/" & CDate(DataValida).Year
            Else
                ' On an unparsable date the user chooses between today's date and abandoning the
                ' insert; answering No returns before the database is touched.
                DATA = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
                If MsgBox("Il valore della data non è corretto!" & vbCr & "Proseguire con la data odierna?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Else
                    MsgBox("Operazione interrotta dall'utente.", MsgBoxStyle.Critical, )
                    Exit Sub
                End If
            End If
        ' An empty rate prompts to use 22. On Yes the rate is set through SelectedItem, which
        ' takes effect only if the list contains "22".
        If ComboBox2.Text = "" Then
            If MsgBox("Il valore dell'iva non è corretto!" & vbCr & "Proseguire con iva al 22% ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ComboBox2.SelectedItem = "22"
            Else
                MsgBox("Operazione interrotta dall'utente.", MsgBoxStyle.Critical, )
                Exit Sub
            End If
        End If

        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If
        ' A link is recorded only when CheckBox8 is ticked: RadioButton3 links the customer in
        ' ComboBox3, RadioButton4 the supplier in ComboBox4. CInt needs TextBox10 or TextBox11 to
        ' hold a number, which the combo selection handlers put there.
        If CheckBox8.Checked = True Then
            If RadioButton3.Checked Then
                ID = CInt(TextBox10.Text)
                ID_cliente_fornitore = ComboBox3.Text
            ElseIf RadioButton4.Checked Then
                ID = CInt(TextBox11.Text)
                ID_cliente_fornitore = ComboBox4.Text
            Else
                ID = 0
                ID_cliente_fornitore = ""
            End If
        Else
            ID = 0
            ID_cliente_fornitore = ""
        End If
        ' A quote inside a field is doubled, so a description L'acqua is written as 'L''acqua'
        ' inside the statement.
        Dim a As String = "INSERT INTO Table07 (Data01,Note1,CampoA2,CampoV1,CampoV2,CampoA1,CampoN1) VALUES ('" & DATA & "','" & TextBox3.Text.Replace("'", "''") & "','" & ComboBox1.Text.Replace("'", "''") & "','" & TextBox5.Text.Replace("'", "''") & "','" & ComboBox2.Text.Replace("'", "''") & "','" & ID_cliente_fornitore.Replace("'", "''") & "'," & ID & ")"
        Dim objcommand08 As New OleDbCommand(a, objConnection)
        Dim objreader08 As OleDbDataAdapter = objcommand08.ExecuteScalar()
        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If
        MsgBox("Riga inserita.", MsgBoxStyle.Information, )
        Exit Sub
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        ' Lets through only digits, Backspace (code 8) and the comma (code 44), since amounts use
        ' a comma as the decimal separator; every other key is swallowed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not Asc(e.KeyChar) = 44 Then
            e.Handled = 1
        End If
        Exit Sub
    End Sub
    Private Sub TextBox5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Leave
        ' On leaving, an empty field becomes '0,00'. Split on ',' gives one part more than the
        ' commas: '1,2,3' gives 3 parts, over the limit of 2, so the field is reset with a
        ' message. '12' and '12,5' pass unchanged.
        If TextBox5.Text = "" Then TextBox5.Text = "0,00"
        Dim arr As Array
        Dim I As Integer
        arr = Split(TextBox5.Text, ",")
        I = UBound(arr) + 1
        If I > 2 Then
            TextBox5.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
        Exit Sub
    End Sub
    Private Sub TextBox5_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox5.MouseClick
        ' Clicking clears the '0,00' placeholder so the user can type straight away; any other
        ' value is kept.
        If TextBox5.Text = "0,00" Then TextBox5.Text = ""
        Exit Sub
    End Sub
    Private Sub TextBox2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        Dim DataValida As Date
        ' Normalises the separators in place when the text parses as a date. Otherwise it replaces
        ' the text with today's date without asking, whereas INSERT asks.
        If Date.TryParse(TextBox2.Text.Replace(".", "/").Replace("-", "/"), DataValida) Then
            TextBox2.Text = TextBox2.Text.Replace(".", "/").Replace("-", "/")
        Else
            TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
        End If
        Exit Sub
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        Exit Sub
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Reloads the grid and totals with the current range and filters.
        carica()
        contollacolore()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Rebuilds DataGridView1 from the Table07 rows in the DateTimePicker1 to DateTimePicker2 range
    ''' that pass the type, description, customer and supplier filters, sorted by Data01. It writes
    ''' six totals: incoming (TextBox7), outgoing (TextBox9), balance (TextBox1), and the rate
    ''' amounts for incoming (TextBox6), outgoing (TextBox8) and their difference (TextBox4). A
    ''' filter that is off becomes an always-true 1, so the WHERE clause keeps the same shape.
    ''' </summary>
    Private Sub carica()
        DataGridView1.Rows.Clear()
        Dim Data2_Sconto As Date
        Dim FATTURA As String = ""
        Dim DI As String = ""
        Dim AND_CAUSALE As String = ""
        Dim AND_FATTURA As String = ""
        Dim AND_FORNITORE As String = ""
        Dim DataSel1 As Date
        Dim DataSel2 As Date
        DataSel1 = DateTimePicker1.Value
        DataSel2 = DateTimePicker2.Value
        ' The bounds are widened by one day and compared with strict > and <, so both picker days
        ' are included. For example, the 1st to the 31st of a month becomes Data01 after the last
        ' day of the previous month and before the 1st of the next. Only month, day and year go
        ' into the literal, so the pickers' time of day is ignored.
        DataSel1 = DataSel1.AddDays(-1)
        DataSel2 = DataSel2.AddDays(+1)
        Dim chiusa As Object
        Dim Qmov As String = "1"
        Dim Umov As String = "1"
        ' A ticked CheckBox1 or CheckBox2 leaves its term as 1. Unticking one excludes that type;
        ' unticking both leaves only rows whose CampoA2 is neither type.
        If CheckBox1.Checked = False Then
            Qmov = " CampoA2<>'Entrata'"
        End If
        If CheckBox2.Checked = False Then
            Umov = " CampoA2<>'Uscita'"
        End If

        ' The description filter applies only when CheckBox5 is ticked and TextBox12 has text.
        ' With RadioButton1 the text may appear anywhere in Note1 (LIKE '%text%'); otherwise Note1
        ' must equal it.
        If CheckBox5.Checked = True And TextBox12.Text <> "" Then
            AND_CAUSALE = " AND "
            If RadioButton1.Checked Then
                AND_CAUSALE &= " Note1 LIKE '%" & TextBox12.Text.Replace("'", "''") & "%'"
            Else
                AND_CAUSALE &= " Note1='" & TextBox12.Text.Replace("'", "''") & "'"
            End If
        Else
            AND_CAUSALE = " AND 1"
        End If
        ' Customer filter: rows must carry both the ID in TextBox10 and the exact name in
        ' ComboBox3. Int throws on empty or non-numeric text, and the Catch then drops the filter
        ' instead of failing.
        If CheckBox6.Checked Then
            Try
                AND_FATTURA = " AND CampoN1=" & Int(TextBox10.Text) & " AND CampoA1='" & ComboBox3.Text.Replace("'", "''") & "'"
            Catch ex As Exception
                AND_FATTURA = " AND 1 "
            End Try
        Else
            AND_FATTURA = " AND 1 "
        End If
        ' Supplier filter, built the same way from TextBox11 and ComboBox4. If the customer filter
        ' is also on, a row must satisfy both.
        If CheckBox7.Checked Then
            Try
                AND_FORNITORE = " AND CampoN1=" & Int(TextBox11.Text) & " AND CampoA1='" & ComboBox4.Text.Replace("'", "''") & "'"
            Catch ex As Exception
                AND_FORNITORE = " AND 1 "
            End Try
        Else
            AND_FORNITORE = " AND 1 "
        End If
        Dim IMPORTODAVVERO As Double = 0
        Dim USCITE As Double = 0
        Dim TOTALETOT As Double = 0
        Dim IVAD As Double = 0
        Dim uscited As Double = 0
        Dim TOTALED As Double = 0

        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If
        ' Access SQL reads #m/d/yyyy# literals month-first regardless of the Windows locale, which
        ' is why month comes first here while the grid shows day/month/year.
        Dim a As String = "SELECT count(*) FROM Table07 WHERE Data01>#" & DataSel1.Month & "/" & DataSel1.Day & "/" & DataSel1.Year & "# AND  Data01<#" & DataSel2.Month & "/" & DataSel2.Day & "/" & DataSel2.Year & "# AND " & Qmov & " AND " & Umov & AND_CAUSALE & AND_FATTURA & AND_FORNITORE
        Dim objcommand01a As New OleDbCommand(a, objConnection)
        Dim objreader01a As OleDbDataReader = objcommand01a.ExecuteReader()
        objreader01a.Read()
        chiusa = objreader01a(0)
        objreader01a.Close()
        ' The count from the first query, which uses the same WHERE, sets how many rows the loop
        ' reads and adds to the grid.
        If chiusa > 0 Then
            a = "SELECT ID,Data01,Note1,CampoA2,CampoV1,CampoV2,CampoA1 FROM Table07 WHERE Data01>#" & DataSel1.Month & "/" & DataSel1.Day & "/" & DataSel1.Year & "# AND  Data01<#" & DataSel2.Month & "/" & DataSel2.Day & "/" & DataSel2.Year & "#  AND " & Qmov & " AND " & Umov & AND_CAUSALE & AND_FATTURA & AND_FORNITORE & " ORDER BY Data01"
            Dim objcommand02 As New OleDbCommand(a, objConnection)
            Dim objreader02 As OleDbDataReader = objcommand02.ExecuteReader()
            For o As Integer = 0 To chiusa - 1
                objreader02.Read()
                DataGridView1.Rows.Add(1)
                DataGridView1.Item(0, o).Value = objreader02(0)
                Data2_Sconto = CDate(objreader02(1))
                ' Shown as day/month/year without leading zeros; DataGridView1_MouseClick parses
                ' this text back with CDate.
                DataGridView1.Item(1, o).Value = Data2_Sconto.Day & "/" & Data2_Sconto.Month & "/" & Data2_Sconto.Year
                DataGridView1.Item(2, o).Value = objreader02(2)
                DataGridView1.Item(3, o).Value = objreader02(3)
                FATTURA = objreader02(4)
                ' Pads the amount text to two decimals. With exactly one comma, '12,5' gets '0',
                ' '12,' gets '00' and '12,50' is kept. With any other number of commas ',00' is
                ' appended, so '12' becomes '12,00'.
                If UBound(Split(FATTURA, ",")) = 1 Then
                    If FATTURA.LastIndexOf(",") = FATTURA.Length() - 2 Then
                        DI = "0"
                    ElseIf FATTURA.LastIndexOf(",") = FATTURA.Length() - 1 Then
                        DI = "00"
                    Else
                        DI = ""
                    End If
                Else
                    DI = ",00"
                End If
                DataGridView1.Item(4, o).Value = FATTURA & DI
                Try
                    ' A null or non-numeric rate makes Math.Round fail, and the row then shows 22.
                    DataGridView1.Item(5, o).Value = Math.Round(objreader02(5), 2)
                    If Not IsNumeric(DataGridView1.Item(5, o).Value) Then DataGridView1.Item(5, o).Value = "22"
                Catch ex As Exception
                    DataGridView1.Item(5, o).Value = "22"
                End Try
                ' Only 'Entrata' rows count as incoming; any other type is added to the outgoing
                ' totals. Cell text such as '100,00' is converted to Double under the current
                ' culture. The rate amount is amount / 100 * rate, so 100,00 at 22 adds 22 to
                ' IVAD.
                If DataGridView1.Item(3, o).Value = "Entrata" Then
                    IMPORTODAVVERO += DataGridView1.Item(4, o).Value
                    IVAD += (DataGridView1.Item(4, o).Value / 100) * DataGridView1.Item(5, o).Value
                Else
                    USCITE += DataGridView1.Item(4, o).Value
                    uscited += (DataGridView1.Item(4, o).Value / 100) * DataGridView1.Item(5, o).Value
                End If

                Try
                    DataGridView1.Item(6, o).Value = objreader02(6)
                Catch ex As Exception
                    DataGridView1.Item(6, o).Value = ""
                End Try
                ' Only rows whose type is exactly 'Uscita' turn red in the grid, while the
                ' printout uses red for every row that is not 'Entrata'.
                If DataGridView1.Item(3, o).Value = "Uscita" Then DataGridView1.Rows(o).DefaultCellStyle.ForeColor = Color.Red

            Next
            objreader02.Close()

            ' The balance is incoming minus outgoing, so 500 in and 320 out gives 180. Totals are
            ' rounded to two decimals only for display.
            TOTALETOT = IMPORTODAVVERO - USCITE

            TextBox7.Text = Math.Round(IMPORTODAVVERO, 2)
            TextBox9.Text = Math.Round(USCITE, 2)
            TextBox1.Text = Math.Round(TOTALETOT, 2)

            TOTALED = IVAD - uscited
            TextBox6.Text = Math.Round(IVAD, 2)
            TextBox8.Text = Math.Round(uscited, 2)
            TextBox4.Text = Math.Round(TOTALED, 2)
        Else
            ' With no matching rows every total shows '0,00'. contollacolore skips these because
            ' the grid is then empty.
            TextBox7.Text = "0,00"
            TextBox9.Text = "0,00"
            TextBox1.Text = "0,00"
            TextBox6.Text = "0,00"
            TextBox8.Text = "0,00"
            TextBox4.Text = "0,00"
        End If
        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If
        Exit Sub
    End Sub
    Private Sub DataGridView1_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' A left click loads the current row's date, description, type, amount and rate into the entry
    ''' fields. It also enables Button2, which updates that row by its ID.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        On Error GoTo L0
        If e.Button = MouseButtons.Left And DataGridView1.Rows.Count > 0 Then
            DateTimePicker3.Value = CDate(DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(1).Value)
            TextBox3.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(2).Value
            ComboBox1.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(3).Value
            TextBox5.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(4).Value
            ComboBox2.Text = DataGridView1.Rows(DataGridView1.CurrentRow.Index).Cells(5).Value
            Button2.Enabled = True
        End If
        Exit Sub
' Any failure, such as a date cell CDate cannot parse, is shown and logged to Error.log in the
' same format as riempicomboclienti.
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogFile As String = Application.StartupPath & "\Error.log"
            Dim MessaggioDiErrore(-1) As String
            ReDim MessaggioDiErrore(17)
            MessaggioDiErrore(0) = DateTime.Now.Day.ToString
            MessaggioDiErrore(1) = "/"
            MessaggioDiErrore(2) = DateTime.Now.Month.ToString
            MessaggioDiErrore(3) = "/"
            MessaggioDiErrore(4) = DateTime.Now.Year.ToString
            MessaggioDiErrore(5) = " Ora:"
            MessaggioDiErrore(6) = DateTime.Now.Hour
            MessaggioDiErrore(7) = ":"
            MessaggioDiErrore(8) = DateTime.Now.Minute
            MessaggioDiErrore(9) = " - Error Number: "
            MessaggioDiErrore(10) = Err.Number
            MessaggioDiErrore(11) = " Line:"
            MessaggioDiErrore(12) = Err.Erl
            MessaggioDiErrore(13) = " in Form " & Me.Name.ToString
            MessaggioDiErrore(14) = " - Descrizione Tecnica: "
            MessaggioDiErrore(15) = Err.Description
            MessaggioDiErrore(16) = vbNewLine
            Call System.IO.File.AppendAllText(LogFile, Join(MessaggioDiErrore, ""))
        Else

        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Same order as Button1_Click, but modifica updates the row selected in the grid, and the
        ' fields are cleared before the reload.
        TextBox2.Text = CDate(DateTimePicker3.Value).Day & "/" & CDate(DateTimePicker3.Value).Month & "/" & CDate(DateTimePicker3.Value).Year
        modifica()
        Button2.Enabled = False
        canc()
        carica()
        contollacolore()
        Exit Sub
    End Sub
    ''' <summary>
    ''' Rewrites every editable column of the Table07 row whose ID is in column 0 of the grid's
    ''' current row, using the same link rules as INSERT. The date is taken as TextBox2 holds it,
    ''' which Button2_Click has just filled from DateTimePicker3.
    ''' </summary>
    Private Sub modifica()
        Dim ID_cliente_fornitore As String = ""
        Dim ID As Integer = 0
        ID = 0
        If CheckBox8.Checked = True Then
            If RadioButton3.Checked Then
                ID = CInt(TextBox10.Text)
                ID_cliente_fornitore = ComboBox3.Text
            ElseIf RadioButton4.Checked Then
                ID = CInt(TextBox11.Text)
                ID_cliente_fornitore = ComboBox4.Text
            Else
                ID = 0
                ID_cliente_fornitore = ""
            End If
        Else
            ID = 0
            ID_cliente_fornitore = ""
        End If
        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If
        Dim a As String = "UPDATE Table07 SET "
        a &= " Data01='" & TextBox2.Text.Replace("'", "''") & "',"
        a &= "Note1='" & TextBox3.Text.Replace("'", "''") & "',"
        a &= "CampoA2='" & ComboBox1.Text.Replace("'", "''") & "',"
        a &= "CampoV1='" & TextBox5.Text.Replace("'", "''") & "', "
        a &= "CampoV2='" & ComboBox2.Text.Replace("'", "''") & "', "
        a &= "CampoA1='" & ID_cliente_fornitore.Replace("'", "''") & "', "
        a &= "CampoN1=" & ID & " "
        ' The row is chosen by the ID shown in the grid's first column, so the grid must still
        ' hold the clicked row when Button2 is pressed.
        a &= "WHERE (ID = " & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & ")"

        Dim objcommand09a As New OleDbCommand(a, objConnection)
        Dim objreader09 As OleDbDataAdapter = objcommand09a.ExecuteScalar()
        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If
        MsgBox("Riga modificata.", MsgBoxStyle.Information, )
        Exit Sub
    End Sub
    ''' <summary>
    ''' A right click asks for confirmation, showing the description, then deletes by the ID in
    ''' column 0 of DataGridView1.CurrentRow. A right click does not move the current row, so the
    ''' row affected is the last one made current, not necessarily the one under the pointer.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo L0
        If e.Button = MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If Not objConnection.State = ConnectionState.Closed Then
                Else
                    objConnection.Open()
                End If
                Dim sql As Object = "DELETE FROM Table07 WHERE ID = " & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & ""
                Dim objcommand010 As New OleDbCommand(sql, objConnection)
                Dim objreader010 As OleDbDataAdapter = objcommand010.ExecuteScalar()
                If Not objConnection.State = ConnectionState.Open Then
                Else
                    objConnection.Close()
                End If
                ' After deleting, edit mode is turned off and the fields, grid and totals are
                ' refreshed so that no deleted ID stays selected.
                Button2.Enabled = False
                canc()
                carica()
                contollacolore()
            End If
        End If
        Exit Sub
L0:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogFile As String = Application.StartupPath & "\Error.log"
            Dim MessaggioDiErrore(-1) As String
            ReDim MessaggioDiErrore(17)
            MessaggioDiErrore(0) = DateTime.Now.Day.ToString
            MessaggioDiErrore(1) = "/"
            MessaggioDiErrore(2) = DateTime.Now.Month.ToString
            MessaggioDiErrore(3) = "/"
            MessaggioDiErrore(4) = DateTime.Now.Year.ToString
            MessaggioDiErrore(5) = " Ora:"
            MessaggioDiErrore(6) = DateTime.Now.Hour
            MessaggioDiErrore(7) = ":"
            MessaggioDiErrore(8) = DateTime.Now.Minute
            MessaggioDiErrore(9) = " - Error Number: "
            MessaggioDiErrore(10) = Err.Number
            MessaggioDiErrore(11) = " Line:"
            MessaggioDiErrore(12) = Err.Erl
            MessaggioDiErrore(13) = " in Form " & Me.Name.ToString
            MessaggioDiErrore(14) = " - Descrizione Tecnica: "
            MessaggioDiErrore(15) = Err.Description
            MessaggioDiErrore(16) = vbNewLine
            Call System.IO.File.AppendAllText(LogFile, Join(MessaggioDiErrore, ""))
        Else

        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        Exit Sub
    End Sub
    ''' <summary>
    ''' Colours the balance (TextBox1) and its rate counterpart (TextBox4) green when above zero and
    ''' red when zero or below, so '0,00' is red. Multiplying the text by 1 converts it to a number
    ''' under the current culture. With an empty grid nothing changes, so the colours from the last
    ''' non-empty load remain.
    ''' </summary>
    Private Sub contollacolore()
        If DataGridView1.RowCount > 0 Then
            If CDbl(TextBox1.Text * 1) > 0 Then
                TextBox1.ForeColor = Color.Green
            Else
                TextBox1.ForeColor = Color.Red
            End If

            If CDbl(TextBox4.Text * 1) > 0 Then
                TextBox4.ForeColor = Color.Green
            Else
                TextBox4.ForeColor = Color.Red
            End If
        End If

        Exit Sub
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Prepares a print run: NumeroRighe and NumPagine must be set before the preview raises
        ' PrintPage. The formula rounds rows / 25 up to whole pages: 25 rows give Int(1.99) = 1
        ' page, 26 give Int(2.03) = 2, and 50 give Int(2.99) = 2.
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 25 - 0.01))
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' An empty Principale.TextBox8 leaves the default printer.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = (Principale.TextBox8.Text)
        End If
        ' The preview renders every page by raising PrintPage. Printing from the preview raises it
        ' again from page 1, which the reset after the last page allows.
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub
    ''' <summary>
    ''' Draws one page per call: a company header from the first DatiFatture row, the period, column
    ''' titles and the grid rows from STARTC to ENDC. On the last page it adds the six totals read
    ''' from the totals text boxes. Between calls, progress is kept in NumPagParziale, STARTC, ENDC
    ''' and RIGHEfatte; HasMorePages tells the print system whether to call again.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Errors while the connection, command and fonts are set up are ignored; from On Error
        ' GoTo L0 on, any failure ends the run through L0.
        On Error Resume Next
        Dim objCommand01 As OleDbCommand
        Dim objReader01 As OleDbDataReader
        Dim objCommand As New OleDbCommand
        If Not objConnection.State = ConnectionState.Closed Then
        Else
            objConnection.Open()
        End If
        ' Rows per page. Button7_Click and the page count after the last page both divide by 25,
        ' so all three must stay equal.
        Dim maxnumerorighineltabdatifatture As Integer = 25
        objCommand.Connection = objConnection
        Dim COLONNA As Integer = 0
        Dim font As New Font("Arial", 8)
        Dim fontgrande As New Font("Arial", 10)
        Dim fontmedio As New Font("Arial", 11, FontStyle.Bold)
        Dim fontperdata As New Font("Arial", 10)
        Dim fontperstampa As New Font("Arial", 16, FontStyle.Bold)
        Dim fontpiccolo As New Font("Arial", 7, FontStyle.Bold)
        Dim spaziolivello As Integer = 0
        Dim inizioAparteQuadriniC As Integer
        inizioAparteQuadriniC = 205
        On Error GoTo L0
        ' Border of the header box; the company lines are drawn inside it at x = 60.
        e.Graphics.DrawLine(Pens.Black, 40, 20, 520, 20)
        e.Graphics.DrawLine(Pens.Black, 520, 20, 520, 170)
        e.Graphics.DrawLine(Pens.Black, 520, 170, 40, 170)
        e.Graphics.DrawLine(Pens.Black, 40, 170, 40, 20)
        Dim oldobjCommand As String = "Select count(*) FROM DatiFatture"
        objCommand01 = New OleDbCommand(oldobjCommand, objConnection)
        objReader01 = objCommand01.ExecuteReader()
        objReader01.Read()
        Dim mantennumero As Integer = CInt(objReader01(0))
        objReader01.Close()
        ' The header uses only the first DatiFatture row, with columns 1 to 9 forming five lines;
        ' with an empty table the box stays blank.
        If mantennumero > 0 Then
            oldobjCommand = "Select * FROM DatiFatture"
            Dim objCommand101 As New OleDbCommand(oldobjCommand, objConnection)
            Dim objReader101 As OleDbDataReader = objCommand101.ExecuteReader
            objReader101.Read()
            Dim logoaziende As String = objReader101(10)
            If System.IO.File.Exists(logoaziende) Then
                Dim stampacom As String
                stampacom = objReader101(1).ToString
                e.Graphics.DrawString(stampacom, fontmedio, Brushes.Black, 60, 25)
                stampacom = objReader101(2).ToString & "   N° " & objReader101(3).ToString
                e.Graphics.DrawString(stampacom, fontmedio, Brushes.Black, 60, 50)
                stampacom = "CAP " & objReader101(4).ToString & " - " & objReader101(5).ToString & " - " & objReader101(6).ToString
                e.Graphics.DrawString(stampacom, fontmedio, Brushes.Black, 60, 75)
                stampacom = "Piva " & objReader101(7).ToString & " - CF " & objReader101(8).ToString
                e.Graphics.DrawString(stampacom, fontmedio, Brushes.Black, 60, 100)
                stampacom = objReader101(9).ToString
                e.Graphics.DrawString(stampacom, fontmedio, Brushes.Black, 60, 125)
            Else
                Dim stampacom As String
                stampacom = objReader101(1).ToString
                e.Graphics.DrawString(stampacom, fontmedio, Brushes.Black, 60, 25)
                stampacom = objReader101(2).ToString & "   N° " & objReader101(3).ToString
                e.Graphics.DrawString(stampacom, fontmedio, Brushes.Black, 60, 50)
                stampacom = "CAP " & objReader101(4).ToString & " - " & objReader101(5).ToString & " - " & objReader101(6).ToString
                e.Graphics.DrawString(stampacom, fontmedio, Brushes.Black, 60, 75)
                stampacom = "Piva " & objReader101(7).ToString & " - CF " & objReader101(8).ToString
                e.Graphics.DrawString(stampacom, fontmedio, Brushes.Black, 60, 100)
                stampacom = objReader101(9).ToString
                e.Graphics.DrawString(stampacom, fontmedio, Brushes.Black, 60, 125)
            End If
            objReader101.Close()
        End If
        Dim stampa1 As String = "PRIMA NOTA"
        e.Graphics.DrawString(stampa1, fontgrande, Brushes.Black, 530, 30)
        stampa1 = "DAL : " & DateTimePicker1.Value.Date
        e.Graphics.DrawString(stampa1, fontgrande, Brushes.Black, 530, 50)
        stampa1 = "AL   : " & DateTimePicker2.Value.Date
        e.Graphics.DrawString(stampa1, fontgrande, Brushes.Black, 530, 70)
        stampa1 = "DATA"
        e.Graphics.DrawString(stampa1, fontgrande, Brushes.Blue, 60, inizioAparteQuadriniC - 25)
        stampa1 = "DESCRIZIONE"
        e.Graphics.DrawString(stampa1, fontgrande, Brushes.Blue, 150, inizioAparteQuadriniC - 25)
        stampa1 = "TIPO"
        e.Graphics.DrawString(stampa1, fontgrande, Brushes.Blue, 540, inizioAparteQuadriniC - 25)

        stampa1 = "IMPORTO €"
        e.Graphics.DrawString(stampa1, fontgrande, Brushes.Blue, 600, inizioAparteQuadriniC - 25)
        stampa1 = "IVA %"
        e.Graphics.DrawString(stampa1, fontgrande, Brushes.Blue, 700, inizioAparteQuadriniC - 25)
        ' The page counter is printed only for runs of more than one page.
        If NumPagine > 1 Then
            stampa1 = "Pagina  " & NumPagParziale & " / " & NumPagine
            e.Graphics.DrawString(stampa1, fontgrande, Brushes.Black, 650, 1050)
        End If
        ' Advances the slice: each page starts at the previous ENDC, a middle page adds 25 and the
        ' last page ends at NumeroRighe. With 60 rows and 3 pages the slices are 0-25, 25-50 and
        ' 50-60.
        If NumPagParziale = NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
        Else
            STARTC = ENDC
            ENDC = ENDC + maxnumerorighineltabdatifatture
        End If
        ' Row i is drawn at y = 205 + 25 * i, minus 625 for each earlier page, so every row gets a
        ' 25-point slot within its page. For example, row 27 on page 2 lands at 205 + 675 - 625 =
        ' 255, the third slot.
        For i As Integer = STARTC To ENDC - 1
            ' RIGHEfatte equals i after the previous row is drawn, so the test passes while fewer
            ' than NumeroRighe rows have been drawn in this run.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then

                ' 'Entrata' rows print in black and every other row in red; apart from the brush,
                ' the two branches lay out identically.
                If DataGridView1.Rows(i).Cells(3).Value.ToString = "Entrata" Then
                    ' Right-aligns the date in a 10-character field at 8 points per character: a
                    ' 9-character date starts at 50 + 1 * 8 = 58, a 10-character one at 50.
                    spaziolivello = 10 - (DataGridView1.Rows(i).Cells(1).Value.ToString.Length())
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(1).Value, fontgrande, Brushes.Black, 50 + (spaziolivello * 8), inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    ' Descriptions longer than 58 characters are cut to their first 55 plus '...'
                    ' to fit before the type column at x = 530.
                    If (DataGridView1.Rows(i).Cells(2).Value.ToString).length > 58 Then
                        e.Graphics.DrawString((DataGridView1.Rows(i).Cells(2).Value.ToString).Substring(0, 55) & "...", fontgrande, Brushes.Black, 140, inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    Else
                        e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, fontgrande, Brushes.Black, 140, inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    End If
                    ' The amount is right-aligned against x = 690 at 7 points per character, so
                    ' '100,00' (6 characters) starts at 648.
                    spaziolivello = (DataGridView1.Rows(i).Cells(4).Value.ToString()).Length()
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, fontgrande, Brushes.Black, 535, inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value, fontgrande, Brushes.Black, 690 - (spaziolivello * 7), inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value, fontgrande, Brushes.Black, 710, inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))

                    ' Each row gets a line beneath it and vertical separators at x = 40, 135, 530,
                    ' 595, 695 and 750, forming the table cells.
                    e.Graphics.DrawLine(Pens.Black, 40, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 750, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 40, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 40, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 135, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 135, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 530, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 530, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 595, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 595, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 695, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 695, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 750, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 750, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    RIGHEfatte = i + 1
                Else
                    ' Same layout as the branch above, drawn with the red brush.
                    spaziolivello = 10 - (DataGridView1.Rows(i).Cells(1).Value.ToString.Length())
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(1).Value, fontgrande, Brushes.Red, 50 + (spaziolivello * 8), inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    If (DataGridView1.Rows(i).Cells(2).Value.ToString).length > 58 Then
                        e.Graphics.DrawString((DataGridView1.Rows(i).Cells(2).Value.ToString).Substring(0, 55) & "...", fontgrande, Brushes.Red, 140, inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    Else
                        e.Graphics.DrawString(DataGridView1.Rows(i).Cells(2).Value, fontgrande, Brushes.Red, 140, inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    End If
                    spaziolivello = (DataGridView1.Rows(i).Cells(4).Value.ToString()).Length()
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(3).Value, fontgrande, Brushes.Red, 535, inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(4).Value, fontgrande, Brushes.Red, 690 - (spaziolivello * 7), inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawString(DataGridView1.Rows(i).Cells(5).Value, fontgrande, Brushes.Red, 710, inizioAparteQuadriniC + (((i) * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))

                    e.Graphics.DrawLine(Pens.Black, 40, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 750, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 40, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 40, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 135, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 135, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 530, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 530, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 595, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 595, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 695, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 695, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    e.Graphics.DrawLine(Pens.Black, 750, -5 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)), 750, 20 + inizioAparteQuadriniC + ((i * 25) - ((NumPagParziale - 1) * maxnumerorighineltabdatifatture * 25)))
                    RIGHEfatte = i + 1
                End If
            End If
        Next
        ' On the last page the totals are printed in boxes at fixed positions near the bottom.
        ' Each amount is right-aligned from its length and shown in red when zero or negative.
        If NumPagParziale = NumPagine Then
            e.Graphics.DrawLine(Pens.Black, 395, 890, 550, 890)
            e.Graphics.DrawLine(Pens.Black, 550, 890, 550, 925)
            e.Graphics.DrawLine(Pens.Black, 550, 925, 395, 925)
            e.Graphics.DrawLine(Pens.Black, 395, 925, 395, 890)
            e.Graphics.DrawString("Tot E € ", fontgrande, Brushes.Black, 400, 895)
            spaziolivello = TextBox7.Text.Length
            If CDbl(TextBox7.Text * 1) > 0 Then
                e.Graphics.DrawString(TextBox7.Text, fontgrande, Brushes.Black, 540 - (spaziolivello * 7), 895)
            Else
                e.Graphics.DrawString(TextBox7.Text, fontgrande, Brushes.Red, 540 - (spaziolivello * 7), 895)
            End If

            e.Graphics.DrawLine(Pens.Black, 595, 890, 750, 890)
            e.Graphics.DrawLine(Pens.Black, 750, 890, 750, 925)
            e.Graphics.DrawLine(Pens.Black, 750, 925, 595, 925)
            e.Graphics.DrawLine(Pens.Black, 595, 925, 595, 890)
            e.Graphics.DrawString("Iva E € ", fontgrande, Brushes.Black, 600, 895)
            spaziolivello = TextBox6.Text.Length
            If CDbl(TextBox6.Text * 1) > 0 Then
                e.Graphics.DrawString(TextBox6.Text, fontgrande, Brushes.Black, 743 - (spaziolivello * 7), 895)
            Else
                e.Graphics.DrawString(TextBox6.Text, fontgrande, Brushes.Red, 743 - (spaziolivello * 7), 895)
            End If


            e.Graphics.DrawLine(Pens.Black, 395, 925, 550, 925)
            e.Graphics.DrawLine(Pens.Black, 550, 925, 550, 960)
            e.Graphics.DrawLine(Pens.Black, 550, 960, 395, 960)
            e.Graphics.DrawLine(Pens.Black, 395, 960, 395, 925)
            e.Graphics.DrawString("Tot U € ", fontgrande, Brushes.Black, 400, 930)
            spaziolivello = TextBox9.Text.Length
            If CDbl(TextBox9.Text * 1) > 0 Then
                e.Graphics.DrawString(TextBox9.Text, fontgrande, Brushes.Black, 540 - (spaziolivello * 7), 930)
            Else
                e.Graphics.DrawString(TextBox9.Text, fontgrande, Brushes.Red, 545 - (spaziolivello * 7), 930)
            End If

            e.Graphics.DrawLine(Pens.Black, 595, 925, 750, 925)
            e.Graphics.DrawLine(Pens.Black, 750, 925, 750, 960)
            e.Graphics.DrawLine(Pens.Black, 750, 960, 595, 960)
            e.Graphics.DrawLine(Pens.Black, 595, 960, 595, 925)
            e.Graphics.DrawString("Iva U € ", fontgrande, Brushes.Black, 600, 930)
            spaziolivello = TextBox8.Text.Length
            If CDbl(TextBox8.Text * 1) > 0 Then
                e.Graphics.DrawString(TextBox8.Text, fontgrande, Brushes.Black, 743 - (spaziolivello * 7), 930)
            Else
                e.Graphics.DrawString(TextBox8.Text, fontgrande, Brushes.Red, 743 - (spaziolivello * 7), 930)
            End If
            e.Graphics.DrawLine(Pens.Black, 395, 995, 550, 995)
            e.Graphics.DrawLine(Pens.Black, 550, 995, 550, 1030)
            e.Graphics.DrawLine(Pens.Black, 550, 1030, 395, 1030)
            e.Graphics.DrawLine(Pens.Black, 395, 1030, 395, 995)
            e.Graphics.DrawString("Totale € ", fontgrande, Brushes.Black, 400, 1005)
            spaziolivello = TextBox1.Text.Length
            If CDbl(TextBox1.Text * 1) > 0 Then
                e.Graphics.DrawString(TextBox1.Text, fontgrande, Brushes.Black, 540 - (spaziolivello * 7), 1005)
            Else
                e.Graphics.DrawString(TextBox1.Text, fontgrande, Brushes.Red, 540 - (spaziolivello * 7), 1005)
            End If

            e.Graphics.DrawLine(Pens.Black, 595, 995, 750, 995)
            e.Graphics.DrawLine(Pens.Black, 750, 995, 750, 1030)
            e.Graphics.DrawLine(Pens.Black, 750, 1030, 595, 1030)
            e.Graphics.DrawLine(Pens.Black, 595, 1030, 595, 995)
            e.Graphics.DrawString("Iva € ", fontgrande, Brushes.Black, 600, 1005)
            spaziolivello = TextBox4.Text.Length
            If CDbl(TextBox4.Text * 1) > 0 Then
                e.Graphics.DrawString(TextBox4.Text, fontgrande, Brushes.Black, 743 - (spaziolivello * 7), 1005)
            Else
                e.Graphics.DrawString(TextBox4.Text, fontgrande, Brushes.Red, 743 - (spaziolivello * 7), 1005)
            End If

            ' Ending the run resets the cursor and recomputes the row and page counts from the
            ' grid. A second series of PrintPage calls, such as printing from the preview, then
            ' starts at page 1 with current data.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            ' This must use the same formula and rows per page as Button7_Click, or the next
            ' preview will paginate differently; an empty list is one page, as there.
            NumPagine = Int(1 + ((DataGridView1.Rows.Count / maxnumerorighineltabdatifatture) - 0.01))
            If DataGridView1.Rows.Count = 0 Then NumPagine = 1
            RIGHEfatte = 0
        Else
            ' More pages follow: the page number advances, and STARTC and ENDC carry the slice
            ' position into the next call.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If
        ' The fonts are created anew on every call, so they are disposed at the end of each page.
        font.Dispose() : fontgrande.Dispose() : fontmedio.Dispose() : fontperdata.Dispose() : fontperstampa.Dispose() : fontpiccolo.Dispose()
        If Not objConnection.State = ConnectionState.Open Then
        Else
            objConnection.Close()
        End If
        Exit Sub
L0:
        ' NumeroRighe and NumPagine keep their values here; the next Button7_Click sets them
        ' again.
        e.HasMorePages = False
        STARTC = 0
        ENDC = 0
        NumPagParziale = 1
        RIGHEfatte = 0
        font.Dispose() : fontgrande.Dispose() : fontmedio.Dispose() : fontperdata.Dispose() : fontperstampa.Dispose() : fontpiccolo.Dispose()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim LogFile As String = Application.StartupPath & "\Error.log"
            Dim MessaggioDiErrore(-1) As String
            ReDim MessaggioDiErrore(17)
            MessaggioDiErrore(0) = DateTime.Now.Day.ToString
            MessaggioDiErrore(1) = "/"
            MessaggioDiErrore(2) = DateTime.Now.Month.ToString
            MessaggioDiErrore(3) = "/"
            MessaggioDiErrore(4) = DateTime.Now.Year.ToString
            MessaggioDiErrore(5) = " Ora:"
            MessaggioDiErrore(6) = DateTime.Now.Hour
            MessaggioDiErrore(7) = ":"
            MessaggioDiErrore(8) = DateTime.Now.Minute
            MessaggioDiErrore(9) = " - Error Number: "
            MessaggioDiErrore(10) = Err.Number
            MessaggioDiErrore(11) = " Line:"
            MessaggioDiErrore(12) = Err.Erl
            MessaggioDiErrore(13) = " in Form " & Me.Name.ToString
            MessaggioDiErrore(14) = " - Descrizione Tecnica: "
            MessaggioDiErrore(15) = Err.Description
            MessaggioDiErrore(16) = vbNewLine
            Call System.IO.File.AppendAllText(LogFile, Join(MessaggioDiErrore, ""))
        Else

        End If
    End Sub
    Private Sub DateTimePicker3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker3.ValueChanged
        ' Keeps TextBox2 in step with the picker as day/month/year, the text that INSERT and
        ' modifica read.
        TextBox2.Text = CDate(DateTimePicker3.Value).Day & "/" & CDate(DateTimePicker3.Value).Month & "/" & CDate(DateTimePicker3.Value).Year
        Exit Sub
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text = "Entrata" Then
        End If
        If ComboBox1.Text = "Uscita" Then
        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Copies the ID, CodiceFiscale and Piva of the selected customer into TextBox10, TextBox13
        ' and TextBox15, relying on ComboBox3 index i matching array slot i.
        TextBox10.Text = CLIENTE(ComboBox3.SelectedIndex)
        TextBox13.Text = CF_CLIENTE(ComboBox3.SelectedIndex)
        TextBox15.Text = PIVA_CLIENTE(ComboBox3.SelectedIndex)
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        ' Same for suppliers: ComboBox4 index i selects slot i of the supplier arrays, filling
        ' TextBox11, TextBox14 and TextBox16.
        TextBox11.Text = FORNITORI(ComboBox4.SelectedIndex)
        TextBox14.Text = CF_FORNITORI(ComboBox4.SelectedIndex)
        TextBox16.Text = PIVA_FORNITORI(ComboBox4.SelectedIndex)
    End Sub

    Private Sub TextBox13_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox13.TextChanged
        ' Typing or pasting a full 16-character value into TextBox13 selects the customer whose
        ' CodiceFiscale matches it exactly.
        If TextBox13.TextLength = 16 Then
            CercaCFCliente()
        End If
    End Sub
    ''' <summary>
    ''' The loop does not stop at the first match, so with duplicates the last match wins. Selecting
    ''' raises ComboBox3_SelectedIndexChanged, which rewrites TextBox13 with the same value and
    ''' refreshes TextBox10 and TextBox15. Reselecting an index that is already selected raises no
    ''' event, so the chain stops.
    ''' </summary>
    Private Sub CercaCFCliente()
        For i As Integer = 0 To CF_CLIENTE.Length - 1
            If CF_CLIENTE(i) = TextBox13.Text Then
                ComboBox3.SelectedIndex = i
            End If
        Next
    End Sub

    Private Sub TextBox15_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox15.TextChanged
        ' A 12-character value in TextBox15 triggers the exact-match search on Piva.
        If TextBox15.TextLength = 12 Then
            CercaPIVACliente()
        End If
    End Sub
    ''' <summary>
    ''' Same last-match rule and selection chain as CercaCFCliente, comparing against PIVA_CLIENTE.
    ''' </summary>
    Private Sub CercaPIVACliente()
        For i As Integer = 0 To PIVA_CLIENTE.Length - 1
            If PIVA_CLIENTE(i) = TextBox15.Text Then
                ComboBox3.SelectedIndex = i
            End If
        Next
    End Sub
    Private Sub TextBox14_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox14.TextChanged
        ' A 16-character value in TextBox14 searches the suppliers' CodiceFiscale.
        If TextBox14.TextLength = 16 Then
            CercaCFFornitore()
        End If
    End Sub
    ''' <summary>
    ''' A match sets ComboBox4, whose change handler refills TextBox11, TextBox14 and TextBox16;
    ''' with duplicates the last match wins.
    ''' </summary>
    Private Sub CercaCFFornitore()
        For i As Integer = 0 To CF_FORNITORI.Length - 1
            If CF_FORNITORI.GetValue(i).ToString = TextBox14.Text Then
                ComboBox4.SelectedIndex = i
            End If
        Next
    End Sub
    Private Sub TextBox16_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox16.TextChanged
        ' A 12-character value in TextBox16 searches the suppliers' Piva.
        If TextBox16.TextLength = 12 Then
            CercaPIVAFornitore()
        End If
    End Sub
    ''' <summary>
    ''' Same last-match rule as CercaCFFornitore, comparing against PIVA_FORNITORI.
    ''' </summary>
    Private Sub CercaPIVAFornitore()
        For i As Integer = 0 To PIVA_FORNITORI.Length - 1
            If PIVA_FORNITORI.GetValue(i).ToString = TextBox16.Text Then
                ComboBox4.SelectedIndex = i
            End If
        Next
    End Sub
    ''' <summary>
    ''' CheckBox3 mirrors RadioButton3 and CheckBox4 takes the opposite value, so exactly one of the
    ''' two is ticked after this runs.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked Then
            CheckBox3.Checked = True
            CheckBox4.Checked = False
        Else
            CheckBox3.Checked = False
            CheckBox4.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule seen from RadioButton4: CheckBox4 follows it and CheckBox3 takes the opposite
    ''' value.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked Then
            CheckBox4.Checked = True
            CheckBox3.Checked = False
        Else
            CheckBox4.Checked = False
            CheckBox3.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Toggling CheckBox8 reapplies the RadioButton3 rule so the two check boxes agree with the
    ''' current choice; CheckBox8's own state is not read here.
    ''' </summary>
    Private Sub CheckBox8_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If RadioButton3.Checked Then
            CheckBox3.Checked = True
            CheckBox4.Checked = False
        Else
            CheckBox3.Checked = False
            CheckBox4.Checked = True
        End If
    End Sub

End Class
