' Sets up an entry form for a DDT document: on load it fills two grids with zero totals and fills
' the combo boxes from the Fornitori and Materiale tables and from fixed lists, then proposes the
' next document number. Every database helper uses the shared objConnection and opens it if it is
' closed; riempicodici and riempicomboclienti close it again, while numerofattura and
' NumeroClienti leave it open. The form-level CLIENTE array is filled in the same order as
' ComboBox1, so an item's index in ComboBox1 is also its index in CLIENTE. numerofattura must run
' after riempicombonumerazione, because it filters on the text of ComboBox7.
Imports System.IO

Partial Public Class InsDDT
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' Series selector; its current text is passed as the Numerazione parameter, so each series
    ''' keeps its own numbering within a year.
    ''' </summary>
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox

    Private Sub InsDDT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error GoTo Kill

        ' Four summary rows, one per rate label; columns 0, 2 and 3 start at the comma-decimal
        ' text "0,00", and column 1 holds the label.
        DataGridView2.Rows.Add(4)
        For I As Integer = 0 To 3
            DataGridView2.Rows.Item(I).Cells(0).Value = "0,00"
            Select Case I
                Case 0
                    DataGridView2.Rows.Item(I).Cells(1).Value = "Esente"
                Case 1
                    DataGridView2.Rows.Item(I).Cells(1).Value = "4%"
                Case 2
                    DataGridView2.Rows.Item(I).Cells(1).Value = "10%"
                Case 3
                    DataGridView2.Rows.Item(I).Cells(1).Value = "20%"
            End Select
            DataGridView2.Rows.Item(I).Cells(2).Value = "0,00"
            DataGridView2.Rows.Item(I).Cells(3).Value = "0,00"
        Next
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows.Item(0).Cells(0).Value = "0,00"
        DataGridView3.Rows.Item(0).Cells(1).Value = "0,00"
        ' Order matters: the numbering combo is filled before numerofattura reads ComboBox7.Text
        ' to choose the series to count.
        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva()
        riempicombonumerazione()
        numerofattura()

        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
        ' Builds the date without zero padding, so a single-digit day or month appears as one
        ' digit.
        TextBox2.Text = DateTime.Today.Day & "/" & DateTime.Today.Month & "/" & DateTime.Today.Year
        Exit Sub

