' Lets the user pick a fiscal receipt by year, month and number and loads it from MySQL into the
' form. riempimesi fills the month list for the year in ComboBox1. Choosing a month runs
' riempinumeri, which lists that month's receipt numbers and, when the month list is enabled,
' selects the first one. That selection runs caricadatifattura and riempifattura, which read the
' receipt header, VAT rates, optional extra fields, day and customer, then work out the page
' count. All queries share the class-level objConnection: each routine opens it when closed and
' closes it at the end, and the On Error routines log failures to Error.log.
Imports System.IO
Imports MySql.Data.MySqlClient
Partial Public Class zDelRicevutaFiscale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Day of the receipt currently loaded, set by riempifattura from the Giorno column.
    ''' </summary>
    Dim GIORNO As Integer

    Private Sub riempimesi()
        ' Any runtime error jumps to errorHandler. On success, execution also falls through to
        ' that label, where Err.Number is 0, so the reporting block is skipped and the connection
        ' is already closed.
        On Error GoTo errorHandler
        Dim ContaMesi As Integer
        Dim objCmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCmd.Connection = objConnection
        ' Counted first so the list loop below knows how many rows to read; for example, receipts
        ' in months 3, 3 and 5 give a count of 2 and the items 3 and 5.
        Dim sql As String = "SELECT count(*) FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=@Anno) as T1"
        Dim objCmd1 As MySqlCommand = New MySqlCommand(sql, objConnection)
        objCmd1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader1 As MySqlDataReader = objCmd1.ExecuteReader
        reader1.Read()
        ContaMesi = reader1.Item(0)
        reader1.Close()
        ComboBox9.Items.Clear()
        If ContaMesi <> 0 Then
            sql = "SELECT Mese FROM (SELECT DISTINCT Mese FROM RicevuteFiscali WHERE Anno=@Anno) as T1"
            Dim objCmd2 As MySqlCommand = New MySqlCommand(sql, objConnection)
            objCmd2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim reader2 As MySqlDataReader = objCmd2.ExecuteReader
            ' Reads exactly ContaMesi rows instead of looping on Read, so it relies on the second
            ' query returning at least that many rows; a missing row makes Item throw and routes
            ' to errorHandler.
            For i = 0 To ContaMesi - 1 Step +1
                reader2.Read()
                ComboBox9.Items.Add(reader2.Item(0))
            Next
            reader2.Close()
            ' ComboBox9_SelectedIndexChanged skips the value "Selezionare", so this prompt never
            ' starts a number lookup.
            ComboBox9.Text = "Selezionare"
            ComboBox9.Enabled = True
        Else
            ' A year with no receipts leaves the month list disabled, so no month can be chosen
            ' for it.
            ComboBox9.Text = "Nessuna Ricevuta Fiscale"
            ComboBox9.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

errorHandler:
        ' Reports the error number and form name to the user, appends a timestamped line with
        ' number, Err.Erl and description to Error.log in the startup folder, and closes the
        ' shared connection so the next routine starts from a closed state.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & (Date.Now.Hour).ToString & ":" & (Date.Now.Minute).ToString & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description + vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If
        Exit Sub
    End Sub

    Private Sub riempinumeri()

        On Error GoTo errorHandler
        Dim ContaFatturePiva As Integer
        Dim ReaderFatturePiva As MySqlDataReader
        Dim objCmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCmd.Connection = objConnection
        ' Filters on the year in ComboBox1 and the month currently shown in ComboBox9, both passed
        ' as text parameters.
        Dim sql As String = "SELECT count(*) FROM RicevuteFiscali WHERE Anno=@Anno AND Mese=@Mese"
        Dim objCmd1 As MySqlCommand = New MySqlCommand(sql, objConnection)
        objCmd1.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        objCmd1.Parameters.AddWithValue("@Mese", ComboBox9.Text)
        Dim reader1 As MySqlDataReader = objCmd1.ExecuteReader
        reader1.Read()
        ContaFatturePiva = reader1.Item(0)
        reader1.Close()
        ComboBox7.Items.Clear()
        If ContaFatturePiva <> 0 Then
            sql = "SELECT Numero FROM RicevuteFiscali WHERE Anno=@Anno AND Mese=@Mese"
            Dim objCmd2 As MySqlCommand = New MySqlCommand(sql, objConnection)
            objCmd2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            objCmd2.Parameters.AddWithValue("@Mese", ComboBox9.Text)
            ReaderFatturePiva = objCmd2.ExecuteReader
            For i = 0 To ContaFatturePiva - 1 Step +1
                ReaderFatturePiva.Read()
                ComboBox7.Items.Add(ReaderFatturePiva.Item(0))
            Next
            ReaderFatturePiva.Close()
            ' Setting SelectedIndex to 0 on the freshly refilled list raises
            ' ComboBox7_SelectedIndexChanged, which loads the first receipt at once; with the
            ' month list disabled, the number list only shows a prompt.
            If ComboBox9.Enabled = True Then ComboBox7.SelectedIndex = 0 Else ComboBox7.Text = "Selezionare"
            ComboBox7.Enabled = True
        Else
            ComboBox7.Text = "Nessuna Ricevuta Fiscale"
            ComboBox7.Enabled = False
        End If
        If objConnection.State = ConnectionState.Open Then objConnection.Close()

errorHandler:
        ' Same reporting as in riempimesi; an error here leaves ComboBox7 with whatever items were
        ' added before the failure.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & (Date.Now.Hour).ToString & ":" & (Date.Now.Minute).ToString & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description + vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Marking every key as handled blocks typing, so the month can only change by choosing a
    ''' listed item.
    ''' </summary>
    Private Sub ComboBox9_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox9.KeyPress
        e.Handled = True
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' Clears the receipt on screen whenever a number list is active, so a month change never
        ' leaves the previous receipt displayed.
        If ComboBox7.Enabled = True Then cancellafattura()
        If ComboBox9.Text <> "Selezionare" Then
            ComboBox7.Enabled = True
            ' Cleared first: riempinumeri may select the first number and load it.
            cancellafattura()
            riempinumeri()
        End If
    End Sub

    ''' <summary>
    ''' Blocks typing so only listed receipt numbers can be selected.
    ''' </summary>
    Private Sub ComboBox7_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBox7.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs for every number selection, including the automatic one from riempinumeri; ComboBox8 is
    ''' enabled only after a receipt has been loaded.
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged
        caricadatifattura()
        ComboBox8.Enabled = True
        controlloradiobutton()
    End Sub

    Private Sub caricadatifattura()
        riempifattura()
        ' Taken after riempifattura has filled the grid, so it counts this receipt's rows.
        NumeroRighe = DataGridView1.RowCount
        ' Pages of 20 rows: subtracting 0.01 before Int keeps exact multiples from rolling over,
        ' so 20 rows give Int(1.99)=1, 21 rows give Int(2.04)=2, 40 rows give 2, and an empty grid
        ' gives Int(0.99)=0.
        NumPagine = CInt(Int(1 + (DataGridView1.RowCount / 20 - 0.01)))
        Button6.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the four VAT rates stored for receipt ID IDF in column 1 of the first four rows of
    ''' DataGridView2 and passes the same rates to riempiiva. It leaves the connection open because
    ''' riempifattura keeps querying after it returns.
    ''' </summary>
    Private Sub RiempicomboIVA(IDF As Integer)


        If objConnection.State = ConnectionState.Closed Then
            objConnection.Open()
        End If

        Dim ReaderAliquote As MySqlDataReader = Nothing
        Try
            Dim objCmd3 As MySqlCommand
            Dim sql3 = "SELECT iva1,iva2,iva3,iva4 FROM IvaRicFisc WHERE IDfattura=" & IDF & ""
            objCmd3 = New MySqlCommand(sql3, objConnection)
            ReaderAliquote = objCmd3.ExecuteReader
            ' With no IvaRicFisc row, Read returns False and Item throws, which lands in the Catch
            ' and switches to the default rates.
            ReaderAliquote.Read()
            DataGridView2.Rows(0).Cells(1).Value = ReaderAliquote.Item(0) & "%"
            DataGridView2.Rows(1).Cells(1).Value = ReaderAliquote.Item(1) & "%"
            DataGridView2.Rows(2).Cells(1).Value = ReaderAliquote.Item(2) & "%"
            DataGridView2.Rows(3).Cells(1).Value = ReaderAliquote.Item(3) & "%"
            riempiiva(ReaderAliquote.Item(0), ReaderAliquote.Item(1), ReaderAliquote.Item(2), ReaderAliquote.Item(3))
            ReaderAliquote.Close()
        Catch ex As Exception
            If ReaderAliquote IsNot Nothing AndAlso Not ReaderAliquote.IsClosed Then ReaderAliquote.Close()
            ' FIVA1 to FIVA4 supply fallback rates in the same four rows and order as the stored
            ' ones.
            DataGridView2.Rows(0).Cells(1).Value = CStr(FIVA1) & "%"
            DataGridView2.Rows(1).Cells(1).Value = CStr(FIVA2) & "%"
            DataGridView2.Rows(2).Cells(1).Value = CStr(FIVA3) & "%"
            DataGridView2.Rows(3).Cells(1).Value = CStr(FIVA4) & "%"
            riempiiva(FIVA1, FIVA2, FIVA3, FIVA4)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the receipt chosen by number (ComboBox7) and year (ComboBox1); the month takes no part
    ''' in these lookups. Every reader is closed before the next command because the shared
    ''' connection allows one open reader at a time.
    ''' </summary>
    Private Sub riempifattura()

        On Error GoTo errorHandler
        ' Clearing first keeps values from the previous receipt out of fields that this receipt
        ' leaves empty.
        cancellafattura()
        Dim objCmd As New MySqlCommand
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        objCmd.Connection = objConnection
        ComboBox1.Enabled = True
        Dim sql As String
            sql = "SELECT Pagamento,ST,SIN,SIM,ARTIVA FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
            Dim objCmd0 As MySqlCommand = New MySqlCommand(sql, objConnection)
            objCmd0.Parameters.AddWithValue("@Numero", ComboBox7.Text)
            objCmd0.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim reader0 As MySqlDataReader = objCmd0.ExecuteReader
            reader0.Read()
        ComboBox4.Text = reader0.Item(0)
        TextBox15.Text = reader0.Item(1)
        TextBox16.Text = reader0.Item(2)
        TextBox17.Text = reader0.Item(3)
        Dim ARTIVA As Object
        ' Kept as a string: an empty or NULL column gives "", which skips the Table03RF lookup
        ' below.
        ARTIVA = reader0.Item(4).ToString
            reader0.Close()
            ' The receipt ID, found by the same number and year, keys every later table:
            ' IvaRicFisc, Table03RF, ClienteRicevutaFiscale and Table01.
            sql = "SELECT ID FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
            Dim objCmd2 As MySqlCommand = New MySqlCommand(sql, objConnection)
            objCmd2.Parameters.AddWithValue("@Numero", ComboBox7.Text)
            objCmd2.Parameters.AddWithValue("@Anno", ComboBox1.Text)
            Dim reader2 As MySqlDataReader = objCmd2.ExecuteReader
            reader2.Read()
        Dim NFatturaSel As Integer = reader2.Item(0)
            reader2.Close()
        RiempicomboIVA(NFatturaSel)
        If ARTIVA <> "" Then
            ' Codice is compared as text, hence the quotes around the numeric ID; the extra fields
            ' are made visible only for receipts with ARTIVA set.
            sql = "SELECT CampoA1,Note1 FROM Table03RF WHERE Codice='" & NFatturaSel & "'"
            Dim objCmd1 As MySqlCommand = New MySqlCommand(sql, objConnection)
            Dim reader1 As MySqlDataReader = objCmd1.ExecuteReader
            reader1.Read()
            ComboBox6.Visible = True
            TextBox13.Visible = True
            TextBox13.Text = reader1.Item(1).ToString
            ComboBox6.Text = reader1.Item(0).ToString
            reader1.Close()
        End If
        ' Reopened only in case an earlier step left the connection closed.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        sql = "SELECT Giorno FROM RicevuteFiscali WHERE (Numero=@Numero AND Anno=@Anno)"
        Dim objCmd13 As MySqlCommand = New MySqlCommand(sql, objConnection)
        objCmd13.Parameters.AddWithValue("@Numero", ComboBox7.Text)
        objCmd13.Parameters.AddWithValue("@Anno", ComboBox1.Text)
        Dim reader13 As MySqlDataReader = objCmd13.ExecuteReader
        reader13.Read()
        GIORNO = reader13.Item(0)
        reader13.Close()
        Dim ContaClienteRicevutaFiscale As Integer

        Dim ContaIntestazione As Integer
        ContaIntestazione = 0
        ' The count decides between showing the stored customer and inserting a placeholder row.
        sql = "SELECT count(*) FROM ClienteRicevutaFiscale WHERE Fattura = " & NFatturaSel & ""
        Dim objCmd4 As MySqlCommand = New MySqlCommand(sql, objConnection)
        Dim reader4 As MySqlDataReader = objCmd4.ExecuteReader
        reader4.Read()
        ContaClienteRicevutaFiscale = reader4.Item(0)
        reader4.Close()
        If ContaClienteRicevutaFiscale > 0 Then
            sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & NFatturaSel & ""
            Dim objCmdCliente As MySqlCommand = New MySqlCommand(sql, objConnection)
            Dim reader As MySqlDataReader = objCmdCliente.ExecuteReader
            reader.Read()
            ' Selection works only if ComboBox8 holds an item with exactly this text: "Cognome
            ' Nome" when there is no company name, otherwise "RagSociale (Cognome Nome)", e.g.
            ' "Alfa (Cognome Nome)".
            If reader.Item(0).ToString = "" Then
                ComboBox8.SelectedItem = reader.Item(1).ToString & " " & reader.Item(2).ToString
            Else
                ComboBox8.SelectedItem = reader.Item(0).ToString & " (" & reader.Item(1).ToString & " " & reader.Item(2).ToString & ")"
            End If
            reader.Close()
        Else
            ' With no customer stored, a row with RagSociale 'Nessun Dato' and Intestazione 'R' is
            ' inserted, so the read below always finds a row for this receipt.
            sql = "INSERT INTO ClienteRicevutaFiscale (Fattura,RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione) VALUES (" & NFatturaSel & ",'Nessun Dato','','','','','','','','','','','R')"
            Dim objCmd3 As New MySqlCommand(sql, objConnection)
            Dim reader3 As MySqlDataAdapter
            reader3 = objCmd3.ExecuteScalar
        End If
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        ' Read again for both branches so the text boxes show the stored customer or the
        ' placeholder just inserted; the Item indexes follow the SELECT column order, not the
        ' order of the text boxes.
        sql = "SELECT RagSociale,Cognome,Nome,Via,N,CAP,Città,Piva,CF,Stato,Provincia,Intestazione FROM ClienteRicevutaFiscale WHERE Fattura=" & NFatturaSel & ""
        Dim objCmd0clientericevutafiscale As MySqlCommand = New MySqlCommand(sql, objConnection)
        Dim readerClienteRicevutaFiscale As MySqlDataReader = objCmd0clientericevutafiscale.ExecuteReader
        readerClienteRicevutaFiscale.Read()
        TextBox20.Text = readerClienteRicevutaFiscale.Item(0).ToString 'ragsociale
        TextBox19.Text = readerClienteRicevutaFiscale.Item(1).ToString 'cognome
        TextBox21.Text = readerClienteRicevutaFiscale.Item(2).ToString 'nome
        TextBox3.Text = readerClienteRicevutaFiscale.Item(6).ToString 'città
        TextBox4.Text = readerClienteRicevutaFiscale.Item(3).ToString 'via
        TextBox5.Text = readerClienteRicevutaFiscale.Item(4).ToString 'n
        TextBox7.Text = readerClienteRicevutaFiscale.Item(5).ToString 'cap
        TextBox18.Text = readerClienteRicevutaFiscale.Item(9).ToString 'stato
        TextBox8.Text = readerClienteRicevutaFiscale.Item(7).ToString 'p iva
        TextBox9.Text = readerClienteRicevutaFiscale.Item(8).ToString 'codice fiscale
        TextBox22.Text = readerClienteRicevutaFiscale.Item(10).ToString 'provincia
        readerClienteRicevutaFiscale.Close()
        ' ContaIntestazione is always 1 here, so riempicampicliente always runs after the customer
        ' text boxes are filled.
        ContaIntestazione = 1

        If ContaIntestazione = 1 Then riempicampicliente()
        riempirighefattura()
        ' Reopened in case the preceding calls closed the connection.
        If objConnection.State = ConnectionState.Closed Then objConnection.Open()
        Dim Conta_RiferimentoFatt As Integer
        Dim objCmd7 As MySqlCommand
        Dim ReaderRiferimentoFatt As MySqlDataReader
        ' Only the first CampoA8 linked to this receipt ID through CampoA7 goes into TextBox23;
        ' with none, TextBox23 is not written.
        sql = "SELECT count(CampoA8) FROM Table01 WHERE CampoA7='" & NFatturaSel & "'"
        objCmd7 = New MySqlCommand(sql, objConnection)
        ReaderRiferimentoFatt = objCmd7.ExecuteReader
        ReaderRiferimentoFatt.Read()
        Conta_RiferimentoFatt = ReaderRiferimentoFatt.Item(0)
        ReaderRiferimentoFatt.Close()
        If Conta_RiferimentoFatt > 0 Then
            sql = "SELECT CampoA8 FROM Table01 WHERE CampoA7='" & NFatturaSel & "'"
            Dim objCmd8 As MySqlCommand = New MySqlCommand(sql, objConnection)
            Dim ReaderRiferimentoFatt1 As MySqlDataReader = objCmd8.ExecuteReader
            ReaderRiferimentoFatt1.Read()
            TextBox23.Text = ReaderRiferimentoFatt1.Item(0).ToString
            ReaderRiferimentoFatt1.Close()
        End If


        If objConnection.State = ConnectionState.Open Then objConnection.Close()

errorHandler:
        ' One handler covers the whole load, so an error partway through leaves the form partly
        ' filled with this receipt and the rest cleared.
        If Err.Number <> 0 Then
            MsgBox("Unexpected error" & Str(Err.Number) & " in Form " & Me.Name.ToString & vbCrLf & "Contattare il Fornitore del Software per segnalare l'errore.")
            File.AppendAllText(Application.StartupPath & "\Error.log", Date.Now.Day.ToString & "/" & Date.Now.Month.ToString & "/" & Date.Now.Year.ToString & " Ora:" & (Date.Now.Hour).ToString & ":" & (Date.Now.Minute).ToString & " - " & "Error Number: " & Err.Number & " Line:" & Err.Erl & " in Form " & Me.Name.ToString & " - " & "Descrizione Tecnica: " & Err.Description + vbCrLf)
            If objConnection.State = ConnectionState.Open Then objConnection.Close()

        End If
        Exit Sub
    End Sub

End Class
