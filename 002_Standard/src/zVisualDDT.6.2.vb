' Fills cascading combo boxes from the DDT table: the year in ComboBox1 gives the distinct months
' listed in ComboBox9, and the chosen month gives the document numbers listed in ComboBox7.
' Choosing a number calls riempifattura to load DataGridView1, then derives the row and page
' counts. The two fill routines open the shared objConnection if it is closed and close it again
' when they finish normally. VAT rates for a document are read from IvaFatture into the four rows
' of DataGridView2, and FIVA1 to FIVA4 are used when that read fails.
Imports MySql.Data.MySqlClient
Partial Public Class zVisualDDT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts the distinct months for the year first, so the later loop knows how many rows to
    ''' read. With no months, the combo shows "Nessun DDT" and is disabled.
    ''' </summary>
    Private Sub riempimesi()
        On Error GoTo Err_

        Dim coun As Integer
        Dim strSQLcount As String
        Dim myCommandcount As MySqlCommand
        Dim rdcount As MySqlDataReader
        Dim myCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCommand.Connection = objConnection
        ' DISTINCT sits inside a derived table so the count equals the number of rows the list
        ' query at the next step returns.
        strSQLcount = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=@Anno) AS T"
        myCommandcount = New MySqlCommand(strSQLcount, objConnection)
        myCommandcount.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        rdcount = myCommandcount.ExecuteReader()
        rdcount.Read()
        coun = rdcount(0)
        rdcount.Close()
        ' Cleared before refilling, even when the count is zero, so repeated year changes never
        ' pile up old months.
        ComboBox9.Items.Clear()

        If coun <> 0 Then
            strSQLcount = "SELECT Mese FROM (SELECT DISTINCT Mese FROM DDT WHERE Anno=@Anno) AS T"
            Dim myCommandmesi As New MySqlCommand(strSQLcount, objConnection)
            myCommandmesi.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim rdmesi As MySqlDataReader
            rdmesi = myCommandmesi.ExecuteReader()
            Dim aa As Integer

            ' The loop calls Read exactly coun times and relies on the list query returning the
            ' same number of rows that the count query reported.
            For aa = 0 To coun - 1

                rdmesi.Read()
                ComboBox9.Items.Add(rdmesi(0))

            Next

            rdmesi.Close()
            ' "Selezionare" is placeholder text. ComboBox9_SelectedIndexChanged ignores it, so
            ' setting it does not start a number lookup.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else

            ComboBox9.Text = "Nessun DDT"

            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'gestione degli errori
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " _
                   + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            'registra sempre l'errore sull'error log file
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If


        Exit Sub
' The handler shows the error number and form name, then appends a line to Error.log in the
' startup folder. The line holds the day/month/year, the hour:minute, Erl and the description. Err
' is then cleared.
Err_:   'gestisce durante runtime gli errori imprevisti
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " _
                   + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            'registra sempre l'errore sull'error log file
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Same count-then-read pattern as riempimesi, filtered by year and by the month text in
    ''' ComboBox9. It is only meaningful after a real month has been chosen there.
    ''' </summary>
    Private Sub riempinumeri()
        On Error GoTo Err_

        Dim coun As Integer
        Dim strSQLcount As String
        Dim myCommandcount As MySqlCommand
        Dim rdcount As MySqlDataReader
        Dim myCommand As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        myCommand.Connection = objConnection
        ' There is no DISTINCT here, so each DDT row for that year and month adds one number to
        ' ComboBox7.
        strSQLcount = "SELECT count(*) FROM DDT WHERE Anno=@Anno AND Mese=@Mese"
        myCommandcount = New MySqlCommand(strSQLcount, objConnection)
        myCommandcount.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        myCommandcount.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        rdcount = myCommandcount.ExecuteReader()
        rdcount.Read()
        coun = rdcount(0)
        rdcount.Close()

        ComboBox7.Items.Clear()

        If coun <> 0 Then

            strSQLcount = "SELECT Numero FROM DDT WHERE Anno=@Anno AND Mese=@Mese"
            Dim myCommandnumeri As New MySqlCommand(strSQLcount, objConnection)
            myCommandnumeri.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            myCommandnumeri.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            Dim rdnumeri As MySqlDataReader
            rdnumeri = myCommandnumeri.ExecuteReader()
            Dim aa As Integer

            For aa = 0 To coun - 1

                rdnumeri.Read()
                ComboBox7.Items.Add(rdnumeri(0))

            Next

            rdnumeri.Close()
            ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else

            ComboBox7.Text = "Nessun DDT"

            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        'gestione degli errori
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " _
                   + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            'registra sempre l'errore sull'error log file
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
        End If


        Exit Sub
Err_:   'gestisce durante runtime gli errori imprevisti
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString + " in Form " _
                   + Me.Name.ToString + vbCrLf + "Contattare il Fornitore del Software per segnalare l'errore.")
            'registra sempre l'errore sull'error log file
            System.IO.File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " + Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbCrLf)
            Err.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Only a real month triggers the refill. The number list is rebuilt first, and then
    ''' cancellafattura is called.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True

            riempinumeri()
            cancellafattura()
        End If

    End Sub
    ''' <summary>
    ''' Any selection change in ComboBox7 reloads the document data.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged

        caricadatifattura()

    End Sub
    ''' <summary>
    ''' riempifattura must run first, because the row and page counts below are read from
    ''' DataGridView1 after it is filled.
    ''' </summary>
    Private Sub caricadatifattura()
        riempifattura()
        'cerco il numero delle righe e calcolo le pagine

        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows. The 0.01 offset stops an exact multiple from adding a page: 20 rows
        ' gives Int(1.99) = 1, 21 rows gives Int(2.04) = 2, 40 rows gives Int(2.99) = 2, and 0
        ' rows gives Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))

        ' Button6 becomes usable only once a document has been loaded.
        Button6.Enabled = True
    End Sub
    ''' <summary>
    ''' Writes the four stored rates for document IDF into column 1 of rows 0 to 3 of DataGridView2,
    ''' then passes the same values to riempiiva. The grid must already have at least four rows.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        ' riempie il datagrid dell'iva
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim RdIVA As MySqlDataReader = Nothing
        Try
            Dim strSQLFattura As Object
            Dim ComIVA As MySqlCommand
            'carico nella datagrid le aliquote impostate
            strSQLFattura = "SELECT iva1,iva2,iva3,iva4 FROM IvaFatture WHERE IDfattura=" & IDF & ""
            ComIVA = New MySqlCommand(strSQLFattura, objConnection)
            RdIVA = ComIVA.ExecuteReader
            ' If IDF has no IvaFatture row, Read returns False and RdIVA(0) throws, so control
            ' moves to the Catch branch and the default rates are used.
            RdIVA.Read()
            DataGridView2.Rows(0).Cells(1).Value = RdIVA(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = RdIVA(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = RdIVA(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = RdIVA(3) & "%"
            riempiiva(RdIVA(0), RdIVA(1), RdIVA(2), RdIVA(3))

            RdIVA.Close()
        Catch ex As Exception
            ' The reader is closed before the fallback so that later commands can run on
            ' objConnection, since a MySqlConnection allows only one open reader at a time.
            If RdIVA IsNot Nothing Then RdIVA.Close()
            'se non ci sono non le carica
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try

    End Sub

End Class
