' Edits an existing invoice in an OleDb database and drives the cascading year, month and number
' pickers used to choose it. Choosing a year in ComboBox1 refills the months through riempimesi,
' choosing a month in ComboBox9 refills the invoice numbers through riempinumeri, and choosing a
' number in ComboBox7 calls caricadatifattura. emettifattura then writes the form back: it finds
' the invoice ID from number and year, rewrites the header, issuer, customer and line tables for
' that ID, and appends a row to Operazioni. The three data routines share objConnection, close it
' on their normal path, and report failures through an On Error label that shows a message and
' appends to Error.log.
Imports System.Data.OleDb

Partial Public Class VisualFattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites the invoice selected by number (ComboBox7) and year (ComboBox1) from the form's
    ''' current contents. The steps run as separate commands with no transaction, so an error
    ''' partway through jumps to err_emettifattura and leaves the earlier writes in place.
    ''' </summary>
    Private Sub emettifattura()

        ' Any runtime error from here on jumps to the label at the end; the normal path also falls
        ' through to that label, where Err.Number is 0 and nothing is reported.
        On Error GoTo err_emettifattura
        Dim oCmd As OleDbCommand = New OleDbCommand, alicon As Double


        ' objConnection must be closed on entry, because Open on an already open connection raises
        ' an error that lands in the handler before anything is written.
        objConnection.Open()
        oCmd.Connection = objConnection


        Dim gg As Date = DateTime.Now.Date
        Dim GIORNOCANCELLATO As Integer = gg.Day
        Dim MESECANCELLATO As Integer = gg.Month
        Dim ANNOCANCELLATO As Integer = gg.Year
        Dim iddafannullare As Integer


        ' The invoice ID is the key for every later update, delete and insert, so it is looked up
        ' once here. If no invoice matches, Read returns False and reading column 0 raises an
        ' error, which ends the routine before any write.
        Dim sql8 As String = "SELECT ID FROM Fatture WHERE Numero=? AND Anno=?"
        Dim cmdCustCa3 = New OleDbCommand(sql8, objConnection) 'comando
        cmdCustCa3.Parameters.AddWithValue("@Numero", Me.ComboBox7.Text)
        cmdCustCa3.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
        Dim custCa3 As System.Data.OleDb.OleDbDataReader
        custCa3 = cmdCustCa3.ExecuteReader()
        custCa3.Read()
        iddafannullare = custCa3(0)
        custCa3.Close()

        Dim updatecliente As String

        ' OleDb binds "?" placeholders by position, not by the names given to AddWithValue, so the
        ' order of the following calls decides which column each value fills. GIORNO is used as it
        ' stands in the class.
        updatecliente = "UPDATE Fatture SET Numero=?,Giorno=?,Mese=?,Anno=?,Pagamento=?,ST=?,SIN=?,SIM=? WHERE ID=?"
        Dim command3 As New OleDbCommand(updatecliente, objConnection)
        command3.Parameters.AddWithValue("@Numero", Me.ComboBox7.Text)
        command3.Parameters.AddWithValue("@Giorno", GIORNO)
        command3.Parameters.AddWithValue("@Mese", Me.ComboBox9.Text)
        command3.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
        command3.Parameters.AddWithValue("@Pagamento", Me.ComboBox4.Text)
        command3.Parameters.AddWithValue("@ST", Me.TextBox15.Text)
        command3.Parameters.AddWithValue("@SIN", Me.TextBox16.Text)
        command3.Parameters.AddWithValue("@SIM", Me.TextBox17.Text)
        command3.Parameters.AddWithValue("@ID", iddafannullare)
        ' ExecuteScalar runs the UPDATE and yields Nothing for a statement without a result set,
        ' so the cast gives Nothing; the same pattern runs every write below.
        Dim objDataReader3 As OleDb.OleDbDataAdapter = CType(command3.ExecuteScalar, OleDb.OleDbDataAdapter)


        ' Only the first row of DatiFatture is read, with columns 1 to 10 taken by position; an
        ' empty table makes Read return False and the column access raises an error.
        Dim sql4 As String = "SELECT * FROM DatiFatture"
        Dim cmdCustCb = New OleDbCommand(sql4, objConnection) 'comando
        Dim custCb As System.Data.OleDb.OleDbDataReader
        custCb = cmdCustCb.ExecuteReader()
        custCb.Read()
        Dim NOMEsTRINGAm As String = custCb(1).ToString 'lo converto in sttringa
        Dim COGNOMEsTRINGAm As String = custCb(2).ToString 'lo converto in sttringa
        Dim NOMEDITTAsTRINGAm As String = custCb(3).ToString 'lo converto in sttringa
        Dim VIAsTRINGAm As String = custCb(4).ToString 'lo converto in sttringa
        Dim NSTRINGAm As String = custCb(5).ToString 'lo converto in sttringa
        Dim CAPsTRINGAm As String = custCb(6).ToString 'lo converto in sttringa
        Dim LOCALITAsTRINGAm As String = custCb(7).ToString 'lo converto in sttringa
        Dim CODFISCALEsTRINGAm As String = custCb(8).ToString 'lo converto in sttringa
        Dim REGFISCALEsTRINGAm As String = custCb(9).ToString 'lo converto in sttringa
        Dim PAGsTRINGAm As String = custCb(10).ToString 'lo converto in sttringa
        custCb.Close()


        ' The ten values are bound in the order they were read, column 1 to column 10 of
        ' DatiFatture, into the ten SET placeholders, and the row is found by the invoice ID.
        updatecliente = "UPDATE IntestazioneFattura SET Nome=?,Via=?,N=?,CAP=?,Citta=?,Stato=?,Piva=?,CF=?,Reg=?,Logo=? WHERE Fattura=?"
        Dim command4 As New OleDbCommand(updatecliente, objConnection)
        command4.Parameters.AddWithValue("@Nome", NOMEsTRINGAm)
        command4.Parameters.AddWithValue("@Via", COGNOMEsTRINGAm)
        command4.Parameters.AddWithValue("@N", NOMEDITTAsTRINGAm)
        command4.Parameters.AddWithValue("@CAP", VIAsTRINGAm)
        command4.Parameters.AddWithValue("@Citta", NSTRINGAm)
        command4.Parameters.AddWithValue("@Stato", CAPsTRINGAm)
        command4.Parameters.AddWithValue("@Piva", LOCALITAsTRINGAm)
        command4.Parameters.AddWithValue("@CF", CODFISCALEsTRINGAm)
        command4.Parameters.AddWithValue("@Reg", REGFISCALEsTRINGAm)
        command4.Parameters.AddWithValue("@Logo", PAGsTRINGAm)
        command4.Parameters.AddWithValue("@Fattura", iddafannullare)
        Dim objDataReader4 As OleDb.OleDbDataAdapter = CType(command4.ExecuteScalar, OleDb.OleDbDataAdapter)


        ' count(*) on the ID tells whether the customer chosen in ComboBox8 still exists; exactly
        ' 1 takes the first branch, and any other count, including 0, takes the fallback that
        ' writes the on-screen fields.
        Dim sqlcheck As String = "SELECT count(*) FROM Anagrafica WHERE ID=?"
        Dim cmdCustcheck = New OleDbCommand(sqlcheck, objConnection)
        cmdCustcheck.Parameters.AddWithValue("@ID", CLIENTE(Me.ComboBox8.SelectedIndex))
        Dim Custcheck As System.Data.OleDb.OleDbDataReader
        Custcheck = cmdCustcheck.ExecuteReader()
        Custcheck.Read()

        'Verifica ache il Cliente sia presente nel Database
        If Custcheck(0) = 1 Then
            ' Columns are taken by position, 1 to 7, then 31, then 11; following the order of the
            ' AddWithValue calls below, column 31 fills the Prov placeholder and column 11 fills
            ' Stato.
            sql4 = "SELECT * FROM Anagrafica WHERE ID=?"
            Dim cmdCust8 = New OleDbCommand(sql4, objConnection)
            cmdCust8.Parameters.AddWithValue("@ID", CLIENTE(Me.ComboBox8.SelectedIndex))
            Dim cust8 As System.Data.OleDb.OleDbDataReader
            cust8 = cmdCust8.ExecuteReader()
            cust8.Read()
            Dim NOMEsTRINGA As String = cust8(1).ToString 'lo converto in sttringa
            Dim COGNOMEsTRINGA As String = cust8(2).ToString 'lo converto in sttringa
            Dim NOMEDITTAsTRINGA As String = cust8(3).ToString 'lo converto in sttringa
            Dim VIAsTRINGA As String = cust8(4).ToString 'lo converto in sttringa
            Dim NSTRINGA As String = cust8(5).ToString 'lo converto in sttringa
            Dim CAPsTRINGA As String = cust8(6).ToString 'lo converto in sttringa
            Dim LOCALITAsTRINGA As String = cust8(7).ToString 'lo converto in sttringa
            Dim CODFISCALEsTRINGA As Object = cust8(31).ToString 'lo converto in sttringa
            Dim REGFISCALEsTRINGA As String = cust8(11).ToString 'lo converto in sttringa
            cust8.Close()
            Dim intes As Object = ""


            ' RadioButton1 picks the code stored in Intestazione: "R" when checked, "CN"
            ' otherwise; the fallback branch repeats the same choice.
            If RadioButton1.Checked = True Then
                intes = "R"
            Else
                intes = "CN"
            End If

            updatecliente = "UPDATE ClienteFattura SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=?  WHERE Fattura=?"
            Dim command5 As New OleDbCommand(updatecliente, objConnection)
            command5.Parameters.AddWithValue("@Nome", NOMEsTRINGA)
            command5.Parameters.AddWithValue("@Via", COGNOMEsTRINGA)
            command5.Parameters.AddWithValue("@N", NOMEDITTAsTRINGA)
            command5.Parameters.AddWithValue("@CAP", VIAsTRINGA)
            command5.Parameters.AddWithValue("@Citta", NSTRINGA)
            command5.Parameters.AddWithValue("@Piva", CAPsTRINGA)
            command5.Parameters.AddWithValue("@CF", LOCALITAsTRINGA)
            command5.Parameters.AddWithValue("@Stato", REGFISCALEsTRINGA)
            command5.Parameters.AddWithValue("@Prov", CODFISCALEsTRINGA)
            command5.Parameters.AddWithValue("@Intestazione", intes)
            command5.Parameters.AddWithValue("@Fattura", iddafannullare)
            Dim objDataReader5 As OleDb.OleDbDataAdapter = CType(command5.ExecuteScalar, OleDb.OleDbDataAdapter)
        Else
            'Carica i Dati presenti nelle combobox igni sia che vi siano variazioni o meno

            MsgBox("I Dati del Cliente sono stati rimossi dal DataBase!" & vbCr & "La fattura sarà emessa con i dati visualizzati.", MsgBoxStyle.Exclamation)


            ' After the warning, the customer fields come from the form controls instead of
            ' Anagrafica, bound in the positional order below.
            Dim intes As Object = ""


            If RadioButton1.Checked = True Then
                intes = "R"
            Else
                intes = "CN"
            End If

            updatecliente = "UPDATE ClienteFattura SET Nome=?,Via=?,N=?,CAP=?,Città=?,Piva=?,CF=?,Stato=?,Prov=?,Intestazione=? WHERE Fattura=?"
            Dim command5 As New OleDbCommand(updatecliente, objConnection)
            command5.Parameters.AddWithValue("@Nome", ComboBox1.Text)
            command5.Parameters.AddWithValue("@Via", TextBox8.Text)
            command5.Parameters.AddWithValue("@N", TextBox3.Text)
            command5.Parameters.AddWithValue("@CAP", TextBox4.Text)
            command5.Parameters.AddWithValue("@Citta", TextBox5.Text)
            command5.Parameters.AddWithValue("@Piva", TextBox7.Text)
            command5.Parameters.AddWithValue("@CF", TextBox9.Text)
            command5.Parameters.AddWithValue("@Stato", TextBox18.Text)
            command5.Parameters.AddWithValue("@Prov", TextBox22.Text)
            command5.Parameters.AddWithValue("@Intestazione", intes)
            command5.Parameters.AddWithValue("@Fattura", iddafannullare)
            Dim objDataReader5 As OleDb.OleDbDataAdapter = CType(command5.ExecuteScalar, OleDb.OleDbDataAdapter)
        End If


        ' The existing lines are removed and rebuilt from the grid rather than matched row by row,
        ' so after a run that completes, the stored lines match the grid; an empty grid leaves the
        ' invoice with no lines.
        sql4 = "DELETE FROM ContenutoFattura WHERE Fattura=?"
        Dim command6 As New OleDbCommand(sql4, objConnection)
        command6.Parameters.AddWithValue("@Fattura", iddafannullare)
        Dim objDataReader6 As OleDbDataAdapter = CType(command6.ExecuteScalar, OleDbDataAdapter)

        Dim rowcounter As Integer
        Dim unitaigcc As String
        Dim prezzoiccc As String
        Dim impcc As String
        Dim quanticc As String
        Dim iva As String
        Dim aliquota As String
        Dim sconto As String

        ' Each grid row becomes one INSERT; with RowCount 0 the loop body never runs.
        For rowcounter = 0 To DataGridView1.RowCount - 1


            'salvataggio delle righe nella tabella del DataBase
            prezzoiccc = DataGridView1.Rows(rowcounter).Cells(3).Value
            ' Cells are read by index and bound positionally below: cell 3 feeds Descrizione, 0
            ' Un, 1 Quantità, 4 PrezzoUni, cell 6 is turned into a rate for AliquotaIVA, and 7
            ' goes to Sconto.
            impcc = DataGridView1.Rows(rowcounter).Cells(0).Value
            unitaigcc = DataGridView1.Rows(rowcounter).Cells(1).Value
            quanticc = DataGridView1.Rows(rowcounter).Cells(2).Value
            iva = DataGridView1.Rows(rowcounter).Cells(4).Value
            aliquota = DataGridView1.Rows(rowcounter).Cells(6).Value
            sconto = DataGridView1.Rows(rowcounter).Cells(7).Value


            ' The rate text maps to a fraction: "4" gives 0.04, "10" gives 0.1, "20" gives 0.2,
            ' "Esente" gives 0. alicon is declared once outside the loop and never reset, so text
            ' matching none of these keeps the previous row's fraction, or 0 on the first row.
            If aliquota = "4" Then
                alicon = 0.04
            End If
            If aliquota = "10" Then
                alicon = 0.1
            End If
            If aliquota = "20" Then
                alicon = 0.2
            End If
            If aliquota = "Esente" Then
                alicon = 0.0
            End If


            'salvataggio delle righe nella tabella del DataBase
            updatecliente = "INSERT INTO ContenutoFattura (Fattura,Descrizione,Un,Quantità,PrezzoUni,AliquotaIVA,Sconto) VALUES (?,?,?,?,?,?,?)"
            Dim command7 As New OleDbCommand(updatecliente, objConnection)
            command7.Parameters.AddWithValue("@Fattura", iddafannullare)
            command7.Parameters.AddWithValue("@Descrizione", prezzoiccc)
            command7.Parameters.AddWithValue("@Un", impcc)
            command7.Parameters.AddWithValue("@Quantita", unitaigcc)
            command7.Parameters.AddWithValue("@PrezzoUni", iva)
            ' CStr formats with the current culture, so under an Italian locale 0.04 is stored as
            ' the text "0,04".
            command7.Parameters.AddWithValue("@AliquotaIVA", CStr(alicon))
            command7.Parameters.AddWithValue("@Sconto", sconto)
            Dim objDataReader7 As OleDb.OleDbDataAdapter = CType(command7.ExecuteScalar, OleDb.OleDbDataAdapter)

        Next

        ' The connection opened at the start has not been closed by this point, so this check
        ' normally does nothing; it only reopens a closed connection.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim testoop As String = Principale.TextBox6.Text
        ' Each run that reaches this point appends one audit row to Operazioni, with the user name
        ' taken from TextBox6 on the Principale form.
        updatecliente = "INSERT INTO Operazioni (Data,Ora,Testo,Utente) VALUES (?,?,?,?);"
        Dim command8 As New OleDbCommand(updatecliente, objConnection)
        command8.Parameters.AddWithValue("@Data", CStr(Now.Date))
        ' Hour and minute are not zero-padded, so 9:05 is stored as "9:5".
        command8.Parameters.AddWithValue("@Ora", Now.Hour & ":" & Now.Minute)
        command8.Parameters.AddWithValue("@Testo", "Modificata la Fattura N°" & ComboBox7.Text & " del " & ComboBox1.Text)
        command8.Parameters.AddWithValue("@Utente", testoop)
        Dim objDataReader8 As OleDb.OleDbDataAdapter = CType(command8.ExecuteScalar, OleDb.OleDbDataAdapter)

        ' Once closed here, the second identical check below finds the connection closed and does
        ' nothing.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        ' The reader opened for the customer check stays open through all the later commands and
        ' is closed only here.
        Custcheck.Close()

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


err_emettifattura:

        ' The label is reached both by falling through and by an error jump; only a non-zero
        ' Err.Number means an error occurred, and the connection is left in whatever state the
        ' failing step had.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrorLog As String = Application.StartupPath & "\" & "Error.log" 'Filename is Error.log - in application startup path.
            ' Each failure appends one line to Error.log beside the executable, with
            ' day/month/year and hour:minute unpadded; Err.Erl gives 0 unless the source carries
            ' numbered lines.
            System.IO.File.AppendAllText(ErrorLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            'No Error
        End If

    End Sub

    ''' <summary>
    ''' Accepts only digit keys, Backspace (code 8) and the comma (code 44) used as decimal
    ''' separator; any other key is swallowed by setting Handled.
    ''' </summary>
    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        If Not (IsNumeric(e.KeyChar) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Empties the clicked box only while it holds the zero placeholder "0,00".
    ''' </summary>
    Private Sub TextBox15_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox15.MouseClick
        If TextBox15.Text = "0,00" Then
            TextBox15.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same filter as TextBox15: digits, Backspace and comma only.
    ''' </summary>
    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        If Not (IsNumeric(e.KeyChar) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click so a fresh amount can be typed; any other content is
    ''' kept.
    ''' </summary>
    Private Sub TextBox16_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox16.MouseClick
        If TextBox16.Text = "0,00" Then
            TextBox16.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same filter as TextBox15: digits, Backspace and comma only.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        If Not (IsNumeric(e.KeyChar) Or Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 44) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the "0,00" placeholder on click; any other content is kept.
    ''' </summary>
    Private Sub TextBox17_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBox17.MouseClick
        If TextBox17.Text = "0,00" Then
            TextBox17.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Choosing a year other than the "Selezionare" placeholder refills the months, then empties
    ''' and disables the number list so that a number from the previous year stays unselectable
    ''' until a month is picked; cancellafattura is called last.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged


        If Me.ComboBox1.Text <> "Selezionare" Then
            Me.ComboBox9.Enabled = True
            Call riempimesi()
            Me.ComboBox7.Enabled = False
            Me.ComboBox7.Text = ""
            Call cancellafattura()
        End If

    End Sub

    ''' <summary>
    ''' Fills ComboBox9 with the distinct months that have invoices for the year in ComboBox1 and
    ''' the numbering in ComboBox11.
    ''' </summary>
    Private Sub riempimesi()

        On Error GoTo err_riempimesi
        Dim oCmd As OleDbCommand = New OleDbCommand


        ' Opens only when closed, so it works whether or not a caller left objConnection open; it
        ' is closed again at the end of the normal path.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        oCmd.Connection = objConnection


        ' The count comes first because the data reader cannot report its row count; the loop
        ' below then reads exactly that many rows. Example: three distinct months give datirecev
        ' 3, and Read is called three times.
        Dim sql As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=? AND Numerazione =?)"
        Dim cmdCust = New OleDbCommand(sql, objConnection) 'comando
        cmdCust.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
        cmdCust.Parameters.AddWithValue("@Numerazione", Me.ComboBox11.Text)
        Dim cust As System.Data.OleDb.OleDbDataReader
        Dim datirecev As Integer
        cust = cmdCust.ExecuteReader()
        cust.Read()
        datirecev = cust(0)
        cust.Close()
        ' The list is cleared before either branch, so a year with no invoices leaves it empty
        ' with the "Nessuna fattura" text.
        Me.ComboBox9.Items.Clear()

        Dim x As Integer

        If datirecev <> 0 Then


            sql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=? AND Numerazione =?)"
            Dim cmdCust2 = New OleDbCommand(sql, objConnection)
            cmdCust2.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
            cmdCust2.Parameters.AddWithValue("@Numerazione", Me.ComboBox11.Text)
            Dim cust2 As System.Data.OleDb.OleDbDataReader
            cust2 = cmdCust2.ExecuteReader()

            ' If fewer rows come back than were counted, Read returns False and cust2(0) raises an
            ' error that goes to the handler.
            For x = 0 To datirecev - 1
                cust2.Read()
                Me.ComboBox9.Items.Add(cust2(0))
            Next
            cust2.Close()
            ' The month handler skips the "Selezionare" text, so this placeholder never triggers a
            ' number reload.
            Me.ComboBox9.Text = "Selezionare"
            Me.ComboBox9.Enabled = True

        Else

            ' With no months the list is disabled, and no month can be picked until another year
            ' is chosen.
            Me.ComboBox9.Text = "Nessuna fattura"
            Me.ComboBox9.Enabled = False

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


