' Code-behind of the form used to edit a fiscal receipt, which fills its grids and pick lists from
' an Access database when it opens. The Load handler puts zeroed rows into the two grids and then
' calls the fill routines in a fixed order. Each routine shares objConnection: it opens the
' connection only if it is closed, counts rows with a COUNT(*) query, reads exactly that many rows
' with a second query, and closes the connection again. Errors go through On Error GoTo to a label
' that shows a message box and appends a line to Error.log next to the executable. The four VAT
' rates come from Principale and are kept both in ComboBox3 and in the FIVA fields.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class ModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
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
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' The database path is read from Principale.TextBox5 once, when the form instance is built, so
    ''' changing that box later has no effect on this instance. Every routine here shares this one
    ''' connection.
    ''' </summary>
    Private objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")
    ''' <summary>
    ''' These hold the four VAT rates as whole numbers and are set only by riempiiva.
    ''' </summary>
    Dim FIVA1 As Integer, FIVA2 As Integer, FIVA3 As Integer, FIVA4 As Integer

    Private Sub ModRicevutaFiscale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error in the steps below, including one raised inside a called routine that
        ' has no handler of its own, jumps to A and skips the rest. A clean run also falls through
        ' to A, but Err.Number is then 0 and nothing is reported.
        On Error GoTo A
        ' Adds one row per VAT rate. Columns 0, 2 and 3 start at "0,00" with a comma decimal, and
        ' column 1 shows the rate followed by a percent sign, so a rate text of "10" shows as
        ' "10%".
        DataGridView2.Rows.Add(4)
        Dim i2 As Integer
        For i2 = 0 To 3
            DataGridView2.Rows(i2).Cells(0).Value = "0,00"
            Select Case i2
                Case 0
                    DataGridView2.Rows(i2).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(i2).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(i2).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(i2).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(i2).Cells(2).Value = "0,00"
            DataGridView2.Rows(i2).Cells(3).Value = "0,00"
        Next
        ' Adds the single row of the summary grid, whose two cells start at zero.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"
        ' The lists are filled before the totals are reset and before controllomoduloPLUS sets the
        ' description length and title, which runs last.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombofatture()
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        controllomoduloPLUS()
A:
        ' A nonzero error number counts as True here, so only a real error reaches the report
        ' below.
        If Err.Number Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PERCORSOERRORE As String = (Application.StartupPath & "\Error.log")
            ' The log line has the day, month, year, hour and minute without zero padding, then
            ' the error number, Err.Erl and the description.
            File.AppendAllText(PERCORSOERRORE, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub


    ''' <summary>
    ''' Returns the number of rows in Anagrafica. The function has no declared type, so the count
    ''' comes back boxed as Object. It opens the connection if needed but leaves it open afterwards.
    ''' </summary>
    Public Function NumeroClienti()
        Dim Tot_Clienti As Integer = 0
        Dim Comando_SQL
        Dim Comando_DB As OleDbCommand
        Dim Lettore_DB As OleDbDataReader

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Comando_SQL = "SELECT Count(*) FROM Anagrafica"
        Comando_DB = New System.Data.OleDb.OleDbCommand(Comando_SQL, objConnection)
        Lettore_DB = Comando_DB.ExecuteReader()
        Lettore_DB.Read()
        ' The count is in the first column of the one row returned and is converted implicitly to
        ' Integer.
        Tot_Clienti = Lettore_DB(0)
        Lettore_DB.Close()
        Return Tot_Clienti
    End Function

    ''' <summary>
    ''' With "SI" the description box allows 200 characters and the title gets "Plus". With "NO" it
    ''' allows 36. Any other value leaves both the limit and the title unchanged.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Me.Text = "Modifica Ricevuta Fiscale Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Me.Text = "Modifica Ricevuta Fiscale"
        End If


    End Sub

    ''' <summary>
    ''' Fills ComboBox6 with the ARTIVA column in two passes: it counts first, then reads that many
    ''' rows. With no handler of its own, any error goes up to the caller's handler.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Comando_SQL

        Dim Totale As Integer
        Comando_SQL = "SELECT count(*) FROM ARTIVA "
        Dim comando_db = New OleDb.OleDbCommand(Comando_SQL, objConnection)
        Dim letto = comando_db.ExecuteReader
        letto.Read()
        Totale = letto(0)
        letto.Close()

        Comando_SQL = "SELECT ARTIVA FROM ARTIVA "
        Dim comando = New OleDb.OleDbCommand(Comando_SQL, objConnection)
        Dim Lettore As OleDbDataReader
        Dim i As Integer
        Dim Str As String

        Lettore = comando.ExecuteReader

        ' When the count is 0 the reader is never closed here; closing the connection below closes
        ' it.
        If Totale > 0 Then
            For i = 0 To Totale - 1
                Lettore.Read()
                Str = Lettore.Item(0).ToString

                ' The items are appended without clearing the list first, so calling this again
                ' would duplicate the entries.
                ComboBox6.Items.Add(Str)
            Next i
            Lettore.Close()
        End If


        ' The connection is closed so the next fill routine finds it closed and opens it again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
    End Sub

    Private Sub riempicombofatture()
        riempianni()
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with each distinct Anno in RicevuteFiscali. The outer SELECT over the
    ''' DISTINCT subquery counts years rather than receipts, so 3 distinct years give Totale = 3 and
    ''' three items.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo A

        Dim comando_sql_2 As String
        Dim Totale As Integer
        Dim comando_db_2 As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        comando_db_2.Connection = objConnection
        comando_sql_2 = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM RicevuteFiscali)"
        Dim comando = New OleDb.OleDbCommand(comando_sql_2, objConnection)
        Dim letto = comando.ExecuteReader
        letto.Read()
        Totale = letto(0)
        letto.Close()

        ' The list is cleared before refilling, so repeated calls do not stack up duplicate years.
        ComboBox1.Items.Clear()
        If Totale <> 0 Then
            comando_sql_2 = "SELECT Anno FROM (SELECT DISTINCT Anno FROM RicevuteFiscali)"
            Dim comando_2 = New OleDb.OleDbCommand(comando_sql_2, objConnection)
            Dim Lettore_2 As OleDbDataReader
            Dim i As Integer

            Lettore_2 = comando_2.ExecuteReader
            For i = 0 To Totale - 1
                Lettore_2.Read()
                ComboBox1.Items.Add(Lettore_2.Item(0))

            Next i
            Lettore_2.Close()
            ' With at least one year, the box shows a prompt and is enabled. With none, it shows a
            ' notice and is disabled so no year can be chosen.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessuna ric. fisc. emessa"
            ComboBox1.Enabled = False
        End If

        ' On the normal path the connection is closed here, and control then falls into A with no
        ' error set.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()

        End If
