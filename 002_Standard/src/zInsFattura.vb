' Sets up an invoice-entry form. On load it seeds a VAT summary grid with four rate rows and a
' totals grid with one zero row, and fills combo boxes from MySQL tables over the shared
' objConnection. It then shows or hides the numbering-series controls according to a flag on
' Principale, proposes the next invoice number and fills in today's date. Each query helper opens
' objConnection if it is closed; riempiartiva and riempicodici close it afterwards, while
' NumeroClienti and numerofattura leave it open. The wrapped routines show errors in a message box
' and append them to Error.log in the startup folder.
Imports MySql.Data.MySqlClient
Imports MySql.Data

Partial Public Class zInsFattura
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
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
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Button12 As System.Windows.Forms.Button

    ''' <summary>
    ''' Releases the online-invoice record lock when the form closes, but only if TextBoxFOL on
    ''' Principale is non-zero.
    ''' </summary>
    Private Sub zInsFattura_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '''''BLOCCO RECORD TABELLA FAOL PER FATTURA ONLINE
        If Principale.TextBoxFOL.Text <> 0 Then
            ' Release is skipped while either the modify or the delete invoice form is still
            ' visible.
            If zModFattura.Visible = False And zDelFattura.Visible = False Then
                SbloccaFattureOnline()
            End If
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''
    End Sub

    ''' <summary>
    ''' Prepares every grid, combo and default value before the user starts typing an invoice.
    ''' </summary>
    Private Sub zInsFattura_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' A failure in any step jumps straight to Error_Handler, so the steps after it are
        ' skipped, including the default date and the customer preload.
        On Error GoTo Error_Handler

        ''''RIEMPIO GRIGLIA COMPLESSIVA IVA
        DataGridView2.Rows.Add(4)
        ' Rows 0 to 3 take the rates IVA1 to IVA4 from Principale. Only the first row shows
        ' "Esente" when its rate is "0"; the others always get a percent sign. Amount cells start
        ' as "0,00", with a comma as the decimal separator.
        For i As Integer = 0 To 3
            DataGridView2.Rows.Item(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    If Principale.IVA1.Text = "0" Then
                        DataGridView2.Rows.Item(i).Cells(1).Value = "Esente"
                    Else
                        DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA1.Text & "%"
                    End If
                Case 1
                    DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows.Item(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows.Item(i).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(i).Cells(3).Value = "0,00"
        Next
        ''''

        ''''RIEMPIO GRIGLIA TOTALI
        DataGridView3.Rows.Add(1)
        ' The totals grid has a single row, and both of its cells start at zero.
        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"
        ''''

        riempicomboclienti()
        ' numerofattura reads the series from ComboBox7, so it must run after
        ' riempicombonumerazione has filled that combo and selected an item.
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva()
        riempiartiva()
        riempicombonumerazione()
        numerofattura()

        TextBox12.Text = "0,00" 'imposto il valore del campo sconto in rosso di fine se è zero
        TextBox14.Text = "0,00" 'acconto inizio
        TextBox10.Text = "1" 'quantità di default = 1
        TextBox15.Text = "0,00" 'acconto inizio fisso
        TextBox16.Text = "0,00" 'acconto fine fisso
        TextBox17.Text = "0,00"


        ''''default data in TEXTBOX2
        If Date.Today.Day < 10 Then
            TextBox2.Text = "0" & Date.Today.Day & "/"
        Else
            TextBox2.Text = Date.Today.Day & "/"
        End If
        If Date.Today.Month < 10 Then
            TextBox2.Text = TextBox2.Text & "0" & Date.Today.Month & "/" & Date.Today.Year
        Else
            TextBox2.Text = TextBox2.Text & Date.Today.Month & "/" & Date.Today.Year
        End If

        ' This runs after numerofattura, so the proposed number always uses the series selected at
        ' index 0, whether or not the series combo ends up enabled.
        controllomoduloPLUS()
        ' When the form is opened from the menu, no customer is preloaded. Any other value loads
        ' the data from the customer record.
        If Principale.FattureINS.Text = "Menu" Then
            'esco velocemente
        Else
            CaricaDaSchedaCliente()
        End If

' Reached both by normal fall-through and by an error jump; a non-zero Err.Number is what tells
' the two apart.
Error_Handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Appends a line with the day, month, year, hour, minute, error number, Err.Erl and
            ' the description to Error.log, creating the file if needed.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)
        Else
            'Nessun errore
        End If

    End Sub



    ''' <summary>
    ''' The numbering series is a blank entry plus A to D. Index 0 selects the blank series as the
    ''' default.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox7.Items.Clear()
        ComboBox7.Items.Add(" ")
        ComboBox7.Items.Add("A")
        ComboBox7.Items.Add("B")
        ComboBox7.Items.Add("C")
        ComboBox7.Items.Add("D")
        ComboBox7.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Counts the rows in Anagrafica and leaves objConnection open. With no As clause the function
    ''' returns Object.
    ''' </summary>
    Public Function NumeroClienti()
        Dim conto As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql = "SELECT Count(*) FROM Anagrafica"
        Dim myCmd1 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
        Dim myReader As MySql.Data.MySqlClient.MySqlDataReader
        myReader = myCmd1.ExecuteReader
        myReader.Read()
        conto = myReader(0)
        myReader.Close()
        Return conto
    End Function

    ''' <summary>
    ''' When the flag is "SI", series numbering is enabled and the description limit is raised to
    ''' 200 characters, or kept at 36 when the DEMO flag is "1". "NO" sets 36 and hides or disables
    ''' the series controls. Any other value leaves the designer settings as they are.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        ''''controllo gestione numerazione
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label31.Visible = True
            ComboBox7.Enabled = True
            Me.Text = "iNet - Emissione Fattura Plus"
            Button12.Visible = True
            If Principale.TextBoxDEMO.Text = "1" Then
                TextBox11.MaxLength = 36
            End If
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label31.Visible = False
            ComboBox7.Enabled = False
            Me.Text = "iNet - Emissione Fattura"
            Button12.Visible = False
        End If
        ''''
    End Sub

    ''' <summary>
    ''' Fills ComboBox6 with every ARTIVA value. It first counts the rows, then reads exactly that
    ''' many from a second query, and closes the connection at the end.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim strsql = "SELECT count(*) FROM ARTIVA "
        Dim myCmd1 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
        Dim myReader As MySql.Data.MySqlClient.MySqlDataReader
        myReader = myCmd1.ExecuteReader
        myReader.Read()
        Dim conto As Integer = myReader(0)
        myReader.Close()
        strsql = "SELECT ARTIVA FROM ARTIVA "
        Dim myCmd As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(strsql, objConnection)
        Dim myReader2 As MySql.Data.MySqlClient.MySqlDataReader
        myReader2 = myCmd.ExecuteReader
        ' The loop is bounded by the earlier count rather than by the return value of Read. The
        ' reader is only opened when there is at least one row to read.
        If conto > 0 Then
            Dim valoreartiva As String
            For i As Integer = 0 To conto - 1
                myReader2.Read()
                valoreartiva = myReader2(0).ToString
                ComboBox6.Items.Add(valoreartiva)
            Next
            myReader2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
    End Sub


    ''' <summary>
    ''' Proposes the invoice number. A non-zero NewNum is shown unchanged. Otherwise the number is
    ''' the highest one for the current year and selected series plus one. For example, if series
    ''' "A" already holds numbers 1 to 7 this year, the count is 7, the max is 7 and TextBox1 shows
    ''' 8. With no invoices it shows 1.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo Error_Handler
        If NewNum = 0 Then
            Dim dataann As Date = Date.Now.Date
            Dim anno As Integer = dataann.Year
            Dim mycomand As MySqlCommand = New MySqlCommand
            If objConnection.State = ConnectionState.Closed Then
                objConnection.Open()
            End If
            mycomand.Connection = objConnection

            ' The year is concatenated into the SQL text, while the series is passed as the
            ' @numerazione parameter.
            Dim Sql = "SELECT count(*) FROM Fatture WHERE Anno=" & anno & " AND Numerazione=@numerazione"
            Dim myCmd As MySqlCommand = New MySqlCommand(Sql, objConnection)
            myCmd.Parameters.AddWithValue("@numerazione", ComboBox7.Text)
            Dim myReader As MySqlDataReader
            Dim conto As Object
            myReader = myCmd.ExecuteReader
            myReader.Read()
            conto = myReader(0)
            myReader.Close()
            Dim numero As Integer
            ' Counting first means MAX is only queried when rows exist. On an empty set MAX would
            ' return NULL instead of a number.
            If conto = 0 Then
                numero = conto
            Else
                Sql = "SELECT max(numero) FROM Fatture WHERE Anno=" & anno & " AND Numerazione=@numerazione"
                myCmd = New MySqlCommand(Sql, objConnection)
                myCmd.Parameters.AddWithValue("@numerazione", ComboBox7.Text)
                myReader = myCmd.ExecuteReader
                myReader.Read()
                numero = myReader(0)
                myReader.Close()
            End If
            ' The Integer result is converted to text when it is assigned to TextBox1.
            TextBox1.Text = numero + 1
        Else
            TextBox1.Text = NewNum
        End If

