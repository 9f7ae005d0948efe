' Fills this form's grids, combo boxes and default fields when it loads, reading lookup lists from
' a Jet database through one shared OLE DB connection. Each database loader opens that connection
' if it is closed, runs a COUNT(*) query, then runs a second query and reads exactly that many
' rows. On success each loader closes the connection again, so the next loader reopens it. IDs
' read while filling ComboBox8 are kept in CLIENTE at the same index as the combo item. Errors in
' the loaders are shown to the user and appended to Error.log in the startup folder.
Imports System.Data.OleDb
Imports System.IO
Partial Public Class DelDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built when the form instance is created, so Principale.TextBox5 must already hold the
    ''' database path at that moment. Every query in this form goes through this one connection.
    ''' </summary>
    Dim objConnection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Principale.TextBox5.Text & ";Persist Security Info=False")

    ''' <summary>
    ''' Holds the Fornitori ID for each ComboBox8 item at the same index, so a selected index can be
    ''' turned back into a record ID. It is resized in riempicomboclienti.
    ''' </summary>
    Dim CLIENTE() As Integer

    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents DataGridView3 As System.Windows.Forms.DataGridView
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextBox23 As System.Windows.Forms.TextBox
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TextBox25 As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TextBox26 As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Seeds the two grids with zeroed amounts, then runs the loaders in sequence and sets default
    ''' field values. The loaders with their own error handler report their failures themselves, so
    ''' those errors do not reach this handler.
    ''' </summary>
    Private Sub DelDDT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo Errore
        ' Four rows are added so that indices 0 to 3 exist for the loop, one per rate label set
        ' below.
        DataGridView2.Rows.Add(4)
        For i As Integer = 0 To 3
            ' Amounts are stored as text with a comma decimal separator, matching the other "0,00"
            ' defaults on this form.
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

        ' A single row of two zeroed amounts.
        DataGridView3.Rows.Add(1)
        DataGridView3.Rows(0).Cells(0).Value = "0,00"
        DataGridView3.Rows(0).Cells(1).Value = "0,00"

        riempicomboclienti()
        riempicodici()
        riempiMisura()
        riempiPagamento()
        riempiiva()
        riempicombofatture()
        riempicombonumerazione()

        ' TextBox10 starts at "1" while the other amount fields start at "0,00".
        TextBox12.Text = "0,00"
        TextBox14.Text = "0,00"
        TextBox10.Text = "1"
        TextBox15.Text = "0,00"
        TextBox16.Text = "0,00"
        TextBox17.Text = "0,00"
' Keeps the normal path from falling into the error handler below.
Exit Sub
Errore:
If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.NewLine & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")
            ' The log line holds day/month/year and hour:minute without zero padding, so 9:05 is
            ' written as 9:5. AppendAllText creates Error.log if it does not exist yet.
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & _
                                DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else
            ' Nessun Errore
End If
    End Sub

    ''' <summary>
    ''' Offers a blank entry plus A to D, with the blank entry selected by default.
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
    ''' Returns the row count of Fornitori as an untyped value, because the function has no As
    ''' clause. It opens the shared connection only if it is closed.
    ''' </summary>
    Function NumeroClienti()

        Dim NRec As Integer = 0
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim sql = "SELECT Count(*) FROM Fornitori"
        Dim cmd = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        Dim reader As System.Data.OleDb.OleDbDataReader = cmd.ExecuteReader()
        reader.Read()
        ' COUNT(*) returns a single row, and its only column is read here.
        NRec = reader.Item(0)
        reader.Close()

        NumeroClienti = NRec
    End Function



    ''' <summary>
    ''' Delegates to riempianni, which fills ComboBox1.
    ''' </summary>
    Private Sub riempicombofatture()

        riempianni()

    End Sub

    ''' <summary>
    ''' Fills ComboBox1 with the distinct Anno values found in DDT. If there are none, it disables
    ''' the combo and shows a message in its text.
    ''' </summary>
    Private Sub riempianni()
        On Error GoTo Errore
        Dim NRecAnni As Integer
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim objCommand As OleDbCommand
        Dim objDataReader As OleDbDataReader

        objCommand = New System.Data.OleDb.OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        ' The count of distinct years is taken over a subquery because Jet SQL has no
        ' COUNT(DISTINCT ...).
        sql = "SELECT count(*) FROM (SELECT DISTINCT Anno FROM DDT)"

        cmd = New OleDbCommand(sql, objConnection)
        objDataReader = cmd.ExecuteReader()
        objDataReader.Read()
        NRecAnni = objDataReader.Item(0)
        objDataReader.Close()
        ComboBox1.Items.Clear()

        ' With zero years the combo is left empty and disabled, and its text reports that nothing
        ' has been issued.
        If NRecAnni <> 0 Then
            sql = "SELECT Anno FROM (SELECT DISTINCT Anno FROM DDT)"
            Dim cmd1 = New System.Data.OleDb.OleDbCommand(sql, objConnection)
            Dim objDataReader1 As System.Data.OleDb.OleDbDataReader = cmd1.ExecuteReader()

            ' Reads exactly NRecAnni rows. Both queries use the same DISTINCT subquery, so the
            ' count matches the rows returned.
            For i = 0 To NRecAnni - 1
                objDataReader1.Read()
                ComboBox1.Items.Add(objDataReader1.Item(0))
            Next
            objDataReader1.Close()
            ' The prompt is placed as text over the combo and is not one of its items.
            ComboBox1.Text = "Selezionare un Anno."
            ComboBox1.Enabled = True
        Else
            ComboBox1.Text = "Nessun DDT emesso"
            ComboBox1.Enabled = False
        End If

        ' Closing here lets the next loader find the connection closed and open it again.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Exit Sub
Errore:
If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.NewLine & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & _
                                DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else
            ' Nessun Errore
End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox5 with every CodInterno in Materiale, using the same pattern of a count
    ''' followed by a read.
    ''' </summary>
    Private Sub riempicodici()
        On Error GoTo Errore
        Dim NRecCodici As Integer
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim objDataReader As OleDbDataReader

        ComboBox5.Items.Clear()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        sql = "SELECT count(*) FROM Materiale"

        cmd = New System.Data.OleDb.OleDbCommand(sql, objConnection)
        objDataReader = cmd.ExecuteReader()
        objDataReader.Read()
        NRecCodici = objDataReader.Item(0)
        objDataReader.Close()

        ' With an empty table the combo stays cleared and no second query runs.
        If NRecCodici > 0 Then
            sql = "SELECT CodInterno FROM Materiale"
            Dim cmd1 = New System.Data.OleDb.OleDbCommand(sql, objConnection)
            Dim objDataReader1 As System.Data.OleDb.OleDbDataReader = cmd1.ExecuteReader()

            For i = 0 To NRecCodici - 1
                objDataReader1.Read()
                ComboBox5.Items.Add(objDataReader1.Item(0))
            Next
            objDataReader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Exit Sub
Errore:
If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.NewLine & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & _
                                DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else
            ' Nessun Errore
End If
    End Sub

    ''' <summary>
    ''' The rates are added as bare numbers without "%", unlike the labels in DataGridView2.
    ''' </summary>
    Private Sub riempiiva()
        ComboBox3.Items.Add("Esente")
        ComboBox3.Items.Add("4")
        ComboBox3.Items.Add("10")
        ComboBox3.Items.Add("20")
    End Sub

    ''' <summary>
    ''' Fills ComboBox8 with a display name for each Fornitori row, sorted by RagioneSociale,
    ''' Cognome and Nome. At the same time it records each row's ID in CLIENTE.
    ''' </summary>
    Private Sub riempicomboclienti()
        On Error GoTo Errore

        Dim NRecClienti As Integer
        Dim sql As String
        Dim cmd As OleDbCommand
        Dim objDataReader As OleDbDataReader = Nothing
        Dim objDataReader1 As OleDbDataReader = Nothing

        ComboBox8.Items.Clear()
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If


        sql = "SELECT count(*) FROM Fornitori"

        cmd = New System.Data.OleDb.OleDbCommand(sql, objConnection)

        objDataReader = cmd.ExecuteReader()
        objDataReader.Read()

        NRecClienti = objDataReader.Item(0)
        objDataReader.Close()

        If NRecClienti > 0 Then
            sql = "SELECT ID,RagioneSociale,Cognome,Nome FROM Fornitori ORDER BY RagioneSociale, Cognome, Nome"
            Dim cmd1 As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(sql, objConnection)
            objDataReader1 = cmd1.ExecuteReader()

            ' The array is sized to the count, so CLIENTE(i) pairs with ComboBox8 item i. For
            ' example, a count of 3 gives indices 0 to 2.
            ReDim CLIENTE(NRecClienti - 1)
            For i = 0 To NRecClienti - 1
                objDataReader1.Read()
                ' A DBNull field turns into an empty string through ToString. With RagioneSociale
                ' "R", Cognome "C" and Nome "N" the item is "R (C N)". With an empty
                ' RagioneSociale the item is "C N". In every other case the item is RagioneSociale
                ' alone.
                If objDataReader1.Item(1).ToString <> "" And objDataReader1.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(objDataReader1.Item(1).ToString & " (" & objDataReader1.Item(2).ToString & " " & objDataReader1.Item(3).ToString & ")")
                ElseIf objDataReader1.Item(1).ToString = "" And objDataReader1.Item(2).ToString <> "" Then
                    ComboBox8.Items.Add(objDataReader1.Item(2).ToString & " " & objDataReader1.Item(3).ToString)
                Else
                    ComboBox8.Items.Add(objDataReader1.Item(1).ToString)
                End If
                ' The ID is stored at the same index as the item just added, which keeps the two
                ' lists aligned.
                CLIENTE(i) = CInt(objDataReader1.Item(0))
            Next
            objDataReader1.Close()
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
Exit Sub
Errore:
If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & ControlChars.NewLine & _
                    "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & _
                                DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Erl() & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & ControlChars.NewLine)
        Else
            ' Nessun Errore
End If
        ' This clean-up is reached only through the error path, because the normal path leaves at
        ' Exit Sub. It closes whatever reader or connection the failing step left open.
        If objDataReader1 IsNot Nothing AndAlso Not objDataReader1.IsClosed Then
            objDataReader1.Close()
        End If
        If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then
            objDataReader.Close()
        End If
        If objConnection IsNot Nothing AndAlso objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

    End Sub
End Class
