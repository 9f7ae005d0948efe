' Sets up a delivery-note (DDT) viewing form backed by MySQL. On load it fills a four-row VAT
' summary grid and a one-row totals grid with zero amounts, lists the DDT years, then calls
' riempiGRIGLIAfatture. Every query helper shares the one objConnection field: it opens the
' connection if it is closed and closes it again when done, so the helpers can run one after
' another. The handled routines show a message on failure, append a line to Error.log in the
' startup folder, and close the connection.
Imports MySql.Data.MySqlClient


Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The connection string is built once, when the form instance is created, from the text in
    ''' Principale's address, database, user and password boxes at that moment. Later edits to those
    ''' boxes do not reach this form. Connect Timeout is in seconds.
    ''' </summary>
    Private objConnection As New MySqlConnection("Data Source=" & Principale.TextBoxiIndirizzo.Text & ";Database=" & Principale.TextBoxiDatabase.Text & ";User=" & Principale.TextBoxiUser.Text & ";Password=" & Principale.TextBoxiPassword.Text & ";Connect Timeout=30;")
    ''' <summary>
    ''' FIVA1 to FIVA4 hold the four rates passed to riempiiva. They are Integer fields, so a
    ''' fractional rate is rounded on assignment; for example, 4.5 would be stored as 4.
    ''' </summary>
    Private FIVA1 As Integer
    Private FIVA2 As Integer
    Private FIVA3 As Integer
    Private FIVA4 As Integer

    ''' <summary>
    ''' Order matters here: the grids are seeded before any query runs, and the year combo is filled
    ''' before riempiGRIGLIAfatture. Any error jumps to the handler and skips every later step, so
    ''' the grids or text boxes may be left half initialised.
    ''' </summary>
    Private Sub zVisualDDT_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Error_Handler
        Dim i As Integer

        ' Adds the four VAT rows, which are filled by index. Row 0 is the exempt row, and rows 1
        ' to 3 are 4%, 10% and 20%. Columns 0, 2 and 3 start at the comma-decimal text "0,00", and
        ' column 1 holds the rate label.
        DataGridView2.Rows.Add(4)
        For i = 0 To 3
            DataGridView2.Rows(i).Cells(0).Value = "0,00"
            Select Case i
                Case 0
                    DataGridView2.Rows(i).Cells(1).Value = "Esente"
                Case 1
                    DataGridView2.Rows(i).Cells(1).Value = "4%"
                Case 2
                    DataGridView2.Rows(i).Cells(1).Value = "10%"
                Case 3
                    DataGridView2.Rows(i).Cells(1).Value = "20%"
            End Select
            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"
        Next

        ' A single totals row whose two amount cells start at "0,00".
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' Neither call has its own error handler, so an exception inside either one is caught by
        ' this routine's handler.
        Call filtroanno()
        Call riempiGRIGLIAfatture()

        ' These are the form's starting values as display strings in comma-decimal format.
        ' TextBox10 starts at "1" rather than at an amount.
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        Exit Sub
' The handler shows the error number, then appends a line with day/month/year, hour:minute, the
' error number and description. The connection is closed only if it is not already closed, because
' the failure may have happened before it was opened.
Error_Handler:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
        IO.File.AppendAllText((Application.StartupPath()) & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        If objConnection IsNot Nothing AndAlso objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns the row count of the Fornitori table. The function has no declared type, so the
    ''' count comes back as an Object. It opens the connection if needed but does not close it, and
    ''' it has no error handler, so failures reach the caller.
    ''' </summary>
    Function NumeroClienti()
        Dim cb As MySql.Data.MySqlClient.MySqlCommand
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader

        Dim val As Integer
        val = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlstr
        sqlstr = "SELECT Count(*) FROM Fornitori"
        cb = New MySql.Data.MySqlClient.MySqlCommand(sqlstr, objConnection)

        dr = cb.ExecuteReader()
        dr.Read()
        val = dr.Item(0)

        dr.Close()
        NumeroClienti = val
    End Function

    ''' <summary>
    ''' Fills ComboBox10 with the distinct DDT years, newest first. The distinct count is read first
    ''' so that it can bound the read loop. Items are appended without clearing the list, and errors
    ''' propagate to the caller.
    ''' </summary>
    Private Sub filtroanno()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        'Conto il numero di anni nel magazzino
        Dim sqlstr
        Dim conta As Integer
        sqlstr = "SELECT count(*) FROM (SELECT distinct(Anno) FROM DDT) as T1"
        Dim cb As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sqlstr, objConnection)
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader = cb.ExecuteReader()
        dr.Read()
        conta = dr.Item(0)
        dr.Close()
        ' When the DDT table is empty, the combo is left untouched and no year is selected.
        If conta <> 0 Then
            sqlstr = "SELECT distinct(Anno) FROM DDT ORDER BY ANNO DESC"
            Dim cb1 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sqlstr, objConnection)
            Dim dr1 As MySql.Data.MySqlClient.MySqlDataReader = cb1.ExecuteReader()
            ' Reads at most conta rows and stops when the reader runs out, so a year added between
            ' the two queries is not shown, and one removed just shortens the list.
            For i As Integer = 0 To conta - 1
                If Not dr1.Read() Then Exit For
                Me.ComboBox10.Items.Add(dr1.Item(0).ToString)
            Next
            dr1.Close()
            ' Index 0 is the newest year because of ORDER BY ANNO DESC; it is set only when the list
            ' holds an item, since selecting index 0 in an empty list throws.
            If Me.ComboBox10.Items.Count > 0 Then Me.ComboBox10.SelectedIndex = 0

        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
    ''' <summary>
    ''' Delegates to riempianni and adds no other behaviour.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub


    ''' <summary>
    ''' Rebuilds ComboBox1 from the distinct DDT years and enables the combo only when at least one
    ''' year exists. The year query has no ORDER BY, so the list order is whatever the server
    ''' returns.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo Error_Handler
        Dim cb As MySql.Data.MySqlClient.MySqlCommand
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader

        Dim nrighe As Integer

        Dim objSelectCommand As New MySqlCommand()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objSelectCommand.Connection = objConnection

        'Carico gli anni
        Dim sqlstr = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT) as T1"
        cb = New MySql.Data.MySqlClient.MySqlCommand(sqlstr, objConnection)

        dr = cb.ExecuteReader()
        dr.Read()
        nrighe = dr.Item(0)
        dr.Close()

        ' The list is cleared before the count is checked, so even with zero years no stale
        ' entries remain from an earlier call.
        ComboBox1.Items.Clear()

        If nrighe <> 0 Then
            sqlstr = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT) as T1"
            Dim cb1 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sqlstr, objConnection)
            Dim dr1 As MySql.Data.MySqlClient.MySqlDataReader = cb1.ExecuteReader()

            For i As Integer = 0 To nrighe - 1
                If Not dr1.Read() Then Exit For
                ' Unlike filtroanno, the raw year value is added rather than its string form, so
                ' each item keeps the type the reader returns.
                ComboBox1.Items.Add(dr1.Item(0))
            Next
            dr1.Close()

            ' Setting Text instead of SelectedIndex shows a prompt and leaves no year selected.
            ' When the count is zero, the combo is disabled and shows a notice that no DDT has
            ' been issued.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True

        Else
            ComboBox1.Text = "Nessun DDT emesso"
            ComboBox1.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