Error_Handler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)
        Else
            'Nessun errore
        End If

    End Sub

    ''' <summary>
    ''' Refills ComboBox5 with the CodInterno of each Materiale row. It counts first to bound the
    ''' read loop, then closes the connection.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Error_Handler
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sql = "SELECT count(*) FROM Materiale"
        Dim myCmd As MySqlCommand = New MySqlCommand(sql, objConnection)
        Dim myReader As MySqlDataReader
        myReader = myCmd.ExecuteReader
        myReader.Read()
        Dim conto As Integer
        conto = myReader(0)
        myReader.Close()
        If conto > 0 Then
            sql = "SELECT CodInterno FROM Materiale"
            Dim myCmd1 As MySqlCommand = New MySqlCommand(sql, objConnection)
            Dim myReader1 As MySqlDataReader
            myReader1 = myCmd1.ExecuteReader
            For i As Integer = 0 To conto - 1
                myReader1.Read()
                ComboBox5.Items.Add(myReader1(0))
            Next
            myReader1.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' Reached after a normal finish as well, when Err.Number is 0 and nothing is reported.
Error_Handler:
        If Err.Number <> 0 Then
            ' Closing the connection also closes a reader left open by the failed read.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf, True)
        Else
            'Nessun errore
        End If
    End Sub
End Class
