' Sets up a Windows Forms window: its load handler seeds two grids and several text boxes with
' "0,00" defaults, then fills its combo boxes from MySQL tables and from the four IVA text boxes
' on Principale. The database fill methods share objConnection and open it only if it is closed.
' Each one runs a count query first, then a second query whose reader is read exactly as many
' times as that count. riempiartiva, riempianni and riempicodici close the connection when they
' finish, so the next fill method reopens it. The PLUS check runs last and changes visibility,
' field length and title based on Principale.TextBox7.
Imports MySql.Data.MySqlClient

Partial Public Class zModFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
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
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Order matters here: riempicombonumerazione fills ComboBox10 before controllomoduloPLUS
    ''' decides whether to show it. Any runtime error jumps to errore, skipping every step after the
    ''' failing one.
    ''' </summary>
    Private Sub zModFatturaR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errore

        ' Rows.Add(4) creates the four rows that the loop then indexes 0 to 3, one row per IVA
        ' rate.
        DataGridView2.Rows.Add(4)
        For k = 0 To 3
            DataGridView2.Rows(k).Cells(0).Value = "0,00"
            Select Case k
                Case 0
                    ' Column 1 holds the rate label; a rate of 22 in Principale.IVA1 shows as
                    ' "22%". Columns 0, 2 and 3 start at "0,00".
                    DataGridView2.Rows(k).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(k).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(k).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(k).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(k).Cells(2).Value = "0,00"
            DataGridView2.Rows(k).Cells(3).Value = "0,00"
        Next

        ' DataGridView3 gets a single row with both of its first two cells set to "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' The same four IVA texts that label the grid rows also fill ComboBox3 and the FIVA
        ' fields.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombonumerazione()

        riempicombofatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 starts at "1". The other text boxes here start at the zero amount "0,00",
        ' written with a comma decimal separator.
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        controllomoduloPLUS()
        Exit Sub

errore:
        ' The handler shows a message box and appends one line to Error.log in the startup folder.
        ' The date and time parts are written without zero padding, so hour 9 minute 7 appears as
        ' "Ora:9:7". Errors that occur inside this handler are not caught here.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'prosegue...
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Offers a single space followed by A to D, and selects the space so the box never starts
    ''' empty.
    ''' </summary>
    Private Sub riempicombonumerazione()
        ComboBox10.Items.Clear()
        ComboBox10.Items.Add(" ")
        ComboBox10.Items.Add("A")
        ComboBox10.Items.Add("B")
        ComboBox10.Items.Add("C")
        ComboBox10.Items.Add("D")
        ComboBox10.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Counts the rows of Fornitori and returns the first column of the single result row. The
    ''' function leaves objConnection open, whether it opened it itself or found it open.
    ''' </summary>
    Function NumeroClienti()

        Dim nCliente As Integer = 0
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim query As Object = "SELECT Count(*) FROM Fornitori"
        Dim objCommand As New MySqlCommand(query, objConnection)
        Dim objReader As MySqlDataReader = objCommand.ExecuteReader()
        objReader.Read()
        nCliente = objReader.Item(0)
        objReader.Close()
        Return nCliente
    End Function

    ''' <summary>
    ''' Only the exact strings "SI" and "NO" change anything. Any other value leaves the designer's
    ''' MaxLength, visibility and title as they are. "SI" allows 200 characters in TextBox11; "NO"
    ''' allows 36.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox10.Visible = True
            Me.Text = "Modifica Fattura Registrata Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox10.Visible = False
            Me.Text = "Modifica Fattura Registrata"
        End If
    End Sub

    ''' <summary>
    ''' ComboBox6 is not cleared first, so a second call appends every ARTIVA value again.
    ''' </summary>
    Private Sub riempiartiva()
        'aggiorno la conessione
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim querycount As Object = "SELECT count(*) " & "FROM ARTIVA "
        Dim objCountCmd As New MySqlCommand(querycount, objConnection)
        Dim objCountReader As MySqlDataReader = objCountCmd.ExecuteReader()
        objCountReader.Read()
        Dim size As Integer = objCountReader.Item(0)
        objCountReader.Close()
        Dim query As Object = "SELECT ARTIVA " & "FROM ARTIVA "
        Dim objCommand As New MySqlCommand(query, objConnection)
        Dim objReader As MySqlDataReader = objCommand.ExecuteReader()
        ' The loop reads exactly size rows. For example, a count of 3 gives i = 0, 1, 2 and three
        ' Read calls. With a count of 0 the second reader is never read.
        If size > 0 Then
            For i As Integer = 0 To size - 1
                objReader.Read()
                Dim cliente As String = objReader.Item(0).ToString
                ComboBox6.Items.Add(cliente)
            Next
            objReader.Close()
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
    End Sub

    ''' <summary>
    ''' Delegates entirely to riempianni, which is the only part it runs.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with the distinct Anno values from FattureR rows whose Numerazione is empty.
    ''' When there are none, it disables the box and shows a message in its text instead.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo errore
        Dim objReader2 As MySqlDataReader
        Dim objCommand2 As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCommand2.Connection = objConnection
        ' The count wraps the same DISTINCT subquery used below, so size matches the number of
        ' rows the second reader returns.
        Dim countQuery As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM FattureR WHERE Numerazione='') as T1"
        Dim objCommandCount As New MySqlCommand(countQuery, objConnection)
        Dim objReaderCount As MySqlDataReader = objCommandCount.ExecuteReader()
        objReaderCount.Read()
        Dim size As Integer = objReaderCount.Item(0)
        objReaderCount.Close()
        ComboBox1.Items.Clear()
        If size <> 0 Then
            countQuery = "SELECT Anno FROM (SELECT DISTINCT Anno FROM FattureR WHERE Numerazione='') as T1"
            Dim objCommandCount1 As New MySqlCommand(countQuery, objConnection)
            Dim objReaderCount1 As MySqlDataReader = objCommandCount1.ExecuteReader()
            For i As Integer = 0 To size - 1
                objReaderCount1.Read()
                ComboBox1.Items.Add(objReaderCount1(0))
            Next
            objReaderCount1.Close()
            ' Text is set after the items are added, so the box shows a prompt instead of a
            ' selected year.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna fattura registrata"
            ComboBox1.Enabled = False

        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub

errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'prosegue...
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ComboBox5 from CodEsterno in Materiale. Because the items are cleared first,
    ''' repeated calls do not duplicate entries.
    ''' </summary>
    Private Sub riempicodici()

        On Error GoTo errore

        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()

        Dim countQuery As Object = "SELECT count(*) " & "FROM Materiale"
        Dim objCommandCount As New MySqlCommand(countQuery, objConnection)
        Dim objReaderCount As MySqlDataReader = objCommandCount.ExecuteReader()
        objReaderCount.Read()
        Dim size As Integer = objReaderCount.Item(0)
        objReaderCount.Close()

        If size > 0 Then

            countQuery = "SELECT CodEsterno " & "FROM Materiale"
            Dim objCommand4 As New MySqlCommand(countQuery, objConnection)
            Dim objReader4 As MySqlDataReader = objCommand4.ExecuteReader()
            For i As Integer = 0 To size - 1
                objReader4.Read()
                ComboBox5.Items.Add(objReader4(0))
            Next
            objReader4.Close()

        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

        Exit Sub

errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim path As String = Application.StartupPath & "\Error.log"
            System.IO.File.AppendAllText(path, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        Else
            'prosegue...
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The parameters have no declared type, so any value is accepted and stored as given. The four
    ''' values are added to ComboBox3 in order and copied into FIVA1 to FIVA4.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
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

End Class
