' Fills a chain of read-only combo boxes from the Preventivi table through the shared OleDb
' connection: a year in ComboBox1 lists its months in ComboBox9, and a month lists its numbers in
' ComboBox7. Choosing a number loads the record into DataGridView1 and sets the page count at 20
' rows per page. RiempicomboIVA puts four rates into the first four rows of DataGridView2, with
' FIVA1 to FIVA4 as fallbacks. Each query method opens objConnection if it is closed and closes it
' before returning, so no method leaves it open for the next.
Imports System.Windows.Forms
Imports System.IO
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D

Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds ComboBox9 with the distinct months of the year in ComboBox1, so ComboBox1.Text must
    ''' convert with CInt or the error handler runs.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errore_riempimesi

        Dim mycommand As OleDb.OleDbCommand
        Dim RecordCI As Integer
        Dim reader As OleDb.OleDbDataReader
        Dim appoggio As OleDb.OleDbCommand
        Dim sql As String
        Dim mycommand2 As OleDb.OleDbCommand
        Dim reader2 As OleDb.OleDbDataReader
        Dim i As Integer

        appoggio = New OleDb.OleDbCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        appoggio.Connection = objConnection

        ' The count is read first because it sets exactly how many Read calls the listing loop
        ' below makes.
        sql = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
        mycommand = New OleDb.OleDbCommand(sql, objConnection)
        mycommand.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        reader = mycommand.ExecuteReader()
        reader.Read()
        RecordCI = reader(0)
        'reader(0) record che effettivamente ho trovato nell'estrazione
        reader.Close()


        ComboBox9.Items.Clear()

        ' A nonzero count converts to True; zero leaves the combo disabled with a notice instead
        ' of an empty list.
        If RecordCI Then
            sql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=?)"
            mycommand2 = New OleDb.OleDbCommand(sql, objConnection)
            mycommand2.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            reader2 = mycommand2.ExecuteReader()

            For i = 0 To RecordCI - 1
                reader2.Read()
                ComboBox9.Items.Add(reader2(0))
            Next
            reader2.Close()

            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True

        Else
            ComboBox9.Text = "Nessuna preventivo"
            ComboBox9.Enabled = False
        End If

        ' On success execution falls through to the handler label, and Err.Number is 0 there, so
        ' the block after it is skipped.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

' On any runtime error both readers and the connection are closed before the message and the log
' entry. The log date is unpadded, so 9:05 on 3 March is written as 3/3/yyyy Ora:9:5.
errore_riempimesi:
        If Err.Number <> 0 Then
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If Not reader2 Is Nothing AndAlso Not reader2.IsClosed Then reader2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub
    ''' <summary>
    ''' Lists every Numero for the selected year and month, so both ComboBox1.Text and
    ''' ComboBox9.Text must be numeric.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errore_riempinumeri

        Dim mycommand As OleDb.OleDbCommand
        Dim RecordCI As Integer
        Dim reader As OleDb.OleDbDataReader
        Dim appoggio As OleDb.OleDbCommand
        Dim sql As String
        Dim mycommand2 As OleDb.OleDbCommand
        Dim reader2 As OleDb.OleDbDataReader
        Dim i As Integer

        appoggio = New OleDb.OleDbCommand

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        appoggio.Connection = objConnection

        ' The same two parameters feed both queries, in the order Anno then Mese, because OleDb
        ' matches "?" placeholders by position.
        sql = "SELECT count(*) FROM Preventivi WHERE Anno=? AND Mese=?"
        mycommand = New OleDb.OleDbCommand(sql, objConnection)
        mycommand.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        mycommand.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
        reader = mycommand.ExecuteReader()
        reader.Read()
        RecordCI = reader(0)
        'reader(0) record che effettivamente ho trovato nell'estrazione
        reader.Close()


        ComboBox7.Items.Clear()

        If RecordCI Then
            sql = "SELECT Numero FROM Preventivi WHERE Anno=? AND Mese=?"
            mycommand2 = New OleDb.OleDbCommand(sql, objConnection)
            mycommand2.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            mycommand2.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
            reader2 = mycommand2.ExecuteReader()

            For i = 0 To RecordCI - 1
                reader2.Read()
                ComboBox7.Items.Add(reader2(0))
            Next
            reader2.Close()

            ' The index was -1 after Items.Clear, so setting it to 0 raises
            ' ComboBox7.SelectedIndexChanged and loads the first record at once.
            If ComboBox9.Enabled Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True

        Else
            ComboBox7.Text = "Nessuna preventivo"
            ComboBox7.Enabled = False
        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

errore_riempinumeri:
        If Err.Number <> 0 Then
            If Not reader Is Nothing AndAlso Not reader.IsClosed Then reader.Close()
            If Not reader2 Is Nothing AndAlso Not reader2.IsClosed Then reader2.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If
    End Sub

#Region "COMBOBOX"
    ''' <summary>
    ''' Discarding every key press means the text changes only by picking an item, which keeps the
    ''' CInt conversions in the fill methods fed with listed values.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Clears the loaded record when a number list already exists, then refills ComboBox7 unless
    ''' the placeholder text is showing.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled = True Then
            cancellafattura()
        End If

        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            riempinumeri()
            cancellafattura()

        End If
    End Sub
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Selecting a number loads its data, then enables ComboBox8 and runs the radio button check.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged

        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()

    End Sub
#End Region
    ''' <summary>
    ''' Loads the selected record, then stores the row count and page count that the rest of the
    ''' form reads from NumeroRighe and NumPagine.
    ''' </summary>
    Private Sub caricadatifattura()

        riempifattura()
        NumeroRighe = DataGridView1.RowCount

        ' Gives 20 rows per page through Int, which rounds down: 20 rows gives 1.99 and so 1 page,
        ' 21 rows gives 2.04 and so 2, and 0 rows gives 0.99 and so 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True


    End Sub
    ''' <summary>
    ''' Shows the four rates saved for IDF in column 1 of DataGridView2 and passes the same four
    ''' values on to riempiiva.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim mycommandIVA As OleDb.OleDbCommand
        Dim readerIVA As OleDb.OleDbDataReader
        Dim sqlIVA As String

        Try
            sqlIVA = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=" & IDF & ""
            mycommandIVA = New OleDb.OleDbCommand(sqlIVA, objConnection)
            readerIVA = mycommandIVA.ExecuteReader()
            ' When no row matches, Read returns False and reading readerIVA(0) throws, which sends
            ' control to the Catch block.
            readerIVA.Read()
            DataGridView2.Rows(0).Cells(1).Value = readerIVA(0) & "%"

            DataGridView2.Rows(1).Cells(1).Value = readerIVA(1) & "%"

            DataGridView2.Rows(2).Cells(1).Value = readerIVA(2) & "%"

            DataGridView2.Rows(3).Cells(1).Value = readerIVA(3) & "%"

            riempiiva(readerIVA(0), readerIVA(1), readerIVA(2), readerIVA(3))
            readerIVA.Close()
        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"

            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"

            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"

            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"

            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        Finally
            ' The Nothing check covers a failure raised before the reader was assigned. The
            ' connection is closed here whether or not the query succeeded.
            If Not readerIVA Is Nothing AndAlso Not readerIVA.IsClosed Then readerIVA.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try

    End Sub

End Class
