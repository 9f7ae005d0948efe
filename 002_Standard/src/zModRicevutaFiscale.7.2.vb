' Drives a cascading selection of fiscal receipts, from a year in ComboBox1 to a month in
' ComboBox9 to a receipt number in ComboBox7, by querying the RicevuteFiscali table over the
' shared objConnection. Picking a month clears what is loaded and refills the numbers, and picking
' a number loads that receipt and sets up paging. RiempicomboIVA fills the four VAT rate cells of
' DataGridView2 for one receipt, and falls back to the FIVA1 to FIVA4 values when reading fails.
' The list-filling methods open the connection only if it is closed and close it again before
' returning, on success and on error.
Imports MySql.Data.MySqlClient
Partial Public Class zModRicevutaFiscale
    Inherits System.Windows.Forms.Form

    Private Sub riempimesi()
        On Error GoTo ERRORE
        Dim objCmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmd.Connection = objConnection
        Dim CercaRec As MySqlCommand
        Dim CercaRis As MySqlDataReader
        Dim CercaStr As String
        Dim NumRec As Integer
        ' The distinct months are counted first so the loop below knows exactly how many rows to
        ' read; the subquery is needed because DISTINCT cannot be counted directly in this form.
        CercaStr = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=@Anno) as T1"
        CercaRec = New MySqlCommand(CercaStr, objConnection)
        CercaRec.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        CercaRis = CercaRec.ExecuteReader
        CercaRis.Read()
        NumRec = CType(CercaRis(0), Integer)
        CercaRis.Close()
        ComboBox9.Items.Clear()
        ' A nonzero count is True here, so zero months disables the combo and shows a message
        ' instead of an empty list.
        If NumRec Then
            CercaStr = "SELECT Mese FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=@Anno) as T1"
            Dim CercaRec5 As MySqlCommand
            Dim CercaRis5 As MySqlDataReader
            CercaRec5 = New MySqlCommand(CercaStr, objConnection)
            CercaRec5.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            CercaRis5 = CercaRec5.ExecuteReader
            ' Reads exactly NumRec rows. Both queries use the same year filter, so the count
            ' should match the rows returned.
            For i As Integer = 0 To NumRec - 1
                CercaRis5.Read()
                ComboBox9.Items.Add(CercaRis5(0))
            Next
            CercaRis5.Close()
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ComboBox9.Text = "Nessuna Ricevuta Fiscale"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
ERRORE:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FileLog As String = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(FileLog, DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " _
                  & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempimesi, but it lists receipt numbers for the chosen year
    ''' and month.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo ERRORE
        Dim objCmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCmd.Connection = objConnection
        Dim CercaRec As MySqlCommand
        Dim CercaRis As MySqlDataReader
        Dim CercaStr As String
        Dim NumRec As Integer
        CercaStr = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=@Anno AND Mese=@Mese"
        CercaRec = New MySqlCommand(CercaStr, objConnection)
        CercaRec.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        CercaRec.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        CercaRis = CercaRec.ExecuteReader
        CercaRis.Read()
        NumRec = CType(CercaRis(0), Integer)
        CercaRis.Close()
        ComboBox7.Items.Clear()
        If NumRec Then
            CercaStr = "SELECT Numero FROM RicevuteFiscali WHERE Anno=@Anno AND Mese=@Mese"
            Dim CercaRec5 As MySqlCommand
            Dim CercaRis5 As MySqlDataReader
            CercaRec5 = New MySqlCommand(CercaStr, objConnection)
            CercaRec5.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            CercaRec5.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            CercaRis5 = CercaRec5.ExecuteReader
            For i As Integer = 0 To NumRec - 1
                CercaRis5.Read()
                ComboBox7.Items.Add(CercaRis5(0))
            Next
            CercaRis5.Close()
            ' After Items.Clear the index is -1, so setting it to 0 raises
            ' ComboBox7_SelectedIndexChanged and loads the first receipt at once. The placeholder
            ' text is used only when the month combo is disabled.
            If ComboBox9.Enabled Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna Ricevuta Fiscale"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
        Exit Sub
ERRORE:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim FileLog As String = Application.StartupPath + "\Error.log"
            IO.File.AppendAllText(FileLog, DateTime.Now.Day.ToString & "/" & System.DateTime.Now.Month.ToString() & "/" & System.DateTime.Now.Year.ToString() & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - " _
                  & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Discards every typed key, so the text can change only by picking from the list.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox7.Enabled Then
            'Controllo che ci siano dati caricati ed in caso positivo li pulisco
            cancellafattura()
        End If
        ' The placeholder "Selezionare" is set by riempimesi; selecting it must not trigger a
        ' number lookup.
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            'Controllo che ci siano dati caricati ed in caso positivo li pulisco
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Each new number reloads the receipt and enables ComboBox8; controlloradiobutton runs last,
    ''' after the data is in place.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub
    Private Sub caricadatifattura()
        riempifattura()
        ' Keeps the row count of the loaded receipt for later use together with the page count.
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows, rounded up. For 20 rows, 1 + (1 − 0.01) = 1.99, giving 1 page. For
        ' 21 rows, 1 + 1.04 = 2.04, giving 2. For 0 rows, 0.99 gives 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True
    End Sub
    ''' <summary>
    ''' DataGridView2 must already have at least four rows, because column 1 of rows 0 to 3 is
    ''' written directly.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim CercaRis As MySqlDataReader = Nothing
        Try
            Dim CercaStr As Object = "SELECT iva1,iva2,iva3,iva4 FROM IvaRicFisc WHERE IDfattura=" & IDF & ""
            Dim CercaRec As MySqlCommand = New MySqlCommand(CercaStr, objConnection)
            CercaRis = CercaRec.ExecuteReader
            CercaRis.Read()
            DataGridView2.Rows(0).Cells(1).Value = CercaRis(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = CercaRis(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = CercaRis(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = CercaRis(3) & "%"
            ' The raw rates from the query, without the "%" suffix, are passed on to riempiiva.
            riempiiva(CercaRis(0), CercaRis(1), CercaRis(2), CercaRis(3))
            CercaRis.Close()
        Catch ex As Exception
            If CercaRis IsNot Nothing Then CercaRis.Close()
            DataGridView2.Rows(0).Cells(1).Value = CStr(FIVA1) & "%"
            DataGridView2.Rows(1).Cells(1).Value = CStr(FIVA2) & "%"
            DataGridView2.Rows(2).Cells(1).Value = CStr(FIVA3) & "%"
            DataGridView2.Rows(3).Cells(1).Value = CStr(FIVA4) & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub

End Class
