' Drives a cascading choice of saved estimates: the year in ComboBox1 fills ComboBox9 with that
' year's distinct months from Preventivi, a chosen month fills ComboBox7 with the matching
' numbers, and a chosen number loads the document and its page count. VAT rates for a document
' come from IvaPreventivi into DataGridView2, with FIVA1 to FIVA4 as the fallback. Every query
' uses the shared objConnection, which each method opens only when it is closed. The two
' list-filling methods report runtime errors with a message box and a line appended to Error.log
' in the startup folder.
Imports MySql.Data.MySqlClient

Partial Public Class zModPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds ComboBox9 from the distinct months stored for the year shown in ComboBox1, then
    ''' enables it or disables it with a notice when there are none.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo errorhandler
        Dim objCommand As MySqlCommand
        Dim MyData As MySqlDataReader
        Dim num As Integer
        Dim objcommand1 As New MySqlCommand 'assegna oggetto
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() 'apre connesione
        objcommand1.Connection = objConnection  'assegna connessione a oggetto

        ' Counts first so the fill loop below knows how many rows to read; the loop calls Read
        ' exactly that many times instead of looping until Read returns False.
        Dim oggettiselect As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=@Anno) as T1"
        objCommand = New MySqlCommand(oggettiselect, objConnection)
        objCommand.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
        MyData = objCommand.ExecuteReader
        MyData.Read()
        num = MyData.Item(0)
        MyData.Close()
        Me.ComboBox9.Items.Clear()
        ' ComboBox9 is cleared before this branch, so with zero months it stays empty and locked.
        If num <> 0 Then
            oggettiselect = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Preventivi WHERE Anno=@Anno) as T1"
            Dim objCommlocan As New MySqlCommand(oggettiselect, objConnection)
            objCommlocan.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
            Dim objDataReaderlocan As MySqlDataReader = objCommlocan.ExecuteReader() 'crea oggetto lettore
            For i As Integer = 0 To num - 1
                objDataReaderlocan.Read() 'legge riga
                Me.ComboBox9.Items.Add(objDataReaderlocan.Item(0))
            Next
            objDataReaderlocan.Close()
            Me.ComboBox9.Text = "Selezionare"
            Me.ComboBox9.Enabled = True
        Else
            Me.ComboBox9.Text = "Nessun Preventivo"
            Me.ComboBox9.Enabled = False
        End If
        ' The shared connection is closed again on the normal path, so the next caller reopens it.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        ' Err.Number is zero here after a clean run, so the etichetta block falls through to End
        ' Sub.
        GoTo etichetta
' Any runtime error after On Error lands here; the log line has the form day/month/year
' Ora:hour:minute with no zero padding, followed by the error number and description.
errorhandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
etichetta:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as riempimesi, but lists the Numero values for the chosen year and month into
    ''' ComboBox7.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo errorhandler
        Dim objCommand As MySqlCommand
        Dim MyData As MySqlDataReader
        Dim num As Integer
        Dim objcommand1 As New MySqlCommand 'assegna oggetto
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() 'apre connesione
        objcommand1.Connection = objConnection  'assegna connessione a oggetto

        Dim oggettiselect As String = "SELECT count(*) FROM Preventivi WHERE Anno=@Anno AND Mese=@Mese"
        objCommand = New MySqlCommand(oggettiselect, objConnection)
        objCommand.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
        objCommand.Parameters.AddWithValue("@Mese", Me.ComboBox9.Text)
        MyData = objCommand.ExecuteReader
        MyData.Read()
        num = MyData.Item(0)
        MyData.Close()
        Me.ComboBox7.Items.Clear()
        If num <> 0 Then
            oggettiselect = "SELECT Numero FROM Preventivi WHERE Anno=@Anno AND Mese=@Mese"
            Dim objCommlocan As New MySqlCommand(oggettiselect, objConnection)
            objCommlocan.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
            objCommlocan.Parameters.AddWithValue("@Mese", Me.ComboBox9.Text)
            Dim objDataReaderlocan As MySqlDataReader = objCommlocan.ExecuteReader() 'crea oggetto lettore
            For i As Integer = 0 To num - 1
                objDataReaderlocan.Read() 'legge riga
                Me.ComboBox7.Items.Add(objDataReaderlocan.Item(0))
            Next
            objDataReaderlocan.Close()
            ' After Items.Clear the index is -1, so setting it to 0 raises
            ' ComboBox7_SelectedIndexChanged and loads the first number at once.
            If Me.ComboBox9.Enabled = True Then
                Me.ComboBox7.SelectedIndex = 0
            Else
                Me.ComboBox7.Text = "Selezionare"
            End If
            Me.ComboBox7.Enabled = True
        Else
            Me.ComboBox7.Text = "Nessun Preventivo"
            Me.ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        GoTo etichetta
