' Sets up an order-viewing form: on load it puts "0,00" placeholders into a four-row VAT grid and
' a one-row totals grid, then calls loaders that fill combo boxes from the database. Each database
' loader uses the same pattern on the shared objConnection: open it if closed, run a count(*)
' query, read exactly that many rows from a second query, then close the connection. Load,
' riempianni and riempicodici each end in an On Error block that shows a message and appends a
' line to Error.log in the application folder. riempiiva fills a rate combo from four given values
' and keeps the same values in fields.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class VisualOrdinazione
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls declared WithEvents so that handlers can bind to them with Handles; ComboBox10
    ''' receives the order years and ComboBox6 the ARTIVA values.
    ''' </summary>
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
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column16 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown

    Private Sub VisualOrdinazione_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        ' Four rows are added so that indexes 0 to 3 exist before the loop below writes into them.
        DataGridView2.Rows.Add(4)
        ''''CARICO LE CELLE DELLA GRIGLIA IVA con i valori ARTIVA
        Dim i As Integer
        For i = 0 To 3
            ' Amounts are stored as text with a comma decimal separator, matching the "0,00"
            ' defaults used across the form.
            DataGridView2.Rows(i).Cells(0).Value = "0,00"

            If i = 0 Then
                ' Each row's rate label comes from the matching IVA text box on Principale with
                ' "%" appended, so "22" becomes "22%".
                DataGridView2.Rows(i).Cells(1).Value = Principale.IVA1.Text & "%"
            ElseIf i = 1 Then
                DataGridView2.Rows(i).Cells(1).Value = Principale.IVA2.Text & "%"
            ElseIf i = 2 Then
                DataGridView2.Rows(i).Cells(1).Value = Principale.IVA3.Text & "%"
            ElseIf i = 3 Then
                DataGridView2.Rows(i).Cells(1).Value = Principale.IVA4.Text & "%"
            End If

            DataGridView2.Rows(i).Cells(2).Value = "0,00"
            DataGridView2.Rows(i).Cells(3).Value = "0,00"

        Next


        ' The totals grid has a single row; cells 0 and 1 start at "0,00".
        DataGridView3.Rows.Add(1)
        ''CARICO LE CELLE DELLA GRIGLIA del Totale


        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' Any exception raised in these loaders, which have no handler of their own, jumps to
        ' ErrorHandler below and skips the remaining calls and text-box defaults.
        riempiartiva()

        filtroanno()

        riempiGRIGLIAfatture()

        riempicomboclienti()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 starts at "1", while the other amount boxes start at "0,00".
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"


' Execution also reaches this label after a normal run; Err.Number is then 0 and nothing happens.
ErrorHandler:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line records the day, month and year, the hour and minute, the error number
            ' and description, and the form name.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If

    End Sub

    Private Sub filtroanno()
        ' The connection is opened only if closed, but it is closed again at the end, so callers
        ' cannot expect it to stay open afterwards.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlCommand
        Dim objDataReader As OleDbDataReader


        Dim count As Integer
        '''''''' recupera il rapporto
        sqlCommand = "SELECT count(*) FROM (SELECT distinct(Anno) FROM Ordinazioni)"

        ' The count of distinct years, taken through a derived table, sets how many rows the loop
        ' below reads.
        Dim objCommand = New OleDbCommand(sqlCommand, objConnection)
        objDataReader = objCommand.ExecuteReader()

        objDataReader.Read()
        count = objDataReader(0)
        objDataReader.Close()
        ' With no orders the combo stays empty and SelectedIndex is not set, since setting index 0
        ' on an empty list would throw.
        If count <> 0 Then

            ' Descending order puts the newest year first, so SelectedIndex = 0 below selects the
            ' most recent year.
            sqlCommand = "SELECT distinct(Anno) FROM Ordinazioni ORDER BY ANNO DESC"
            Dim dataview As New OleDbCommand(sqlCommand, objConnection)
            Dim dataview1 As OleDbDataReader
            dataview1 = dataview.ExecuteReader

            For I As Integer = 0 To count - 1

                ' Each pass reads one row; the loop runs exactly count times rather than until
                ' Read returns False.
                dataview1.Read()
                ComboBox10.Items.Add(dataview1(0).ToString)

            Next

            dataview1.Close()

            ComboBox10.SelectedIndex = 0
        End If


        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If

    End Sub

    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlCommand
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader
        Dim objCommand2 As OleDbCommand
        Dim objDataReader2 As OleDbDataReader

        Dim risultatoricerca As String
        Dim Count As Integer
        ' The row count decides how many ARTIVA values are read; if it is zero the combo gets
        ' nothing.
        sqlCommand = "SELECT count(*) FROM ARTIVA "
        objCommand2 = New OleDbCommand(sqlCommand, objConnection)
        objDataReader2 = objCommand2.ExecuteReader
        objDataReader2.Read()
        Count = objDataReader2(0)
        objDataReader2.Close()

        ' The reader is opened even when Count is 0, and it is closed either way after the guard.
        sqlCommand = "SELECT ARTIVA FROM ARTIVA "
        objCommand = New OleDbCommand(sqlCommand, objConnection)
        objDataReader = objCommand.ExecuteReader
        If Count > 0 Then
            For i As Integer = 0 To Count - 1
                objDataReader.Read()
                risultatoricerca = objDataReader(0).ToString
                ComboBox6.Items.Add(risultatoricerca)
            Next
        End If
        objDataReader.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If

    End Sub

    ''' <summary>
    ''' Only delegates to riempianni; the year combo is the only thing it fills.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()

    End Sub
    Private Sub riempianni()

        On Error GoTo ErrorHandler

        Dim sqlCommand As String
        Dim objDataReader As OleDbDataReader
        Dim objCommand As OleDbCommand
        Dim ncmd As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ncmd.Connection = objConnection
        Dim numeroanncount As Integer
        ' Same distinct-year count as filtroanno, here bounding the fill of ComboBox1.
        sqlCommand = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM Ordinazioni)"
        objCommand = New OleDbCommand(sqlCommand, objConnection)
        objDataReader = objCommand.ExecuteReader()
        objDataReader.Read()
        numeroanncount = objDataReader(0)
        objDataReader.Close()
        ' Clearing first lets this method run again without duplicating years.
        ComboBox1.Items.Clear()
        If numeroanncount <> 0 Then
            ' There is no ORDER BY, so years appear in whatever order the provider returns, unlike
            ' ComboBox10.
            sqlCommand = "SELECT Anno FROM (SELECT DISTINCT Anno FROM Ordinazioni)"

            Dim dataview As New OleDbCommand(sqlCommand, objConnection)
            Dim dataview1 As OleDbDataReader

            dataview1 = dataview.ExecuteReader

            For I As Integer = 0 To numeroanncount - 1

                dataview1.Read()
                ' Values are added as returned from the reader, not converted to strings.
                ComboBox1.Items.Add(dataview1(0))
            Next

            dataview1.Close()

            ' The placeholder text prompts for a choice without selecting an item; with no orders
            ' the combo is disabled and shows a notice instead.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna ordinazioni emessa"
            ComboBox1.Enabled = False

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If


ErrorHandler:

        If Err.Number <> 0 Then
            ' An error may have skipped the normal close above, so the connection is closed here
            ' before reporting.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If
    End Sub


    Private Sub riempicodici()
        On Error GoTo ErrorHandler
        ' Cleared before querying so that repeated calls rebuild the list of internal codes.
        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sqlCommand As String
        Dim objDataReader As OleDbDataReader
        Dim objCommand As OleDbCommand
        Dim count As Integer


        ' Counts all Materiale rows; the loop below then reads that many CodInterno values.
        sqlCommand = "SELECT count(*) FROM Materiale"
        objCommand = New OleDbCommand(sqlCommand, objConnection)

        objDataReader = objCommand.ExecuteReader()

        objDataReader.Read()
        count = objDataReader(0)
        objDataReader.Close()


        If count > 0 Then
            sqlCommand = "SELECT CodInterno FROM Materiale"
            Dim dataview As New OleDbCommand(sqlCommand, objConnection)
            Dim dataview1 As OleDbDataReader
            dataview1 = dataview.ExecuteReader

            For i As Integer = 0 To count - 1

                dataview1.Read()
                ComboBox5.Items.Add(dataview1(0))

            Next

            dataview1.Close()


        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

ErrorHandler:

        If Err.Number <> 0 Then
            ' As in riempianni, the connection is closed if the error left it open.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number & " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else

        End If
    End Sub

    ''' <summary>
    ''' Parameters have no declared type, so any values are accepted and stored unchanged.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1, ByVal iva2, ByVal iva3, ByVal iva4)
        ComboBox3.Items.Clear()
        ' Items are added in the order iva1 to iva4, so combo index 0 matches FIVA1 and index 3
        ' matches FIVA4.
        ComboBox3.Items.Add(iva1)
        ComboBox3.Items.Add(iva2)
        ComboBox3.Items.Add(iva3)
        ComboBox3.Items.Add(iva4)
        ' The same four values are also kept in FIVA1 to FIVA4, separate from the combo's items.
        FIVA1 = iva1
        FIVA2 = iva2
        FIVA3 = iva3
        FIVA4 = iva4
    End Sub

End Class
