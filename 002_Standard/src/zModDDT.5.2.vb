' Drives a cascade of lookups on the DDT table through the form's shared objConnection: the year
' in ComboBox1 fills ComboBox9 with that year's distinct Mese values, picking a month fills
' ComboBox7 with matching Numero values, and picking a number loads the grid and computes paging.
' Each fill routine opens the connection only if it is closed and closes it when done. On any
' error it shows a message box and appends a line to Error.log in the startup folder. Typing is
' blocked in ComboBox9 and ComboBox7, so their values always come from the database lists.
Partial Public Class zModDDT
    Inherits System.Windows.Forms.Form

#Region " Private Sub "
    Private Sub riempimesi()
        On Error GoTo Gestione

        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand2 As MySql.Data.MySqlClient.MySqlCommand
        Dim strSQL As String
        Dim rec As Integer
        Dim objCommand3 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader3 As MySql.Data.MySqlClient.MySqlDataReader
        Dim i As Integer

        objCommand = New MySql.Data.MySqlClient.MySqlCommand

        'connessione al db
        If objConnection.State = ConnectionState.Closed Then
            ' The connection is form-level and shared, so it is opened only when closed. It is
            ' closed again at the end so the next fill starts from the same state.
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        ''''' riempio il campo con i mesi

        strSQL = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=@Anno) as T1"
        ' The row count is read first because the loop below reads exactly that many rows instead
        ' of looping until Read returns False. The second query must therefore return the same
        ' rows as this count.
        objCommand2 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objReader = objCommand2.ExecuteReader

        Call objReader.Read()

        rec = objReader(0)

        ' This reader must be closed before objCommand3 runs, because a MySql connection allows
        ' only one open data reader at a time.
        objReader.Close()

        ' The list is cleared on both branches, so a year with no DDT rows leaves ComboBox9 empty
        ' rather than showing the previous year's months.
        ComboBox9.Items.Clear()

        If rec <> 0 Then

            strSQL = "SELECT Mese FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=@Anno) as T1"
            objCommand3 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            objCommand3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            objReader3 = objCommand3.ExecuteReader

            For i = 0 To rec - 1
                Call objReader3.Read()
                ComboBox9.Items.Add(objReader3(0))
            Next

            objReader3.Close()

            ' The placeholder text is not a list item. ComboBox9_SelectedIndexChanged skips it, so
            ' no numbers load until a real month is picked.
            ComboBox9.Text = "Selezionare"

            ComboBox9.Enabled = True

        Else

            ' A disabled ComboBox9 also tells riempinumeri to show the placeholder instead of
            ' auto-selecting the first number.
            ComboBox9.Text = "Nessun DDT"
            ComboBox9.Enabled = False

        End If

        ' chiusura connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        'Gestione degli errori
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim PERCORSO As String = Application.StartupPath & "\Error.log"
            ' Day, month, hour and minute are concatenated without zero padding, so 9:07 is
            ' written as "Ora:9:7".
            Dim sText As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            IO.File.AppendAllText(PERCORSO, sText)

            Exit Sub

        End If


' This label is reached both by the error jump and by normal fall-through. On fall-through
' Err.Number is 0, so the block is skipped and the Sub ends.
Gestione:
        'Gestione degli errori
        If Err.Number <> 0 Then
            ' Readers are closed before the connection so the connection is left reusable for the
            ' next fill.
            If objReader IsNot Nothing AndAlso Not objReader.IsClosed Then objReader.Close()
            If objReader3 IsNot Nothing AndAlso Not objReader3.IsClosed Then objReader3.Close()
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim PERCORSO As String = Application.StartupPath & "\Error.log"
            Dim sText As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            IO.File.AppendAllText(PERCORSO, sText)

            Exit Sub

        End If

    End Sub

    Private Sub riempinumeri()
        On Error GoTo Gestione

        Dim objCommand As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader As MySql.Data.MySqlClient.MySqlDataReader
        Dim objCommand2 As MySql.Data.MySqlClient.MySqlCommand
        Dim strSQL As String
        Dim rec As Integer
        Dim objCommand3 As MySql.Data.MySqlClient.MySqlCommand
        Dim objReader3 As MySql.Data.MySqlClient.MySqlDataReader
        Dim i As Integer

        ' This mirrors riempimesi but filters on both Anno and Mese. ComboBox9.Text must hold a
        ' month returned by that routine.
        objCommand = New MySql.Data.MySqlClient.MySqlCommand

        'connessione al db
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        objCommand.Connection = objConnection

        '''''''''''' riempimento dei numeri 

        strSQL = "SELECT count(*) FROM DDT WHERE Anno=@Anno AND Mese=@Mese"
        objCommand2 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
        objCommand2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCommand2.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        objReader = objCommand2.ExecuteReader

        Call objReader.Read()

        rec = objReader(0)

        ' Closed before objCommand3 runs, for the same one-reader-per-connection reason as in
        ' riempimesi.
        objReader.Close()

        ComboBox7.Items.Clear()

        If rec <> 0 Then

            strSQL = "SELECT Numero FROM DDT WHERE Anno=@Anno AND Mese=@Mese"
            objCommand3 = New MySql.Data.MySqlClient.MySqlCommand(strSQL, objConnection)
            objCommand3.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            objCommand3.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            objReader3 = objCommand3.ExecuteReader

            ' This reads exactly rec rows, the count just obtained with the same Anno and Mese
            ' filter.
            For i = 0 To rec - 1
                Call objReader3.Read()
                ComboBox7.Items.Add(objReader3(0))
            Next

            objReader3.Close()

            If ComboBox9.Enabled = True Then
                ' Setting SelectedIndex raises ComboBox7_SelectedIndexChanged right away. That
                ' handler runs before this routine reaches the connection close below, so it runs
                ' while the connection is still open.
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If

            ComboBox7.Enabled = True

        Else

            ' A disabled ComboBox7 also makes ComboBox9_SelectedIndexChanged skip its first
            ' clearing call on the next month change.
            ComboBox7.Text = "Nessun DDT"
            ComboBox7.Enabled = False

        End If

        ' chiusura connessione
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


        'Gestione degli errori
        If Err.Number <> 0 Then

            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim PERCORSO As String = Application.StartupPath & "\Error.log"
            Dim sText As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            IO.File.AppendAllText(PERCORSO, sText)

            Exit Sub

        End If


Gestione:
        'Gestione degli errori
        If Err.Number <> 0 Then
            ' Only the connection is closed here. Unlike riempimesi, the readers are not closed in
            ' this handler.
            If objConnection.State <> ConnectionState.Closed Then objConnection.Close()

            MsgBox("Unexpected error" & Err.Number.ToString() & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")

            Dim PERCORSO As String = Application.StartupPath & "\Error.log"
            Dim sText As String = DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString() & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCrLf
            IO.File.AppendAllText(PERCORSO, sText)

            Exit Sub

        End If

    End Sub
#End Region

#Region " ComboBox9 "
    ' RIEMPIMENTO MESI IN BASE AL VALORE DI COMBOBOX NUMERO I
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' AZZERAMENTO DATI E CASELLE RIGA FATTURA
        If ComboBox7.Enabled = True Then
            ' The clearing runs only when ComboBox7 was enabled, meaning a number list from an
            ' earlier month was loaded.
            Call cancellafattura()
        End If

        If ComboBox9.Text <> "Selezionare" Then

            ' ComboBox7 is enabled before riempinumeri runs; riempinumeri disables it again if the
            ' month has no rows.
            ComboBox7.Enabled = True
            ' Runs before riempinumeri, so it does not clear the first note that
            ' SelectedIndex = 0 triggers.
            Call cancellafattura()
            ' CHIAMO GLI EVENTI PER RIEMPIRE I NUMERI , I DATI DELLE FATTURA E CLIENTE IN BASE AL VALORE DEI MESI
            Call riempinumeri()

        End If

    End Sub


    ' FUNZIONE PER BLOCCARE LA SCRITTURA DA ISTRUZIONE,TRAMITE TASTIERA , NELLA COMBOBOX
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        ' Discarding every key press keeps the selection limited to the month values loaded from
        ' the database.
        e.Handled = True
    End Sub
#End Region

#Region " ComboBox7 "
    ' RIEMPIMENTO NUMERI IN BASE AL VALORE DI COMBOBOX ANNO
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        Call caricadatifattura() ' RICHIAMO TUTTE LE SUB X IL CARICAMENTO NELLE CASELLE DEI VARI DATI
        ' ComboBox8 becomes usable only after a DDT number has been chosen and its data loaded.
        ComboBox8.Enabled = True
        Call controlloradiobutton()
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        ' This blocks typed characters for the same reason as ComboBox9_KeyPress.
        e.Handled = True
    End Sub
#End Region
#Region " Funzioni varie "
    Private Sub caricadatifattura()
        Call riempifattura()
        ' NumeroRighe and NumPagine are form-level values read from the grid after riempifattura
        ' has filled it.
        NumeroRighe = DataGridView1.RowCount
        ' This gives pages of 20 rows, rounded up by subtracting 0.01 before Int. For example, 20
        ' rows gives Int(1.99) = 1, 21 rows gives Int(2.04) = 2, 40 rows gives 2, and 0 rows gives
        ' Int(0.99) = 0.
        NumPagine = Int(1 + (((DataGridView1.RowCount) / 20) - 0.01))
        Me.Button6.Enabled = True
    End Sub

#End Region
End Class
