' Keeps a ledger of income ("Entrata") and expense ("Uscita") rows in MySQL table Table07, each
' with a date, a note, a type and an amount. The form lists the rows in a date range and shows the
' net balance, and it also inserts, updates, deletes and opens a print preview. Every database
' step opens the shared objConnection only if it is closed and closes it afterwards. Update and
' delete find their record through the ID in column 0 of the grid's current row. After each change
' the input fields are cleared, the grid is reloaded and the balance is recoloured.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Data.OleDb

Public Class zPrimaNota
    Dim objConnectionLOC As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' The connection string is built from Principale's text boxes once, when this form instance is
    ''' created, so later edits there do not reach an already-open zPrimaNota.
    ''' </summary>
    Private objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' NumeroRighe and NumPagine are set in Button7_Click just before the print preview opens.
    ''' </summary>
    Private NumeroRighe As Integer
    Private NumPagParziale As Integer = 1
    Private STARTC As Integer = 0
    Private ENDC As Integer = 0
    Private NumPagine As Integer
    Private RIGHEfatte As Integer = 0
    Private Sub PrimaNota_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Swallows every key press, so the balance box can be changed only by code.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        e.Handled = True
    End Sub



    ''' <summary>
    ''' Swallows typed characters, so the type can only be picked from the two list items.
    ''' </summary>
    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox1.KeyPress
        e.Handled = True

    End Sub

    Private Sub PrimaNota_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Starts the range at the first day of the current month. The string is built as
        ' day/month/year and converted to Date when assigned.
        DateTimePicker1.Value = "01/" & Date.Today.Month & "/" & Date.Today.Year
        riempicombo()
        carica()
    End Sub
    Private Sub riempicombo()
        ComboBox1.Items.Add("Entrata")
        ComboBox1.Items.Add("Uscita")
        ComboBox1.SelectedIndex = 0
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        INSERT()
        Button2.Enabled = False
        carica()
        contollacolore()
        ' The inputs are cleared last, so a row that was just inserted stays visible in the fields
        ' while the grid reloads.
        canc()
    End Sub
    Private Sub canc()

        TextBox2.Text = ""
        TextBox3.Text = ""
        ComboBox1.SelectedIndex = 0
        TextBox5.Text = "0,00"

    End Sub
    ''' <summary>
    ''' Builds the date from TextBox2 after turning "." and "-" into "/". If parsing fails, the user
    ''' may go on with today's date or stop, and stopping leaves the table untouched.
    ''' </summary>
    Private Sub INSERT()
        Dim dt As Date
        Dim DataS As String
        If Date.TryParse(TextBox2.Text.Replace(".", "/").Replace("-", "/"), dt) Then
            DataS = dt.Day & "/" & dt.Month & "/" & dt.Year
            ' The value sent to the query is the one returned by Principale.DataMySql with mode
            ' "D", so this replaces the day/month/year string built on the line above.
            DataS = Principale.DataMySql(dt, "D")
        Else
            DataS = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
            DataS = Principale.DataMySql(Date.Today.Date, "D")
            If MsgBox("Il valore della data non è corretto!" & Chr(13) & "Proseguire con la data odierna?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Else
                MsgBox("Operazione interrotta dall'utente.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim StrQuery As String = "INSERT INTO Table07 (Data01,Note1,CampoA2,CampoV1) VALUES (@Data01,@Note1,@CampoA2,@CampoV1)"
        Dim objCommand As New MySqlCommand(StrQuery, objConnection)
        objCommand.Parameters.AddWithValue("@Data01", DataS)
        objCommand.Parameters.AddWithValue("@Note1", TextBox3.Text)
        objCommand.Parameters.AddWithValue("@CampoA2", ComboBox1.Text)
        ' The amount is typed with a decimal comma, for example "12,50", and is sent to MySQL as
        ' "12.50".
        objCommand.Parameters.AddWithValue("@CampoV1", TextBox5.Text.Replace(",", "."))
        Dim datareader As MySqlDataAdapter
        datareader = objCommand.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Riga inserita.", MsgBoxStyle.Information)
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        ' Lets through only digits, backspace (8) and the comma (44). Typing can still produce
        ' more than one comma, which TextBox5_Leave catches.
        If (Not IsNumeric(e.KeyChar) And (Not Asc(e.KeyChar) = 8) And (Not Asc(e.KeyChar) = 44)) Then ' e.KeyChar = ","
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Leave
        If TextBox5.Text = "" Then
            TextBox5.Text = "0,00"
        End If
        ' With one comma, "12,5" splits into two parts and UBound is 1. With "1,2,3" UBound is 2,
        ' so the value is reset to "0,00".
        Dim answer() As String = Split(TextBox5.Text, ",")
        Dim NumeroParti As Integer
        NumeroParti = UBound(answer)
        If NumeroParti > 1 Then
            TextBox5.Text = "0,00"
            MsgBox("Cifra NON corretta")
        End If
    End Sub

    Private Sub TextBox5_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox5.MouseClick
        ' Clears the "0,00" placeholder so the user can type without deleting it first.
        If TextBox5.Text = "0,00" Then TextBox5.Text = ""
    End Sub

    Private Sub TextBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Leave
        Dim dt As Date
        ' A valid date is kept with its separators normalised, so "5.3.2020" becomes "5/3/2020".
        ' Anything else is replaced by today's date as d/m/yyyy.
        If Date.TryParse(TextBox2.Text.Replace(".", "/").Replace("-", "/"), dt) Then
            TextBox2.Text = TextBox2.Text.Replace(".", "/").Replace("-", "/")
        Else
            TextBox2.Text = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        carica()
    End Sub
    Private Sub carica()
        DataGridView1.Rows.Clear()
        Dim Data3 As Date = DateTimePicker1.Value
        Dim Data4 As Date = DateTimePicker2.Value
        ' The query uses strict > and <, so widening both ends by one day makes the picked dates
        ' inclusive. For example, picking 1 to 31 gives Data01 > day 0 and Data01 < day 32.
        Data3 = Data3.AddDays(-1)
        Data4 = Data4.AddDays(1)
        Dim Data2 As Date
        Dim Decimali As String
        Dim StrQuery As String
        Dim datareader As MySqlDataReader
        Dim ImportoEntrata As Double = 0
        Dim Permesso As Object
        Dim Riga As Integer
        Dim Importo As String
        Dim ImportoTotale2 As String
        Dim ImportoTotaleRiepilogoG As Double = 0
        Dim ImportoUscita As Double = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        StrQuery = "SELECT count(*) FROM Table07 WHERE Data01>'" & Principale.DataMySql(Data3, "D") & "' AND  Data01<'" & Principale.DataMySql(Data4, "D") & "'"
        Dim objCommand As New MySqlCommand(StrQuery, objConnection)
        ' The count is read first so that the loop below reads exactly that many rows from the
        ' second query.
        datareader = objCommand.ExecuteReader()
        datareader.Read()
        Permesso = datareader(0)
        datareader.Close()
        ' With no matching rows the grid stays empty and TextBox1 shows "0,00".
        If Permesso > 0 Then
            StrQuery = "SELECT ID,Data01,Note1,CampoA2,CampoV1 FROM Table07 WHERE Data01>'" & Principale.DataMySql(Data3, "D") & "' AND  Data01<'" & Principale.DataMySql(Data4, "D") & "' ORDER BY Data01,ID ASC"
            objCommand = New MySqlCommand(StrQuery, objConnection)
            datareader = objCommand.ExecuteReader()
            For Riga = 0 To Permesso - 1 ' apertura
                datareader.Read()
                DataGridView1.Rows.Add(1)
                DataGridView1.Item(0, Riga).Value = datareader(0)
                Data2 = datareader(1)
                DataGridView1.Item(1, Riga).Value = Data2.Day & "/" & Data2.Month & "/" & Data2.Year
                DataGridView1.Item(2, Riga).Value = datareader(2)
                DataGridView1.Item(3, Riga).Value = datareader(3)
                ImportoTotale2 = datareader(4)
                ' Pads the stored amount to two decimals. "12,5" has its comma at Length-2 and
                ' gets "0", "12," gets "00", and "12" without a comma gets ",00". "12,50" is left
                ' as it is.
                If Split(ImportoTotale2, ",").GetUpperBound(0) = 1 Then
                    If ImportoTotale2.LastIndexOf(",") = (ImportoTotale2.Length - 2) Then
                        Decimali = "0"
                    ElseIf ImportoTotale2.LastIndexOf(",") = (ImportoTotale2.Length - 1) Then
                        Decimali = "00"
                    Else 'numero con decimali a posto 
                        Decimali = ""
                    End If
                Else 'manca tutto
                    Decimali = ",00"
                End If
                DataGridView1.Item(4, Riga).Value = ImportoTotale2 & Decimali
                If DataGridView1.Item(3, Riga).Value = "Entrata" Then
                    ' The padded text is converted to Double with the current culture and added to
                    ' the income or expense total by type. Any type other than "Entrata" counts as
                    ' an expense.
                    ImportoEntrata = ImportoEntrata + DataGridView1.Item(4, Riga).Value
                Else
                    ImportoUscita = ImportoUscita + DataGridView1.Item(4, Riga).Value
                End If
            Next 'chiusura
            datareader.Close()
            ' The balance is income minus expenses. It is turned into a string and padded with the
            ' same rules as each row, so 150.5 is shown as "150,50".
            ImportoTotaleRiepilogoG = ImportoEntrata - ImportoUscita
            Importo = ImportoTotaleRiepilogoG
            If Split(ImportoTotaleRiepilogoG, ",").GetUpperBound(0) = 1 Then
                If Importo.LastIndexOf(",") = (Importo.Length - 2) Then
                    Decimali = "0"
                ElseIf Importo.LastIndexOf(",") = (Importo.Length - 1) Then
                    Decimali = "00"
                Else 'numero con decimali a posto 
                    Decimali = ""
                End If
            Else 'manca tutto
                Decimali = ",00"
            End If
            TextBox1.Text = Importo & Decimali
        Else
            TextBox1.Text = "0,00"
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick
    End Sub

    Private Sub DataGridView1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseClick
        ' Any error in this handler is shown to the user and appended with its time and number to
        ' Error.log in the application's startup folder.
        On Error GoTo Err_DataGridView1_CellContentClick
        If (e.Button = MouseButtons.Left) And DataGridView1.Rows.Count > 0 Then
            ' A left click copies the current row's date, note, type and amount into the edit
            ' fields. It also enables Button2, which updates that row by its ID.
            TextBox2.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells.Item(1).Value
            TextBox3.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells.Item(2).Value
            ComboBox1.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells.Item(3).Value
            TextBox5.Text = DataGridView1.Rows.Item(DataGridView1.CurrentRow.Index).Cells.Item(4).Value
            Button2.Enabled = True
        End If
Uscita_DataGridView1_CellContentClick:
        Exit Sub
Err_DataGridView1_CellContentClick:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & "\Error.log", True)
            objWriter.Write(System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            objWriter.Close()
            GoTo Uscita_DataGridView1_CellContentClick
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Button2 is disabled again after the update, so another row must be clicked before the
        ' next edit.
        modifica()
        Button2.Enabled = False
        canc()
        carica()
        contollacolore()
    End Sub

    Private Sub modifica()
        Dim dt As Date
        Dim DataS As String = ""
        Dim sqlQ As String = ""
        ' Date handling is the same as in INSERT: separators are normalised, and if parsing fails
        ' the user chooses today's date or stops without any change.
        If Date.TryParse(TextBox2.Text.Replace(".", "/").Replace("-", "/"), dt) Then
            DataS = dt.Day & "/" & dt.Month & "/" & dt.Year
            DataS = Principale.DataMySql(dt, "D")
        Else
            DataS = Date.Today.Day & "/" & Date.Today.Month & "/" & Date.Today.Year
            DataS = Principale.DataMySql(Date.Today.Date, "D")
            If MsgBox("Il valore della data non è corretto!" & Chr(13) & "Proseguire con la data odierna?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Else
                MsgBox("Operazione interrotta dall'utente.", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sqlQ = "UPDATE Table07 SET "
        sqlQ &= " Data01=@Data01,"
        sqlQ &= "Note1=@Note1,"
        sqlQ &= "CampoA2=@CampoA2,"
        sqlQ &= "CampoV1=@CampoV1 "
        ' The row to update is the grid's current row, whose ID in column 0 came from the last
        ' carica. The new values are passed as parameters.
        sqlQ &= "WHERE (ID = " & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & ")"
        Dim objCommand As New MySqlCommand(sqlQ, objConnection)
        objCommand.Parameters.AddWithValue("@Data01", DataS)
        objCommand.Parameters.AddWithValue("@Note1", TextBox3.Text)
        objCommand.Parameters.AddWithValue("@CampoA2", ComboBox1.Text)
        objCommand.Parameters.AddWithValue("@CampoV1", TextBox5.Text.Replace(",", "."))
        Dim datareader As MySqlDataAdapter
        datareader = objCommand.ExecuteScalar()
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        MsgBox("Riga modificata.", MsgBoxStyle.Information)
    End Sub
    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo Err_DataGridView1_CellContentClick
        ' A right click deletes the current row after the user confirms, using its ID from column
        ' 0. The form then clears the fields, reloads and recolours, exactly as after an insert or
        ' update.
        If (e.Button = MouseButtons.Right) And DataGridView1.Rows.Count > 0 Then
            If MsgBox("Eliminare la riga selezionata? " & vbNewLine & "Descrizione: " & DataGridView1.CurrentRow.Cells.Item(2).Value, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If objConnection.State = ConnectionState.Closed Then
                    objConnection.Open()
                End If
                Dim StrQuery = "DELETE FROM Table07 WHERE ID = " & DataGridView1.Item(0, DataGridView1.CurrentRow.Index).Value & ""
                Dim objCommand As New MySqlCommand(StrQuery, objConnection)
                Dim datareader As MySqlDataAdapter
                datareader = objCommand.ExecuteScalar()
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
                Button2.Enabled = False
                canc()
                carica()
                contollacolore()
            End If
        End If
Uscita_DataGridView1_CellContentClick:
        Exit Sub
Err_DataGridView1_CellContentClick:
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim objWriter As New System.IO.StreamWriter(System.Windows.Forms.Application.StartupPath & "\Error.log", True)
            objWriter.Write(System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
            objWriter.Close()
            GoTo Uscita_DataGridView1_CellContentClick
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
    Private Sub contollacolore()
        ' The text is multiplied by 1 to force a numeric conversion. A balance above zero is shown
        ' in green, and zero or below in red.
        If TextBox1.Text * 1 > 0 Then
            TextBox1.ForeColor = Color.Green
        Else
            TextBox1.ForeColor = Color.Red
        End If
    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If DataGridView1.Rows.Count = 0 Then
            NumPagine = 1
            NumeroRighe = 0
        Else
            NumeroRighe = DataGridView1.Rows.Count
            ' This allows 31 rows per page. The 0.01 keeps exact multiples from spilling over: 31
            ' rows give Int(1.99) = 1 page, and 32 rows give Int(2.022) = 2 pages.
            NumPagine = Int(1 + (DataGridView1.Rows.Count / 31 - 0.01))
        End If
        PrintPreviewDialog1 = New PrintPreviewDialog
        PrintPreviewDialog1.Document = PrintDocument1
        ' Uses the printer named in Principale.TextBox8 when it is filled in, and the default
        ' printer otherwise.
        If Not Principale.TextBox8.Text = "" Then
            PrintPreviewDialog1.Document.PrinterSettings.PrinterName = Principale.TextBox8.Text
        End If
        PrintPreviewDialog1.ShowDialog()
        PrintPreviewDialog1.Dispose()
    End Sub

End Class
