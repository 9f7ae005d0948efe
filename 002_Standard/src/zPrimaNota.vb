' Keeps a cash ledger ("prima nota") of income and expense rows in the MySQL table Table07. Rows
' are listed, totalled, inserted, edited, deleted and printed for a date range. carica fills
' DataGridView1 from the two date pickers and writes the income-minus-expense balance into
' TextBox1, and contollacolore then colours that balance. INSERT, modifica and the right-click
' delete all write to the database, then reload through carica and reset the entry fields through
' canc. Printing reads the grid that carica filled, a page at a time, and tracks its place in the
' page and row fields between PrintPage calls.
Imports System.Data.OleDb
Public Class zPrimaNota
    ''' <summary>
    ''' The connection strings are built once, when the form is created, from the current contents
    ''' of the text boxes on Principale, so later edits there reach this form only if it is created
    ''' again.
    ''' </summary>
    Dim objConnectionLOC As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False") 'locale
    ''' <summary>
    ''' Shared by every query in the form; each method opens this connection only if it is closed
    ''' and closes it again when done.
    ''' </summary>
    Dim objConnection As New MySql.Data.MySqlClient.MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")


    ''' <summary>
    ''' Number of grid rows to print, set in Button7_Click and again at the end of the last page.
    ''' </summary>
    Private NumeroRighe As Integer
    ''' <summary>
    ''' Number of the page PrintPage is drawing now, starting at 1 and reset to 1 after the last
    ''' page or an error.
    ''' </summary>
    Private NumPagParziale As Integer = 1 'Pariziale che verra' incrementato.
    ''' <summary>
    ''' STARTC and ENDC bound the grid rows for the current page as a half-open range [STARTC,
    ''' ENDC); each page starts where the previous one ended.
    ''' </summary>
    Private STARTC As Integer = 0
    Private ENDC As Integer = 0
    ''' <summary>
    ''' Total pages at 31 rows per page, never less than 1.
    ''' </summary>
    Private NumPagine As Integer
    ''' <summary>
    ''' One past the index of the last row drawn; a row is drawn only while this is below
    ''' NumeroRighe.
    ''' </summary>
    Private RIGHEfatte As Integer = 0

    Private Sub zPrimaNota_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Swallows every key so TextBox1, which shows the computed balance, cannot be typed into.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Swallows typed keys so the type can only be picked from the "Entrata"/"Uscita" list,
    ''' matching the exact text carica compares against.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True
    End Sub


    Private Sub zPrimaNota_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        'imposto la data iniziale al primo di questo mese
        DateTimePicker1.Value = "01/" & Date.Today.Month & "/" & Date.Today.Year

        ' The combo is filled before canc runs, because canc sets SelectedIndex 0 and needs the
        ' items to exist; carica comes last so it reads the start date set above.
        riempicombo()
        canc()
        carica()
    End Sub


    Private Sub riempicombo()
        ComboBox1.Items.Add("Entrata")
        ComboBox1.Items.Add("Uscita")
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Adds the entered row, then refreshes the list and balance. Button2 (edit) is disabled
    ''' because no grid row is selected any more. contollacolore runs after carica because it reads
    ''' the new TextBox1 value.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        INSERT()
        Button2.Enabled = False
        carica()
        contollacolore()
        canc()
    End Sub


    ''' <summary>
    ''' Resets the entry fields: today's date as day/month/year with no zero padding, empty
    ''' description, first type ("Entrata") and a zero amount in comma-decimal form.
    ''' </summary>
    Private Sub canc()
        TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
        TextBox3.Text = ""
        ComboBox1.SelectedIndex = 0
        TextBox5.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Inserts one row from the entry fields. If the date in TextBox2 cannot be parsed, it offers
    ''' to use today instead and stops without writing if the user says no. DataString is computed
    ''' but the stored value is DATAX, produced by Principale.DataMySql with the "D" flag.
    ''' </summary>
    Private Sub INSERT()
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim dataLetta As DateTime

        Dim objReader As MySql.Data.MySqlClient.MySqlDataAdapter

        Dim DATAX As String
        Dim sql As String
        Dim DataString As String

        ' Dots and dashes are turned into slashes first, so "5.3.2024"-style and "5-3-2024"-style
        ' entries parse the same way as "5/3/2024"-style ones.
        If DateTime.TryParse(TextBox2.Text.Replace(".", "/").Replace("-", "/"), dataLetta) = True Then
            DataString = dataLetta.Day & "/" & dataLetta.Month & "/" & dataLetta.Year
            DATAX = Principale.DataMySql(dataLetta, "D")
        Else
            DataString = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
            DATAX = Principale.DataMySql(Date.Today.Date, "D")
            If MsgBox("Il valore della data non è corretto!" & Chr(013) & "Proseguire con la data odierna?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                MsgBox("Operazione interrotta dall'utente.", MsgBoxStyle.Critical)
                Exit Sub
            End If

        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        ' Values go through parameters, so quotes in the description are stored as typed.
        sql = "INSERT INTO Table07 (Data01,Note1,CampoA2,CampoV1) VALUES (@Data01,@Note1,@CampoA2,@CampoV1)"
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Data01", DATAX)
        objCommand.Parameters.AddWithValue("@Note1", TextBox3.Text)
        objCommand.Parameters.AddWithValue("@CampoA2", ComboBox1.Text)
        ' The amount is typed with a decimal comma, and the comma is swapped for a dot before it
        ' is stored, e.g. "12,50" is sent as "12.50".
        objCommand.Parameters.AddWithValue("@CampoV1", TextBox5.Text.Replace(",", "."))
        objReader = objCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Riga inserita.", MsgBoxStyle.Information)

    End Sub


    ''' <summary>
    ''' Lets through digits, backspace (code 8) and the comma (code 44) only. Leave still has to
    ''' catch a second comma, because key filtering alone allows it.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If Not IsNumeric(e.KeyChar) And (Asc(e.KeyChar) <> 8) And (Asc(e.KeyChar) <> 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty amount becomes "0,00". More than one comma, e.g. "1,2,3" splitting into three parts
    ''' (UBound 2), resets the field to "0,00" with a warning.
    ''' </summary>
    Private Sub TextBox5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Leave
        If TextBox5.Text = "" Then TextBox5.Text = "0,00"
        Dim Split_result() As String = Split(TextBox5.Text, ",")

        Dim UBOUNDX As Integer

        UBOUNDX = UBound(Split_result)

        If UBOUNDX > 1 Then
            TextBox5.Text = "0,00"
            MsgBox("Cifra NON corretta")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Clears the placeholder zero on click so the user can type a new amount straight away.
    ''' </summary>
    Private Sub TextBox5_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox5.MouseClick
        If TextBox5.Text = "0,00" Then TextBox5.Text = ""
    End Sub

    ''' <summary>
    ''' On leaving the date box, a parsable date is kept with its separators normalised to slashes;
    ''' anything else is replaced by today's date.
    ''' </summary>
    Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        Dim dataLetta As DateTime
        If DateTime.TryParse(TextBox2.Text.Replace(".", "/").Replace("-", "/"), dataLetta) = True Then
            TextBox2.Text = TextBox2.Text.Replace(".", "/").Replace("-", "/")
        Else
            TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        carica()

    End Sub
    ''' <summary>
    ''' Loads the rows dated within the picker range into the grid and computes the balance. It
    ''' first counts the matching rows, then reads exactly that many from a second query, so both
    ''' queries must use the same filter.
    ''' </summary>
    Private Sub carica()
        DataGridView1.Rows.Clear()
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim DATA01 As DateTime = DateTimePicker1.Value
        Dim DATA02 As DateTime = DateTimePicker2.Value
        ' The bounds are moved out by one day because the WHERE clause uses strict > and <. With
        ' pickers on the 1st and the 31st, the query asks for dates after the day before the 1st
        ' and before the day after the 31st, so both picker days are included.
        DATA01 = DATA01.AddDays(-1)
        DATA02 = DATA02.AddDays(+1)
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim Datas As Date
        Dim data As String
        Dim MOD01X As String
        Dim Appendix As String
        Dim numero As Object
        Dim appoggio As String
        Dim appoggUSCENTRATE As Double = 0
        Dim EURX As Double = 0
        Dim EURXEUR As Double = 0

        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        appoggio = "SELECT count(*) FROM Table07 WHERE Data01>@DATA01 AND  Data01<@DATA02"
        Dim objCommand01 As New MySql.Data.MySqlClient.MySqlCommand(appoggio, objConnection)
        objCommand01.Parameters.AddWithValue("@DATA01", Principale.DataMySql(DATA01, "D"))
        objCommand01.Parameters.AddWithValue("@DATA02", Principale.DataMySql(DATA02, "D"))
        objReader = objCommand01.ExecuteReader
        objReader.Read()
        numero = objReader(0)
        objReader.Close()

        ' With no rows, the grid stays empty and the balance is shown as "0,00".
        If numero > 0 Then
            ' Ordering by date and then ID keeps rows with the same date in the order they were
            ' inserted.
            appoggio = "SELECT ID,Data01,Note1,CampoA2,CampoV1 FROM Table07 WHERE Data01>@DATA01 AND  Data01<@DATA02 ORDER BY Data01,ID ASC"

            objCommand = New MySql.Data.MySqlClient.MySqlCommand(appoggio, objConnection)
            objCommand.Parameters.AddWithValue("@DATA01", Principale.DataMySql(DATA01, "D"))
            objCommand.Parameters.AddWithValue("@DATA02", Principale.DataMySql(DATA02, "D"))
            objReader = objCommand.ExecuteReader
            For i As Integer = 0 To numero - 1
                objReader.Read()
                DataGridView1.Rows.Add(1)
                DataGridView1.Item(0, i).Value = objReader(0)
                Datas = objReader(1)

                ' The date is shown as day/month/year without padding; DataGridView1_MouseClick
                ' copies this text back into TextBox2 for editing.
                DataGridView1.Item(1, i).Value = Datas.Day & "/" & Datas.Month & "/" & Datas.Year
                DataGridView1.Item(2, i).Value = objReader(2)
                DataGridView1.Item(3, i).Value = objReader(3)

                MOD01X = objReader(4)

                ' Pads the amount text to two decimals after the comma. "12,5" has its comma at
                ' Length-2 and gets "0" to become "12,50"; "12," gets "00"; "12" has no comma and
                ' gets ",00"; "12,50" is left alone.
                If Split(MOD01X, ",").GetUpperBound(0) = 1 Then
                    If MOD01X.LastIndexOf(",") = MOD01X.Length - 2 Then
                        Appendix = "0"
                    ElseIf MOD01X.LastIndexOf(",") = MOD01X.Length - 1 Then
                        Appendix = "00"
                    Else
                        Appendix = ""
                    End If
                Else
                    Appendix = ",00"
                End If

                DataGridView1.Item(4, i).Value = MOD01X & Appendix

                ' Rows typed "Entrata" add to EURX, and every other type adds to EURXEUR. The cell
                ' text is converted to Double implicitly by VB, so the comma decimal depends on
                ' the current culture.
                If DataGridView1.Item(3, i).Value = "Entrata" Then
                    EURX = EURX + DataGridView1.Item(4, i).Value
                Else
                    EURXEUR = EURXEUR + DataGridView1.Item(4, i).Value
                End If

            Next

            objReader.Close()
            ' The balance is income minus expense, e.g. 100,50 in and 40 out gives 60,5, which the
            ' padding below turns into "60,50".
            appoggUSCENTRATE = EURX - EURXEUR

            data = appoggUSCENTRATE
            ' Same two-decimal padding as for each row, applied to the balance after converting it
            ' to a string.
            If Split(appoggUSCENTRATE, ",").GetUpperBound(0) = 1 Then
                If data.LastIndexOf(",") = data.Length - 2 Then
                    Appendix = "0"
                ElseIf data.LastIndexOf(",") = data.Length - 1 Then
                    Appendix = "00"
                Else
                    Appendix = ""
                End If
            Else
                Appendix = ",00"
            End If
            TextBox1.Text = data & Appendix


        Else
            TextBox1.Text = "0,00"
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' A left click copies the current grid row (date, description, type, amount) into the entry
    ''' fields and enables Button2, so modifica has a selected row whose ID it can update.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        On Error GoTo gestErrore
        If e.Button = Windows.Forms.MouseButtons.Left And DataGridView1.Rows.Count > 0 Then
            TextBox2.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(1).Value
            TextBox3.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(2).Value
            ComboBox1.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(3).Value
            TextBox5.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells(4).Value
            Button2.Enabled = True
        End If
        Exit Sub


' Shows the error number and appends a line to Error.log in the program folder with the time,
' number, Err.Erl value, form name and description.
gestErrore:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim pathapp As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(pathapp, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Exit Sub


    End Sub

    ''' <summary>
    ''' Saves the edit, then disables Button2 until another row is clicked, clears the fields and
    ''' reloads. Recolouring follows carica because it reads the refreshed TextBox1.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        modifica()

        Button2.Enabled = False
        canc()
        carica()
        contollacolore()

    End Sub

    ''' <summary>
    ''' Updates the row whose ID is in column 0 of the grid's current row with the values in the
    ''' entry fields. The date handling is the same as in INSERT: an unparsable date offers today's
    ''' date, and the user can cancel.
    ''' </summary>
    Private Sub modifica()
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim dataLetta As DateTime

        Dim objReader As MySql.Data.MySqlClient.MySqlDataAdapter

        Dim DATAX As String = ""
        Dim sql As String = ""
        Dim DataString As String

        If DateTime.TryParse(TextBox2.Text.Replace(".", "/").Replace("-", "/"), dataLetta) = True Then
            DataString = dataLetta.Day & "/" & dataLetta.Month & "/" & dataLetta.Year
            DATAX = Principale.DataMySql(dataLetta, "D")
        Else
            DataString = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
            DATAX = Principale.DataMySql(Date.Today.Date, "D")
            If MsgBox("Il valore della data non è corretto!" & Chr(013) & "Proseguire con la data odierna?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                MsgBox("Operazione interrotta dall'utente.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        sql = "UPDATE Table07 SET "
        sql = sql & " Data01=@Data01,"
        sql = sql & "Note1=@Note1,"
        sql = sql & "CampoA2=@CampoA2,"
        sql = sql & "CampoV1=@CampoV1 "
        sql = sql & "WHERE (ID = @ID)"

        objCommand = New MySql.Data.MySqlClient.MySqlCommand(sql, objConnection)
        objCommand.Parameters.AddWithValue("@Data01", DATAX)
        objCommand.Parameters.AddWithValue("@Note1", TextBox3.Text)
        objCommand.Parameters.AddWithValue("@CampoA2", ComboBox1.Text)
        objCommand.Parameters.AddWithValue("@CampoV1", TextBox5.Text.Replace(",", "."))
        ' The ID is read from whatever row is current when the button is pressed, which need not
        ' be the row last copied into the fields if the selection moved without a left click.
        objCommand.Parameters.AddWithValue("@ID", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
        objReader = objCommand.ExecuteScalar
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        MsgBox("Riga modificata.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' A right click asks for confirmation, showing the description, then deletes the current row
    ''' by ID. Afterwards it clears the edit state, reloads and recolours the balance as the other
    ''' write paths do.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo gestErrore
        If e.Button = Windows.Forms.MouseButtons.Right And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & Chr(13) & Chr(10) & "Descrizione: " & DataGridView1.CurrentRow.Cells(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If objConnection.State = ConnectionState.Closed Then objConnection.Open()

                Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
                Dim objReader As MySql.Data.MySqlClient.MySqlDataAdapter
                Dim appoggio = "DELETE FROM Table07 WHERE ID = @ID"
                objCommand = New MySql.Data.MySqlClient.MySqlCommand(appoggio, objConnection)
                objCommand.Parameters.AddWithValue("@ID", DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value)
                objReader = objCommand.ExecuteScalar
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                Button2.Enabled = False
                canc()
                carica()
                contollacolore()
            End If
        End If
        Exit Sub


gestErrore:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim pathapp As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(pathapp, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Exit Sub

    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    ''' <summary>
    ''' The balance is green only when strictly positive; zero and negative balances are red. The
    ''' string-to-number conversion is implicit, so it uses the comma-decimal format carica wrote.
    ''' </summary>
    Private Sub contollacolore()
        If TextBox1.Text * 1 > 0 Then
            TextBox1.ForeColor = Drawing.Color.Green
        Else
            TextBox1.ForeColor = Drawing.Color.Red

        End If

    End Sub

    ''' <summary>
    ''' Prepares the paging state and opens the print preview. Paging is computed from the grid as
    ''' it stands, so the printout matches what carica last loaded.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
            GoTo stampans
        End If

        NumeroRighe = DataGridView1.Rows.Count
        ' Int(1 + rows/31 - 0.01) rounds up to whole pages of 31. For 31 rows: 1 + 1 - 0.01 = 1.99
        ' gives 1 page. For 32 rows: 1 + 1.032 - 0.01 ≈ 2.02 gives 2. For 62 rows it gives 2. Zero
        ' rows would give 0, which is why the case is handled above.
        NumPagine = Int(1 + (DataGridView1.Rows.Count / 31 - 0.01))
stampans:

        PrintPreviewDialog1 = New PrintPreviewDialog()
        PrintPreviewDialog1.Document = PrintDocument1
        ' A printer name set on Principale overrides the default printer; an empty box keeps the
        ' default.
        If Principale.TextBox8.Text <> "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one page per call and asks for the next through e.HasMorePages. Which rows go on the
    ''' page depends on the fields NumPagParziale, STARTC, ENDC and RIGHEfatte, which carry over
    ''' between calls and are reset after the last page so a later preview or print starts at page
    ''' 1.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Until the handler is switched to gestErrore, errors in opening the connection or
        ' creating fonts are skipped rather than reported.
        On Error Resume Next
        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand01 As New MySql.Data.MySqlClient.MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand01.Connection = objConnection
        Dim nReturn As Integer = 0
        Dim fontINTESTAZIONE As New Font("Arial", 8)
        Dim fontTESTO As New Font("Arial", 10)
        Dim fontBelli As New Font("Arial", 11, FontStyle.Bold)
        Dim fontTesto2 As New Font("Arial", 10)
        Dim fontTITOLO As New Font("Arial", 16, FontStyle.Bold)
        Dim fontTESTO3 As New Font("Arial", 7, FontStyle.Bold)

        Dim Margine As Integer = 0
        Dim startY As Integer = 205

        On Error GoTo gestErrore

        ' Frame for the company header box at the top left of the page.
        e.Graphics.DrawLine(Pens.Black, 40, 20, 520, 20)
        e.Graphics.DrawLine(Pens.Black, 520, 20, 520, 170)
        e.Graphics.DrawLine(Pens.Black, 520, 170, 40, 170)
        e.Graphics.DrawLine(Pens.Black, 40, 170, 40, 20)

        Dim appoggio As String
        Dim objCommand02 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader02 As MySql.Data.MySqlClient.MySqlDataReader
        Dim immagine As String
        Dim NUMERO As Integer
        'testata 

        appoggio = "Select count(*) FROM DatiFatture"
        objCommand = New MySql.Data.MySqlClient.MySqlCommand(appoggio, objConnection)
        objReader = objCommand.ExecuteReader
        objReader.Read()
        NUMERO = objReader(0)
        objReader.Close()

        ' The header text comes from the first row of DatiFatture, columns 1 to 9. Column 10 is
        ' read as a file path and tested for existence.
        If NUMERO > 0 Then
            appoggio = "Select * FROM DatiFatture"
            objCommand02 = New MySql.Data.MySqlClient.MySqlCommand(appoggio, objConnection)
            objReader02 = objCommand02.ExecuteReader
            objReader02.Read()
            immagine = objReader02(10)
            Dim testo As String
            If IO.File.Exists(immagine) Then

                testo = objReader02(1).ToString
                e.Graphics.DrawString(testo, fontBelli, Brushes.Black, 60, 25)
                testo = objReader02(2).ToString & "   N° " & objReader02(3).ToString
                e.Graphics.DrawString(testo, fontBelli, Brushes.Black, 60, 50)
                testo = "CAP " & objReader02(4).ToString & " - " & objReader02(5).ToString & " - " & objReader02(6).ToString
                e.Graphics.DrawString(testo, fontBelli, Brushes.Black, 60, 75)
                testo = "Piva " & objReader02(7).ToString & " - CF " & objReader02(8).ToString
                e.Graphics.DrawString(testo, fontBelli, Brushes.Black, 60, 100)

                testo = objReader02(9).ToString
                e.Graphics.DrawString(testo, fontBelli, Brushes.Black, 60, 125)
            Else

                testo = objReader02(1).ToString
                e.Graphics.DrawString(testo, fontBelli, Brushes.Black, 60, 25)
                testo = objReader02(2).ToString & "   N° " & objReader02(3).ToString
                e.Graphics.DrawString(testo, fontBelli, Brushes.Black, 60, 50)
                testo = "CAP " & objReader02(4).ToString & " - " & objReader02(5).ToString & " - " & objReader02(6).ToString
                e.Graphics.DrawString(testo, fontBelli, Brushes.Black, 60, 75)
                testo = "Piva " & objReader02(7).ToString & " - CF " & objReader02(8).ToString
                e.Graphics.DrawString(testo, fontBelli, Brushes.Black, 60, 100)

                testo = objReader02(9).ToString
                e.Graphics.DrawString(testo, fontBelli, Brushes.Black, 60, 125)
            End If
            objReader02.Close()
        End If




        Dim testo0 As String = "PRIMA NOTA"
        e.Graphics.DrawString(testo0, fontTESTO, Brushes.Black, 530, 30)
        testo0 = "DAL : " & DateTimePicker1.Value.Date
        e.Graphics.DrawString(testo0, fontTESTO, Brushes.Black, 530, 50)
        testo0 = "AL   : " & DateTimePicker2.Value.Date
        e.Graphics.DrawString(testo0, fontTESTO, Brushes.Black, 530, 70)

        'le intestazioni delle colonne
        testo0 = "DATA"
        e.Graphics.DrawString(testo0, fontTESTO, Brushes.Blue, 60, startY - 25)
        testo0 = "DESCRIZIONE"
        e.Graphics.DrawString(testo0, fontTESTO, Brushes.Blue, 150, startY - 25)
        testo0 = "TIPO"
        e.Graphics.DrawString(testo0, fontTESTO, Brushes.Blue, 600, startY - 25)
        testo0 = "IMPORTO €"
        e.Graphics.DrawString(testo0, fontTESTO, Brushes.Blue, 660, startY - 25)

        ' The page number is printed only when there is more than one page.
        If NumPagine > 1 Then
            testo0 = "Pagina  " & NumPagParziale & " / " & NumPagine
            e.Graphics.DrawString(testo0, fontTESTO, Brushes.Black, 650, 1050)
        End If


        'imposto l'intervallo di righe del datagridview che verranno stampate in questa pagina STARTC ENDC
        If NumPagParziale = NumPagine Then
            STARTC = ENDC
            ENDC = NumeroRighe
            GoTo stampadati
        End If
        STARTC = ENDC
        ENDC = ENDC + 31

stampadati:
        'finale

        For X01 As Integer = STARTC To ENDC - 1

            ' Equivalent to RIGHEfatte < NumeroRighe, a guard against drawing past the rows
            ' counted when printing started.
            If RIGHEfatte - 1 < NumeroRighe - 1 Then
                'testo su tabella

                If DataGridView1.Rows(X01).Cells(3).Value.ToString = "Entrata" Then
                    ' Right-aligns the date in a 10-character slot at about 8 units per character;
                    ' an 8-character date gets Margine 2 and starts at x = 66.
                    Margine = 10 - DataGridView1.Rows(X01).Cells(1).Value.ToString.Length
                    ' Y position = 205 + 25 per row, minus 31 rows' worth for each earlier page.
                    ' Row 31 on page 2 lands at 205 + 775 - 775 = 205, the first line of that
                    ' page, and row 33 at 255.
                    e.Graphics.DrawString(DataGridView1.Rows(X01).Cells(1).Value, fontTESTO, Brushes.Black, 50 + Margine * 8, startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    ' Descriptions longer than 58 characters are cut to 55 and get "..." so they
                    ' stay left of the type column at x = 595.
                    If DataGridView1.Rows(X01).Cells(2).Value.ToString.Length > 58 Then
                        e.Graphics.DrawString(DataGridView1.Rows(X01).Cells(2).Value.ToString.Substring(0, 55) & "...", fontTESTO, Brushes.Black, 140, startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    Else
                        e.Graphics.DrawString(DataGridView1.Rows(X01).Cells(2).Value, fontTESTO, Brushes.Black, 140, startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    End If
                    ' Amounts are right-aligned against x = 748 at about 7 units per character;
                    ' "12,50" (5 characters) starts at 713.
                    Margine = DataGridView1.Rows(X01).Cells(4).Value.ToString.Length
                    e.Graphics.DrawString(DataGridView1.Rows(X01).Cells(3).Value, fontTESTO, Brushes.Black, 600, startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    e.Graphics.DrawString(DataGridView1.Rows(X01).Cells(4).Value, fontTESTO, Brushes.Black, 748 - (Margine * 7), startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))

                    'linea orizzontale inferiore
                    e.Graphics.DrawLine(Pens.Black, 40, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 750, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    'linea Verticale lieve SX
                    e.Graphics.DrawLine(Pens.Black, 40, -5 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 40, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))

                    'linea Verticale SX
                    e.Graphics.DrawLine(Pens.Black, 135, -5 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 135, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    'linea Verticale TIPO
                    e.Graphics.DrawLine(Pens.Black, 595, -5 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 595, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    'linea Verticale DX
                    e.Graphics.DrawLine(Pens.Black, 650, -5 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 650, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    'linea Verticale molto lieve DX
                    e.Graphics.DrawLine(Pens.Black, 750, -5 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 750, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    ' Records progress so the guard above stops drawing once every counted row is
                    ' done.
                    RIGHEfatte = X01 + 1
                Else
                    'testo su tabella
                    Margine = 10 - DataGridView1.Rows(X01).Cells(1).Value.ToString.Length
                    ' Same layout as the branch above, drawn in red for non-"Entrata" rows.
                    e.Graphics.DrawString(DataGridView1.Rows(X01).Cells(1).Value, fontTESTO, Brushes.Red, 50 + Margine * 8, startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    If DataGridView1.Rows(X01).Cells(2).Value.ToString.Length > 58 Then
                        e.Graphics.DrawString(DataGridView1.Rows(X01).Cells(2).Value.ToString.Substring(0, 55) & "...", fontTESTO, Brushes.Red, 140, startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    Else
                        e.Graphics.DrawString(DataGridView1.Rows(X01).Cells(2).Value, fontTESTO, Brushes.Red, 140, startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    End If
                    Margine = DataGridView1.Rows(X01).Cells(4).Value.ToString.Length
                    e.Graphics.DrawString(DataGridView1.Rows(X01).Cells(3).Value, fontTESTO, Brushes.Red, 600, startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    e.Graphics.DrawString(DataGridView1.Rows(X01).Cells(4).Value, fontTESTO, Brushes.Red, 748 - (Margine * 7), startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))

                    'linea orizzontale inferiore
                    e.Graphics.DrawLine(Pens.Black, 40, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 750, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    'linea Verticale lieve SX
                    e.Graphics.DrawLine(Pens.Black, 40, -5 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 40, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    'linea Verticale SX
                    e.Graphics.DrawLine(Pens.Black, 135, -5 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 135, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    'linea Verticale TIPO
                    e.Graphics.DrawLine(Pens.Black, 595, -5 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 595, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    'linea Verticale DX
                    e.Graphics.DrawLine(Pens.Black, 650, -5 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 650, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    'linea Verticale molto lieve DX
                    e.Graphics.DrawLine(Pens.Black, 750, -5 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25), 750, 20 + startY + (X01 * 25) - ((NumPagParziale - 1) * 31 * 25))
                    ' Same progress update as in the black branch.
                    RIGHEfatte = X01 + 1
                End If
            End If
        Next

        ' The last page adds a boxed total that reuses the TextBox1 balance, in black if positive
        ' and red otherwise, and then resets the paging state.
        If NumPagParziale = NumPagine Then
            For X02 As Integer = 0 To DataGridView1.RowCount - 1

            Next
            ' Box for the total near the bottom of the page, above the page number at y = 1050.
            e.Graphics.DrawLine(Pens.Black, 595, 995, 750, 995)
            e.Graphics.DrawLine(Pens.Black, 750, 995, 750, 1030)
            e.Graphics.DrawLine(Pens.Black, 750, 1030, 595, 1030)
            e.Graphics.DrawLine(Pens.Black, 595, 1030, 595, 995)

            e.Graphics.DrawString("Totale € ", fontTESTO, Brushes.Black, 600, 1005)
            Margine = TextBox1.Text.Length
            If TextBox1.Text * 1 > 0 Then
                e.Graphics.DrawString(TextBox1.Text, fontTESTO, Brushes.Black, 748 - (Margine * 7), 1005)
            Else
                e.Graphics.DrawString(TextBox1.Text, fontTESTO, Brushes.Red, 748 - (Margine * 7), 1005)
            End If

            ' Ends the job and restores the starting state. NumeroRighe and NumPagine are
            ' recomputed with the Button7 formula, so a print started from the preview, which runs
            ' PrintPage again, pages the same way.
            e.HasMorePages = False
            STARTC = 0
            ENDC = 0
            NumPagParziale = 1
            NumeroRighe = DataGridView1.Rows.Count
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 31 - 0.01))
            If DataGridView1.Rows.Count = 0 Then NumPagine = 1
            RIGHEfatte = 0
        Else
            ' Not the last page: ask for another call and move to the next page number, keeping
            ' ENDC as the next page's start.
            e.HasMorePages = True
            NumPagParziale = NumPagParziale + 1
        End If

        ' Fonts are created on every page, so they are disposed on every page.
        fontINTESTAZIONE.Dispose() : fontTESTO.Dispose() : fontBelli.Dispose() : fontTesto2.Dispose() : fontTITOLO.Dispose() : fontTESTO3.Dispose()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()


        Exit Sub

' On any error, the paging state is reset and the job stopped, so the next preview starts from
' page 1. The error is then reported and logged like the grid handlers do.
gestErrore:
        e.HasMorePages = False
        STARTC = 0
        ENDC = 0
        NumPagParziale = 1
        RIGHEfatte = 0
        fontINTESTAZIONE.Dispose() : fontTESTO.Dispose() : fontBelli.Dispose() : fontTesto2.Dispose() : fontTITOLO.Dispose() : fontTESTO3.Dispose()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & Chr(13) & Chr(10) & "Contattare il Fornitore del Software per segnalare l'errore.")
        Dim pathapp As String = Application.StartupPath & "\Error.log"
        IO.File.AppendAllText(pathapp, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & Chr(13) & Chr(10))
        Exit Sub
    End Sub
End Class