' Shared error path: any failure in the steps above jumps here, shows the error number and appends
' a line to Error.log in the application folder with the time, error number, Erl value, form name
' and description.
Kill:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub

    Private Sub riempicombonumerazione()

        ComboBox7.Items.Clear()
        ' The blank entry is a series of its own; DDT rows whose Numerazione is " " are numbered
        ' apart from A to D.
        ComboBox7.Items.Add(" ")
        ComboBox7.Items.Add("A")
        ComboBox7.Items.Add("B")
        ComboBox7.Items.Add("C")
        ComboBox7.Items.Add("D")

        ' The index comes from the caret position of the combo's edit text, so which entry is
        ' selected depends on that value; a caret at 0 selects the blank series.
        ComboBox7.SelectedIndex = ComboBox7.SelectionStart

    End Sub

    ''' <summary>
    ''' Counts the Fornitori rows through a single-value reader and returns the count, leaving the
    ''' connection open.
    ''' </summary>
    Function NumeroClienti()

        Dim conteggio As Integer = 0

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        Dim sSQL_C_O As Object
        sSQL_C_O = "SELECT Count(*) FROM Fornitori"
        Dim cmdOledb_C_O As New OleDb.OleDbCommand(sSQL_C_O, objConnection)
        Dim drOledb_C_O As OleDb.OleDbDataReader = cmdOledb_C_O.ExecuteReader()
        drOledb_C_O.Read()
        conteggio = CInt(drOledb_C_O.Item(0))
        drOledb_C_O.Close()

        Return conteggio
    End Function

    ''' <summary>
    ''' Proposes the next number for the current year and selected series: 0 when no DDT matches,
    ''' otherwise MAX(numero), plus one. With stored numbers 3 and 7, the count is 2, the max is 7
    ''' and TextBox1 shows 8; with no rows it shows 1.
    ''' </summary>
    Private Sub numerofattura()
        On Error GoTo Kill
        Dim sSQL As String
        Dim Anno As Integer = DateTime.Now.Date.Year
        Dim cmdOledb As OleDb.OleDbCommand
        Dim drOledb As OleDb.OleDbDataReader
        Dim numfat As Integer

        Dim RecordCount As Object

        Dim comando As New OleDb.OleDbCommand

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If

        comando.Connection = objConnection

        ' The year is joined into the SQL text, while the series goes through a positional "?"
        ' parameter; OleDb matches parameters by order, not by the "@Numerazione" name.
        sSQL = "SELECT count(*) FROM DDT WHERE Anno=" & Anno & " AND Numerazione=?"
        cmdOledb = New OleDb.OleDbCommand(sSQL, objConnection)
        cmdOledb.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
        drOledb = cmdOledb.ExecuteReader()
        drOledb.Read()
        RecordCount = drOledb.Item(0)
        drOledb.Close()
        ' Checking the count first avoids the MAX query on an empty set, where MAX returns NULL
        ' and CInt of DBNull would raise an error.
        If RecordCount = 0 Then
            numfat = CInt(RecordCount)
        Else


            sSQL = "SELECT max(numero) FROM DDT WHERE Anno=" & Anno & " AND Numerazione=?"
            cmdOledb = New OleDb.OleDbCommand(sSQL, objConnection)
            cmdOledb.Parameters.AddWithValue("@Numerazione", ComboBox7.Text)
            drOledb = cmdOledb.ExecuteReader()
            drOledb.Read()
            ' Gaps are not reused: the next number follows the highest stored one, not the row
            ' count.
            numfat = CInt(drOledb.Item(0))
            drOledb.Close()
        End If
        TextBox1.Text = numfat + 1

        Exit Sub

Kill:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If

    End Sub


    ''' <summary>
    ''' Loads every CodInterno from Materiale into ComboBox5. It first counts the rows, then reads
    ''' exactly that many records from a second query, and closes the connection at the end.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Kill
        ComboBox5.Items.Clear()

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim counteColonne As Integer
        Dim sSQL As String
        Dim cmdOledb As OleDb.OleDbCommand
        Dim drOledb As OleDb.OleDbDataReader


        sSQL = "SELECT count(*) FROM Materiale"
        cmdOledb = New OleDb.OleDbCommand(sSQL, objConnection)
        drOledb = cmdOledb.ExecuteReader
        drOledb.Read()
        counteColonne = drOledb.Item(0)
        drOledb.Close()
        ' An empty table skips the second query and leaves ComboBox5 empty.
        If counteColonne > 0 Then
            '''' legge la colonne CodInterno        
            'e salva il riferimento colonna
            sSQL = "SELECT CodInterno FROM Materiale"

            'Apre la tabella
            cmdOledb = New OleDb.OleDbCommand(sSQL, objConnection)
            drOledb = cmdOledb.ExecuteReader

            'ora le lee tutte con un for-next 

            For i As Integer = 0 To counteColonne - 1
                drOledb.Read()
                ComboBox5.Items.Add(drOledb.Item(0))

            Next


            'Chiude la Tabella

            drOledb.Close()
        End If

        ' The connection is closed only on the success path; the error path jumps past this.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        Exit Sub

Kill:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Rate choices without the "%" sign used in the grid labels; "Esente" is preselected. The list
    ''' is not cleared first, so each call appends another set.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add("Esente")
        ComboBox3.Items.Add("4")
        ComboBox3.Items.Add("10")
        ComboBox3.Items.Add("20")
        ComboBox3.SelectedItem = "Esente"
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with one label per Fornitori row, sorted by RagioneSociale, Cognome and
    ''' Nome, and fills CLIENTE with the matching IDs at the same positions.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Kill
        ComboBox1.Items.Clear()

        If (objConnection.State = ConnectionState.Closed) Then
            objConnection.Open()
        End If
        Dim countercolonne As Integer
        Dim sSQL As String
        Dim cmdOledb As OleDb.OleDbCommand
        Dim drOledb As OleDb.OleDbDataReader


        sSQL = "SELECT count(*) FROM Fornitori"
        cmdOledb = New OleDb.OleDbCommand(sSQL, objConnection)
        drOledb = cmdOledb.ExecuteReader
        drOledb.Read()
        countercolonne = drOledb.Item(0)
        drOledb.Close()


        If countercolonne > 0 Then
            '''' legge la colonne RagioneSociale        
            'e salva il riferimento colonna
            sSQL = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"

            'Apre la tabella
            cmdOledb = New OleDb.OleDbCommand(sSQL, objConnection)
            drOledb = cmdOledb.ExecuteReader

            'ora le lee tutte con un for-next 

            ReDim CLIENTE(countercolonne - 1)
            For i As Integer = 0 To countercolonne - 1
                drOledb.Read()
                ' A record with RagioneSociale "X", Cognome "Y" and Nome "Z" is shown as "X (Y
                ' Z)"; with an empty RagioneSociale it is shown as "Y Z".
                If drOledb.Item(1).ToString <> "" Then
                    ComboBox1.Items.Add(drOledb.Item(1) & " (" & drOledb.Item(2) & " " & drOledb.Item(3) & ")")
                Else
                    ComboBox1.Items.Add(drOledb.Item(2) & " " & drOledb.Item(3))
                End If
                CLIENTE(i) = CInt(drOledb.Item(0))


            Next


            'Chiude la Tabella

            drOledb.Close()
        End If

        ' Closes the shared connection so that later helpers reopen it on demand.
        If (objConnection.State = ConnectionState.Open) Then
            objConnection.Close()
        End If

        Exit Sub

Kill:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitori del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

End Class
