' Fills a cascading invoice picker on a Windows Form and loads the chosen invoice from an OLE DB
' database into the form's controls. The year in ComboBox1 and the series in ComboBox10 decide
' which months go into ComboBox9. Picking a month fills ComboBox7 with invoice numbers, and
' picking a number loads the header, customer, VAT rates, invoice lines and an extra note. Every
' query runs on the shared objConnection: each routine opens it when closed and closes it at the
' end, and riempifattura checks it again before later query groups. Failures in the On Error
' routines show a message box and append a line to Error.log in the application's startup folder.
Imports System.ServiceModel
Imports System.Data.OleDb

Imports System.IO
Imports System.Data.Common
Imports System.IO.Compression
Partial Public Class ModFattura
    Inherits System.Windows.Forms.Form

    '###############################################################################

    '###############################################################################
    '###############################################################################

    Private Sub riempimesi()
        ' Any runtime error, such as CInt on a year text that is not numeric, jumps to errore;
        ' this handler does not close the connection.
        On Error GoTo errore

        Dim objCommand As New OleDb.OleDbCommand

        'Open DB connection if necessary
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim objCommand1 As OleDbCommand
        Dim sSQL As String
        ' Counting the distinct months gives the number of rows the read loop below must take; for
        ' invoices in months 1, 1 and 3, conta is 2.
        sSQL = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=? AND Numerazione=?)"
        objCommand1 = New OleDbCommand(sSQL, objConnection)
        ' OLE DB placeholders are positional, so parameters must be added in the order they
        ' appear: Anno first, then Numerazione.
        objCommand1.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand1.Parameters.AddWithValue("?", ComboBox10.Text)
        Dim objReader1 As OleDbDataReader
        objReader1 = objCommand1.ExecuteReader

        ' A count query returns exactly one row, so Read is not checked here.
        objReader1.Read()
        Dim conta As Integer = objReader1.Item(0)
        objReader1.Close()

        ' Cleared before the refill so months from a previous year or series are not kept.
        ComboBox9.Items.Clear()
        If Not conta = 0 Then
            sSQL = "SELECT Mese FROM (SELECT DISTINCT Mese FROM Fatture WHERE Anno=? AND Numerazione=?)"
            Dim objCommand2 As OleDbCommand
            objCommand2 = New OleDbCommand(sSQL, objConnection)
            objCommand2.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            objCommand2.Parameters.AddWithValue("?", ComboBox10.Text)
            Dim objReader2 As OleDbDataReader
            objReader2 = objCommand2.ExecuteReader
            Dim i As Integer = 0
            ' The loop reads exactly conta rows; with conta = 2 it runs for i = 0 and i = 1 and
            ' adds the raw database values as items.
            Do While i <= (conta - 1)
                objReader2.Read()
                ComboBox9.Items.Add(objReader2.Item(0))
                i = i + 1
            Loop
            objReader2.Close()
            ' ComboBox9_SelectedIndexChanged compares against this exact placeholder text, so
            ' changing it here means changing it there too.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True

        Else
            ' With no months, the combo is disabled so no selection can lead on to riempinumeri.
            ComboBox9.Text = "Nessuna fattura"
            ComboBox9.Enabled = False
        End If


        'Close DB connection if it was opened
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errore:
        ' The log line holds day/month/year, hour:minute, the error number, the form name and the
        ' error description.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & "" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                  " - Error Number: " & Err.Number & " Line:" & Err.Erl _
                                  & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Fills ComboBox7 with the invoice numbers for the selected year, month and series, in the
    ''' same count-then-read pattern as riempimesi.
    ''' </summary>
    Private Sub riempinumeri()

        On Error GoTo errore

        Dim objCommand As New OleDb.OleDbCommand

        'Open DB connection if necessary
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        Dim objCommand1 As OleDbCommand
        Dim sSQL As String
        sSQL = "SELECT count(*) FROM Fatture WHERE Anno=? AND Mese=? AND Numerazione=?"
        objCommand1 = New OleDbCommand(sSQL, objConnection)
        objCommand1.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        ' The month text must be numeric. The handler only calls this routine when the text is not
        ' the placeholder, and any other failure goes to errore.
        objCommand1.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
        objCommand1.Parameters.AddWithValue("?", ComboBox10.Text)
        Dim objReader1 As OleDbDataReader
        objReader1 = objCommand1.ExecuteReader

        objReader1.Read()
        Dim conta As Integer = objReader1.Item(0)
        objReader1.Close()

        ComboBox7.Items.Clear()
        If Not conta = 0 Then
            ' There is no ORDER BY, so the numbers appear in whatever order the database returns
            ' them.
            sSQL = "SELECT Numero FROM Fatture WHERE Anno=? AND Mese=? AND Numerazione=?"
            Dim objCommand2 As OleDbCommand
            objCommand2 = New OleDbCommand(sSQL, objConnection)
            objCommand2.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
            objCommand2.Parameters.AddWithValue("?", CInt(ComboBox9.Text))
            objCommand2.Parameters.AddWithValue("?", ComboBox10.Text)
            Dim objReader2 As OleDbDataReader
            objReader2 = objCommand2.ExecuteReader
            Dim i As Integer = 0
            Do While i <= (conta - 1)
                objReader2.Read()
                ComboBox7.Items.Add(objReader2.Item(0))
                i = i + 1
            Loop
            objReader2.Close()
            ' After Clear the index is -1, so setting it to 0 raises
            ' ComboBox7_SelectedIndexChanged and loads the first invoice at once.
            If ComboBox9.Enabled = True Then
                ComboBox7.SelectedIndex = 0
            Else
                ComboBox7.Text = "Selezionare"
            End If

            ComboBox7.Enabled = True

        Else
            ' With no invoices for the month, the number picker is disabled and shows a message in
            ' place of a selection.
            ComboBox7.Text = "Nessuna fattura"
            ComboBox7.Enabled = False
        End If


        'Close DB connection if it was opened
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If

        Exit Sub