err_riempimesi:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrorLog As String = Application.StartupPath & "\" & "Error.log" 'Filename is Error.log - in application startup path.
            System.IO.File.AppendAllText(ErrorLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            'No Error
        End If


    End Sub
    ''' <summary>
    ''' Fills ComboBox7 with the invoice numbers for the chosen year, month and numbering, using the
    ''' same count-then-read pattern as riempimesi.
    ''' </summary>
    Private Sub riempinumeri()

        On Error GoTo err_riempinumeri
        Dim oCmd As OleDbCommand = New OleDbCommand


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        oCmd.Connection = objConnection


        ' The count and the list query share the same WHERE clause, so the loop reads exactly the
        ' rows counted; neither query has ORDER BY, so numbers appear in the order the provider
        ' returns them.
        Dim sql As String = "SELECT count(*) FROM Fatture WHERE Anno=? AND Mese=? AND Numerazione =?"
        Dim cmdCust = New OleDbCommand(sql, objConnection) 'comando
        cmdCust.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
        cmdCust.Parameters.AddWithValue("@Mese", Me.ComboBox9.Text)
        cmdCust.Parameters.AddWithValue("@Numerazione", Me.ComboBox11.Text)
        Dim cust As System.Data.OleDb.OleDbDataReader
        Dim datirecev As Integer
        cust = cmdCust.ExecuteReader()
        cust.Read()
        datirecev = cust(0)
        cust.Close()
        Me.ComboBox7.Items.Clear()

        Dim x As Integer

        If datirecev <> 0 Then


            sql = "SELECT Numero FROM Fatture WHERE Anno=? AND Mese=? AND Numerazione =?"
            Dim cmdCust2 = New OleDbCommand(sql, objConnection)
            cmdCust2.Parameters.AddWithValue("@Anno", Me.ComboBox1.Text)
            cmdCust2.Parameters.AddWithValue("@Mese", Me.ComboBox9.Text)
            cmdCust2.Parameters.AddWithValue("@Numerazione", Me.ComboBox11.Text)
            Dim cust2 As System.Data.OleDb.OleDbDataReader
            cust2 = cmdCust2.ExecuteReader()

            For x = 0 To datirecev - 1
                cust2.Read()
                Me.ComboBox7.Items.Add(cust2(0))
            Next
            cust2.Close()
            Me.ComboBox7.Text = "Selezionare"
            Me.ComboBox7.Enabled = True

        Else

            ' With no invoices the number list is disabled, so no number can be picked for this
            ' month.
            Me.ComboBox7.Text = "Nessuna fattura"
            Me.ComboBox7.Enabled = False

        End If

        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If


err_riempinumeri:

        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Err.Number.ToString & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            Dim ErrorLog As String = Application.StartupPath & "\" & "Error.log" 'Filename is Error.log - in application startup path.
            System.IO.File.AppendAllText(ErrorLog, DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & " - Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            'No Error
        End If


    End Sub

    ''' <summary>
    ''' Ignores the placeholder text; otherwise it calls cancellafattura and then refills the
    ''' numbers. ComboBox7 is enabled first, but riempinumeri disables it again when the month has
    ''' no invoices.
    ''' </summary>
    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        If Me.ComboBox9.Text <> "Selezionare" Then
            Me.ComboBox7.Enabled = True
            Call cancellafattura()
            Call riempinumeri()
        End If
    End Sub

    ''' <summary>
    ''' An empty number, as set when the year changes, loads nothing; any other text calls
    ''' caricadatifattura.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged

        If Me.ComboBox7.Text <> "" Then
            Call caricadatifattura()
        End If

    End Sub


End Class
