' Prepares the form's controls when it loads. First it seeds two totals grids with "0,00" cells
' and the four rates read from Principale. It then fills the supplier, material-code, unit,
' payment, rate, ARTIVA, numbering and year lists, and finally adjusts the form to the value of
' Principale.TextBox7. The database fills share objConnection: each opens it if it is closed,
' counts rows with one query, then reads exactly that many rows with a second query. The supplier
' fill also builds CLIENTE so that a ComboBox8 index leads to a supplier ID. Fills using On Error
' GoTo report failures in a message box and in Error.log.
Imports MySql.Data.MySqlClient
Imports System.IO

Partial Public Class zDelFatturaR
    Inherits System.Windows.Forms.Form

    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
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
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox

    Private Sub zDelFatturaR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Adds one row per rate: columns 0, 2 and 3 start at "0,00", with a comma as the decimal
        ' separator, and column 1 holds the rate text plus "%", so a rate text of 22 shows as 22%.
        DataGridView2.Rows.Add(4) 'aggiungo 4 righe
        Dim a As Integer
        For a = 0 To 3
            DataGridView2.Rows(a).Cells(0).Value = "0,00"
            Select Case a
                Case 0
                    DataGridView2.Rows(a).Cells(1).Value = Principale.IVA1.Text & "%"
                Case 1
                    DataGridView2.Rows(a).Cells(1).Value = Principale.IVA2.Text & "%"
                Case 2
                    DataGridView2.Rows(a).Cells(1).Value = Principale.IVA3.Text & "%"
                Case 3
                    DataGridView2.Rows(a).Cells(1).Value = Principale.IVA4.Text & "%"
            End Select
            DataGridView2.Rows(a).Cells(2).Value = "0,00"
            DataGridView2.Rows(a).Cells(3).Value = "0,00"
        Next

        ' The second grid gets a single row with two zero cells.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        ' riempiartiva closes the connection when it finishes, so the fills after it depend on
        ' each reopening it after checking State.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        ' The same four rate texts used for the grid rows go to riempiiva, keeping ComboBox3 and
        ' FIVA1 to FIVA4 in step with DataGridView2.
        riempiiva(Principale.IVA1.Text, Principale.IVA2.Text, Principale.IVA3.Text, Principale.IVA4.Text)
        riempiartiva()
        riempicombonumerazione()
        riempicombofatture()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        ' TextBox10 starts at "1" while the other amount boxes start at "0,00".
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"

        ' Runs after riempicombonumerazione, so the visibility it sets on ComboBox10 applies to a
        ' list that is already filled.
        controllomoduloPLUS()


    End Sub

    ''' <summary>
    ''' Offers five numbering choices, the first a single space, and selects that first entry.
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
    ''' Declared without a return type, so it returns the Fornitori row count as an Object. It opens
    ''' the connection if needed and leaves it open; only the reader is closed.
    ''' </summary>
    Function NumeroClienti()
        Dim objCmd As MySqlCommand
        Dim Datareader As MySqlDataReader
        Dim Am As Integer = 0
        Dim sSQL
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        sSQL = "SELECT Count(*) FROM Fornitori"
        objCmd = New MySqlCommand(sSQL, objConnection)
        Datareader = objCmd.ExecuteReader
        Datareader.Read()
        Am = Datareader.Item(0)
        Datareader.Close()

        Return Am
    End Function

    ''' <summary>
    ''' Only the exact texts "SI" and "NO" have an effect. Any other value leaves TextBox11's
    ''' MaxLength, Label33, ComboBox10 and the title as they already were.
    ''' </summary>
    Private Sub controllomoduloPLUS()
        If Principale.TextBox7.Text = "SI" Then
            TextBox11.MaxLength = 200
            Label33.Visible = True
            ComboBox10.Visible = True
            Me.Text = "Elimina Fattura Registrata Plus"
        End If
        If Principale.TextBox7.Text = "NO" Then
            TextBox11.MaxLength = 36
            Label33.Visible = False
            ComboBox10.Visible = False
            Me.Text = "Elimina Fattura Registrata"
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox6 with the ARTIVA column without clearing it first. There is no error handler,
    ''' so a failing query propagates to the Load handler.
    ''' </summary>
    Private Sub riempiartiva()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSQL
        Dim objCmd, objCmdd As MySqlCommand
        Dim Datareader, Datareaderd As MySqlDataReader
        Dim Dato As String


        ' The count fixes how many rows the loop reads: a count of 3 reads rows 0 to 2 of the
        ' second query.
        sSQL = "SELECT count(*) FROM ARTIVA "
        objCmdd = New MySqlCommand(sSQL, objConnection)
        Datareaderd = objCmdd.ExecuteReader
        Datareaderd.Read()
        Dim numero As Integer = Datareaderd.Item(0)
        Datareaderd.Close()

        sSQL = "SELECT ARTIVA FROM ARTIVA "
        objCmd = New MySqlCommand(sSQL, objConnection)
        Datareader = objCmd.ExecuteReader
        If numero > 0 Then
            Dim v0 As Integer
            For v0 = 0 To numero - 1
                Datareader.Read()
                Dato = Datareader.Item(0).ToString
                ComboBox6.Items.Add(Dato)
            Next
        End If
        Datareader.Close()

        ' Closing here is why the later fills must reopen the connection themselves.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


    End Sub

    ''' <summary>
    ''' Year selection is the only step, so this just delegates to riempianni.
    ''' </summary>
    Private Sub riempicombofatture()
        riempianni()
    End Sub

    ''' <summary>
    ''' Lists each distinct Anno of FattureR rows whose Numerazione is empty, and enables or
    ''' disables the invoice combos depending on whether any exist.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo errore

        Dim ComandoSql2 As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ComandoSql2.Connection = objConnection

        ' Counts the distinct years through the derived table T1. The next query selects the same
        ' set, so reading numero rows consumes exactly that result.
        Dim sSQL As String = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM FattureR WHERE Numerazione='') as T1"
        Dim objCmd As MySqlCommand
        Dim Datareader As MySqlDataReader
        objCmd = New MySqlCommand(sSQL, objConnection)
        Datareader = objCmd.ExecuteReader
        Datareader.Read()
        Dim numero As Integer = Datareader.Item(0)
        Datareader.Close()

        ' Cleared before the count is tested, so an empty result leaves no stale years behind.
        ComboBox1.Items.Clear()

        ' With no years, ComboBox1, ComboBox9 and ComboBox7 are disabled and ComboBox1 shows a
        ' message instead of a prompt.
        If numero <> 0 Then

            sSQL = "SELECT Anno FROM (SELECT DISTINCT Anno FROM FattureR WHERE Numerazione='') as T1"
            Dim objCmdd As MySqlCommand = New MySqlCommand(sSQL, objConnection)
            Dim Datareaderd As MySqlDataReader = objCmdd.ExecuteReader

            Dim k As Integer
            For k = 0 To numero - 1
                Datareaderd.Read()
                ComboBox1.Items.Add(Datareaderd.Item(0))

            Next
            Datareaderd.Close()

            ' Setting Text after filling the items shows a prompt without selecting any year.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
            ComboBox9.Enabled = True
            ComboBox7.Enabled = True
        Else
            ComboBox1.Text = "Nessuna fattura registrata"
            ComboBox1.Enabled = False
            ComboBox9.Enabled = False
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
' Errors are shown to the user and appended to Error.log in the program folder. Execution jumps
' here past the close above, so the reader and the connection are closed here.
errore:
        If Datareader IsNot Nothing AndAlso Not Datareader.IsClosed Then Datareader.Close()
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & _
                    " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox5 with every CodEsterno of Materiale, using the same count-then-read pattern.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo errore
        ComboBox5.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sSQL As String = "SELECT count(*) FROM Materiale"
        Dim objCmd As MySqlCommand
        Dim Datareader As MySqlDataReader
        objCmd = New MySqlCommand(sSQL, objConnection)
        Datareader = objCmd.ExecuteReader
        Datareader.Read()
        Dim numero As Integer = Datareader.Item(0)
        Datareader.Close()

        If numero > 0 Then
            sSQL = "SELECT CodEsterno FROM Materiale"
            Dim objCmdd As MySqlCommand = New MySqlCommand(sSQL, objConnection)
            Dim Datareaderd As MySqlDataReader = objCmdd.ExecuteReader
            Dim k As Integer
            For k = 0 To numero - 1
                Datareaderd.Read()
                ComboBox5.Items.Add(Datareaderd.Item(0))
            Next
            Datareaderd.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
' Unlike riempianni's handler, this one does not close the reader or the connection. Str puts a
' leading space before a positive number, so error 5 reads "Unexpected error 5".
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & _
                    " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else
        End If
    End Sub

    ''' <summary>
    ''' The parameters are untyped, so they arrive as Object. They are added in order, so ComboBox3
    ''' index 0 to 3 matches FIVA1 to FIVA4.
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

    ''' <summary>
    ''' Fills ComboBox8 with supplier names and CLIENTE with their IDs in the same order.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo errore

        ComboBox8.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim sSQL, RagSoc, Cognome, Nome As String
        Dim objCmd As MySqlCommand
        Dim Datareader As MySqlDataReader
        Dim Am, l As Integer

        sSQL = "SELECT count(*) FROM Fornitori"
        objCmd = New MySqlCommand(sSQL, objConnection)
        Datareader = objCmd.ExecuteReader
        Datareader.Read()
        Am = Datareader.Item(0)
        Datareader.Close()

        If Am > 0 Then
            ' The ORDER BY keeps the list alphabetical by company name, then by surname and first
            ' name; CLIENTE follows the same order.
            sSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim objCmdd As MySqlCommand = New MySqlCommand(sSQL, objConnection)
            Dim Datareaderd As MySqlDataReader = objCmdd.ExecuteReader
            Dim k As Integer
            ' ReDim with Am gives indices 0 to Am, one more than the rows read. With Am = 2, slots
            ' 0 and 1 get IDs and slot 2 keeps its default.
            ReDim CLIENTE(Am)
            For k = 0 To Am - 1
                Datareaderd.Read()
                RagSoc = Datareaderd.Item(1).ToString
                Cognome = Datareaderd.Item(2).ToString
                Nome = Datareaderd.Item(3).ToString
                ' A supplier with a company name shows as "RagSoc (Cognome Nome)". Without one,
                ' the entry is just "Cognome Nome".
                If RagSoc <> "" Then
                    ComboBox8.Items.Add(RagSoc & " (" & Cognome & " " & Nome & ")")
                Else
                    ComboBox8.Items.Add(Cognome & " " & Nome)
                End If

                ' Filled in the same pass as the combo item, so CLIENTE(k) is the ID of ComboBox8
                ' item k.
                CLIENTE(k) = Datareaderd.Item(0)

            Next
            Datareaderd.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & _
                    " in Form " & Me.Name.ToString & vbNewLine & "Contattare il Fornitore del Software per segnalare l'errore.")
            ' Each log line is day/month/year with no zero padding, then " Ora:" hour:minute, the
            ' error number, Erl, the form name and the description, ending with a newline.
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)

        Else
        End If
    End Sub

End Class