Error_Handler:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
        IO.File.AppendAllText((Application.StartupPath()) & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        If objConnection IsNot Nothing AndAlso objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Reloads ComboBox5 with every CodInterno from Materiale. The list is cleared first, so
    ''' repeated calls refresh it rather than duplicate it.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Error_Handler
        Dim cb As MySql.Data.MySqlClient.MySqlCommand
        Dim dr As MySql.Data.MySqlClient.MySqlDataReader
        Dim nrighe As Integer

        'Pulisco le combobox
        ComboBox5.Items.Clear()


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        'Carico la combobox dei codici materiali
        Dim sqlstr As String = "SELECT count(*) FROM Materiale"
        cb = New MySql.Data.MySqlClient.MySqlCommand(sqlstr, objConnection)

        dr = cb.ExecuteReader()
        dr.Read()
        nrighe = dr.Item(0)
        dr.Close()

        ' With zero materials the combo stays empty, and the second query is never run.
        If nrighe > 0 Then
            sqlstr = "SELECT CodInterno FROM Materiale"
            Dim cb1 As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sqlstr, objConnection)
            Dim dr1 As MySql.Data.MySqlClient.MySqlDataReader = cb1.ExecuteReader()


            For i As Integer = 0 To nrighe - 1
                If Not dr1.Read() Then Exit For
                ComboBox5.Items.Add(dr1.Item(0))
            Next
            dr1.Close()

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
Error_Handler:
        MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbNewLine + "Contattare il Fornitore del Software per segnalare l'errore.")
        IO.File.AppendAllText((Application.StartupPath()) & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        If objConnection IsNot Nothing AndAlso objConnection.State <> ConnectionState.Closed Then
            objConnection.Close()
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' The parameters have no declared type, so they arrive as Object. They are added in order, so
    ''' combo index 0 is iva1 and index 3 is iva4, and that index can be matched to the FIVA field
    ''' with the same number.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4) 'Prende in input i 4 valori dell'iva
        ComboBox3.Items.Clear()
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        'Carico per uso futuro il valore delle percentuali per ottimizzare i campi
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub


End Class