errorhandler:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
        Exit Sub
etichetta:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            System.IO.File.AppendAllText(System.Windows.Forms.Application.StartupPath & "\Error.log", System.DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString & "/" & System.DateTime.Now.Year.ToString & " Ora:" & System.DateTime.Now.Hour & ":" & System.DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Swallowing every key forces the user to pick from the list, so the text always matches a
    ''' stored month.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' When ComboBox7 is already enabled, cancellafattura runs before the number list is rebuilt.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If Me.ComboBox7.Enabled = True Then
            cancellafattura()
        End If
        ' The "Selezionare" placeholder set by riempimesi is not a real month, so no numbers are
        ' loaded for it.
        If Me.ComboBox9.Text <> "Selezionare" Then
            Me.ComboBox7.Enabled = True
            ' riempinumeri may itself trigger the load of the first number, and cancellafattura
            ' runs after that.
            riempinumeri()
            cancellafattura()
        End If
    End Sub

    ''' <summary>
    ''' Blocks typing so ComboBox7 only holds numbers read from Preventivi.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Loads the chosen document, then unlocks ComboBox8 and calls controlloradiobutton, in that
    ''' order.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        Me.ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Fills the grid through riempifattura, then stores the row count and the number of 20-row
    ''' pages in NumeroRighe and NumPagine.
    ''' </summary>
    Private Sub caricadatifattura()
        Dim a As Integer
        Call riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Acts as a ceiling of rows/20 for at least one row: 20 rows give Int(1.99) = 1, 21 rows
        ' give Int(2.04) = 2, 40 give 2, and 0 rows give Int(0.99) = 0.
        a = Int(1 + ((Me.DataGridView1.RowCount / 20) - 0.01))
        NumPagine = a
        Me.Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the four VAT rates saved for document IDF in column 1 of the first four rows of
    ''' DataGridView2 and passes them to riempiiva; the connection is left open afterwards.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then objConnection.Open() 'apre connesione
        Dim dr As MySqlDataReader = Nothing
        Try
            ' IDF is an Integer, so the concatenated value can only be a number.
            Dim sql = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=" & IDF & ""
            Dim cm As New MySqlCommand(sql, objConnection)
            dr = cm.ExecuteReader
            dr.Read()
            Me.DataGridView2.Rows().Item(0).Cells(1).Value = dr.Item(0) & "%"
            Me.DataGridView2.Rows().Item(1).Cells(1).Value = dr.Item(1) & "%"
            Me.DataGridView2.Rows().Item(2).Cells(1).Value = dr.Item(2) & "%"
            Me.DataGridView2.Rows().Item(3).Cells(1).Value = dr.Item(3) & "%"
            ' The raw values go to riempiiva, while the grid shows them with a "%" suffix.
            Call riempiiva(dr.Item(0), dr.Item(1), dr.Item(2), dr.Item(3))
            dr.Close()
        Catch ex As Exception
            If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
            Me.DataGridView2.Rows().Item(0).Cells(1).Value = FIVA1 & "%"
            Me.DataGridView2.Rows().Item(1).Cells(1).Value = FIVA2 & "%"
            Me.DataGridView2.Rows().Item(2).Cells(1).Value = FIVA3 & "%"
            Me.DataGridView2.Rows().Item(3).Cells(1).Value = FIVA4 & "%"
            Call riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub

End Class