A:
        If Err.Number Then
            ' Closing the connection also closes any reader still open on it.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PERCORSOERRORE As String = (Application.StartupPath & "\Error.log")
            File.AppendAllText(PERCORSOERRORE, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub


    ''' <summary>
    ''' Fills ComboBox5 with the CodInterno of every row in Materiale, using the same
    ''' count-then-read pattern. The list is cleared first.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo A
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim Comando_SQL As String
        Dim Lettore_DB As OleDbDataReader
        Dim Totale_Codici As Integer
        Comando_SQL = "SELECT count(*) FROM Materiale"
        Dim Comando_DB = New OleDb.OleDbCommand(Comando_SQL, objConnection)
        Lettore_DB = Comando_DB.ExecuteReader
        Lettore_DB.Read()
        Totale_Codici = Lettore_DB(0)
        Lettore_DB.Close()

        If Totale_Codici > 0 Then
            Comando_SQL = "SELECT CodInterno FROM Materiale"
            Dim Comando_DB_2 As New OleDb.OleDbCommand(Comando_SQL, objConnection)
            Dim Lettore_DB_2 As OleDbDataReader
            Dim ii As Integer
            Lettore_DB_2 = Comando_DB_2.ExecuteReader
            For ii = 0 To Totale_Codici - 1
                Lettore_DB_2.Read()
                ComboBox5.Items.Add(Lettore_DB_2.Item(0))
            Next ii
            Lettore_DB_2.Close()
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
' This is reached both after a normal run, with Err.Number 0, and after an error.
A:
        If Err.Number Then
            ' Closing the connection here also releases any reader left open by the step that
            ' failed.
            If objConnection.State = ConnectionState.Open Then
                objConnection.Close()
            End If
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim PERCORSOERRORE As String = (Application.StartupPath & "\Error.log")
            File.AppendAllText(PERCORSOERRORE, Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Adds the four rates to ComboBox3 exactly as given, then converts each one to Integer for the
    ''' FIVA fields. A fractional rate is rounded to a whole number there, and text that is not
    ''' numeric raises an error that reaches Load's handler.
    ''' </summary>
    Private Sub riempiiva(ByVal iva1 As Object, ByVal iva2 As Object, ByVal iva3 As Object, ByVal iva4 As Object)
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