errore:
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & "" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                  " - Error Number: " & Err.Number & " Line:" & Err.Erl _
                                  & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Marking every keypress as handled blocks typing, so the month can change only by picking
    ''' from the list.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' cancellafattura can run twice in one change: once here while the number list is active,
        ' and again below before riempinumeri refills the numbers.
        If ComboBox7.Enabled = True Then cancellafattura() 'PER CHIUDERE EVENTUALI FATTURE RIMASTE APERTE
        If Not ComboBox9.Text = "Selezionare" Then
            ComboBox7.Enabled = True
            cancellafattura() 'PER CHIUDERE EVENTUALI FATTURE RIMASTE APERTE
            riempinumeri()
        End If
    End Sub

    Private Sub ComboBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        ' Loading comes first, then ComboBox8 is enabled, then controlloradiobutton runs against
        ' the freshly loaded fields.
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub



    ''' <summary>
    ''' Runs riempifattura and then derives counts from DataGridView1 as it stands after that call.
    ''' </summary>
    Private Sub caricadatifattura()

        riempifattura()
        NumeroRighe = DataGridView1.RowCount
        ' Pages hold 20 rows, and the 0.01 stops exact multiples of 20 from adding a page. For 20
        ' rows, 1 + 0.99 = 1.99 gives 1 page; for 21 rows, 2.04 gives 2; for 0 rows, 0.99 gives 0.
        NumPagine = Int(1 + (DataGridView1.RowCount / 20 - 0.01))
        Button6.Enabled = True

    End Sub
    '###############################################################################  RIEMPI FATTURA
    Private Sub riempifattura()
        ' Unlike the list routines, this handler closes the connection before reporting.
        On Error GoTo errore
        'INIZIO CANCELLA FATTURE NON ANNULLATE
        cancellafattura()

        Dim objCommand As New OleDb.OleDbCommand
        'Open DB connection if necessary
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        objCommand.Connection = objConnection

        ComboBox1.Enabled = True

        Dim sSQL As String

        Dim objCommand0 As OleDbCommand
        Dim objReader0 As OleDbDataReader
        Dim valoreArtiva As Object

        ' The invoice key is Numero, Anno and Numerazione. The result of Read is ignored, so a
        ' missing row makes Item throw and ends in errore.
        sSQL = "SELECT Pagamento,ST,SIN,SIM,ARTIVA,IPC,MarchioCE FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        objCommand0 = New OleDbCommand(sSQL, objConnection)
        objCommand0.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommand0.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand0.Parameters.AddWithValue("?", ComboBox10.Text)
        objReader0 = objCommand0.ExecuteReader()
        objReader0.Read()
        ComboBox4.Text = objReader0.Item(0).ToString 'PAGAMENTO
        TextBox15.Text = objReader0.Item(1).ToString 'ST
        TextBox16.Text = objReader0.Item(2).ToString 'SIN
        TextBox17.Text = objReader0.Item(3).ToString 'SIM
        ' Stored as text so that it can be compared with an empty string further down.
        valoreArtiva = objReader0.Item(4).ToString
        ' IPC is treated as a number where 1 ticks CheckBox4, and MarchioCE as text where only
        ' "SI" ticks CheckBox5.
        If objReader0.Item(5) = 1 Then
            CheckBox4.Checked = True
        Else
            CheckBox4.Checked = False
        End If
        If objReader0.Item(6).ToString = "SI" Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If

        objReader0.Close()

        Dim objCommand2 As OleDbCommand
        Dim objReader2 As OleDbDataReader
        Dim IDfattura As Integer

        ' The numeric ID found with the same key links this invoice to ClienteFattura, IvaFatture,
        ' Table03 and Table01 below.
        sSQL = "SELECT ID FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        objCommand2 = New OleDbCommand(sSQL, objConnection)
        objCommand2.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommand2.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand2.Parameters.AddWithValue("?", ComboBox10.Text)
        objReader2 = objCommand2.ExecuteReader()
        objReader2.Read()
        IDfattura = objReader2.Item(0)
        objReader2.Close()
        ' VAT rates are loaded before the customer block; RiempicomboIVA leaves the connection
        ' open.
        RiempicomboIVA(IDfattura)

        If valoreArtiva <> "" Then

            Dim objCommandq As OleDbCommand
            Dim objReaderq As OleDbDataReader

            ' Table03 is read only when ARTIVA has a value. Codice is compared as text, so the ID
            ' is wrapped in quotes.
            sSQL = "SELECT CampoA1,Note1 FROM Table03 WHERE Codice='" & IDfattura & "'"
            objCommandq = New OleDbCommand(sSQL, objConnection)
            objReaderq = objCommandq.ExecuteReader()
            ' ComboBox6 and TextBox13 are shown and filled only when a matching row exists;
            ' otherwise their visibility and text stay as they were.
            If objReaderq.Read() Then

                ComboBox6.Visible = True
                TextBox13.Visible = True

                TextBox13.Text = objReaderq.Item(1).ToString
                ComboBox6.Text = objReaderq.Item(0).ToString

            End If
            objReaderq.Close()

        End If

        ' The connection is checked again before the next query group.
        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Giorno is read as text for display in TextBox1.
        sSQL = "SELECT Giorno FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Dim objCommand11 As OleDbCommand
        Dim objReader11 As OleDbDataReader
        objCommand11 = New OleDbCommand(sSQL, objConnection)
        objCommand11.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommand11.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand11.Parameters.AddWithValue("?", ComboBox10.Text)
        objReader11 = objCommand11.ExecuteReader()
        objReader11.Read()
        TextBox1.Text = objReader11.Item(0).ToString 'GIORNO
        objReader11.Close()

        ' The same Giorno value is read again as a raw value into the GIORNO field.
        sSQL = "SELECT Giorno FROM Fatture WHERE (Numero=? AND Anno=? AND Numerazione=?)"
        Dim objCommand12 As OleDbCommand
        Dim objReader12 As OleDbDataReader
        objCommand12 = New OleDbCommand(sSQL, objConnection)
        objCommand12.Parameters.AddWithValue("?", CInt(ComboBox7.Text))
        objCommand12.Parameters.AddWithValue("?", CInt(ComboBox1.Text))
        objCommand12.Parameters.AddWithValue("?", ComboBox10.Text)
        objReader12 = objCommand12.ExecuteReader()
        objReader12.Read()
        GIORNO = objReader12.Item(0) ' GIORNO PER PRE-STAMPA a 1 set 
        objReader12.Close()

        Dim stampalo As Integer
        stampalo = 0

        ' The customer rows for this invoice are counted to decide between reading the existing
        ' data and creating a default entry.
        sSQL = "SELECT count(*) FROM ClienteFattura WHERE Fattura = " & IDfattura & ""
        Dim objCommand99 As OleDbCommand
        Dim objReader99 As OleDbDataReader
        objCommand99 = New OleDbCommand(sSQL, objConnection)
        objReader99 = objCommand99.ExecuteReader()
        objReader99.Read()
        Dim riga As Integer = objReader99.Item(0)

        objReader99.Close()

        If riga > 0 Then
            sSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & IDfattura & ""
            Dim objCommand4 As OleDbCommand
            Dim objReader4 As OleDbDataReader
            objCommand4 = New OleDbCommand(sSQL, objConnection)

            objReader4 = objCommand4.ExecuteReader()
            objReader4.Read()
            ' The text built here must match an entry in ComboBox8 exactly to select it:
            ' "RagSociale (Cognome Nome)" when both names exist, "Cognome Nome" when only the
            ' surname exists, otherwise RagSociale alone.
            If Not objReader4.Item(0).ToString = "" And Not objReader4.Item(1).ToString = "" Then
                Me.ComboBox8.SelectedItem = objReader4.Item(0).ToString & " (" & objReader4.Item(1).ToString & " " & objReader4.Item(2).ToString & ")"
            ElseIf objReader4.Item(0).ToString = "" And Not objReader4.Item(1).ToString = "" Then
                ComboBox8.SelectedItem = objReader4.Item(1).ToString & " " & objReader4.Item(2).ToString
            Else
                ComboBox8.SelectedItem = objReader4.Item(0).ToString
            End If

            objReader4.Close()
        Else
            ' With no customer row, a placeholder row with RagSociale 'Nessun Dato' and
            ' Intestazione 'R' is inserted, so the read below always finds a row.
            sSQL = "INSERT INTO ClienteFattura (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & _
            IDfattura & ",'Nessun Dato','','','','','','','','','','','R')"
            Dim objCommand2137 As OleDbCommand
            Dim objReader1267 As OleDbDataAdapter
            objCommand2137 = New OleDbCommand(sSQL, objConnection)
            objReader1267 = objCommand2137.ExecuteScalar
        End If

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        ' Whether the row already existed or was just inserted, it is read back here. Column
        ' indices follow the SELECT order, so Item(6) is Città, shown in TextBox3.
        sSQL = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteFattura WHERE Fattura=" & IDfattura & ""
        Dim objCommand5 As OleDbCommand
        Dim objReader5 As OleDbDataReader
        objCommand5 = New OleDbCommand(sSQL, objConnection)
        objReader5 = objCommand5.ExecuteReader()
        objReader5.Read()
        TextBox20.Text = objReader5.Item(0).ToString 'RAGSOC
        TextBox19.Text = objReader5.Item(1).ToString 'cognome
        TextBox21.Text = objReader5.Item(2).ToString 'nome
        TextBox3.Text = objReader5.Item(6).ToString 'comune
        TextBox4.Text = objReader5.Item(3).ToString 'via
        TextBox5.Text = objReader5.Item(4).ToString 'n
        TextBox7.Text = objReader5.Item(5).ToString 'cap
        TextBox18.Text = objReader5.Item(9).ToString 'stato
        TextBox8.Text = objReader5.Item(7).ToString 'piva
        TextBox9.Text = objReader5.Item(8).ToString 'cf
        TextBox22.Text = objReader5.Item(10).ToString 'PROVINCIA
        objReader5.Close()
        ' stampalo is set to 1 just before the check, so riempicampicliente runs whenever
        ' execution reaches this point.
        stampalo = 1

        If stampalo = 1 Then
            riempicampicliente()
        End If

        'CONTROLLO
        riempirighefattura()

        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If
        ' Table01 is keyed by the ID as text in CampoA1, and the count guards the read below.
        sSQL = "SELECT count(CampoA2) FROM Table01 WHERE CampoA1='" & IDfattura & "'"
        Dim objCommand01 As OleDbCommand
        Dim objReader01 As OleDbDataReader
        objCommand01 = New OleDbCommand(sSQL, objConnection)
        objReader01 = objCommand01.ExecuteReader()
        objReader01.Read()
        Dim Conta01 As Integer = objReader01.Item(0)
        objReader01.Close()

        If Conta01 > 0 Then
            ' Only the first matching CampoA2 is shown. When there is none, TextBox23 keeps its
            ' previous text.
            sSQL = "SELECT CampoA2 FROM Table01 WHERE CampoA1='" & IDfattura & "'"
            Dim objCommand011 As OleDbCommand
            Dim objReader011 As OleDbDataReader
            objCommand011 = New OleDbCommand(sSQL, objConnection)
            objReader011 = objCommand011.ExecuteReader()
            objReader011.Read()
            TextBox23.Text = objReader011.Item(0).ToString
            objReader011.Close()
        End If

        'Close DB connection if it was opened
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        Exit Sub
errore:
        ' Closing here keeps a failed load from leaving the shared connection open.
        If objConnection.State = ConnectionState.Open Then
            objConnection.Close()
        End If
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & "" & Err.Number.ToString & " in Form " & Name.ToString & vbCrLf & _
                   "Contattare il Fornitore del Software per segnalare l'errore.")
            IO.File.AppendAllText(Application.StartupPath & "\Error.log", DateTime.Now.Day.ToString & "/" & DateTime.Now.Month.ToString & "/" & DateTime.Now.Year.ToString & " Ora:" & DateTime.Now.Hour & ":" & DateTime.Now.Minute & _
                                  " - Error Number: " & Err.Number & " Line:" & Err.Erl _
                                  & " in Form " & Name.ToString & " - Descrizione Tecnica: " & Err.Description & vbNewLine)
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Puts the invoice's four VAT rates, with a "%" suffix, into column 1 of DataGridView2 rows 0
    ''' to 3 and passes them to riempiiva. Any failure, including a missing IvaFatture row that
    ''' makes Item throw, falls back to FIVA1 to FIVA4. It opens the connection if needed and leaves
    ''' it open for the caller.
    ''' </summary>
    Private Sub RiempicomboIVA(ByVal IDF As Integer)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim objReader0 As OleDbDataReader = Nothing
        Try
            Dim sSQL As String

            ' The integer ID is concatenated directly into the SQL text.
            sSQL = "SELECT iva1,iva2,iva3,iva4 FROM IvaFatture WHERE IDfattura=" & IDF & ""
            Dim objCommand0 As OleDbCommand
            objCommand0 = New OleDbCommand(sSQL, objConnection)
            objReader0 = objCommand0.ExecuteReader()
            objReader0.Read()

            DataGridView2.Rows(0).Cells(1).Value = objReader0.Item(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = objReader0.Item(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = objReader0.Item(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = objReader0.Item(3) & "%"

            ' The raw values are passed on, without the "%" suffix used in the grid.
            Me.riempiiva(objReader0.Item(0), objReader0.Item(1), objReader0.Item(2), objReader0.Item(3))
            objReader0.Close()
        Catch ex As Exception
            ' The reader is closed before the fallback so the shared connection is not left with
            ' an open reader when riempifattura goes on.
            If objReader0 IsNot Nothing AndAlso Not objReader0.IsClosed Then
                objReader0.Close()
            End If

            ' The fallback writes to the same four grid rows, so DataGridView2 must already have
            ' at least four rows.
            DataGridView2.Rows(0).Cells(1).Value = FIVA1 & "%"
            DataGridView2.Rows(1).Cells(1).Value = FIVA2 & "%"
            DataGridView2.Rows(2).Cells(1).Value = FIVA3 & "%"
            DataGridView2.Rows(3).Cells(1).Value = FIVA4 & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)
        End Try
    End Sub

End Class
