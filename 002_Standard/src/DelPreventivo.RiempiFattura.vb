' Loads a stored quote (preventivo) from an OleDb database into this form as the user picks a
' year, a month and a quote number from combo boxes. Choosing a month in ComboBox9 clears the
' form, and riempinumeri lists that month's quote numbers in ComboBox7. Choosing a number runs
' caricadatifattura, which calls riempifattura to read the payment fields, VAT rates, client
' record, header record and a Table01 value, then derives row and page counts from DataGridView1.
' The first load of a quote also inserts missing ClientePreventivo and IntestazionePreventivi
' rows, so loading writes to the database. The methods share objConnection, opening it only when
' it is closed and closing it at the end or in their error handlers.
Imports System.Data.OleDb
Imports System.IO
Imports System.Data.Odbc
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports excel = Microsoft.Office.Interop.Excel           ' add .net (Microsoft Excel 14.0 Object Library) reference

Partial Public Class DelPreventivo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day of the quote, read from the Giorno column in riempifattura.
    ''' </summary>
    Dim GIORNO As Integer
    ''' <summary>
    ''' Row count of DataGridView1 after the quote is loaded, set together with NumPagine in
    ''' caricadatifattura.
    ''' </summary>
    Dim NumeroRighe As Integer
    ''' <summary>
    ''' Pages needed at 20 rows per page, computed in caricadatifattura.
    ''' </summary>
    Dim NumPagine As Integer
    Dim CLIENTE() As Integer
    Dim NumPagParziale As Integer = 1
    Dim STARTC As Integer
    Dim ENDC As Integer
    Dim RIGHEfatte As Integer
    ''' <summary>
    ''' Fallback VAT rates that RiempicomboIVA shows and passes to riempiiva when the IvaPreventivi
    ''' row for a quote cannot be read.
    ''' </summary>
    Dim FIVA1, FIVA2, FIVA3, FIVA4 As Integer

    ''' <summary>
    ''' TextBox15, TextBox16 and TextBox17 receive the ST, SIN and SIM columns of the selected quote
    ''' in riempifattura.
    ''' </summary>
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Fills ComboBox7 with the Numero of every quote whose Anno and Mese match ComboBox1 and
    ''' ComboBox9. It counts the matches first, so the list can be disabled with a message when
    ''' there are none.
    ''' </summary>
    Private Sub riempinumeri()
        ' Any runtime error jumps to errhand and skips the remaining steps. The handler then
        ' closes the reader and the connection, shows a message and appends the error to
        ' Error.log.
        On Error GoTo errhand  'gestione dell'errore


        Dim objCommand As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim MySQL As String
        Dim mySqlCmd As OleDbCommand
        Dim mySqlReader As OleDbDataReader
        Dim NUMERI As Integer

        MySQL = "SELECT count(*) FROM Preventivi WHERE Anno=? AND Mese=?"
        mySqlCmd = New System.Data.OleDb.OleDbCommand(MySQL, objConnection)
        mySqlCmd.Parameters.AddWithValue("?", ComboBox1.Text)
        mySqlCmd.Parameters.AddWithValue("?", ComboBox9.Text)
        mySqlReader = mySqlCmd.ExecuteReader()
        mySqlReader.Read()
        ' The loop below reads exactly this many rows, so the second query is expected to return
        ' the same number of rows as the count.
        NUMERI = mySqlReader(0)
        mySqlReader.Close()
        ComboBox7.Items.Clear()
        If NUMERI <> 0 Then
            MySQL = "SELECT Numero FROM Preventivi WHERE Anno=? AND Mese=?"
            Dim mySqlCmd3 As OleDbCommand
            Dim mySqlReader3 As OleDbDataReader
            mySqlCmd3 = New System.Data.OleDb.OleDbCommand(MySQL, objConnection)
            mySqlCmd3.Parameters.AddWithValue("?", ComboBox1.Text)
            mySqlCmd3.Parameters.AddWithValue("?", ComboBox9.Text)
            mySqlReader3 = mySqlCmd3.ExecuteReader()

            Dim j As Integer
            For j = 0 To NUMERI - 1
                mySqlReader3.Read()
                ComboBox7.Items.Add(mySqlReader3(0))
            Next
            mySqlReader3.Close()
            ' Selecting index 0 raises ComboBox7_SelectedIndexChanged, which loads the first quote
            ' at once. When ComboBox9 is disabled, the list is left unselected and shows a prompt
            ' instead.
            If ComboBox9.Enabled = True Then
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
' Control also reaches this label by falling through after a successful run. Err.Number is 0 then,
' so the block is skipped.
errhand:
        If Err.Number Then
            If mySqlReader IsNot Nothing AndAlso Not mySqlReader.IsClosed Then mySqlReader.Close()
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim file = My.Application.Info.DirectoryPath & "\Error.log"
            Dim ErrMsg As String
            ' Hour and minute are not zero-padded, so 9:05 is logged as 9:5. Each entry ends with
            ' CR LF, which keeps entries on separate lines of Error.log.
            ErrMsg = Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf
            System.IO.File.AppendAllText(file, ErrMsg)
        End If
    End Sub
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        ' permette solo l'inserimento attraverso la selezione dal menu a tendina
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Clears the loaded quote whenever the month changes. Unless the placeholder "Selezionare" is
    ''' selected, it then lists the quote numbers for the new month.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' Clearing first when a quote list is already active keeps the old quote off the screen,
        ' even if the placeholder is chosen.
        If ComboBox7.Enabled = True Then cancellafattura()
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura()
            riempinumeri()
        End If
    End Sub
    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        ' permette solo l'inserimento attraverso la selezione dal menu a tendina
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Picking a quote number loads the whole quote, then enables the client combo and runs
    ''' controlloradiobutton.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    ''' <summary>
    ''' Loads the selected quote and derives its row and page counts from the filled grid.
    ''' </summary>
    Private Sub caricadatifattura()
        Call riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Rounds up to whole pages of 20 rows. For example, 20 rows give Int(1.99) = 1 page, 21
        ' rows give Int(2.04) = 2, and 0 rows give Int(0.99) = 0.
        NumPagine = Int(1 + ((DataGridView1.RowCount / 20) - 0.01))
        Button6.Enabled = True
    End Sub
    ''' <summary>
    ''' Writes the four VAT rates of quote IDF into column 1 of DataGridView2 rows 0 to 3, each
    ''' followed by "%", and passes the same rates to riempiiva.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)
        ' Opens only if closed, since callers may already hold the connection open. This method
        ' leaves it open, unless the rates cannot be read.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Try
            Dim sSO
            ' IDF is an Integer, so the concatenation puts only digits into the SQL text.
            sSO = "SELECT iva1,iva2,iva3,iva4 FROM IvaPreventivi WHERE IDfattura=" & IDF & ""
            Dim mySqlCmd As OleDbCommand = New System.Data.OleDb.OleDbCommand(sSO, objConnection)
            Dim mySqlReader As OleDbDataReader = mySqlCmd.ExecuteReader()

            ' If no IvaPreventivi row exists, Read returns False and reading a column throws,
            ' which sends control to the Catch branch.
            mySqlReader.Read()
            DataGridView2.Rows(0).Cells(1).Value = mySqlReader(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = mySqlReader(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = mySqlReader(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = mySqlReader(3) & "%"
            riempiiva(mySqlReader(0), mySqlReader(1), mySqlReader(2), mySqlReader(3))
            mySqlReader.Close()
        Catch ex As Exception
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads one quote, chosen by Numero from ComboBox7 and Anno from ComboBox1, into the whole
    ''' form. The queries filter only on Numero and Anno, not on month, so a number is expected to
    ''' be unique within its year; the first matching row is used.
    ''' </summary>
    Private Sub riempifattura()
        On Error GoTo errhand  'gestione dell'errore
        ' Clears the previous quote's data before anything is filled in.
        cancellafattura()
        Dim objCommand As New OleDbCommand
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim mySqlCmd4 As OleDbCommand
        Dim mySqlReader4 As OleDbDataReader
        Dim MySQL4 As String
        ComboBox1.Enabled = True
        MySQL4 = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM Preventivi WHERE (Numero=? AND Anno=?)"
        mySqlCmd4 = New System.Data.OleDb.OleDbCommand(MySQL4, objConnection)
        mySqlCmd4.Parameters.AddWithValue("?", ComboBox7.Text)
        mySqlCmd4.Parameters.AddWithValue("?", ComboBox1.Text)
        mySqlReader4 = mySqlCmd4.ExecuteReader()
        mySqlReader4.Read()
        ' A null column cannot be converted to a String. Assigning one here raises an error, which
        ' the On Error handler logs, and the rest of the load is abandoned.
        ComboBox4.Text = mySqlReader4(0)
        TextBox15.Text = mySqlReader4(1)
        TextBox16.Text = mySqlReader4(2)
        TextBox17.Text = mySqlReader4(3)
        Dim ARTIVA = mySqlReader4(4).ToString
        mySqlReader4.Close()

        Dim mySqlCmd5 As OleDbCommand
        Dim mySqlReader5 As OleDbDataReader
        Dim MySQL5 As String

        MySQL5 = "SELECT ID FROM Preventivi WHERE (Numero=? AND Anno=?)"
        mySqlCmd5 = New System.Data.OleDb.OleDbCommand(MySQL5, objConnection)
        mySqlCmd5.Parameters.AddWithValue("?", ComboBox7.Text)
        mySqlCmd5.Parameters.AddWithValue("?", ComboBox1.Text)
        mySqlReader5 = mySqlCmd5.ExecuteReader()
        mySqlReader5.Read()
        ' IDF, the quote's ID, keys every later query on IvaPreventivi, ClientePreventivo,
        ' IntestazionePreventivi and Table01.
        Dim IDF As Integer = mySqlReader5(0)
        mySqlReader5.Close()
        ' carica iva per fattura
        RiempicomboIVA(IDF)

        If ARTIVA <> "" Then
        End If

        ' RiempicomboIVA closes the connection when the rates cannot be read, so it is reopened
        ' here before the next query.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim mySqlCmd9 As OleDbCommand
        Dim mySqlReader9 As OleDbDataReader
        Dim MySQL9 As String
        MySQL9 = "SELECT Giorno FROM Preventivi WHERE (Numero=? AND Anno=?)"
        mySqlCmd9 = New System.Data.OleDb.OleDbCommand(MySQL9, objConnection)
        mySqlCmd9.Parameters.AddWithValue("?", ComboBox7.Text)
        mySqlCmd9.Parameters.AddWithValue("?", ComboBox1.Text)
        mySqlReader9 = mySqlCmd9.ExecuteReader()
        mySqlReader9.Read()
        GIORNO = mySqlReader9(0)
        mySqlReader9.Close()

        ' inserisce subito lintestazione se e la prima volta che carichi la fattura. se la cancelli non reputo necessario inserilre la testata.?

        Dim intA As Integer
        intA = 0
        Dim mySqlCmd6 As OleDbCommand
        Dim mySqlReader6 As OleDbDataReader
        Dim MySQL6675 As String = "SELECT count(*) FROM ClientePreventivo WHERE Fattura=" & IDF & ""
        Dim mySqlCmd67 As OleDbCommand
        mySqlCmd67 = New System.Data.OleDb.OleDbCommand(MySQL6675, objConnection)
        mySqlReader6 = mySqlCmd67.ExecuteReader()
        mySqlReader6.Read()
        Dim NUMERI2 As Integer = mySqlReader6(0)
        mySqlReader6.Close()
        ' On first load a quote has no client row. A placeholder row marked "Dati non corretti",
        ' with Intestazione 'R', is added so the client queries below always find a row.
        If NUMERI2 <= 0 Then
            Dim MySQL678 As String = "INSERT INTO ClientePreventivo (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & IDF & ",'Dati non corretti','Dati non corretti','Dati non corretti','','','','','','','','','R')"
            Dim mySqlCmd678 As OleDbCommand
            Dim aAdapter8 As OleDbDataAdapter
            mySqlCmd678 = New System.Data.OleDb.OleDbCommand(MySQL678, objConnection)
            aAdapter8 = mySqlCmd678.ExecuteScalar
        End If

        Dim mySqlCmd66 As OleDbCommand
        Dim mySqlReader66 As OleDbDataReader
        Dim MySQL66 As String = "SELECT count(*) FROM IntestazionePreventivi WHERE Fattura=" & IDF & ""
        Dim mySqlCmd677 As OleDbCommand
        mySqlCmd677 = New System.Data.OleDb.OleDbCommand(MySQL66, objConnection)
        mySqlReader66 = mySqlCmd677.ExecuteReader()
        mySqlReader66.Read()
        Dim NUMERI22 As Integer = mySqlReader66(0)
        mySqlReader66.Close()

        ' A missing header row is built from the company data in Datipreventivi, but only when
        ' that table holds exactly one row. With zero or several rows, a header of empty strings
        ' is inserted instead.
        If NUMERI22 <= 0 Then
            ' inserisce intestazione
            Dim mySqlReaderDP As OleDbDataReader
            Dim MySQLDP As String = "SELECT count(*) FROM Datipreventivi"
            Dim mySqlCmdDP As OleDbCommand
            mySqlCmdDP = New System.Data.OleDb.OleDbCommand(MySQLDP, objConnection)
            mySqlReaderDP = mySqlCmdDP.ExecuteReader()
            mySqlReaderDP.Read()
            Dim NUMERIDP = mySqlReaderDP(0)
            mySqlReaderDP.Close()
            If NUMERIDP = 1 Then
                Dim mySqlCmd3 As OleDbCommand
                Dim mySqlReader3 As OleDbDataReader
                Dim MySQL3 As String = "SELECT * FROM Datipreventivi"
                mySqlCmd3 = New System.Data.OleDb.OleDbCommand(MySQL3, objConnection)
                mySqlReader3 = mySqlCmd3.ExecuteReader()
                mySqlReader3.Read()
                ' Each single quote is doubled because the values are concatenated into SQL string
                ' literals; a value such as l'azienda becomes l''azienda.
                Dim NomeAzienda As String = mySqlReader3(1).ToString().Replace("'", "''")
                Dim IndirizzoA As String = mySqlReader3(2).ToString().Replace("'", "''")
                Dim CittaA As String = mySqlReader3(3).ToString().Replace("'", "''")
                Dim RegioneA As String = mySqlReader3(4).ToString().Replace("'", "''")
                Dim NStatoA As String = mySqlReader3(5).ToString().Replace("'", "''")
                Dim ULSLA As String = mySqlReader3(6).ToString().Replace("'", "''")
                Dim CAPA As String = mySqlReader3(7).ToString().Replace("'", "''")
                Dim ProvinciaA As String = mySqlReader3(8).ToString().Replace("'", "''")
                Dim StatoA As String = mySqlReader3(9).ToString().Replace("'", "''")
                Dim CFA As String = mySqlReader3(10).ToString().Replace("'", "''")
                mySqlReader3.Close()
                ' Values go in by position: reader columns 1 to 10 fill Nome, Via, N, CAP, Citta,
                ' Stato, Piva, CF, Reg and Logo in that order, whatever the local variable names
                ' suggest.
                Dim MySQLIns As String = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & IDF & ",'" & NomeAzienda & "','" & IndirizzoA & "','" & CittaA & "','" & RegioneA & "','" & NStatoA & "','" & ULSLA & "','" & CAPA & "','" & ProvinciaA & "','" & StatoA & "','" & CFA & "')"
                Dim mySqlCmdIns As OleDbCommand
                Dim aAdapter5 As OleDbDataAdapter
                mySqlCmdIns = New System.Data.OleDb.OleDbCommand(MySQLIns, objConnection)
                aAdapter5 = mySqlCmdIns.ExecuteScalar

            Else
                Dim MySQLIns As String = "INSERT INTO IntestazionePreventivi (Fattura,Nome,Via,N,CAP,Citta,Stato,Piva,CF,Reg,Logo) VALUES (" & IDF & ",'','','','','','','','','','')"
                Dim mySqlCmdIns As OleDbCommand
                Dim aAdapter5 As OleDbDataAdapter
                mySqlCmdIns = New System.Data.OleDb.OleDbCommand(MySQLIns, objConnection)
                aAdapter5 = mySqlCmdIns.ExecuteScalar
            End If
        End If

        Dim mySqlCmd7 As OleDbCommand
        Dim mySqlReader7 As OleDbDataReader
        Dim MySQL7 As String
        MySQL7 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & IDF & ""
        mySqlCmd7 = New System.Data.OleDb.OleDbCommand(MySQL7, objConnection)
        mySqlReader7 = mySqlCmd7.ExecuteReader()
        mySqlReader7.Read()
        ' ComboBox8 is selected by rebuilding its display text. With an empty RagSociale, Cognome
        ' "A" and Nome "B", the item sought is "A B"; with RagSociale "C" it is "C (A B)". Only an
        ' item with exactly that text can match.
        If mySqlReader7(0).ToString = "" Then
            ComboBox8.SelectedItem = (mySqlReader7(1).ToString & " " & mySqlReader7(2).ToString)
        Else
            ComboBox8.SelectedItem = (mySqlReader7(0).ToString & " (" & mySqlReader7(1).ToString & " " & mySqlReader7(2).ToString & ")")
        End If
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim mySqlCmd2 As OleDbCommand
        Dim mySqlReader2 As OleDbDataReader
        Dim MySQL2 As String
        MySQL2 = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClientePreventivo WHERE Fattura=" & IDF & ""
        mySqlCmd2 = New System.Data.OleDb.OleDbCommand(MySQL2, objConnection)
        ' The same client row is read again to fill the address fields. Column 11, Intestazione,
        ' is not shown.
        mySqlReader2 = mySqlCmd2.ExecuteReader()
        mySqlReader2.Read()
        TextBox20.Text = mySqlReader2(0).ToString
        TextBox19.Text = mySqlReader2(1).ToString
        TextBox21.Text = mySqlReader2(2).ToString
        TextBox3.Text = mySqlReader2(6).ToString
        TextBox4.Text = mySqlReader2(3).ToString
        TextBox5.Text = mySqlReader2(4).ToString
        TextBox7.Text = mySqlReader2(5).ToString
        TextBox18.Text = mySqlReader2(9).ToString
        TextBox8.Text = mySqlReader2(7).ToString
        TextBox9.Text = mySqlReader2(8).ToString
        TextBox22.Text = mySqlReader2(10).ToString
        mySqlReader2.Close()
        ' intA is always 1 at this point, so riempicampicliente runs on every load that gets this
        ' far.
        intA = 1
        mySqlReader7.Close()
        If intA = 1 Then
            riempicampicliente()
        End If
        riempirighefattura()
        ' The connection is reopened here if riempicampicliente or riempirighefattura left it
        ' closed.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        Dim mySqlCmd As OleDbCommand
        Dim mySqlReader As OleDbDataReader
        ' CampoA5 is compared as text, so IDF is wrapped in quotes. count(CampoA6) counts only
        ' non-null values, so when every match has a null CampoA6, TextBox23 is not set.
        Dim MySQL As String = "SELECT count(CampoA6) FROM Table01 WHERE CampoA5='" & IDF & "'"
        mySqlCmd = New System.Data.OleDb.OleDbCommand(MySQL, objConnection)
        mySqlReader = mySqlCmd.ExecuteReader()
        mySqlReader.Read()
        Dim NUMERI As Integer = mySqlReader(0)
        mySqlReader.Close()
        If NUMERI > 0 Then
            MySQL = "SELECT CampoA6 FROM Table01 WHERE CampoA5='" & IDF & "'"
            Dim mySqlCmd10 As OleDbCommand
            Dim mySqlReader10 As OleDbDataReader
            mySqlCmd10 = New System.Data.OleDb.OleDbCommand(MySQL, objConnection)
            mySqlReader10 = mySqlCmd10.ExecuteReader()
            ' Only the first matching CampoA6 is shown, even when several rows match.
            mySqlReader10.Read()
            TextBox23.Text = mySqlReader10(0).ToString
            mySqlReader10.Close()
        End If

        ' On success the connection is closed here, and control falls through errhand without
        ' showing or logging anything.
        If objConnection.State = ConnectionState.Open Then objConnection.Close()
errhand:
        If Err.Number Then
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim file = My.Application.Info.DirectoryPath & "\Error.log"
            Dim ErrMsg As String
            ErrMsg = Date.Now.Day.ToString() & "/" & Date.Now.Month.ToString() & "/" & Date.Now.Year.ToString() & " Ora:" & Date.Now.Hour & ":" & Date.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString() & " - Descrizione Tecnica: " & Err.Description & vbCr & vbLf
            System.IO.File.AppendAllText(file, ErrMsg)
        End If
    End Sub
End Class
